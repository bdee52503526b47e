' Shows the saved RENLAVIO declarations of the current employer in a list and lets the user view,
' delete or leave. HistListVullen fills the list from the shared XLHs array (1-based, up to
' XLHlaatste) and reads each file with LeesXML, so list position k maps to XLHs(k + 1); the delete
' and view handlers rely on that. Deleting removes the file, re-indexes and refills the list.
' Viewing stores the chosen path in shared globals, sets VanHist and opens Frm6PrLA. Each handler
' sets Fase as it moves through its steps, and on an exception it puts its own name in ErModule
' before calling ErPres.
Imports System.Environment
Imports SelnoDor.GeneralFunctions
Public Class FrmHist

    Private Sub cmdX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdX.Click
        Try
            ' The module is marked as no longer open for this user before the application quits,
            ' so this call has to come first.
            SelnoDor.GeneralFunctions.SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam)
            SelnoDor.GeneralFunctions.QuitApplication()
        Catch ex As Exception
            ErModule = "APGolp - FrmHist - CmdX_Click"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Private Sub CmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click

        Try
            ' Clears the shared variables before the employer choice form is shown again, so the
            ' next selection starts empty.
            ModLA.AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmHist - CmdTerug_Click"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Private Sub CmdWeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWeg.Click
        'verwijderen

        Dim I As Integer = 0
        Dim p As Integer = 0
        Dim pp As Integer = 0
        Dim m As Integer = 0
        Dim mm As Integer = 0
        Dim n As Integer = 0
        Dim ErKopie As String  ' destination Name
        Dim defDir As String
        Dim FoutOmschr() As String
        Dim foutmelding As String = ""
        Dim Pos As Integer = 0
        Dim ofc As String
        Dim ival As Integer

        Try
            ReDim FoutOmschr(100)

            Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If

            Fase = 21
            ' List index 0 corresponds to XLHs(1), hence the +1; for example, the third list entry
            ' (index 2) is XLHs(3).
            I = lstHist.SelectedIndex + 1
            ErBnaam = Pad & WgNr & "\" & XLHs(I)

            ErKopie = ErBnaam
            Oude = "Aangiften die eenmaal zijn ingediend mag u NIET verwijderen. LogiSal kan dat niet controleren."
            Oude += vbCr
            Oude += "Als u een ingediende aangifte (binnen de indientermijn) wilt corrigeren dan maakt u nu een nieuwe en dient deze in."
            Oude += vbCr
            Oude += "U mag aangiften die ECHT NIET zijn ingediend dus wel verwijderen."
            Oude += vbCr
            Oude += "Maak altijd eerst een kopie want als u hier iets fout doet dan kan dat niet hersteld worden."
            Oude += vbCr
            Oude += vbCr
            Oude += "Weet u zeker dat u deze RENLAVIO wilt verwijderen?"

            MessKop = "GEVAARLIJK"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Fase = 30
            ' Only an explicit Yes deletes; No leaves the file untouched.
            If Antw = DialogResult.Yes Then
                Fase = 36
                ' The file is deleted before IndexeerRENLAVIO runs. The list is cleared before it
                ' is refilled because HistListVullen only adds items and would otherwise append
                ' the whole history again.
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(ErKopie)
                IndexeerRENLAVIO()
                lstHist.Items.Clear()
                HistListVullen()
            End If
        Catch ex As Exception
            ErModule = "APGolp - FrmHist - CmdWeg_Click"
            ErPres()
            Exit Sub
        End Try

    End Sub

    Private Sub FrmHist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        Try
            ' Each activation resets the step and file name and shows PB1 again, hiding the status
            ' text that cmdZien_Click makes visible.
            Fase = 0
            ErBnaam = ""
            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False

        Catch ex As Exception
            ErModule = "APGolp - FrmHist - FrmHist_Activated"
            ErPres()
            Exit Sub
        End Try

    End Sub


    Private Sub FrmHist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""

        Try
            ' Enter moves focus to the next control as Tab would, and F2 opens ModLA.helplink.
            ' SuppressKeyPress keeps the focused control from handling the same key as well.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Then
                Process.Start(ModLA.helplink)
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "APGolp - FrmHist - Form_KeyDown"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Private Sub FrmHist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The inner Try lets a failing BringToFront pass silently so the list still loads.
            Try
                Me.BringToFront()
            Catch ex As Exception
                'niks willen doen
            End Try
            Fase = 2
            Me.Text = "Historie APGn " & Jaar & "  " & WgNaam

            Fase = 4
            HistListVullen()
            ' Selects the newest entry; with an empty list this sets SelectedIndex to -1, meaning
            ' no selection.
            lstHist.SelectedIndex = lstHist.Items.Count - 1


        Catch ex As Exception
            ErModule = "APGolp - FrmHist - Form_Load"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Sub HistListVullen()
        'zet aangiften in lijst

        Dim I As Integer = 0
        Dim p As Integer = 0
        Dim pp As Integer = 0
        Dim m As Integer = 0
        Dim mm As Integer = 0
        Dim n As Integer = 0
        Dim ErKopie As String  ' destination Name
        Dim defDir As String
        Dim Pos As Integer = 0

        Dim icmd As String
        Dim test As String
        Dim Wn() As String
        Dim myStrArray() As String


        Try
            ReDim Wn(13)

            ReDim myStrArray(2)

            Fase = 4

            Fase = 6
            ' Adds one line per indexed declaration and does not clear the list first.
            For I = 1 To XLHlaatste
                ErBnaam = Pad & WgNr & "\" & XLHs(I)

                Fase = 4
                ' LeesXML fills the shared Ber array for this file. Ber(4) must hold at least 15
                ' characters, or Substring throws; control then jumps to the Catch and filling
                ' stops, leaving the entries added so far in the list.
                LeesXML(ErBnaam, True, False)
                test = Ber(4).Substring(9, 6) & " - "
                Oude = Ber(7)
                ' Mid is 1-based, so this takes characters 27 to 45 of Ber(7). If Ber(7) is
                ' shorter, it returns fewer characters or none instead of throwing.
                Oude = Mid(Oude, 27, 19)

                Fase = 8
                lstHist.Items.Add(XLHs(I) & " - Gemaakt " & Oude)

            Next
        Catch ex As Exception
            ErModule = "APGolp - FrmHist - HistListVullen"
            ErPres()
            Exit Sub
        End Try

    End Sub

    Private Sub cmdZien_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZien.Click
        Dim I As Integer = 0
        Dim XKN As String
        Dim XVo As String

        Dim Xf() As String

        Try
            ErBnaam = ""

            ReDim Xf(100)

            ' The buttons are disabled and the status text is shown while the print is prepared,
            ' and Refresh repaints so the message appears before the work starts. The buttons are
            ' re-enabled only on the no-selection path, because on success the form closes.
            cmdZien.Enabled = False
            CmdWeg.Enabled = False
            cmdTerug.Enabled = False
            cmdX.Enabled = False

            PB1.Visible = False

            ToolStripStatusLabel1.Text = "Moment a.u.b. De print wordt samengesteld."
            ToolStripStatusLabel1.Visible = True
            Refresh()
            Fase = 2

            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                cmdZien.Enabled = True
                CmdWeg.Enabled = True
                cmdTerug.Enabled = True
                cmdX.Enabled = True
                ToolStripStatusLabel1.Visible = False
                Exit Sub
            End If

            Fase = 21
            I = lstHist.SelectedIndex + 1


            Fase = 23
            AangifteZien = Pad & WgNr & "\" & XLHs(I)
            ' Drops the last four characters of the path; for example, "...\X1234.abc" becomes
            ' "...\X1234".
            XKenmerk = Strings.Left(AangifteZien, Len(AangifteZien) - 4)

            Fase = 25
            VanHist = True

            Fase = 27
            Xom = LicGeg(18)

            Fase = 33

            ' AangifteZien, XKenmerk, VanHist and Xom are all set before Frm6PrLA is shown and
            ' this form closes.
            Frm6PrLA.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "APGolp - FrmHist - cmdZien_Click"
            ErPres()
            Exit Sub
        End Try
    End Sub

    Private Sub lstHist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHist.DoubleClick
        'hetzelfde als begin printen

        Try
            Fase = 0
            ErBnaam = ""
            ' A double-click runs the same code as the view button, including its check for a
            ' missing selection.
            cmdZien_Click(sender, e)
        Catch ex As Exception
            ErModule = "APGolp - FrmHist - lstHist_DoubleClick"
            ErPres()
            Exit Sub
        End Try

    End Sub


End Class
