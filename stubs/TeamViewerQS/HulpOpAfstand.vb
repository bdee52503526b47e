' Stand-in for the remote-support tool (TeamViewerQS_nl.exe, an outside program in no part, through
' which a helpdesk takes over this machine) that the main menu's Beheer > Helpdesk verbinding starts
' with the login name. It is not rebuilt: one window says what it stands in for and which login
' name it was given, and the program ends when that window closes. It makes no connection.
Module SelnoDorHulpOpAfstand
    Sub Main(args As String())
        Dim venster As New Form With {.Text = "Helpdesk verbinding", .Width = 460, .Height = 150}
        venster.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Text = "Plaatsvervanger van het programma voor hulp op afstand; er wordt geen verbinding gemaakt." &
                    vbCrLf & vbCrLf & "Aanmeldnaam: " & String.Join(" ", args)})
        Application.Run(venster)
    End Sub
End Module
