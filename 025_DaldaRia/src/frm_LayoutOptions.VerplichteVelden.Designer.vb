Partial Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

End Class
