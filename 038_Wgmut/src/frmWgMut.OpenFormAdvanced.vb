Option Strict Off
Option Explicit On
Partial Public Class frmWgMut
	Inherits System.Windows.Forms.Form

    '''''Private routines

    Private Sub OpenFormAdvanced(ByVal inhoudingsNummer As Integer)
        'Open form om alle inhoudingen voor goede verwerking van de Wg
        InhNr = inhoudingsNummer
        ' ShowDialog blocks until frmAdvanced is closed, so the grid refresh below only runs once
        ' the deduction settings dialog is gone.
        frmAdvanced.ShowDialog()
        ' The grid is reloaded whatever the dialog returned, so it also refreshes after a cancel
        ' and shows whatever deductions are stored at that moment.
        FlexGridWNVVul()
    End Sub
End Class
