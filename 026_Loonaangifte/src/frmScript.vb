''' <summary>
''' The script editor that FrmLaSerie opens (cmdScrippie): a dialog holding the suite's
''' SelnoDorScripts control, which keeps the employer series (scripts) in the data folder.
''' </summary>
Public Class frmScript
    Inherits Form

    Friend WithEvents lgs_Scripts As SelnoDor.SelnoDorScripts

    Public Sub New()
        lgs_Scripts = New SelnoDor.SelnoDorScripts()
        lgs_Scripts.Location = New Point(0, 0)
        lgs_Scripts.Size = New Size(765, 460)
        ClientSize = New Size(765, 460)
        Controls.Add(lgs_Scripts)
        StartPosition = FormStartPosition.CenterScreen
        Text = "Scripts loonaangifte"
    End Sub
End Class
