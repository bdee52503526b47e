' Lets the user list and delete booking records from the slip files of one employer (WgNr) for a
' chosen period, optionally only for employees of one department. The search button builds a list
' of employee numbers whose slip file exists, reads each file and keeps every booking of the
' period in listSlipsTeVerwijderen, which is then shown row for row in lvw_Slips. The delete
' button marks the selected rows, rebuilds each affected slip file without those bookings and then
' runs the search again. Most work goes through shared module state (EmpNr, SL, lsf, lsfLaatste,
' BoeknEind), so the helpers must run in the order the handlers call them. Each handler resets
' Fase and ErBnaam and, on an exception, sets ErModule and calls ErPres.
Imports SelnoDor.GeneralFunctions

Public Class frmKeuzePeriodeAfdeling

    Private Sub frmKeuzePeriodeAfdeling_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' When the form closes after cmd_Terug, which leaves quitingApplication False, the
            ' hidden FrmEmpKies is shown again; cmd_Einde sets it True first, so nothing is shown.
            Fase = 0
            ErBnaam = ""
            If Not quitingApplication Then
                Application.OpenForms("FrmEmpKies").Visible = True
            End If
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - frmKeuzePeriodeAfdeling_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frmKeuzePeriodeAfdeling_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter moves focus to the next control, F1 or F2 open the help page, and Ctrl+A
            ' passes the list view to SelectAll.
            If e.KeyCode = Keys.Enter Then ' Next control
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.payroll-vendor.example/kennisbank/verwijderen-boekingen-logisal")
            ElseIf e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.A Then
                SelectAll(lvw_Slips)
            End If
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - frmKeuzePeriodeAfdeling_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frmKeuzePeriodeAfdeling_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Teller As Integer
        Try
            Fase = 0
            ErBnaam = ""
            lbl_FormTitle.Text = "Verwijderen van boekingen." & Environment.NewLine & "U kunt een selectie maken op periode (verplicht) en eventueel op afdeling"
            lbl_Werkgever.Text = "Werkgever " & WgNr
            ' LeesWgAfd fills Afd, which is read at indexes 1 to 100, so the combo always gets 100
            ' items such as "12 " & Afd(12); GetWerknemers depends on the number coming before the
            ' first space.
            LeesWgAfd()
            For Teller = 1 To 100
                cbo_Afdeling.Items.Add(CStr(Teller) & " " & Afd(Teller))
            Next
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - frmKeuzePeriodeAfdeling_Load"
            ErPres()
        End Try
    End Sub

#Region "zoeken slips"
    ''' <summary>
    ''' Holds the bookings found by the last search, in the same order as the rows of lvw_Slips;
    ''' cmd_Verwijderen_Click matches the two by index.
    ''' </summary>
    Dim listSlipsTeVerwijderen As New List(Of objSlipsTeVerwijderen)
    Private Sub cmd_Zoek_Click(sender As Object, e As EventArgs) Handles cmd_Zoek.Click
        Dim listWerknemers As New List(Of String)
        Try
            Fase = 0
            ErBnaam = ""
            ' The list is cleared first, so a search never adds to the result of an earlier one;
            ' FillListSlips also clears the list view.
            listSlipsTeVerwijderen.Clear()
            LeesEmpDex()
            GetWerknemers(listWerknemers)
            GetSlipsToVerwijder(listWerknemers)
            FillListSlips()
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Zoek_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = True
            CloseForm("frmEmpKies")
            Close()
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = False
            Close()
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub GetWerknemers(ByRef listWerknemers As List(Of String))
        Try
            Fase = 0
            ErBnaam = ""
            If cbo_Afdeling.Text <> "" Then
                ' The department code is the text before the first space, so "12 Verkoop" gives
                ' "12"; text without a space makes Substring throw, ErPres reports it and no
                ' employees are listed.
                Dim gekozenAfdeling As String = cbo_Afdeling.Text.Substring(0, cbo_Afdeling.Text.IndexOf(" ")).Trim
                Dim slipFileName As String
                For werknemer As Integer = 1 To EmpLaatste
                    ' EmpNr is set before LeesEmpStam, which reads that employee's record into
                    ' Emp; after the loop EmpNr is left at the last employee.
                    EmpNr = EmpDex(werknemer).Substring(0, 4)
                    LeesEmpStam()
                    ' With WgNr "123" and employee "0045" the file is Pad & "123\123SL0045.dat";
                    ' employees without such a file are skipped.
                    slipFileName = Pad & WgNr & "\" & WgNr & "SL" & EmpDex(werknemer).Substring(0, 4) & ".dat"

                    ' Emp(17) is compared trimmed with the chosen code; only the branch with a
                    ' department reads the employee record.
                    If Emp(17).Trim = gekozenAfdeling And System.IO.File.Exists(slipFileName) Then
                        listWerknemers.Add(EmpDex(werknemer).Substring(0, 4))
                    End If
                Next
            Else
                Dim slipFileName As String
                For werknemer As Integer = 1 To EmpLaatste
                    slipFileName = Pad & WgNr & "\" & WgNr & "SL" & EmpDex(werknemer).Substring(0, 4) & ".dat"
                    If System.IO.File.Exists(slipFileName) Then
                        listWerknemers.Add(EmpDex(werknemer).Substring(0, 4))
                    End If
                Next
            End If
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - GetWerknemers"
            ErPres()
        End Try
    End Sub

    Private Sub GetSlipsToVerwijder(listWerknemers As List(Of String))
        Try
            Fase = 0
            ErBnaam = ""
            For Each werknemer As String In listWerknemers
                ' KiesSlip takes its employee from EmpNr, so the global is set before each call.
                EmpNr = werknemer
                KiesSlip()
            Next
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - GetSlipsToVerwijder"
            ErPres()
        End Try
    End Sub

    Private Sub KiesSlip()
        Try
            Fase = 0
            ErBnaam = ""
            Dim Teller As Integer
            ' BoeknEind must be reset here because the loop below ends only when it turns True.
            BoeknEind = False
            LeesSlipFile(WgNr, EmpNr)
            Do Until BoeknEind
                Teller = Teller + 1
                ' Teller is the 1-based booking number in the file; it is kept with each match and
                ' later handed to Verwijder as BoekNr.
                LeesBoeking(Teller)
                ' A booking whose SL(1, 1) is "LEEG" marks the end of the bookings read from the
                ' file.
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True
                ElseIf Integer.Parse(SL(1, 2)) = lgs_Periode.GetalAsInteger Then
                    Dim objSlipsTeVerwijderen As New objSlipsTeVerwijderen
                    objSlipsTeVerwijderen.werkGeverNummer = WgNr
                    objSlipsTeVerwijderen.werkNemerNummer = EmpNr
                    ' The period is stored after AddCharToString formats it; Verwijder gets it
                    ' back as a number through CInt.
                    objSlipsTeVerwijderen.periode = AddCharToString(SL(1, 2), "0", 3, SelnoDor.GeneralFunctions.StartPosition.Left, 0)
                    objSlipsTeVerwijderen.periodeDatum = SL(1, 3)
                    objSlipsTeVerwijderen.nettoBedrag = FormatNumber(SL(3, 5), 2, False, False, False, 0)
                    objSlipsTeVerwijderen.eersteLoonCode = SL(20, 1)
                    objSlipsTeVerwijderen.bedrag = FormatNumber(SL(20, 3), 2, False, False, False, 0)
                    objSlipsTeVerwijderen.productieDatum = SL(1, 4)
                    objSlipsTeVerwijderen.boeking = Teller
                    listSlipsTeVerwijderen.Add(objSlipsTeVerwijderen)
                End If
            Loop
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - KiesSlip"
            ErPres()
        End Try
    End Sub

    Private Sub FillListSlips()
        Dim item As ListViewItem
        Try
            Fase = 0
            ErBnaam = ""
            lvw_Slips.Items.Clear()
            For Each slip As objSlipsTeVerwijderen In listSlipsTeVerwijderen
                ' The first column holds the employer number and the subitems follow in the column
                ' order of the list view; rows are added in list order to keep the index match.
                item = New ListViewItem(slip.werkGeverNummer)
                lvw_Slips.Items.Add(item)
                item.SubItems.Add(slip.werkNemerNummer)
                item.SubItems.Add(slip.periode)
                item.SubItems.Add(slip.periodeDatum)
                item.SubItems.Add(slip.nettoBedrag)
                item.SubItems.Add(slip.eersteLoonCode)
                item.SubItems.Add(slip.bedrag)
                item.SubItems.Add(slip.productieDatum)
            Next
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - FillListSlips"
            ErPres()
        End Try
    End Sub
#End Region

    Private Sub cmd_Verwijderen_Click(sender As Object, e As EventArgs) Handles cmd_Verwijderen.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Fase 11 is what ErPres reports if an exception occurs before Verwijder changes it.
            Fase = 11
            If lgs_Periode.IsEmpty Then
                MessageBox.Show("Geef een periode op.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_Periode.Focus()
            ElseIf lvw_Slips.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer de salarisspecificaties die verwijderd moeten worden.", applicationTitle)
            ElseIf MessageBox.Show("Weet u zeker dat u de geselecteerde boeking(en) wilt verwijderen?", applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> DialogResult.No Then
                Dim teller As Integer
                'set the verwijderen variable
                For teller = 0 To lvw_Slips.Items.Count - 1
                    ' Works only while row teller of lvw_Slips is still element teller of
                    ' listSlipsTeVerwijderen, as FillListSlips built them.
                    listSlipsTeVerwijderen(teller).verwijderen = lvw_Slips.Items(teller).Selected
                Next
                ' An employee with several selected rows has the file read and rewritten once per
                ' row; the last row goes first, so the booking numbers of the rows still to come
                ' stay as they were found.
                For Each slip As objSlipsTeVerwijderen In Enumerable.Reverse(listSlipsTeVerwijderen)
                    If slip.verwijderen Then
                        ' The slip file is read again for each row, so Verwijder starts from the
                        ' file as the previous deletion wrote it.
                        LeesSlipFile(WgNr, slip.werkNemerNummer)
                        Verwijder(CInt(slip.periode), slip.werkNemerNummer, slip.boeking)
                    End If
                Next
                ' Clicking the search button rebuilds the list and view from the rewritten files,
                ' so booking numbers shown afterwards are current.
                cmd_Zoek.PerformClick()
                MessageBox.Show("Boekingen zijn verwijderd. ", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ErModule = "Verwijder boekingen - frmKeuzePeriodeAfdeling - cmd_Verwijderen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub Verwijder(PerKilNr As Integer, werkNemerNummer As String, BoekNr As Integer)
        Try
            ErBnaam = ""
            Fase = 0
            Dim I As Integer
            Dim Teller As Integer
            Dim z As Integer
            ' Collects the rows of the bookings that are kept; more than 10000 rows throws, ErPres
            ' reports it and the file is not written.
            Dim lsfHulp(10000, Slipvelden) As String
            Dim SlipTeller As Integer
            BoeknEind = False
            Fase = 6
            Do Until BoeknEind
                SlipTeller = SlipTeller + 1
                Fase = 5670
                ' lsfLaatste, set when LeesSlipFile read the file, bounds the loop; BoeknEind is
                ' only reset here.
                If SlipTeller > lsfLaatste Then Exit Do
                Fase = 5671
                LeesBoeking(SlipTeller)
                Oude = Pad & WgNr
                Fase = 7
                ' The selected booking is simply not copied, which is how it is removed; other
                ' bookings of the same period stay.
                If PerKilNr = CInt(SL(1, 2)) AndAlso SlipTeller = BoekNr Then
                    Fase = 73
                Else
                    Fase = 75
                    For Teller = 1 To SlLaatste
                        I = I + 1
                        For z = 1 To Slipvelden
                            lsfHulp(I, z) = SL(Teller, z)
                        Next z
                    Next Teller
                End If
            Loop
            Fase = 9
            For Teller = 1 To I
                For z = 1 To Slipvelden
                    ' The kept rows are copied back into lsf, and lsfLaatste is set to their
                    ' count, because SchrijfSlipFile writes the file from these.
                    lsf(Teller, z) = lsfHulp(Teller, z)
                Next z
            Next Teller
            lsfLaatste = I
            SchrijfSlipFile(WgNr, werkNemerNummer)
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - Sub Verwijder"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SelectieOmdraaien_Click(sender As Object, e As EventArgs) Handles cmd_SelectieOmdraaien.Click
        Dim teller As Integer
        Try
            Fase = 0
            ErBnaam = ""
            lvw_Slips.Focus()
            ' Inverts the selection of every row, so the bookings not yet picked can be chosen and
            ' deleted in one step.
            For teller = 0 To lvw_Slips.Items.Count - 1
                lvw_Slips.Items(teller).Selected = Not lvw_Slips.Items(teller).Selected
            Next
        Catch ex As Exception
            ErModule = "SlipKillDN - FrmEmpKies - cmd_SelectieOmdraaien_Click"
            ErPres()
        End Try
    End Sub
End Class
