' Lists the employer's stored pension declarations and lets the user view or delete one.
' HistListVullen fills lstHist either from the AZLtijdvakken table or by reading each XLHs file
' and labelling it by its two-digit period code and creation date. List position plus one is the
' 1-based index into those same arrays, and the view and delete handlers rely on that. Deleting
' removes the file, calls Indexeer, clears the list and refills it. Viewing may first show a
' correction amounts file, then sets the shared state for Frm6PrLA and hands over to it.
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSal.DeclareDB

''' <summary>
''' The form keeps no fields of its own; the lists, paths and flags it reads and writes are shared
''' names such as XLHs, AZLtijdvakken, Pad, WgNr, Oude and Fase.
''' </summary>
Public Class FrmHist

    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            ' Calls SchrijfOpenModuleFix with False and a key made from "PensioenAangifte" plus
            ' the login name, before the application quits.
            GeneralFunctions.SchrijfOpenModuleFix(False, "PensioenAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch myerror As Exception
            ' Every handler sets ErModule to its own location in the Catch and then calls ErPres,
            ' so errors are reported rather than thrown out of the event.
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - CmdX_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        Try
            ' Clears the shared variables through AlleVarLeeg before going back to the employer
            ' choice form, so no selection carries over.
            Call AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdWeg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdWeg.Click
        Try
            Dim TeWissen As String
            Dim nDx As Integer
            Dim OudeTekens(100) As String

            ' Fase is set before each step, so the value it holds when an exception reaches the
            ' Catch shows the last step reached.
            GeneralFunctions.Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                Exit Sub
            End If

            GeneralFunctions.Fase = 21
            ' lstHist is 0-based while XLHs and AZLtijdvakken start at 1, so the first list item
            ' maps to element 1.
            nDx = lstHist.SelectedIndex + 1
            If PAvoorAZL Then
                ' In AZL mode column 1 of AZLtijdvakken holds the file name; otherwise XLHs holds
                ' it directly. Both are resolved under Pad\WgNr.
                GeneralFunctions.ErBnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & AZLtijdvakken(nDx, 1)
            Else
                GeneralFunctions.ErBnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XLHs(nDx)
            End If
            TeWissen = GeneralFunctions.ErBnaam
            Oude = "Aangiften die eenmaal zijn ingediend mag u NIET verwijderen. LogiSal kan dat niet controleren."
            Oude = Oude & ControlChars.Cr
            Oude = Oude & "Als u een ingediende aangifte (binnen de indientermijn) wilt corrigeren dan maakt u nu een nieuwe"
            Oude = Oude & ControlChars.Cr
            Oude = Oude & "Pensioenaangifte van die termijn en dient deze in. U hoeft de reeds ingediende aangifte niet te verwijderen."
            Oude = Oude & ControlChars.Cr
            Oude = Oude & "U mag aangiften die ECHT NIET zijn ingediend dus wel verwijderen."
            Oude = Oude & ControlChars.Cr
            Oude = Oude & "Maak altijd eerst een kopie want als u hier iets fout doet dan kan dat niet hersteld worden."
            Oude = Oude & ControlChars.Cr
            Oude = Oude & ControlChars.Cr
            Oude = Oude & "LogiSal verwijdert alleen haar 'eigen' exemplaar en niet de Pensioenaangifte in Bapi."
            Oude = Oude & ControlChars.Cr
            Oude = Oude & ControlChars.Cr
            Oude = Oude & "Weet u zeker dat u deze Pensioenaangifte wilt verwijderen?"

            MessKop = "GEVAARLIJK"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            GeneralFunctions.Fase = 30

            If Antw = Windows.Forms.DialogResult.Yes Then

                GeneralFunctions.Fase = 36
                ' The file goes without a recycle bin, so the confirmation above is the only
                ' guard.
                Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(TeWissen)

                ' The list is cleared before the refill because HistListVullen only appends items.
                ' Indexeer runs first, so the rebuilt list and the index arithmetic stay in step
                ' with the files left on disk.
                Call Indexeer()

                lstHist.Items.Clear()

                Call HistListVullen()

            End If

        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - CmdWeg_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FrmHist_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub FrmHist_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        GeneralFunctions.Fase = 0
        ErBnaam = ""
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into Tab so it moves focus to the next control; SuppressKeyPress
                ' keeps the original key from reaching the control.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
                Exit Sub
            End If
            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Windows.Forms.Help.ShowHelp(Me, Helplink)
                e.SuppressKeyPress = True
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - Form_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmHist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' BringToFront has its own empty Try, so a failure there never stops the list from
            ' loading.
            Try
                Me.BringToFront()
            Catch myerror As Exception
            End Try

            GeneralFunctions.Fase = 2
            Me.Text = "Historie Pensioenaangiften " & UitvoerderKorteNaam & " " & Jaar & "  " & WgNaam

            GeneralFunctions.Fase = 4
            Call HistListVullen()
            ' Selects the newest entry. On an empty list Count - 1 is -1, which means no
            ' selection, and the view and delete buttons then ask for a choice.
            lstHist.SelectedIndex = lstHist.Items.Count - 1

        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - Form_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds one item per stored declaration and never clears lstHist, so callers must clear it
    ''' first. In AZL mode each item is column 0 and column 1 of AZLtijdvakken joined by " - ".
    ''' Otherwise each file is read to find its creation date and is labelled by its period code.
    ''' </summary>
    Public Sub HistListVullen()
        'voeg historie toe:
        Try
            Dim x1, x3, nD As Integer
            Dim PrdTxt, Xtekst() As String
            Dim Mndn(), OudeTekens() As String

            If PAvoorAZL Then
                For x1 = 1 To AzlLaatste
                    lstHist.Items.Add(AZLtijdvakken(x1, 0) & " - " & AZLtijdvakken(x1, 1))
                Next
            Else
                ReDim Mndn(12)
                ReDim OudeTekens(13)
                ReDim Xtekst(2)

                GeneralFunctions.Fase = 4
                Mndn(1) = "Januari"
                Mndn(2) = "Februari"
                Mndn(3) = "Maart"
                Mndn(4) = "April"
                Mndn(5) = "Mei"
                Mndn(6) = "Juni"
                Mndn(7) = "Juli"
                Mndn(8) = "Augustus"
                Mndn(9) = "September"
                Mndn(10) = "Oktober"
                Mndn(11) = "November"
                Mndn(12) = "December"

                For x1 = 0 To 12
                    ' WG(21) holds 13 slots of 10 characters each, and each slot has two
                    ' 5-character dates. For x1 = 1 the text is "2 = " plus characters 12-16, " tm
                    ' ", and characters 17-21.
                    OudeTekens(x1) = (x1 + 1) & " = " & Mid(WG(21), 2 + x1 * 10, 5) & " tm " & Mid(WG(21), 7 + x1 * 10, 5)
                Next x1
                Xtekst(1) = "0101 tm 3006"
                Xtekst(2) = "0107 tm 3112"
                PrdTxt = "0101 tm 3112"
                ' Oude starts as XLHs(5). When a file has no DatTdAanm tag, Oude keeps the
                ' previous file's date, or this starting value for the first file.
                Oude = XLHs(5)
                GeneralFunctions.Fase = 6
                Dim Plek As Integer = 0
                If XLHlaatste > 0 Then
                    Dim pB As Integer
                    ' The period code's position is decided once, from the first file name only:
                    ' character 25 when that name contains "PACENT" (case-sensitive), otherwise
                    ' character 28. It is then applied to every file.
                    pB = InStr(XLHs(1), "PACENT", CompareMethod.Binary)
                    If pB > 0 Then
                        GeneralFunctions.Fase = 1311
                        Plek = 25
                    Else
                        GeneralFunctions.Fase = 1312
                        Plek = 28
                    End If

                    For x1 = 1 To XLHlaatste
                        GeneralFunctions.ErBnaam = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XLHs(x1)
                        GeneralFunctions.Fase = 4
                        LeesXML(GeneralFunctions.ErBnaam, True)

                        GeneralFunctions.Fase = 6
                        Dim iB As Integer
                        iB = ZoekInX("<DatTdAanm>", 1, 10)
                        ' Takes the DatTdAanm value as the text of line Ber(iB) from position P1
                        ' up to, but not including, P2.
                        If iB > 0 Then Oude = Mid(Ber(iB), P1, P2 - P1)

                        GeneralFunctions.Fase = 8
                        nD = ConvertToInt32(Mid(XLHs(x1), Plek, 2))
                        GeneralFunctions.Fase = 9
                        PrdTxt = Mid(XLHs(x1), Plek, 2) & " - "
                        'Periode  0101 tm 3006    0107 tm 3112    0101 tm 3112    JanFeb maar  jaarcorr(jctycde40)
                        GeneralFunctions.Fase = 10
                        ' ErBnaam now holds the period prefix instead of the file name, so a later
                        ' error shows which period was being labelled.
                        ErBnaam = PrdTxt.ToString

                        ' Period codes map as follows: 90 and 93-99 are year returns, 91 and 92
                        ' are half years, 80-89 are year corrections (83 gives "nr.3"), and 1-12
                        ' are month names.
                        If nD >= 90 And nD <> 91 And nD <> 92 Then
                            GeneralFunctions.Fase = 12
                            lstHist.Items.Add(PrdTxt & "Jaar(loonOpgaaf) " & XLHs(x1) & " Gemaakt " & Oude)
                        Else
                            If nD = 91 Then
                                GeneralFunctions.Fase = 14
                                lstHist.Items.Add(PrdTxt & Xtekst(1) & " " & XLHs(x1) & " - Gemaakt " & Oude)
                            Else
                                If nD = 92 Then
                                    GeneralFunctions.Fase = 16
                                    lstHist.Items.Add(PrdTxt & Xtekst(2) & " " & XLHs(x1) & " - Gemaakt " & Oude)
                                Else
                                    If nD >= 80 And nD < 90 Then
                                        GeneralFunctions.Fase = 18
                                        lstHist.Items.Add(PrdTxt & "Jaarcorrectie nr." & nD - 80 & " " & XLHs(x1) & " Gemaakt " & Oude)
                                    Else
                                        If nD < 13 Then
                                            GeneralFunctions.Fase = 20
                                            lstHist.Items.Add(PrdTxt & Mndn(nD) & " " & XLHs(x1) & " - Gemaakt " & Oude)
                                        Else
                                            GeneralFunctions.Fase = 22
                                            ' Other codes index OudeTekens at nD - 41, so 41 gives
                                            ' slot 0 ("1 = ...") and 53 gives slot 12. A code
                                            ' outside 41-53 here raises an index error, which ends
                                            ' the whole listing through the Catch.
                                            lstHist.Items.Add(PrdTxt & OudeTekens(nD - 40 - 1) & " " & XLHs(x1) & " Gemaakt " & Oude)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next x1
                    GeneralFunctions.Fase = 91
                End If
            End If

        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - HistListVullen"
            ErPres()
        End Try
    End Sub

    Private Sub cmdZien_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZien.Click
        'Uitwerking aangifte:
        Try
            Dim Gevonden, XDx As Integer
            Dim Txt As String
            Dim DoeX() As String

            GeneralFunctions.ErBnaam = ""
            ReDim DoeX(100)
            ' All four buttons are disabled while the handler runs. They are re-enabled only on
            ' the no-selection path, because every other path closes the form.
            cmdZien.Enabled = False
            CmdWeg.Enabled = False
            cmdTerug.Enabled = False
            cmdX.Enabled = False

            PB1.Visible = False
            ToolStripStatusLabel1.Visible = False
            Me.Refresh()

            GeneralFunctions.Fase = 2
            If lstHist.SelectedIndex = -1 Then
                MessageBox.Show("Selecteer eerst een aangifte")
                cmdZien.Enabled = True
                CmdWeg.Enabled = True
                cmdTerug.Enabled = True
                cmdX.Enabled = True
                Exit Sub
            End If

            GeneralFunctions.Fase = 21
            XDx = lstHist.SelectedIndex + 1
            If PAvoorAZL Then
                AangifteZien = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & AZLtijdvakken(XDx, 1)
            Else
                AangifteZien = GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XLHs(XDx)
            End If

            GeneralFunctions.Fase = 823
            ' Looks for the first "LA" anywhere in the full path. The last two of the six
            ' characters starting there are the correction number: "LA1582" gives "82", and since
            ' that is above 80 the contents of "LAcorr82.dat" are shown.
            XDx = InStr(AangifteZien, "LA", CompareMethod.Binary)
            If XDx > 0 Then
                Oude = Mid(AangifteZien, XDx, 6)
                Oude = Strings.Right(Oude, 2)
                If Val(Oude) > 80 Then

                    GeneralFunctions.Bnaam = "LAcorr" & Oude & ".dat"
                    Txt = ""
                    Oude = ""
                    Txt = "Wij laten eerst even de bedragen zien (die staan niet op de print):"
                    Txt = Txt & ControlChars.Cr

                    GeneralFunctions.Fase = 825
                    GeneralFunctions.ErBnaam = GeneralFunctions.Bnaam

                    ' The correction file name has no folder, so it is opened relative to the
                    ' current directory.
                    Using LeesCorr As New StreamReader(GeneralFunctions.ErBnaam)

                        While Not LeesCorr.EndOfStream
                            Txt = Txt & LeesCorr.ReadLine & ControlChars.Cr
                        End While

                    End Using

                    GeneralFunctions.Fase = 411
                    MessageBox.Show(Txt)
                End If
            End If

            GeneralFunctions.Fase = 25
            ' VanHist tells the next form that the declaration was opened from this history.
            VanHist = True
            If JaarCorr = False Then
                GeneralFunctions.Fase = 27
                XDx = lstHist.SelectedIndex + 1
                If PAvoorAZL Then
                    ' Drops the last four characters, the extension, from the file name:
                    ' "PA0320.XLH" (10 characters) becomes XKenmerk "PA0320".
                    XKenmerk = Strings.Left(AZLtijdvakken(XDx, 1), Len(AZLtijdvakken(XDx, 1)) - 4)
                Else
                    XKenmerk = Strings.Left(XLHs(XDx), Len(XLHs(XDx)) - 4)
                End If
                Xom = LicGeg(18)
            Else
                GeneralFunctions.Fase = 29
                GeneralFunctions.ErBnaam = "Kopieer " & GeneralFunctions.Pad & GeneralFunctions.WgNr & "\pensxml.tmp naar " & GeneralFunctions.Pad & GeneralFunctions.WgNr & "\" & XJaarCorrKenmerk & ".XLH"
                ' For a year correction the temporary pensxml.tmp and penscorr files are copied to
                ' their permanent XLH and DAT names, overwriting any earlier copies.
                Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(Pad & WgNr & "\pensxml.tmp", Pad & WgNr & "\" & XJaarCorrKenmerk & ".XLH", True)
                GeneralFunctions.ErBnaam = "Kopieer " & GeneralFunctions.Pad & GeneralFunctions.WgNr & "\penscorr" & XmlAangTijdvakCorr & ".tmp naar " & GeneralFunctions.Pad & GeneralFunctions.WgNr & "\PACorr" & XmlAangTijdvakCorr & ".DAT"
                Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(Pad & WgNr & "\penscorr" & XmlAangTijdvakCorr & ".tmp", Pad & WgNr & "\PACorr" & XmlAangTijdvakCorr & ".DAT", True)
            End If

            GeneralFunctions.Fase = 33
            ' Frm6PrLA is shown before this form closes, so the application keeps an open window
            ' during the handover.
            Frm6PrLA.Show()
            Me.Close()
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - cmdZien_Click"
            ErPres()
        End Try
    End Sub

    Private Sub lstHist_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstHist.DoubleClick
        Try
            GeneralFunctions.Fase = 0
            ErBnaam = ""
            ' A double-click runs the same path as the view button, including the selection check.
            cmdZien_Click(sender, e)
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - lstHist_DoubleClick"
            ErPres()
        End Try
    End Sub

    Private Sub lstHist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstHist.SelectedIndexChanged
    End Sub

    Private Sub FrmHist_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            GeneralFunctions.Fase = 0
            ErBnaam = ""
            ' The progress bar is shown only once the form is on screen; the view handler hides it
            ' again before its work starts.
            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PaSaTkp - FrmHist - FrmHist_Shown"
            ErPres()
        End Try
    End Sub

End Class
