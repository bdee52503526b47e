Partial Class frm_Cumulatieven
    Inherits System.Windows.Forms.Form

End Class
