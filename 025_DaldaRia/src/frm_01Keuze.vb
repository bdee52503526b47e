' Lists the stored payslips of one selected employee and passes the chosen ones to a payslip or
' cost-price print form. On load the employee master data is read. KiesSlip then walks the
' employee's slip file booking by booking, adds one list row per booking through FillListView, and
' fills the shared arrays SK and DS with each booking's reference. Both print buttons rebuild DS
' from the selected rows and reset shared accumulation arrays. They call PrintEen for one
' selection or PrintVeel for several, then hide this form and show the print form with the
' resulting list. Every handler first resets the shared Fase and ErBnaam and reports errors by
' setting ErModule and calling ErPres.
Option Explicit On

Imports LogiSalClasses
Imports SelnoDor.GeneralFunctions

Public Class frm_01Keuze

    '   =====================
    '   Uitgangs situatie kan zijn:
    '   1x een werknemer geselecteerd 
    '   -> printopdrachten gaan alleen voor die werknemer
    '   =====================

    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) _
                                Handles cmd_Terug.Click
        Try
            '-----------------
            Fase = 0
            ErBnaam = ""
            '-----------------

            ErBnaam = gebruiker.loginNaam
            ' The settings are written for the current user before closing. The close then runs
            ' FormClosing, which makes the employee selection form visible again.
            instellingen.WriteFile(gebruiker)
            Me.Close()

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - cmd_Terug_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Unlike cmd_Terug_Click, no settings are written here, and the employee selection form's name
    ''' is passed to CloseForm before this form closes.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) _
                                Handles cmd_Einde.Click
        Try
            '-----------------
            Fase = 0
            ErBnaam = ""
            '-----------------
            CloseForm("frm_01EmployeeKies")
            Me.Close()

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub

    Private Sub frm_01Keuze_FormClosing(sender As Object, e As FormClosingEventArgs) _
                                        Handles Me.FormClosing
        Try
            '----------------- 
            Fase = 0
            ErBnaam = ""
            '-----------------
            If Not quitingApplication Then
                ' The form is looked up by name among the open forms. If it is no longer open, the
                ' lookup gives Nothing and the resulting error goes to ErPres.
                Application.OpenForms("frm_01EmployeeKies").Visible = True
            End If

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - frm_01Keuze_FormClosing"
            ErPres()
        End Try

    End Sub

    Private Sub frm_01Keuze_KeyDown(sender As Object, e As KeyEventArgs) _
                                    Handles Me.KeyDown

        Try
            ' ---------------------------------------------------------
            Fase = 0
            ErBnaam = ""
            ' --------------------------------------------------------- 
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control, the same as Tab.
                SendKeys.Send("{TAB}")

            ElseIf (e.KeyCode = Keys.F2) Or (e.KeyCode = Keys.F1) Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/printen-salarisspecificaties")

            ElseIf (e.Modifiers = Keys.Control) AndAlso e.KeyCode = Keys.A Then
                ' Modifiers must equal Control exactly, so Ctrl+Shift+A does not select all rows.
                SelectAll(lvw_Slips)

            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_01Keuze_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01Keuze_Load(sender As Object, e As EventArgs) _
                                 Handles MyBase.Load
        Try
            '-----------------
            Fase = 0
            ErBnaam = ""
            '----------------- 
            Me.Text = "Printen salarisspecificaties " & ditJaar.ToString
            SetToolTips()
            ' Employee master data is read before the slips are listed and before Emp(1) is shown
            ' in the label.
            LeesEmpStam()
            KiesSlip()
            lbl_Werkgever1.Text = WG(1)
            lbl_Werknemer1.Text = Emp(1)
            ' Only the first three characters of WG(17) count as the layout, accepted when Val
            ' gives 100 to 130. For example, "115..." shows 115, while "095" or non-numeric text
            ' gives Val 0 and falls back to 101.
            If Val(WG(17).Substring(0, 3)) >= 100 And Val(WG(17).Substring(0, 3)) <= 130 Then
                txt_Layout.Text = WG(17).Substring(0, 3)
            Else
                txt_Layout.Text = "101"
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - frm_01Keuze_Load"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_WijzigLayout_Click(sender As Object, e As EventArgs) _
             Handles cmd_WijzigLayout.Click
        Dim tekstVraag, inputString As String
        Dim nLayout As Integer
        Dim BapperMelding As New SelnoDor.InputBox
        inputString = ""
        Try
            ' ----------------------------------------------------------------------------------------                
            Fase = 0
            ErBnaam = ""
            ' ----------------------------------------------------------------------------------------                

            tekstVraag = "Uw keuze staat nu op lay-out " & txt_Layout.Text & Environment.NewLine _
                & "Uw wijziging hier geldt slechts voor één slip." & Environment.NewLine _
                & "Als u definitief wilt wijzigen dan verwijzen wij u naar" & Environment.NewLine _
                & "werkgever." & Environment.NewLine _
                & "Geef een nummer van 101 tot 130:"
            ' nLayout starts at 0, so the dialog appears at least once and repeats until 101 to
            ' 130 is entered. Non-numeric input makes TryParse set 0 and asks again, "131" asks
            ' again, "120" is accepted, and Cancel leaves the layout unchanged.
            While Not (nLayout > 100 And nLayout < 131)
                If BapperMelding.ShowDialog(applicationTitle, tekstVraag, "", inputString, False, 0, 0) = DialogResult.Cancel Then
                    Exit Sub
                End If
                Integer.TryParse(inputString, nLayout)
            End While
            txt_Layout.Text = nLayout.ToString
            ' The choice is stored in the shared WG(17) and also passed to GetLayout.
            WG(17) = nLayout.ToString
            GetLayout(ConvertToInt32(txt_Layout.Text))
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - cmd_WijzigLayout_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_SalarisSpecificatie_Click(sender As Object, e As EventArgs) _
                                              Handles cmd_SalarisSpecificatie.Click
        Dim SalarisSpecificaties As New List(Of objSalarisSpecificatie)
        Try
            ' ----------------------------------------------------------------------------------------                
            Fase = 0
            ErBnaam = ""
            ' ----------------------------------------------------------------------------------------                
            If lvw_Slips.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer eerst een regel (c.q. een salarisspecificatie)", "Geen selectie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' The lengths given to Array.Clear count elements across the whole array, including
            ' every column of a multi-dimensional one.
            Array.Clear(DS, 0, 9003)
            Array.Clear(Cum, 0, 41)
            Array.Clear(ResC, 0, 10)
            Array.Clear(PR, 0, 408)
            DSteller = 0
            ' Each selected row becomes one DS row, numbered from 1. Column 1 holds the slip file
            ' path from Pad, WgNr and EmpNr, and column 2 holds the reference from sub-item 5,
            ' which FillListView fills with Verw. Selecting rows 0 and 3 fills DS(1,…) and DS(2,…)
            ' and leaves DSteller at 2.
            For Each Index As Integer In lvw_Slips.SelectedIndices()
                DSteller += 1
                DS(DSteller, 1) = Pad + WgNr + "\" + WgNr + "sl" + EmpNr + ".dat"
                DS(DSteller, 2) = lvw_Slips.Items(Index).SubItems(5).Text
            Next
            Fase = 20
            printVerschillendeWerkGevers = False
            onderdeelKostPrijs = False
            ' Accumulations are computed only after DS holds the selection and onderdeelKostPrijs
            ' is False.
            CumulatievenReserveringen()
            If lvw_Slips.SelectedItems.Count = 1 Then
                ' SK was filled from 1 in list order by KiesSlip, so list row i maps to SK(i + 1).
                ' Row 0 gives SK(1).
                WensSlip = SK(lvw_Slips.SelectedIndices(0) + 1)
                PrintenSlipsGeneral.PrintEen(SalarisSpecificaties)
            Else
                PrintenSlipsGeneral.PrintVeel(SalarisSpecificaties)
            End If

            ' This form is hidden, not closed. SourceFormName records it as the caller, and the
            ' print form receives the list filled by PrintEen or PrintVeel.
            Me.Visible = False
            SourceFormName = ("Keuze")
            Dim PrintSlipFile As New frm_01PrintSlipFile With {
                .SetSalarisSpecificatie = SalarisSpecificaties
            }
            PrintSlipFile.Show()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - cmd_SalarisSpecificatie_Click"
            Me.Cursor = Cursors.Default
            ErPres()
        End Try

    End Sub

    Private Sub cmd_KostPrijs_Click(sender As Object, e As EventArgs) _
                                        Handles cmd_KostPrijs.Click
        Dim SalarisSpecificaties As New List(Of objSalarisSpecificatie)
        ' Holds a copy of every list row, 1-based, so the selection can be rebuilt after DS is
        ' cleared.
        Dim DSTemp(0 To 3000, 0 To 2) As String
        Dim Index As Integer
        Try
            ' ----------------------------------------------------------------------------------------                
            Fase = 0
            ErBnaam = ""
            If lvw_Slips.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer eerst een regel (c.q. een salarisspecificatie)", "Geen selectie", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' ----------------------------------------------------------------------------------------               
            Fase = 14
            ' ---------------------------------------------------------------------------------------------
            ' Het listbox_click item moet in een apart for system.array (de array wordt volledig geleegd!)
            ' ---------------------------------------------------------------------------------------------
            For Index = 1 To lvw_Slips.Items.Count
                ' Each list item gets its row from the list itself, so the copy keeps that mapping
                ' while DS is cleared and refilled below.
                DSTemp(Index, 1) = Pad + WgNr + "\" + WgNr + "sl" + EmpNr + ".dat"
                DSTemp(Index, 2) = lvw_Slips.Items(Index - 1).SubItems(5).Text
            Next
            Fase = 16
            ' From here DS holds only the rows taken from DSTemp below.
            Array.Clear(DS, 0, 9003)
            ' ---------------------------------------------------------------------------------------------
            ' Nu zet die selectie weer om in een dochterarray van de DS()-array  
            ' ---------------------------------------------------------------------------------------------
            Fase = 18
            DSteller = 0
            ' Index is reused. Selected list index i is 0-based while DSTemp is 1-based, so i
            ' reads DSTemp(i + 1): index 2 reads DSTemp(3).
            For Each Index In lvw_Slips.SelectedIndices()
                DSteller += 1
                DS(DSteller, 1) = DSTemp(Index + 1, 1)
                DS(DSteller, 2) = DSTemp(Index + 1, 2)
            Next
            Fase = 20
            printVerschillendeWerkGevers = False
            ' Unlike the payslip path, onderdeelKostPrijs is True here, Concept is cleared instead
            ' of PR, and CumulatievenReserveringen is not called.
            onderdeelKostPrijs = True
            Array.Clear(Cum, 0, 41)
            Array.Clear(ResC, 0, 10)
            Array.Clear(Concept, 0, 1005)
            If lvw_Slips.SelectedItems.Count = 1 Then
                WensSlip = SK(lvw_Slips.SelectedIndices(0) + 1)
                PrintenSlipsGeneral.PrintEen(SalarisSpecificaties)
            Else
                PrintenSlipsGeneral.PrintVeel(SalarisSpecificaties)
            End If

            ' As in the payslip path, this form is hidden and the cost-price form is shown with
            ' the filled list.
            Me.Visible = False
            SourceFormName = ("Keuze")
            Dim PrintKostPrijs As New frm_01PrintKostPrijs With {
                .SetkostPrijsSpecificatie = SalarisSpecificaties
            }
            PrintKostPrijs.Show()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - cmd_KostPrijs_Click"
            Me.Cursor = Cursors.Default
            ErPres()
        End Try
    End Sub

    Private Sub KiesSlip()
        '----------------------------------
        ' In uitgangspunt zijn er de volgende situaties:
        ' - Bestanden leeg  -> nieuwe exit
        ' - Alleen oud     
        ' - Alleen nieuw
        ' - Oud en nieuw
        '-----------------------------------
        Dim WerknemerTeller As Integer
        '-----------------
        Dim nSteller As Integer = 0
        Try
            '-----------------
            Fase = 0
            ErBnaam = ""
            '-----------------

            BoeknEind = False
            LeesSlipFile(WgNr, EmpNr)

            ' ErBnaam was emptied just before, so Oude receives whatever LeesSlipFile left in it.
            Oude = ErBnaam
            ' Bookings are read in order from number 1 until one returns "LEEG" in SL(1, 1). If
            ' the first booking is already "LEEG", the list stays empty and SK and DS are
            ' untouched.
            While Not BoeknEind
                WerknemerTeller += 1
                LeesBoeking(WerknemerTeller)
                If (SL(1, 1) = "LEEG") Then
                    BoeknEind = True
                Else
                    ' ================================================================================
                    ' Boeking staat vol met invoer gegevens lijkt het;
                    ' Toon het resultaat in SelektieMenu textbox (dus lvw_Slips.item(x))
                    ' ================================================================================
                    FillListView()

                    ' nSteller counts only real bookings, so SK(k) and DS(k, …) always match list
                    ' row k - 1, which both print handlers rely on. DSteller ends equal to the
                    ' number of rows listed.
                    nSteller += 1
                    SK(nSteller) = SL(1, 4)
                    DS(nSteller, 1) = Pad + WgNr + "\" + WgNr + "sl" + EmpNr + ".dat"
                    DS(nSteller, 2) = SL(1, 4)
                    DSteller = nSteller
                End If
            End While

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - KiesSlip"
            ErPres()
        End Try

    End Sub

    Private Sub FillListView()
        Dim Per, Datum, Verw, Netto, Bedrag As String
        Try
            ' ----------------------------------------------------------------------------------------                
            Fase = 0
            ErBnaam = ""
            ' ----------------------------------------------------------------------------------------                
            Per = AddCharToString(SL(1, 2), "0", 3, SelnoDor.GeneralFunctions.StartPosition.Left, 0)
            Datum = SL(1, 3)
            Verw = SL(1, 4)
            Netto = SL(3, 5)
            Bedrag = SL(20, 3)
            ' Columns in order are period, date, net, SL(20, 1), amount, reference, and an
            ' optional seventh. The print handlers read the reference as sub-item 5, so this order
            ' must stay.
            Dim lv As New ListViewItem(Per)
            '------------------------------
            lvw_Slips.Items.Add(lv)
            lv.SubItems.Add(Datum)
            ' Two decimals, no leading zero, no parentheses and no digit grouping: 1234.5 becomes
            ' "1234.50", and 0.5 becomes ".50".
            lv.SubItems.Add(FormatNumber(Netto, 2, False, False, False, 0))
            lv.SubItems.Add(SL(20, 1))
            lv.SubItems.Add(FormatNumber(Bedrag, 2, False, False, False, 0))
            lv.SubItems.Add(Verw)
            ' The seventh column is four characters from position 9 of SL(2, 5). If that text is
            ' shorter than 13 characters, Substring throws, the error is swallowed, and the row
            ' keeps six columns.
            Try
                '------------------------------
                lv.SubItems.Add(SL(2, 5).Substring(9, 4))
                '------------------------------
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - FillListView"
            ErPres()
        End Try

    End Sub

    Private Sub lvw_Slips_DoubleClick(sender As Object, e As EventArgs) _
                                      Handles lvw_Slips.DoubleClick
        ' Deze click-event wordt voorafgegaan door lvw_Slips_SelectedIndexChanged bij klik!

        Try
            '-----------------
            Fase = 0
            ErBnaam = ""
            '-----------------
            If lvw_Slips.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            ' A double-click on a selected row runs the payslip path exactly as the button does.
            cmd_SalarisSpecificatie.PerformClick()

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - lvw_Slips_DoubleClick"
            ErPres()
        End Try

    End Sub

    Private Sub SetToolTips()
        ' One ToolTip instance carries the hints for both buttons and the list.
        Dim toolTip1 As New ToolTip
        Try
            toolTip1.SetToolTip(cmd_SalarisSpecificatie, "Printen salarisspecificatie (eerst op scherm) of pdf of e-mailen")
            toolTip1.SetToolTip(cmd_KostPrijs, "Printen Bruto/Netto en Kostprijs en Subsidies (eerst op scherm)")
            toolTip1.SetToolTip(lvw_Slips, "Meervoudige selectie met Ctrl of Shift Click")

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_01Keuze - SetToolTips"
            ErPres()
        End Try

    End Sub

    Private Sub lvw_Slips_SelectedIndexChanged(sender As Object, e As EventArgs) _
                                               Handles lvw_Slips.SelectedIndexChanged

    End Sub

End Class
