' Lists an employer's saved wage returns and lets the user view and print one, or delete one.
' HistListVullen reads each file named in XLHs(1) through XLHs(XLHlaatste) with LeesXML and adds
' exactly one list line per file, in that order. So list position i stands for XLHs(i + 1), which
' both cmdZien_Click and CmdWeg_Click rely on. Viewing fills shared fields such as AangifteZien,
' VanHist and XKenmerk before Frm6PrLA is shown, and deleting keeps a .KIL copy before rebuilding
' the list. Every handler reports exceptions by setting ErModule and calling ErPres, and Fase is
' advanced so that its value marks the step reached.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class FrmHist

    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' The open-module record is written with False for this user's LoonAangifte module
            ' before the application quits.
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)

            QuitApplication()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - CmdX_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            ' VanHist is cleared because it is only set to True by cmdZien_Click, and AlleVarLeeg
            ' runs before the employer selection form is shown again.
            VanHist = False
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdWeg_Click(sender As Object, e As EventArgs) Handles CmdWeg.Click
        Try
            Dim hoofdstaltijd As String

            Dim Tekst(100) As String    ' 90 = jaaraangifte, 91 = jaarcorr, 92 = nacalc
            Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If
            Fase = 21
            Dim Regel As Integer
            ' The list is zero-based while XLHs is filled from index 1, so the first list line
            ' maps to XLHs(1).
            Regel = lstHist.SelectedIndex + 1
            ErBnaam = Pad & WgNr & "\" & XLHs(Regel)
            hoofdstaltijd = ErBnaam
            Oude = "Aangiften die eenmaal zijn ingediend mag u NIET verwijderen. SelnoDor kan dat niet controleren."
            Oude = Oude & vbCr
            Oude = Oude & "Als u een ingediende aangifte (binnen de indientermijn) wilt corrigeren dan maakt u nu een nieuwe"
            Oude = Oude & vbCr
            Oude = Oude & "loonaangifte van die termijn en dient deze in. U hoeft de reeds ingediende aangifte niet te verwijderen."
            Oude = Oude & vbCr
            Oude = Oude & "U mag aangiften die ECHT NIET zijn ingediend dus wel verwijderen."
            Oude = Oude & vbCr
            Oude = Oude & "Maak altijd eerst een kopie want als u hier iets fout doet dan kan dat niet hersteld worden."
            Oude = Oude & vbCr
            Oude = Oude & vbCr
            Oude = Oude & "SelnoDor verwijdert alleen haar 'eigen' exemplaar en niet de loonaangifte in Bapi."
            Oude = Oude & vbCr
            Oude = Oude & vbCr
            Oude = Oude & "Weet u zeker dat u deze loonaangifte wilt verwijderen?"

            MessKop = "GEVAARLIJK"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Fase = 30
            If Antw = Windows.Forms.DialogResult.Yes Then
                Fase = 36
                ' The .KIL copy is made before the delete; if FileCopy throws, the Catch is
                ' reached and the original file is never deleted.
                FileCopy(hoofdstaltijd, Pad & WgNr & "\" & XLHs(Regel) & ".KIL")
                FileIO.FileSystem.DeleteFile(hoofdstaltijd)
                Indexeer()

                ' The list is cleared first because HistListVullen only appends, and refilling
                ' keeps list positions aligned with XLHs.
                lstHist.Items.Clear()
                HistListVullen()
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - CmdWeg_Click"
            ErPres()
        End Try

    End Sub


    Private Sub FrmHist_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Try
            Fase = 0
            ErBnaam = ""
            ToolStripStatusLabel1.Visible = False

            cmdZien.Enabled = True
            ' This restores the buttons that cmdZien_Click disables, using the same rule: deletion
            ' stays off for pension choices 72, 73 and 77.
            CmdWeg.Enabled = Not (LaPaKeuze = "72" Or LaPaKeuze = "73" Or LaPaKeuze = "77")
            cmdTerug.Enabled = True
            cmdX.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - FrmHist_Activated"
            ErPres()
        End Try
    End Sub

    Private Sub FrmHist_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so it moves focus, and the key press is suppressed so
                ' the focused control does not also act on Enter.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmHist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Try
                ' Errors from BringToFront are swallowed so they cannot stop the form from
                ' loading.
                Me.BringToFront()
            Catch
            End Try
            Fase = 2
            Me.Text = "Historie loonaangiften " & Jaar & "  " & WgNaam

            Fase = 3
            If LaPaKeuze = "72" Or LaPaKeuze = "73" Or LaPaKeuze = "77" Then
                CmdWeg.Enabled = False
                cmdTerug.Visible = False
                ' BAKKERS is the default name, which leaves it for choice 73; choices 72 and 77
                ' overwrite it just below.
                Oude = "BAKKERS"

                If LaPaKeuze = "72" Then
                    Oude = "RECREATIE"
                End If
                If LaPaKeuze = "77" Then
                    Oude = "HORECA"
                End If
                Oude = vbCr & "U kunt nu een pensioenaangifte voor " & Oude & "  maken (en verzenden)."
                Oude = Oude & vbCr
                Oude = Oude & "Die aangifte moet wel eerst als Loonaangifte gemaakt zijn. "
                Oude = Oude & vbCr
                Oude = Oude & vbCr
                Oude = Oude & "Selecteer de gewenste aangifte en klik op Zien/Print."

                label3.Text = Oude
                ' Oude is a shared scratch string, so it is emptied once the label text has been
                ' set.
                Oude = ""
            Else
                CmdWeg.Enabled = True
            End If

            Fase = 4
            HistListVullen()
            ' The last line is selected. With an empty list, Count - 1 is -1, which leaves nothing
            ' selected.
            lstHist.SelectedIndex = lstHist.Items.Count - 1
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - Form_Load"
            ErPres()
        End Try
    End Sub

    Public Sub HistListVullen()
        Try
            Dim regel As Integer
            Dim Per(12) As String    ' We zetten de XLH datum (maand, 13 t/m 19 en 01 t/m 12) als Mmm
            Dim Tekst(13) As String    ' 13 t/m 19
            Dim xx As String
            Dim MooieNaam(2) As String    ' Pensioen JaarAangifte en CorrPeriodiek

            Fase = 4

            Per(1) = "Januari"
            Per(2) = "Februari"
            Per(3) = "Maart"
            Per(4) = "April"
            Per(5) = "Mei"
            Per(6) = "Juni"
            Per(7) = "Juli"
            Per(8) = "Augustus"
            Per(9) = "September"
            Per(10) = "Oktober"
            Per(11) = "November"
            Per(12) = "December"

            For regel = 0 To 12 ' Tot en met 12
                ' WG(21) holds 10-character slots starting at position 2, and each slot gives a
                ' 5-character start and a 5-character end. For regel 0 that is Mid(WG(21), 2, 5)
                ' and Mid(WG(21), 7, 5); for regel 1, positions 12 and 17.
                Tekst(regel) = DoubleToString(regel + 1) & " = " & Mid(WG(21), 2 + regel * 10, 5) & " tm " & Mid(WG(21), 2 + regel * 10 + 5, 5)
            Next

            MooieNaam(1) = "0101 tm 3006"
            MooieNaam(2) = "0107 tm 3112"
            Oude = XLHs(5)

            Fase = 6
            For regel = 1 To XLHlaatste
                ErBnaam = Pad & WgNr & "\" & XLHs(regel)
                Fase = 4
                LeesXML(ErBnaam, True)
                Oude = Ber(5)
                ' Characters 12 to 30 of Ber(5), read from this file by LeesXML, are shown as the
                ' "Gemaakt" stamp.
                Oude = Mid(Oude, 12, 19)
                Fase = 8
                Dim maandnr As Integer
                ' The period code is taken from characters 21-22 of the file name, and characters
                ' 23-26 form the line prefix.
                maandnr = ConvertToInt32(Mid(XLHs(regel), 21, 2))
                xx = Mid(XLHs(regel), 23, 4) & " - "
                ' The branches are tested in order: 90 and up (except 91 and 92) is a year return;
                ' 91 and 92 get the two half-year labels; 80-89 is a year correction, so 83 shows
                ' as nr. 3; below 13 is a month name.
                If maandnr >= 90 And maandnr <> 91 And maandnr <> 92 Then
                    lstHist.Items.Add(xx & "Jaar " & XLHs(regel) & " Gemaakt " & Oude)
                ElseIf maandnr = 91 Then
                    lstHist.Items.Add(xx & MooieNaam(1) & " " & XLHs(regel) & " - Gemaakt " & Oude)
                ElseIf maandnr = 92 Then
                    lstHist.Items.Add(xx & MooieNaam(2) & " " & XLHs(regel) & " - Gemaakt " & Oude)
                ElseIf maandnr >= 80 And maandnr < 90 Then
                    lstHist.Items.Add(xx & "Jaarcorrectie nr." & DoubleToString(maandnr - 80) & " " & XLHs(regel) & " Gemaakt " & Oude)
                ElseIf maandnr < 13 Then
                    lstHist.Items.Add(xx & Per(maandnr) & " " & XLHs(regel) & " - Gemaakt " & Oude)
                Else
                    Fase = 20
                    ' The remaining codes are periodic terms offset by 40, so code 41 uses
                    ' Tekst(0), the first term, and 53 uses Tekst(12). Val reads the leading term
                    ' number from that text.
                    If Val(Tekst(maandnr - 40 - 1)) >= 0 And Val(Tekst(maandnr - 40 - 1)) < 14 Then ' Dat waren periodiek-termijnen
                        Fase = 22
                        lstHist.Items.Add(xx & Tekst(maandnr - 40 - 1) & " " & XLHs(regel) & " Gemaakt " & Oude)
                    Else
                        Fase = 24
                        lstHist.Items.Add(xx & " " & XLHs(regel) & " Gemaakt " & Oude)
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - HistListVullen"
            ErPres()
        End Try
    End Sub

    Private Sub cmdZien_Click(sender As Object, e As EventArgs) Handles cmdZien.Click
        Try
            Fase = 0
            ErBnaam = ""

            Dim Tekst(100) As String    ' 90 = jaaraangifte, 91 = jaarcorr, 92 = nacalc
            Dim Bla As String

            ToolStripStatusLabel1.Visible = True
            cmdZien.Enabled = False
            CmdWeg.Enabled = False
            cmdTerug.Enabled = False
            cmdX.Enabled = False
            ' Refresh paints the visible status label and the disabled buttons at once, before the
            ' slower work below starts.
            Me.Refresh()

            Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If

            Fase = 21
            Dim regel As Integer
            regel = lstHist.SelectedIndex + 1
            AangifteZien = Pad & WgNr & "\" & XLHs(regel)

            Fase = 823
            regel = InStr(AangifteZien, "LOGI")
            ' "LA" is searched for starting at the position of "LOGI", so an earlier "LA"
            ' elsewhere in the path is skipped.
            regel = InStr(regel, AangifteZien, "LA")
            If regel > 0 Then
                Oude = Mid(AangifteZien, regel, 6)
                ' From the 6 characters starting at "LA", the last 2 give the period. For example,
                ' "LA0083" yields "83", which opens LAcorr83.dat.
                Oude = Strings.Right(Oude, 2)
                ' For period 40, or 81 to 89, the amounts in the matching LAcorr file are shown
                ' line by line first, because the print does not contain them.
                If Val(Oude) = 40 Or (Val(Oude) > 80 And Val(Oude) < 90) Then
                    Bnaam = Pad & WgNr & "\" & "LAcorr" & Oude & ".dat"
                    Bla = ""
                    Oude = ""
                    Bla = "Wij laten eerst even de bedragen zien (die staan niet op de print):"
                    Bla = Bla & vbCr

                    Fase = 825

                    ErBnaam = Bnaam
                    Using meelezer As New StreamReader(ErBnaam)
                        Do Until meelezer.EndOfStream
                            Bla = Bla & meelezer.ReadLine & vbCr
                        Loop
                    End Using
                    Fase = 411
                    MessageBox.Show(Bla)
                End If
            End If

            Fase = 25
            VanHist = True
            If JaarCorr = False Then
                Fase = 27
                regel = lstHist.SelectedIndex + 1
                ' The kenmerk is the file name minus its last 4 characters, which is the extension
                ' including its dot.
                XKenmerk = Strings.Left(XLHs(regel), Len(XLHs(regel)) - 4)
                Xom = LicGeg(18)
            Else
                Fase = 29
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempxml.tmp naar " & Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH"
                ' Both copies overwrite existing files, and ErBnaam first describes each copy so
                ' the step can be told apart if it fails.
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempxml.tmp", Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH", True)
                ErBnaam = "Kopieer " & Pad & WgNr & "\tempcorr" & XmlAangTijdvakCorr & ".tmp naar " & Pad & WgNr & "\LACorr" & XmlAangTijdvakCorr & ".DAT"
                FileIO.FileSystem.CopyFile(Pad & WgNr & "\tempcorr" & XmlAangTijdvakCorr & ".tmp", Pad & WgNr & "\LACorr" & XmlAangTijdvakCorr & ".DAT", True)
            End If

            Frm6PrLA.Show()

            ' The buttons are enabled again with the same rule as FrmHist_Activated once the print
            ' form has been shown.
            cmdZien.Enabled = True
            CmdWeg.Enabled = Not (LaPaKeuze = "72" Or LaPaKeuze = "73" Or LaPaKeuze = "77")
            cmdTerug.Enabled = True
            cmdX.Enabled = True
            Me.Refresh()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - cmdZien_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lstHist_DoubleClick(sender As Object, e As EventArgs) Handles lstHist.DoubleClick
        Try
            ' A double-click on a line runs the same view and print path as the Zien button.
            cmdZien_Click(sender, e)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmHist - LstHist_DoubleClick"
            ErPres()
        End Try
    End Sub
End Class
