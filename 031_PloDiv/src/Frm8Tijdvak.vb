Imports SelnoDor.GeneralFunctions

''' <summary>
''' Period step for every fund except Stipp (66): the dates of the return go into TV(n, 2) and
''' TV(n, 3) of every selected employer, the correction mark into TV(n, 0) and, for the painters
''' (67), the period number into AoPeriodeNr. A period number fills the dates from the first
''' selected employer's period scheme WG(21).
''' </summary>
Public Class Frm8Tijdvak

    Private Sub cmd_Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.example/kennisbank/" & Helpadres)
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub CmdVorige_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdVorige.Click
        Frm7Overzicht.Show()
        Me.Hide()
    End Sub

    Private Sub Frm8Tijdvak_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/" & Helpadres)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm8Tijdvak - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm8Tijdvak_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.BringToFront()
            If instellingen.keuzeMenu = "61" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
            ElseIf instellingen.keuzeMenu = "62" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
            ElseIf instellingen.keuzeMenu = "63" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                PictureBox1.Image = My.Resources.Recreatie
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                PictureBox1.Image = My.Resources.AOlogo
            Else
                MsgBox("Geen juiste aanstuurcode " & instellingen.keuzeMenu)
                QuitApplication()
            End If
            lbl_FormTitle.Text = "Geef het tijdvak van deze opgaaf op (boekjaar " & ditJaar.ToString & ")." & vbCr &
                "Een periodenummer vult de datums uit het tijdvakschema van de werkgever."
            Fase = 3
            WgNr = WgSelectDex(1).Substring(0, 3)
            LeesWgStam()
            ' The first character of WG(21) is the period scheme: 0 month, 1 four weeks.
            Vierweken = (Strings.Left(WG(21), 1) = "1")
            VolgNr = 1
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm8Tijdvak - Frm_load"
            ErPres()
        End Try
    End Sub

    Private Sub txtPerNr_TextChanged(sender As Object, e As EventArgs) Handles txtPerNr.TextChanged
        Try
            Dim PerNr As Integer = ConvertToInt32(txtPerNr.Text)
            ' WG(21) holds 10 characters per period from index 1: van dd/mm, then t/m dd/mm.
            MebDdVan.Text = WG(21).Substring(1 + (PerNr - 1) * 10, 5)
            MebDdTm.Text = WG(21).Substring(6 + (PerNr - 1) * 10, 5)
        Catch ex As Exception
            ' A number outside the scheme leaves the dates as they are.
            Err.Clear()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim DdVan As String = MebDdVan.Text.Replace("-", "/") & "/" & ditJaar.ToString
            Dim DdTm As String = MebDdTm.Text.Replace("-", "/") & "/" & ditJaar.ToString
            If Not IsDatum(DdVan) Or Not IsDatum(DdTm) Then
                MsgBox("Datum fout")
                Exit Sub
            End If
            Fase = 3
            If instellingen.keuzeMenu = "67" Then
                Dim PerNr As Double = Val(txtPerNr.Text)
                If PerNr < 1 Or PerNr > If(Vierweken, 13, 12) Then
                    MsgBox("Het periodenummer moet tussen 1 en " & If(Vierweken, 13, 12) & " liggen.")
                    Exit Sub
                End If
                AoPeriodeNr = Format(PerNr, "00")
            End If
            Fase = 5
            ' Every selected employer gets the same period; DoeMaak reads row n for employer n.
            For SelDx As Integer = 1 To WgSelectDexLaatste
                TV(SelDx, 0) = If(ChkCorrectie.Checked, "1", "0")
                TV(SelDx, 2) = CDatum(DdVan, "00/00/0000").ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
                TV(SelDx, 3) = CDatum(DdTm, "00/00/0000").ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
            Next
            VolgNr = 1
            Frm9Maak.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm8Tijdvak - CmdVolgende"
            ErPres()
        End Try
    End Sub
End Class
