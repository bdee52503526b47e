' Windows Forms screen that records levy bookings for an employer. The user picks an employer,
' optionally employees, a category, a description, an amount, a period and a date, and
' CmdOpen_Click writes one quoted, comma-separated line per booking through RegelNaarBestand.
' EHFixHaal loads the rate tables once at start, and CmdOpen_Click copies the one that matches the
' period date into EFix before any percentage is looked up. Selecting an employer runs
' FillListWerkgevers, then the List1 handlers, then VulListWerknemer, filling shared state such as
' WgNr, WG, Emp and EmpDex. The shared string Oude serves both as a message buffer and as the
' "FrmAct" flag that keeps LstCat_SelectedIndexChanged quiet while the category list is built.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class FrmEH

    ''' <summary>
    ''' Reset to False at the start of every CmdOpen_Click. It becomes True only when the user
    ''' agrees to book the amount without selected employees, which sends the booking to the single
    ''' lump-sum row with rate 0.
    ''' </summary>
    Private LumpSum As Boolean

    ''' <summary>
    ''' Loads the rate tables from semicolon-separated files under Pad. eindhef.fix fills EFix and
    ''' all three period copies, then eindhefap.fix overwrites EfixApril and eindhefju.fix
    ''' overwrites EfixJuli. Line n of a file becomes row n and field m becomes column m, both
    ''' counted from 1, so row 0 and column 0 stay empty. If eindhefap.fix or eindhefju.fix cannot
    ''' be read, the routine stops quietly, and that table and any later one keep the values from
    ''' eindhef.fix.
    ''' </summary>
    Private Sub EHFixHaal()
        Dim LaatsteKolom As Integer
        Dim ie As Integer
        Dim LaatsteLijn As Integer
        Dim Sterin() As String
        Dim teksttoevoeg As String

        Try

            ' Fase and ErBnaam are shared values holding the step reached and the file or field
            ' being processed, so they describe the position when an exception reaches a catch
            ' that sets ErModule and calls ErPres.
            Fase = 1
            ' Staging grid of raw field text. Because indexes start at 1, up to 70 lines of 7
            ' fields each fit; a longer file or line throws and ends up in the outer catch.
            Dim St(70, 7) As String

            ErBnaam = Pad & "eindhef.fix"

            Fase = 3
            ' Using disposes the reader even when a line throws while being stored.
            Using MyReader As New StreamReader(ErBnaam)
                Do While MyReader.EndOfStream = False
                    ' Double quotes are removed before the split, so a quoted field arrives as
                    ' bare text for Val.
                    Sterin = MyReader.ReadLine.Replace(Chr(34), "").Split(New [Char]() {";"c})
                    LaatsteLijn = LaatsteLijn + 1
                    LaatsteKolom = 0
                    For ie = 0 To Sterin.Length - 1
                        LaatsteKolom = LaatsteKolom + 1
                        ' ErBnaam is overwritten with the current line and field numbers, e.g. "ly
                        ' 3  lt 5" for the fifth field of the third line, so the position is known
                        ' when the catch runs.
                        teksttoevoeg = "ly " & LaatsteLijn.ToString & "  lt " & LaatsteKolom.ToString
                        ErBnaam = teksttoevoeg
                        St(LaatsteLijn, LaatsteKolom) = Sterin(ie)
                    Next
                    Fase = 103
                Loop
            End Using
            Fase = 200

            ' Here LaatsteKolom walks the first (line) dimension and LaatsteLijn the second
            ' (field) dimension, the reverse of how they were used while reading.
            For LaatsteKolom = 0 To 70
                For LaatsteLijn = 0 To 7
                    ' Val turns each text cell into a number. The same values go into all four
                    ' tables, so if a later file is absent the April and July tables keep them.
                    EFix(LaatsteKolom, LaatsteLijn) = Val(St(LaatsteKolom, LaatsteLijn))
                    EfixJan(LaatsteKolom, LaatsteLijn) = Val(St(LaatsteKolom, LaatsteLijn))
                    EfixApril(LaatsteKolom, LaatsteLijn) = Val(St(LaatsteKolom, LaatsteLijn))
                    EfixJuli(LaatsteKolom, LaatsteLijn) = Val(St(LaatsteKolom, LaatsteLijn))
                Next
            Next

            ' St is blanked before eindhefap.fix is read, so rows or fields that file doesn't
            ' supply don't keep text from eindhef.fix.
            For LaatsteKolom = 0 To 70
                For LaatsteLijn = 0 To 7
                    St(LaatsteKolom, LaatsteLijn) = ""
                Next
            Next

            Fase = 400
            ' The line counter restarts so the first line of eindhefap.fix again lands in row 1.
            LaatsteLijn = 0
            ' Any failure opening or reading eindhefap.fix is cleared and ends the whole routine
            ' without ErPres, so eindhefju.fix is then never read and EfixJuli keeps the earlier
            ' values.
            Try
                ErBnaam = Pad & "eindhefap.fix"
                Fase = 403
                Using MyReader As New StreamReader(ErBnaam)
                    Do While MyReader.EndOfStream = False
                        Sterin = MyReader.ReadLine.Replace(Chr(34), "").Split(New [Char]() {";"c})
                        LaatsteLijn = LaatsteLijn + 1
                        LaatsteKolom = 0
                        For ie = 0 To Sterin.Length - 1
                            LaatsteKolom = LaatsteKolom + 1
                            teksttoevoeg = "ly " & LaatsteLijn.ToString & "  lt " & LaatsteKolom.ToString
                            ErBnaam = teksttoevoeg
                            St(LaatsteLijn, LaatsteKolom) = Sterin(ie)
                        Next
                        Fase = 103
                    Loop
                End Using
                Fase = 409

                For LaatsteKolom = 0 To 70
                    For LaatsteLijn = 0 To 7
                        EfixApril(LaatsteKolom, LaatsteLijn) = Val(St(LaatsteKolom, LaatsteLijn))
                    Next
                Next
            Catch ex As Exception
                Err.Clear()
                Exit Sub
            End Try

            Fase = 500
            LaatsteLijn = 0

            Try
                ErBnaam = Pad & "eindhefju.fix"
                Fase = 503
                ' ReDim without Preserve gives a fresh empty grid, with the same effect as the
                ' blanking loop used before eindhefap.fix.
                ReDim St(70, 7)
                Using MyReader As New StreamReader(ErBnaam)
                    Do While MyReader.EndOfStream = False
                        Sterin = MyReader.ReadLine.Replace(Chr(34), "").Split(New [Char]() {";"c})
                        LaatsteLijn = LaatsteLijn + 1
                        LaatsteKolom = 0
                        For ie = 0 To Sterin.Length - 1
                            LaatsteKolom = LaatsteKolom + 1
                            teksttoevoeg = "ly " & LaatsteLijn.ToString & "  lt " & LaatsteKolom.ToString
                            ErBnaam = teksttoevoeg
                            St(LaatsteLijn, LaatsteKolom) = Sterin(ie)
                        Next
5:                      Fase = 504
                    Loop
                End Using
                Fase = 509
                For LaatsteKolom = 0 To 70
                    For LaatsteLijn = 0 To 7
                        EfixJuli(LaatsteKolom, LaatsteLijn) = Val(St(LaatsteKolom, LaatsteLijn))
                    Next
                Next
            Catch ex As Exception
                Err.Clear()
                Exit Sub
            End Try

            Fase = 599

        Catch ex As Exception
            ' The outer catch covers eindhef.fix and the copy loops; unlike the two inner catches
            ' it reports through ErPres.
            ErModule = "EHdn - FrmEH - EHFixHaal"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Switching between OptNr0 and OptNr1 changes both buttons, so this handler and
    ''' OptNr1_CheckedChanged both run and the list is rebuilt by each.
    ''' </summary>
    Private Sub OptNr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNr0.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptNrAkties()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - OptNr_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub OptNr1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNr1.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            OptNrAkties()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - OptNr1_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the employer sort order as "0" when OptNr0 is checked and "1" otherwise, then
    ''' rebuilds the employer list, which FillListWerkgevers sorts by the same option.
    ''' </summary>
    Private Sub OptNrAkties()
        Try
            Fase = 64
            ErBnaam = "OptNrAkties"
            If OptNr0.Checked = True Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If

            FillListWerkgevers()
            Exit Sub

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - OptNrAkties"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Employer records from the last FillListWerkgevers call, in the order shown in List1.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Rebuilds List1 from objListWerkGever.ReadFile, sorted by the OptNr0 choice, and reselects
    ''' the employer stored in werkGeverLaatstGeopend.
    ''' </summary>
    Private Sub FillListWerkgevers()

        Dim oList As New objListWerkGever
        Try
            Fase = 0
            ErBnaam = ""

            Dim Laatste As Integer
            Dim laatstGeopend As Integer

            List1.Items.Clear()

            ' If ReadFile returns Nothing, an empty list is used instead, so the loop below adds
            ' no items.
            listWerkGevers = If(oList.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
            oList.Sorteer(listWerkGevers, OptNr0.Checked)

            Laatste = 0
            laatstGeopend = 0

            For Each item In listWerkGevers
                Laatste = Laatste + 1
                ' Each entry starts with the employer number. The handlers read its first three
                ' characters as WgNr, so numbers are expected to be three characters long.
                List1.Items.Add(item.nummer & " " & item.naam)

                If item.nummer = instellingen.werkGeverLaatstGeopend Then
                    ' Laatste counts from 1, so subtracting 1 gives the zero-based ListBox index;
                    ' e.g. a match on the third item gives index 2. With no match, index 0 (the
                    ' first employer) is chosen.
                    laatstGeopend = Laatste - 1
                End If

            Next

            ' Setting SelectedIndex raises List1_SelectedIndexChanged when the index changes,
            ' which loads the employees. A selection made in code does not raise Click, hence the
            ' direct List1_Click call. With an empty list this assignment throws, and the catch
            ' reports it.
            List1.SelectedIndex = laatstGeopend

            List1_Click()

        Catch ex As Exception
            ErModule = "Eindheffing - frmEH - FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a mouse click and is also called directly after the list is filled. LeesWgStam,
    ''' LeesEmpDex and LeesLoonKode run only when WgNr differs from VorigeWG, so choosing the same
    ''' employer again causes no reads.
    ''' </summary>
    Private Sub List1_Click() Handles List1.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 2
            ' Only with this multiUser value are the user's four blocked administrations checked.
            ' A match on the first three characters shows a message and returns before WgNr is
            ' changed.
            If instellingen.multiUser = "199959" Then
                Dim VoegToe As Boolean = True
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then VoegToe = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then VoegToe = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then VoegToe = False
                If List1.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then VoegToe = False

                If VoegToe = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Refresh()
                    Exit Sub
                End If
            End If

            Fase = 4

            WgNr = List1.Text.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr

            Fase = 7

            If VorigeWG <> WgNr Then
                LeesWgStam()
                LeesEmpDex()
                LeesLoonKode(WgNr)
                VorigeWG = WgNr
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - List1-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills LstEmp for the current employer. After LeesEmpDex it copies OrigEDex(1..OEDlaatste)
    ''' into EmpDex, optionally keeps only the department typed in txtAfd, sorts, and reselects the
    ''' last-used employee. EmpLaatste ends as the number of entries in EmpDex.
    ''' </summary>
    Private Sub VulListWerknemer()
        Dim teller As Integer
        Dim AdatM() As String
        Dim LaatsteEmp As Integer
        Dim Ok As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            LeesEmpDex()
            Fase = 1

            LaatsteEmp = 0
            For teller = 1 To OEDlaatste
                LaatsteEmp = LaatsteEmp + 1
                EmpDex(LaatsteEmp) = OrigEDex(teller)
            Next

            EmpLaatste = LaatsteEmp
            Fase = 11
            Fase = 44
            ' AdatM collects the kept entries; indexes up to 10000 fit, the same range that is
            ' cleared in EmpDex below.
            ReDim AdatM(10000)
            Fase = 46

            ' A department value of 0 keeps every employee and skips the per-employee reads below.
            If Val(txtAfd.Text) <> 0 Then
                Fase = 110
                LaatsteEmp = EmpLaatste
                EmpLaatste = 0
                Fase = 112

                For teller = 1 To LaatsteEmp
                    Fase = 114
                    ' The first four characters of each entry are the employee number. LeesEmpStam
                    ' reads that employee into Emp, and field 17 is compared with txtAfd by
                    ' numeric value, so "05" matches 5.
                    EmpNr = EmpDex(teller).Substring(0, 4)
                    Fase = 116
                    LeesEmpStam()
                    Fase = 721
                    Ok = True
                    If Val(txtAfd.Text) <> 0 Then
                        If Val(txtAfd.Text) <> Val(Emp(17)) Then
                            Ok = False
                        End If
                    End If

                    If Ok Then
                        Fase = 134
                        EmpLaatste = EmpLaatste + 1
                        AdatM(EmpLaatste) = EmpDex(teller)
                    End If
                Next

                Fase = 40
                ' EmpDex is blanked over its whole 1 to 10000 range before the kept entries are
                ' copied back, so positions past the new EmpLaatste are empty.
                For teller = 1 To 10000
                    EmpDex(teller) = ""
                Next

                For teller = 1 To EmpLaatste
                    EmpDex(teller) = AdatM(teller)
                Next
            End If

            ' The sort direction follows OptEV0 and is stored as "0" or "1" in werkNemerVolgorde.
            If (OptEV0.Checked = True) Then
                WerkNemerSorteer(True)
                instellingen.werkNemerVolgorde = "0"
            Else
                WerkNemerSorteer(False)
                instellingen.werkNemerVolgorde = "1"
            End If

            LstEmp.Items.Clear()
            ' LaatsteEmp is a 1-based position. It starts at 1 so the first employee is selected
            ' when nothing matches.
            LaatsteEmp = 1

            For teller = 1 To EmpLaatste
                LstEmp.Items.Add(EmpDex(teller))
                ' A match on werkNemerLaatstGeopend sets the position, and when VorigeEmp is above
                ' 0 a match on it does too; whichever match comes later in the list wins.
                If EmpDex(teller).Substring(0, 4) = instellingen.werkNemerLaatstGeopend Then LaatsteEmp = teller
                If Val(VorigeEmp) > 0 Then
                    If Val(EmpDex(teller).Substring(0, 4)) = Val(VorigeEmp) Then LaatsteEmp = teller
                End If
            Next

            ' When werkNemerLaatstGeopend is 0, the first employee is chosen even if VorigeEmp
            ' matched.
            If Val(instellingen.werkNemerLaatstGeopend) = 0 Then LaatsteEmp = 0
            If EmpLaatste = 0 Then Exit Sub

            If LaatsteEmp > 0 Then
                ' Converts the 1-based position to the zero-based ListBox index; e.g. position 4
                ' selects index 3. Setting it raises LstEmp_SelectedIndexChanged, which sets
                ' EmpNr.
                LaatsteEmp = LaatsteEmp - 1
            End If

            LstEmp.SelectedIndex = LaatsteEmp

            LaatsteEmp = 0

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - VulListWerknemer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Set to True by List1_KeyDown after any key other than the navigation keys. List1_KeyUp runs
    ''' the number search only while it is True.
    ''' </summary>
    Private useSearch As Boolean = False

    ''' <summary>
    ''' Arrow, page, Home and End keys switch the number search off so ordinary list navigation is
    ''' left alone; any other key switches it on.
    ''' </summary>
    Private Sub List1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - List1_KeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Starts as Nothing; List1_KeyPress appends each digit typed in List1.
    ''' </summary>
    Dim searchFor As String
    Private Sub List1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
        Try
            Fase = 0
            ErBnaam = ""
            ' Only digits are collected. Marking them handled keeps the ListBox's own
            ' first-character search from acting on them.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - List1_KeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Once at least three digits are collected and the last key was not a navigation key,
    ''' SelectItem from GeneralFunctions gets the list, the digits and 3. Every exception is
    ''' swallowed, including the one from reading Length while searchFor is still Nothing, so key
    ''' handling never shows an error.
    ''' </summary>
    Private _
        Sub List1_KeyUp(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles List1.KeyUp

        Try
            If searchFor.Length >= 3 And useSearch Then
                SelnoDor.GeneralFunctions.SelectItem(List1, searchFor, 3)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the selected employer changes, including the selection made in
    ''' FillListWerkgevers. After the access check it sets WgNr, empties EmpDex and LstEmp, restores
    ''' the employee sort option, refills and sorts the employees, calls EindheffingenHalen and sets
    ''' WGnaam.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        Dim teller As Integer
        Try
            Fase = 0
            ErBnaam = ""
            If instellingen.multiUser = "199959" Then
                Dim VoegToe As Boolean = True
                For teller = 6 To 9
                    Select Case List1.Text.Substring(0, 3)
                        Case gebruiker.administratieBlocked1, gebruiker.administratieBlocked2, gebruiker.administratieBlocked3, gebruiker.administratieBlocked4
                            VoegToe = False
                    End Select
                Next teller

                If VoegToe = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Exit Sub
                End If
            End If

            WgNr = List1.Text.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr

            ' EmpDex is cleared from 1 up to its upper bound; GetLength(0) - 1 is the highest
            ' index of the first dimension.
            For teller = 1 To EmpDex.GetLength(0) - 1
                EmpDex(teller) = ""
            Next
            LstEmp.Items.Clear()

            ' The option button set here decides the sort order VulListWerknemer uses next.
            If Val(instellingen.werkNemerVolgorde) = 0 Then
                OptEV0.Checked = True
            Else
                OptEV1.Checked = True
            End If

            VulListWerknemer()
            WerkNemerSorteer(OptEV0.Checked)
            EindheffingenHalen()
            ' WGdex is indexed from 1 while SelectedIndex counts from 0, so the third employer
            ' (index 2) reads WGdex(3).
            WGnaam = WGdex(List1.SelectedIndex + 1)

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - list1_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the employee sort choice in instellingen, passes gebruiker to instellingen.WriteFile,
    ''' then rebuilds LstEmp in the new order.
    ''' </summary>
    Private Sub CmdSortEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSortEmp.Click
        Try
            Fase = 0
            ErBnaam = ""
            If OptEV0.Checked = True Then
                instellingen.werkNemerVolgorde = "0"
            Else
                instellingen.werkNemerVolgorde = "1"
            End If
            instellingen.WriteFile(gebruiker)

            VulListWerknemer()

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - CmdSortEmp_click"
            ErPres()
        End Try
    End Sub

    Private Sub LstEmp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstEmp.SelectedIndexChanged
        Try
            ' Appending "0000" before taking four characters always yields four characters: an
            ' empty selection gives "0000" and "12" gives "1200". Clearing Oude also ends the
            ' "FrmAct" guard that FormLaad2 sets for LstCat_SelectedIndexChanged.
            EmpNr = Microsoft.VisualBasic.Left(LstEmp.Text & "0000", 4)
            Oude = ""
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - LstEmp_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub txtAfd_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAfd.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            txtAfd.SelectAll()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - txtAfd_GotFocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts digits, control keys such as Backspace, and a comma only while none is present. Any
    ''' printable key is refused once the box holds two characters; e.g. with "12" typed, "3" is
    ''' refused but Backspace still works, and a letter is always refused.
    ''' </summary>
    Private Sub txtAfd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAfd.KeyPress
        Try
            Fase = 0
            ErBnaam = ""
            If Char.IsDigit(e.KeyChar) _
               Or Char.IsControl(e.KeyChar) _
               Or (e.KeyChar = _
                   "," And txtAfd.Text.IndexOf(",") = -1) Then
                If Char.IsControl(e.KeyChar) = False Then
                    If txtAfd.Text.Length >= 2 Then e.Handled = True
                End If
            Else
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - txtAfd_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub Cmdeind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmdeind.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Cmdeind_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Validates the input, chooses the rate table for the period date and writes the booking rows.
    ''' Categories 7 to 11 and 13, and a lump sum, write one row from the entered amount. Categories
    ''' 3 to 5 and 14 write one row per selected employee, using a percentage from DoeTabel or a
    ''' fixed 16. Each row goes through RegelNaarBestand.
    ''' </summary>
    Private Sub CmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOpen.Click
        Dim jaar As Integer
        Dim teller As Integer
        Dim tellerW As Integer
        Dim Dit As Exception
        Dim Dat As Exception

        Try
            Fase = 0
            ErBnaam = ""

            jaar = 0
            tellerW = 0
            LumpSum = False

            LL.Items.Clear()
            Fase = 1

            ' Booking for the previous year (Gboekjaar one below ditJaar) requires the date
            ' "01-01". OK sets it and continues; Cancel stops without booking.
            If Val(Gboekjaar.Text) = ditJaar - 1 Then
                If MebPerDatum.Text <> "01-01" Then
                    MessKop = "Boeking vorig jaar"
                    MessBody = "Als u WKR wilt boeken van vorig jaar dan dient de datum 01/01 te zijn. Dit wordt nu aangepast. "
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                    If Antw = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    MebPerDatum.Text = "01-01"
                End If
            End If

            Fase = 2

            ' Indexes 1, 2 and 6 cannot be booked and stop here, before any other check.
            If (LstCat.SelectedIndex = 2) Then
                MessKop = "Spaarpremie"
                MessBody = "Optie niet meer beschikbaar"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If (LstCat.SelectedIndex = 1) Then
                MessKop = "2C"
                MessBody = "Optie niet meer beschikbaar"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If (LstCat.SelectedIndex = 6) Then
                MessKop = "2H"
                MessBody = "Optie niet meer beschikbaar"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Fase = 4
            If LstCat.SelectedIndex = 0 Then
                MessKop = "Gegevens niet compleet"
                MessBody = "Selecteer een categorie."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Try
                    LstCat.Focus()
                Catch Dit
                End Try
                Exit Sub
            End If

            Fase = 6
            If Trim(TxtOmschr.Text) = "" Then
                MessKop = "Gegevens niet compleet"
                MessBody = "Geef een omschrijving."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Try
                    TxtOmschr.Focus()
                Catch Dat
                End Try
                Exit Sub
            End If

            Fase = 8
            ' The amount must be non-zero. The message depends on the category, with indexes 10
            ' and 11 sharing one text.
            If Val(GGrondslag.Text) = 0 Then
                If LstCat.SelectedIndex = 9 Then
                    MessKop = "Gegevens niet compleet"
                    MessBody = "Geef het bedrag van de eindheffing voor de auto's."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    If LstCat.SelectedIndex = 10 Or LstCat.SelectedIndex = 11 Then
                        MessKop = "Gegevens niet compleet"
                        MessBody = "Geef het bedrag van alle geschenken aan alle personen."
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        MessKop = "Gegevens niet compleet"
                        MessBody = "Geef het bedrag voor de grondslag."
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If
            End If

            Fase = 17
            If Val(GPeriode.Text) = 0 Then
                MessKop = "Gegevens niet compleet"
                MessBody = "Geef het Periodenummer in."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            End If

            Fase = 19
            ' The day-month text plus the current year must form a valid date. PerDatum then holds
            ' it as dd/mm/yyyy with "-" turned into "/", e.g. "01-01" becomes 01/01/ followed by
            ' ditJaar.
            If IsDate(MebPerDatum.Text & "-" & ditJaar.ToString) = False Then
                MessKop = "Gegevens niet compleet"
                MessBody = "Geef het Periodenummer in."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            End If
            PerDatum = MebPerDatum.Text.Replace("-", "/") & "/" & ditJaar.ToString

            Fase = 30

            ' Employees are collected only for indexes below 7 and index 14, the categories booked
            ' per employee. Index 13 and indexes 7 to 12 book one total amount.
            If LstCat.SelectedIndex <> 13 Then
                If LstCat.SelectedIndex < 7 Or LstCat.SelectedIndex = 14 Then
                    Fase = 35
                    tellerW = 0
                    For Each item In LstEmp.SelectedItems
                        tellerW = tellerW + 1
                        ' EmpSel is filled from position 1 with the first four characters of each
                        ' selected entry, which is the employee number.
                        EmpSel(tellerW) = item.ToString.Substring(0, 4)
                    Next
                    EmpSelLaatste = tellerW

                    Fase = 39
                    ' With no employee selected, the amount can be booked as a lump sum instead.
                    ' Yes in the MessageBox sets LumpSum; No returns focus to the employee list
                    ' and stops.
                    If EmpSelLaatste = 0 Then
                        Oude = "U heeft geen werknemers geselecteerd."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "Het is ook mogelijk om gewoon een lumpsum te boeken."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "Dit bedrag wordt dan rechtstreeks opgenomen in de eindheffing."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "Dus het bedrag wat u ingeeft wordt afgedragen."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "Wilt u dit bedrag als lupsum boeken."
                        Resp = MsgBox(Oude, (MsgBoxStyle.YesNo), "Let op!!!!!!")

                        MessKop = "Let op !!!!"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                        If Antw = Windows.Forms.DialogResult.Yes Then
                            LumpSum = True
                        Else
                            LstEmp.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Fase = 51
            ' Chooses which table becomes EFix: a date before April uses EfixJan, before July
            ' EfixApril, otherwise EfixJuli. DateDiff counts months from the first of the month;
            ' e.g. "15/05" gives 1 against April, then -2 against July, so EfixApril is used. Only
            ' rows 1 to 50 and columns 1 to 7 are copied.
            DDnu = "01/04/" & ditJaar.ToString
            If DateDiff("m", CDatum(DDnu, "00/00/0000"), CDatum(MebPerDatum.Text & "/" & ditJaar.ToString, "00/00/0000")) < 0 Then
                For teller = 1 To 50
                    For tellerW = 1 To 7
                        EFix(teller, tellerW) = EfixJan(teller, tellerW)
                    Next
                Next
            Else
                DDnu = "01/07/" & ditJaar.ToString
                If DateDiff("m", CDatum(DDnu, "00/00/0000"), CDatum(MebPerDatum.Text & "/" & ditJaar.ToString, "00/00/0000")) < 0 Then
                    For teller = 1 To 50
                        For tellerW = 1 To 7
                            EFix(teller, tellerW) = EfixApril(teller, tellerW)
                        Next
                    Next
                Else
                    For teller = 1 To 50
                        For tellerW = 1 To 7
                            EFix(teller, tellerW) = EfixJuli(teller, tellerW)
                        Next
                    Next
                End If
            End If

            Fase = 62
            ' WgNr is refreshed from the first three characters of the selected employer;
            ' RegelNaarBestand builds the file path from it.
            WgNr = Microsoft.VisualBasic.Left(List1.Text, 3)

            Fase = 70
            ' A lump-sum row stores the date in field 1 instead of the period, rate "0" in field
            ' 12, and the entered amount rounded to two decimals as the levy.
            If LumpSum Then
                Fase = 71
                ' Volg is the next free EHB row. It counts as used only once RegelNaarBestand
                ' raises EHBLaatste after a successful write.
                Volg = EHBLaatste + 1

                EHB(Volg, 6) = LstCat.Text
                ' Commas are removed from the description so it cannot contain the separator
                ' RegelNaarBestand puts between fields.
                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                EHB(Volg, 5) = GGrondslag.Text
                EHB(Volg, 1) = MebPerDatum.Text.Replace("-", "/") & "/" & ditJaar.ToString
                EHB(Volg, 2) = PerDatum
                EHB(Volg, 3) = ""
                EHB(Volg, 7) = ""
                EHB(Volg, 8) = ""
                EHB(Volg, 9) = ""
                EHB(Volg, 10) = ""
                EHB(Volg, 11) = ""
                EHB(Volg, 12) = "0"
                ' Rounded to two decimals, with any decimal comma from the culture turned into a
                ' dot; e.g. 1234.567 is stored as "1234.57".
                EHB(Volg, 13) = CStr(Math.Round(Val(GGrondslag.Text), 2)).Replace(",", ".")
                Fase = 77
                RegelNaarBestand()
            Else
                ' Index 7 books 52% of the total. Field 12 holds the percentage and field 13 the
                ' amount; e.g. 1000 gives "520".
                If LstCat.SelectedIndex = 7 Then
                    Fase = 200
                    Volg = EHBLaatste + 1

                    EHB(Volg, 6) = LstCat.Text
                    EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                    EHB(Volg, 5) = GGrondslag.Text
                    EHB(Volg, 1) = GPeriode.Text
                    EHB(Volg, 2) = PerDatum
                    EHB(Volg, 3) = ""
                    EHB(Volg, 7) = ""
                    EHB(Volg, 8) = ""
                    EHB(Volg, 9) = ""
                    EHB(Volg, 10) = ""
                    EHB(Volg, 11) = ""
                    EHB(Volg, 12) = "52"
                    EHB(Volg, 13) = CStr(Math.Round((Val(GGrondslag.Text) * 0.52), 2)).Replace(",", ".")
                    RegelNaarBestand()
                Else
                    ' Index 8 books the entered amount itself as the levy with no percentage,
                    ' turning a comma into a dot.
                    If LstCat.SelectedIndex = 8 Then
                        Fase = 300
                        Volg = EHBLaatste + 1
                        EHB(Volg, 6) = LstCat.Text
                        EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                        EHB(Volg, 5) = GGrondslag.Text
                        EHB(Volg, 1) = GPeriode.Text
                        EHB(Volg, 2) = PerDatum
                        EHB(Volg, 3) = ""
                        EHB(Volg, 7) = ""
                        EHB(Volg, 8) = ""
                        EHB(Volg, 9) = ""
                        EHB(Volg, 10) = ""
                        EHB(Volg, 12) = ""
                        EHB(Volg, 11) = ""
                        EHB(Volg, 13) = GGrondslag.Text.Replace(",", ".")
                        RegelNaarBestand()
                    Else
                        ' Index 9 books 45%, index 10 75% and index 11 52% of the total, matching
                        ' the percentages in their list texts.
                        If LstCat.SelectedIndex = 9 Then
                            Fase = 400
                            Volg = EHBLaatste + 1

                            EHB(Volg, 6) = LstCat.Text
                            EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                            EHB(Volg, 5) = GGrondslag.Text
                            EHB(Volg, 1) = GPeriode.Text
                            EHB(Volg, 2) = PerDatum
                            EHB(Volg, 3) = ""
                            EHB(Volg, 7) = ""
                            EHB(Volg, 8) = ""
                            EHB(Volg, 9) = ""
                            EHB(Volg, 10) = ""
                            EHB(Volg, 11) = ""
                            EHB(Volg, 12) = "45"
                            EHB(Volg, 13) = CStr(Math.Round((Val(GGrondslag.Text) * 0.45), 2)).Replace(",", ".")
                            RegelNaarBestand()
                        Else
                            If LstCat.SelectedIndex = 10 Then
                                Fase = 500
                                Volg = EHBLaatste + 1

                                EHB(Volg, 6) = LstCat.Text
                                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                                EHB(Volg, 5) = GGrondslag.Text
                                EHB(Volg, 1) = GPeriode.Text
                                EHB(Volg, 2) = PerDatum
                                EHB(Volg, 3) = ""
                                EHB(Volg, 7) = ""
                                EHB(Volg, 8) = ""
                                EHB(Volg, 9) = ""
                                EHB(Volg, 10) = ""
                                EHB(Volg, 11) = ""
                                EHB(Volg, 12) = "75"
                                EHB(Volg, 13) = CStr(Math.Round((Val(GGrondslag.Text) * 0.75), 2)).Replace(",", ".")
                                RegelNaarBestand()
                            Else
                                If LstCat.SelectedIndex = 11 Then
                                    Fase = 600
                                    Volg = EHBLaatste + 1

                                    EHB(Volg, 6) = LstCat.Text
                                    EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                                    EHB(Volg, 5) = GGrondslag.Text
                                    EHB(Volg, 1) = GPeriode.Text
                                    EHB(Volg, 2) = PerDatum
                                    EHB(Volg, 3) = ""
                                    EHB(Volg, 7) = ""
                                    EHB(Volg, 8) = ""
                                    EHB(Volg, 9) = ""
                                    EHB(Volg, 10) = ""
                                    EHB(Volg, 11) = ""
                                    EHB(Volg, 12) = "52"
                                    EHB(Volg, 13) = CStr(Math.Round((Val(GGrondslag.Text) * 0.52), 2)).Replace(",", ".")
                                    RegelNaarBestand()
                                Else
                                    ' Index 12 is refused here; no row is written.
                                    If LstCat.SelectedIndex = 12 Then
                                        Fase = 700
                                        MsgBox("Spaarloon bestaat in 2012 niet meer")
                                        Exit Sub
                                    Else
                                        ' Index 13 books 80% of the amount and is the only
                                        ' category that also fills field 15, with the booking year
                                        ' from Gboekjaar; e.g. 250 gives "200".
                                        If LstCat.SelectedIndex = 13 Then
                                            Fase = 800
                                            Volg = EHBLaatste + 1

                                            EHB(Volg, 6) = LstCat.Text
                                            EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                                            EHB(Volg, 5) = GGrondslag.Text
                                            EHB(Volg, 1) = GPeriode.Text
                                            EHB(Volg, 2) = PerDatum
                                            EHB(Volg, 3) = ""
                                            EHB(Volg, 7) = ""
                                            EHB(Volg, 8) = ""
                                            EHB(Volg, 9) = ""
                                            EHB(Volg, 10) = ""
                                            EHB(Volg, 11) = ""
                                            EHB(Volg, 12) = "80"
                                            EHB(Volg, 13) = CStr(Math.Round((Val(GGrondslag.Text) * 0.8), 2)).Replace(",", ".")
                                            EHB(Volg, 15) = Gboekjaar.Text
                                            RegelNaarBestand()
                                        Else
                                            ' The remaining indexes (3, 4, 5 and 14) book one row
                                            ' per employee in EmpSel. Each pass takes a new Volg,
                                            ' reads the employee's master data and wage codes,
                                            ' sets the tariff label in field 11 and the percentage
                                            ' in field 12, and logs each step to LL.
                                            Fase = 30
                                            For teller = 1 To EmpSelLaatste
                                                Volg = EHBLaatste + 1
                                                Fase = 31
                                                EHB(Volg, 6) = LstCat.Text
                                                EHB(Volg, 4) = TxtOmschr.Text.Replace(",", "")
                                                EHB(Volg, 5) = GGrondslag.Text
                                                EHB(Volg, 1) = GPeriode.Text
                                                EHB(Volg, 2) = PerDatum
                                                Fase = 32
                                                LL.Items.Add(EmpSel(teller))
                                                EmpNr = Microsoft.VisualBasic.Left(EmpSel(teller), 4)
                                                EHB(Volg, 3) = EmpNr
                                                ' Bnaam is set to the employee's data file in the
                                                ' employer folder; e.g. WgNr 012 and EmpNr 0007 give
                                                ' Pad & "012\012EM0007.dat".
                                                Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
                                                Fase = 34
                                                LeesEmpStam()
                                                Fase = 36
                                                LeesEmployeeLoonCodes()
                                                Fase = 50
                                                If LstCat.SelectedIndex = 0 Then
                                                    MsgBox("Categorie niet gevonden.", (MsgBoxStyle.OkOnly), "Onderbroken.")
                                                    Exit Sub
                                                Else
                                                    If LstCat.SelectedIndex = 1 Then
                                                        EHB(Volg, 12) = Str(EFix(41, 1))
                                                        EHB(Volg, 11) = "Nvt"
                                                    Else
                                                        If LstCat.SelectedIndex = 13 Then
                                                            EHB(Volg, 12) = Str(EFix(41, 2))
                                                            EHB(Volg, 11) = "Nvt"
                                                        Else
                                                            ' Index 14 uses a fixed 16 percent with no table
                                                            ' lookup.
                                                            If LstCat.SelectedIndex = 14 Then
                                                                EHB(Volg, 12) = "16"
                                                                EHB(Volg, 11) = "Nvt"
                                                            Else
                                                                If LstCat.SelectedIndex = 7 Then
                                                                    EHB(Volg, 12) = Str(EFix(42, 1))
                                                                    EHB(Volg, 11) = "Nvt"
                                                                Else
                                                                    ' Other employee categories take the percentage from
                                                                    ' the tables. DoeZfw, DoeLeeftijd and DoeTG fill
                                                                    ' fields 7 to 10, AowRechtPD and Jaarloon, and field
                                                                    ' 11 must hold the tariff label before DoeTabel
                                                                    ' reads it to choose a table block.
                                                                    Fase = 40
                                                                    DoeZfw()
                                                                    Fase = 42
                                                                    DoeLeeftijd()
                                                                    Fase = 44
                                                                    DoeTG()
                                                                    If OptTarief0.Checked Then
                                                                        EHB(Volg, 11) = "Tabel"
                                                                    Else
                                                                        EHB(Volg, 11) = "Enkel"
                                                                    End If
                                                                    DoeTabel()
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If

                                                LL.Items.Add("Tarief " & EHB(Volg, 11))
                                                LL.Items.Add("%% " & EHB(Volg, 12))
                                                ' The levy is the percentage of the amount with the
                                                ' decimals dropped by Int; e.g. 16 and 1234.56 give
                                                ' 197.5296, stored as "197".
                                                Getal = Val(EHB(Volg, 12)) / 100 * Val(EHB(Volg, 5))
                                                Getal = Int(Getal)
                                                EHB(Volg, 13) = CStr(Getal).Replace(",", ".")
                                                LL.Items.Add("Bedrag " & EHB(Volg, 13))

                                                ' Each employee's row is written before the next
                                                ' employee is handled.
                                                RegelNaarBestand()
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Reached only when no check stopped the booking; the same confirmation follows
            ' single-row and per-employee bookings.
            MessKop = "Eindheffing"
            MessBody = "Boekingen zijn gedaan."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - CmdOpenClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the period when the field loses focus: 0, above 99, or more than two characters is
    ''' refused and focus returns, so "099" is refused for its length. A valid period is stored in
    ''' WG(27) and written with SchrijfWgStam.
    ''' </summary>
    Private Sub GPeriode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GPeriode.LostFocus
        Dim JAar As Integer

        Try
            If (Val(GPeriode.Text) = 0) Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "Periode 1 t/m 99 is geldig."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            End If
            If (Val(GPeriode.Text) > 99) Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GPeriode.Focus()
                Exit Sub
            End If
            If (Len(GPeriode.Text) > 2) Then
                MessKop = "Periode invoer geweigerd."
                MessBody = "U heeft maximaal 99 perioden en 2 posities."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GPeriode.Focus()
                Exit Sub
            End If

            Fase = 879
            Fout = 0

            ' When character 6 of WG(43) is "1" and WG(21) is longer than 130 characters, WG(21)
            ' holds a day-month text per period in 10-character slots starting at position 7; e.g.
            ' period 3 reads 5 characters from position 27. A slot starting with "00" leaves the
            ' date unchanged.
            If Mid(WG(43), 6, 1) = "1" Then
                If Len(WG(21)) > 130 Then
                    JAar = ConvertToInt32(GPeriode.Text)
                    JAar = JAar - 1
                    Oude = Mid(WG(21), 7 + JAar * 10, 5)
                    If Microsoft.VisualBasic.Left(Oude, 2) <> "00" Then
                        If Fout = 0 Then
                            PerDatum = Oude.Replace("-", "/") & "/" & ditJaar.ToString
                            MebPerDatum.Text = Oude
                            WG(28) = PerDatum
                            ' Setting the picker can raise DtpPerDatum_ValueChanged, which
                            ' rewrites MebPerDatum from the picker's day and month.
                            DtpPerDatum.Value = CDatum(PerDatum, "00/00/0000")
                        End If
                    End If
                End If
            End If

            Fout = 0
            Fase = 37
            WG(27) = GPeriode.Text

            SchrijfWgStam()

        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmEH - GPeriodeLostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the history form for the selected employer. After the same access check it sets WgNr
    ''' and WGnaam, reloads the employer's master data, empties the employee list, shows FrmEHhist
    ''' and hides this form.
    ''' </summary>
    Private Sub CmdHist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHist.Click
        Dim teller As Integer
        Try
            Fase = 0
            ErBnaam = ""

            If instellingen.multiUser = "199959" Then
                Dim VoegToe As Boolean = True
                For teller = 6 To 9
                    Select Case List1.Text.Substring(0, 3)
                        Case gebruiker.administratieBlocked1, gebruiker.administratieBlocked2, gebruiker.administratieBlocked3, gebruiker.administratieBlocked4
                            VoegToe = False
                    End Select
                Next teller

                If VoegToe = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Exit Sub
                End If
            End If

            ' The entry is read through Items(SelectedIndex), so with no employer selected, index
            ' -1 throws and the catch reports it.
            WgNr = List1.Items(List1.SelectedIndex).ToString.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr

            LeesWgStam()
            For teller = 1 To EmpDex.GetLength(0) - 1
                EmpDex(teller) = ""
            Next

            LstEmp.Items.Clear()

            WGnaam = WGdex(List1.SelectedIndex + 1)

            FrmEHhist.Show()

            ' Hiding does not raise FormClosed, so the settings stored there are not updated at
            ' this point.
            Me.Hide()

        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmEH - CmdHistClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the selected employer and employee numbers and both sort choices in instellingen,
    ''' then calls SluitEindHeffingen. A list without a selection keeps the number stored earlier.
    ''' </summary>
    Private Sub FrmEH_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0
            ErBnaam = ""

            If List1.SelectedItems.Count <> 0 Then
                instellingen.werkGeverLaatstGeopend = List1.SelectedItem.ToString.Substring(0, 3)
            End If

            If LstEmp.SelectedItems.Count <> 0 Then
                instellingen.werkNemerLaatstGeopend = LstEmp.SelectedItem.ToString.Substring(0, 4)
            End If

            If OptNr0.Checked Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If

            If OptEV0.Checked Then
                instellingen.werkNemerVolgorde = "0"
            Else
                instellingen.werkNemerVolgorde = "1"
            End If

            SluitEindHeffingen()

        Catch ex As Exception
            ErModule = "Eindheffing DN - FrmEH - FrmEH_FormClosed"
            ErPres()
        End Try
    End Sub


    Private Sub FrmEH_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Enter acts as Tab and moves focus to the next control; F1 or F2 opens the online
            ' help page for HelpAdres. Both keys are marked handled.
            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/" & HelpAdres)
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - FrmEH_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmEH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Fase = 0
            ErBnaam = ""

            ' The start-up routines run once; StarterAlGedaan stays True afterwards, so loading
            ' this form again skips them.
            If StarterAlGedaan = False Then
                StartAltijd()
                StartDezeModule()
                StarterAlGedaan = True
            End If

            ' Setting these option buttons can raise their CheckedChanged handlers, which may
            ' already fill the employer list before FormLaad2 runs.
            If instellingen.werkGeverVolgorde = "0" Then
                OptNr0.Checked = True
                OptNr1.Checked = False
            Else
                OptNr0.Checked = False
                OptNr1.Checked = True
            End If

            If instellingen.werkNemerVolgorde = "0" Then
                OptEV0.Checked = True
            Else
                OptEV1.Checked = True
            End If

            ' Defaults are period 1, the first of January of ditJaar as the date, and ditJaar as
            ' the booking year.
            GPeriode.Text = "1"
            DtpPerDatum.Value = CDatum("01-01-" & ditJaar.ToString, "00/00/0000")
            Gboekjaar.Text = ditJaar.ToString

            FormLaad2()
            Exit Sub

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - Frmload"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Second part of loading. With keuzeMenu "21" this form hands over to FrmSubs and closes.
    ''' Otherwise it sets the instruction text, loads the rate tables, fills the category list and
    ''' then the employer list.
    ''' </summary>
    Private Sub FormLaad2()
        Try
            If instellingen.keuzeMenu = "21" Then
                FrmSubs.Show()
                Me.Close()
            Else
                Oude = "Vul alle gegevens in. Vergeet de periode en periodedatum en eventueel het tarief niet. "
                Oude = Oude & "Kies een werkgever. Selecteer 1 of meer werknemers. Klik op OK als u klaar bent en de eindheffing wordt geboekt. "
                Oude = Oude & Chr(13)
                Oude = Oude & "Kies voor HISTORIE als u de reeds geboekte eindheffing wilt zien/printen."
                lblKop.Text = Oude
                Oude = ""

                EHFixHaal()
                ' "FrmAct" makes LstCat_SelectedIndexChanged return at once while the items are
                ' added and index 0 is selected. It stays in force until Oude is overwritten, e.g.
                ' by LstEmp_SelectedIndexChanged.
                Oude = "FrmAct"
                LstCat.Items.Clear()
                ' Item positions are the category indexes tested in CmdOpen_Click and
                ' LstCat_SelectedIndexChanged, counting this prompt as 0; e.g. index 9 is the 45%
                ' gifts item and index 13 "2L Werkkostenregeling". Adding or moving an item shifts
                ' every later index.
                LstCat.Items.Add("Selecteer een categorie")

                LstCat.Items.Add("2C Vrij ")
                LstCat.Items.Add("2D Vrij")
                LstCat.Items.Add("2E Vrij ")
                LstCat.Items.Add("2F Vrij")
                LstCat.Items.Add("2G Tijdelijke knelpunten")
                LstCat.Items.Add("2H Vrij")
                LstCat.Items.Add("2I Pseudo-eindheffing RVU")
                LstCat.Items.Add("2K Bestelauto's 300 per stuk")
                LstCat.Items.Add("2G Geschenken derden 45%")
                LstCat.Items.Add("2G Geschenken derden 75%")
                LstCat.Items.Add("2I Pensioen-regeling 52%")
                LstCat.Items.Add("2B Vrij")
                LstCat.Items.Add("2L Werkkostenregeling")
                LstCat.Items.Add("2M Vrij ")
                LstCat.SelectedIndex = 0

                If instellingen.werkGeverVolgorde = "0" Then
                    OptNr0.Checked = True
                    OptNr1.Checked = False
                Else
                    OptNr0.Checked = False
                    OptNr1.Checked = True
                End If

                If instellingen.werkNemerVolgorde = "0" Then
                    OptEV0.Checked = True
                Else
                    OptEV1.Checked = True
                End If

                ' Runs after the sort options are set, so the employer list is built and an
                ' employer selected in the stored order.
                OptNrAkties()

            End If
            Exit Sub

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - FormLaad2"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Writes "B" into field 8 of row Volg. CmdOpen_Click calls it first for table-based employee
    ''' bookings.
    ''' </summary>
    Public Sub DoeZfw()

        Dim ja As Integer
        Dim iwerk As Integer

        Try
            Fase = 0
            ErBnaam = ""

            ja = 0
            iwerk = 0

            Fase = 2
            EHB(Volg, 8) = "B"

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeZfw"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Fills field 9 with a value from the employee record and field 10 with an estimated annual
    ''' wage in Jaarloon; DoeTabel reads both. Field 9 starts as Emp(60), is replaced by Emp(62)
    ''' when the day-month in Emp(63) falls before PerDatum, then by Emp(64) when Emp(65) does, so
    ''' the later change wins.
    ''' </summary>
    Public Sub DoeTG()
        Dim HloonA As Integer
        Dim VoorGekomen As Integer
        Dim Jaar As Integer

        Try
            Fase = 0
            ErBnaam = ""

            Fase = 2
            HloonA = Val(Emp(60))
            If IsDate(Emp(63)) Then
                ' DateDiff in minutes is positive when the Emp(63) date, taken in the current
                ' year, lies before PerDatum; equal dates give 0 and keep the earlier value.
                Getal = DateDiff("n", CDatum(Emp(63) & "/" & ditJaar.ToString, "00/00/0000"), CDatum(PerDatum, "00/00/0000"))
                If Getal > 0 Then
                    HloonA = Val(Emp(62))
                End If
            End If
            Fase = 4
            If IsDate(Emp(65)) Then

                Getal = DateDiff("n", CDatum(Emp(65) & "/" & ditJaar.ToString, "00/00/0000"), CDatum(PerDatum, "00/00/0000"))
                If Getal > 0 Then
                    HloonA = Val(Emp(64))
                End If
            End If

            EHB(Volg, 9) = HloonA
            LL.Items.Add("LHkorting " & EHB(Volg, 9))
            Fase = 6
            Jaarloon = 0
            VoorGekomen = 0
            ' VoorGekomen is the number of months Emp(14) lies before the first of January of year
            ' AP(33); e.g. a date in March of the previous year gives 10.
            DDnu = "01/01/" & AP(33)
            If IsDate(Emp(14)) Then
                VoorGekomen = DateDiff("m", CDatum(DDnu, "00/00/0000"), CDatum(Emp(14), "00/00/0000")) * -1
            End If

            ' With at least 10 such months and a positive Emp(108), that stored amount is taken as
            ' the annual wage.
            If VoorGekomen >= 10 And Val(Emp(108)) > 0 Then
                Jaarloon = Val(Emp(108))
            Else
                ' Otherwise Emp(91) times Emp(93) divided by WG(18) is scaled to a year by the
                ' period code in Emp(90) (0 gives 12, 1 gives 52, 2 gives 13, 3 gives 4, 4 gives
                ' 1) and raised by 8%; e.g. 2000, 40 and 40 with code 0 give 2000 × 12 × 1.08 =
                ' 25920.
                If Val(Emp(91)) > 0 And Val(WG(18)) > 0 Then
                    Jaarloon = Val(Emp(91)) * Val(Emp(93)) / Val(WG(18))
                    If Val(Emp(90)) = 0 Then
                        Jaarloon = Jaarloon * 12 * 1.08
                    ElseIf Val(Emp(90)) = 1 Then
                        Jaarloon = Jaarloon * 52 * 1.08
                    ElseIf Val(Emp(90)) = 2 Then
                        Jaarloon = Jaarloon * 13 * 1.08
                    ElseIf Val(Emp(90)) = 3 Then
                        Jaarloon = Jaarloon * 4 * 1.08
                    ElseIf Val(Emp(90)) = 4 Then
                        Jaarloon = Jaarloon * 1.08
                    End If
                Else
                    Fase = 10
                    ' Without those values, the employee's wage-code amounts are summed, keeping
                    ' codes whose LK text has "1" at position 5 and "J" at position 11. The LK
                    ' column is the code number minus 100, e.g. code 105 reads column 5.
                    For Jaar = 1 To WlkLaatste
                        If Mid(LK(4, Val(Wlk(1, Jaar)) - 100), 5, 1) = "1" And Mid(LK(4, Val(Wlk(1, Jaar)) - 100), 11, 1) = "J" Then
                            Jaarloon = Jaarloon + Val(Wlk(2, Jaar))
                        End If
                    Next
                    Fase = 12
                    If Jaarloon > 0 Then
                        ' The sum is scaled by the same period codes, except that code 4
                        ' multiplies by 260. Totals under 100 count as no wage; otherwise 8% is
                        ' added.
                        If Val(Emp(90)) = 0 Then Jaarloon = Jaarloon * 12
                        If Val(Emp(90)) = 1 Then Jaarloon = Jaarloon * 52
                        If Val(Emp(90)) = 2 Then Jaarloon = Jaarloon * 13
                        If Val(Emp(90)) = 3 Then Jaarloon = Jaarloon * 4
                        If Val(Emp(90)) = 4 Then Jaarloon = Jaarloon * 260
                        If Jaarloon < 100 Then Jaarloon = 0
                        If Jaarloon > 0 Then Jaarloon = Jaarloon * 1.08
                    Else

                        ' If no code qualified, codes with "J" at position 12 are summed and
                        ' multiplied by Emp(93) and 52, again discarding totals under 100 and
                        ' without adding 8%.
                        Fase = 20
                        For Jaar = 1 To WlkLaatste
                            If Mid(LK(4, Val(Wlk(1, Jaar)) - 100), 5, 1) = "1" And Mid(LK(4, Val(Wlk(1, Jaar)) - 100), 12, 1) = "J" Then
                                Jaarloon = Jaarloon + Val(Wlk(2, Jaar))
                            End If
                        Next
                        Fase = 22
                        Jaarloon = Jaarloon * Val(Emp(93)) * 52
                        If Jaarloon < 100 Then Jaarloon = 0
                    End If
                End If
            End If
            ' A result under 10 falls back to Emp(108) when that is positive. Int then drops the
            ' decimals before the value is stored and logged.
            If Jaarloon < 10 And Val(Emp(108)) > 0 Then Jaarloon = Val(Emp(108))

            Jaarloon = Int(Jaarloon)

            EHB(Volg, 10) = Jaarloon
            LL.Items.Add("jaarloon " & Jaarloon)
        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeTG"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the percentage for field 12 in EFix. Each first-index position of EFix is a table
    ''' row whose column 1 holds a wage threshold. The starting row depends on the tariff and
    ''' AowRechtPD: Tabel 6 or 24, Enkel 14 or 34, plus 30 when the birth-date text in Emp(10) ends
    ''' in 1946. From there it steps down past empty rows, then down to the first row whose
    ''' threshold is not above Jaarloon.
    ''' </summary>
    Public Sub DoeTabel()
        Dim kolom As Integer
        Dim rij As Integer
        Dim Hloon As Integer
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 2

            rij = 0
            ' rij stays 0 here, so only columns 3 and 5 are used: column 3 when this value is 0
            ' and column 5 when it is 1.
            Hloon = Int(Val(EHB(Volg, 9)))

            Fase = 4

            If EHB(Volg, 11) = "Tabel" Then
                If AowRechtPD = False Then
                    kolom = 6
                Else
                    kolom = 24
                    If Microsoft.VisualBasic.Right(Emp(10), 4) = "1946" Then
                        kolom = kolom + 30
                    End If
                End If
            Else
                If AowRechtPD = False Then
                    kolom = 14
                Else
                    kolom = 34
                    If Microsoft.VisualBasic.Right(Emp(10), 4) = "1946" Then
                        kolom = kolom + 30
                    End If
                End If
            End If
            Fase = 6

            ' Example: starting at row 6 with row 6 empty, row 5 at 30000 and row 4 at 20000, a
            ' Jaarloon of 25000 stops at row 4.
            While EFix(kolom, 1) = 0
                kolom = kolom - 1
            End While
            While Jaarloon < EFix(kolom, 1)
                kolom = kolom - 1
            End While

            Fase = 8

            If Hloon = 0 And rij = 1 Then
                EHB(Volg, 12) = EFix(kolom, 2)
            ElseIf Hloon = 0 And rij = 0 Then
                EHB(Volg, 12) = EFix(kolom, 3)
            ElseIf Hloon = 1 And rij = 1 Then
                EHB(Volg, 12) = EFix(kolom, 4)
            ElseIf Hloon = 1 And rij = 0 Then
                EHB(Volg, 12) = EFix(kolom, 5)
            End If

            ' An Emp(71) value of 1 or 7 overrides the result with column 6, and 2 or 8 with
            ' column 7.
            If Val(Emp(71)) = 1 Or Val(Emp(71)) = 7 Then
                EHB(Volg, 12) = EFix(kolom, 6)
            Else
                If Val(Emp(71)) = 2 Or Val(Emp(71)) = 8 Then
                    EHB(Volg, 12) = EFix(kolom, 7)
                End If
            End If

            ' The number is stored as text, so a decimal comma from the culture becomes a dot, the
            ' only separator Val in CmdOpen_Click recognises.
            EHB(Volg, 12) = EHB(Volg, 12).Replace(",", ".")

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeTabel"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the age on PerDatum in field 7 and sets AowRechtPD for DoeTabel. AowRechtPD becomes
    ''' True when the age on the date AP(4) months before PerDatum reaches AP(3); e.g. with AP(4) =
    ''' 2, the age is taken two months before the period date.
    ''' </summary>
    Public Sub DoeLeeftijd()
        Dim AowDatum As String
        Dim maandenvroeger As Long

        Try
            Fase = 0
            ErBnaam = ""

            Leeftijd = LeeftijdOpDatum(Emp(10), PerDatum)

            EHB(Volg, 7) = Leeftijd
            LL.Items.Add("Leeftijd " & EHB(Volg, 7))

            AowRechtPD = False
            maandenvroeger = AP(4)
            ' The shifted date is passed on as text in the current culture's date format.
            AowDatum = (DateAdd(DateInterval.Month, -maandenvroeger, (CDatum(PerDatum, "00/00/0000")))).ToString

            If LeeftijdOpDatum(Emp(10), AowDatum) >= ConvertToInt32(AP(3)) Then AowRechtPD = True

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DoeLeeftijd"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends row Volg of EHB as one line: fields 1 to 15, each in double quotes and separated by
    ''' commas, with no trailing comma. The file is Pad &amp; WgNr &amp; "\" &amp; WgNr &amp;
    ''' "EINDH.DAT", created when absent. EHBLaatste rises by one only after the write, so the next
    ''' booking takes the following row; after a failed write the same row is used again.
    ''' </summary>
    Public Sub RegelNaarBestand()
        Dim Bestand As System.IO.StreamWriter
        Dim teller As Integer
        Dim teks As String

        Try
            Fase = 0
            ErBnaam = ""

            teks = ""
            Fase = 200
            For teller = 1 To 14
                teks = teks & Chr(34) & EHB(Volg, teller) & Chr(34) & ","
            Next
            teks = teks & Chr(34) & EHB(Volg, 15) & Chr(34)

            Fase = 222
            ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            Fase = 224
            If Not File.Exists(ErBnaam) Then
                ' CreateText makes a new file and AppendText adds to the end of an existing one;
                ' either way the writer is flushed and closed after this single line.
                Bestand = File.CreateText(ErBnaam)
            Else
                Bestand = File.AppendText(ErBnaam)
            End If
            Bestand.WriteLine(teks)
            Bestand.Flush()
            Bestand.Close()
            Fase = 89
            EHBLaatste = EHBLaatste + 1

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - RegelNaarBestand"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Adjusts the form to the chosen category: the tariff options, whether the employee list is
    ''' enabled, the amount caption and the booking-year field. It returns at once while Oude is
    ''' "FrmAct".
    ''' </summary>
    Private Sub LstCat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstCat.SelectedIndexChanged
        Try
            If Oude = "FrmAct" Then Exit Sub

            LblBoekjaar.Visible = False
            Gboekjaar.Visible = False

            ' Select Case takes the first matching Case. Index 1 therefore ends here with the
            ' message and never reaches Case 1, 7, 8, 9 or the label updates below. Index 15 does
            ' not occur in the list.
            Select Case LstCat.SelectedIndex
                Case 1, 2, 3, 4, 6, 12, 15
                    MsgBox("Optie is niet meer beschikbaar", (MsgBoxStyle.OkOnly), "U kiest voor Vrij")
                    Exit Sub
                ' Index 0 shows a reminder but carries on, so the tariff default and caption below
                ' are still applied.
                Case 0
                    MsgBox("U moet een categorie kiezen.", (MsgBoxStyle.OkOnly), "Categorie")
                ' Index 14 is fixed to the single-rate option OptTarief1, in line with the fixed
                ' 16% CmdOpen_Click books for it.
                Case 14
                    FrmTarief.Enabled = False
                    OptTarief0.Enabled = False
                    OptTarief1.Enabled = True
                    OptTarief1.Checked = True
                ' For 7, 8 and 9 the tariff choice is disabled; CmdOpen_Click books fixed
                ' percentages or amounts for them.
                Case 1, 7, 8, 9
                    FrmTarief.Enabled = False
                    OptTarief0.Enabled = False
                    OptTarief1.Enabled = False
                Case Else
                    FrmTarief.Enabled = True
                    OptTarief0.Enabled = True
                    OptTarief1.Enabled = True
            End Select

            ' Default tariff is the single rate for 4, 6, 13 and 14 and the table rate otherwise.
            ' CmdOpen_Click reads OptTarief0 to set the label in field 11.
            If LstCat.SelectedIndex = 4 Or
               LstCat.SelectedIndex = 6 Or
               LstCat.SelectedIndex = 13 Or
               LstCat.SelectedIndex = 14 Then
                OptTarief1.Checked = True
            Else
                OptTarief0.Checked = True
            End If

            If LstCat.SelectedIndex = 3 Then
                Oude = "Ingesteld wordt op tabeltarief."
                Oude = Oude & Chr(13)
                Oude = Oude & "Voor sommige vormen van loon in natura kan het enkelvoudig tarief toegepast worden."
                Oude = Oude & Chr(13)
                Oude = Oude & "Raadpleeg de almanak of handleiding van de belastingdienst."
                MsgBox(Oude, (MsgBoxStyle.OkOnly), "Loon in natura.")
            End If


            ' Categories booked as one total disable the employee list. Index 13 also shows the
            ' booking-year field, which CmdOpen_Click writes into field 15.
            If LstCat.SelectedIndex = 7 Or LstCat.SelectedIndex = 11 Then
                lblVraag.Text = "Totale bedrag "
                LstEmp.Enabled = False
            Else
                If LstCat.SelectedIndex = 8 Then
                    lblVraag.Text = "Geef het bedrag dat u wilt bijtellen (300 per auto per jaar)"
                    LstEmp.Enabled = False
                Else
                    If LstCat.SelectedIndex = 9 Or LstCat.SelectedIndex = 10 Then
                        lblVraag.Text = "Totale bedrag van alle geschenken aan alle personen"
                        LstEmp.Enabled = False
                    Else
                        If LstCat.SelectedIndex = 13 Then
                            lblVraag.Text = "Bedrag van de overschrijding vrije ruimte per periode."
                            LstEmp.Enabled = False
                            LblBoekjaar.Visible = True
                            Gboekjaar.Visible = True
                        Else
                            If LstCat.SelectedIndex = 14 Then
                                lblVraag.Text = "Bedrag van het loon boven de grens (150.000)."
                                LstEmp.Enabled = True
                            Else
                                lblVraag.Text = "Bedrag van de grondslag per persoon"
                                LstEmp.Enabled = True
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - LstCat_SelectedIndexChanged"
            ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' DtpPerDatum_DropDown detaches the ValueChanged handler while the calendar is open, so
    ''' browsing does not rewrite MebPerDatum. On close the handler is attached again and run once
    ''' with the final value.
    ''' </summary>
    Private Sub DtpPerDatum_CloseUp(sender As System.Object, e As System.EventArgs) Handles DtpPerDatum.CloseUp
        Try
            AddHandler DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged
            DtpPerDatum_ValueChanged(sender, System.EventArgs.Empty)

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DtpPerDatum_CloseUp"
            ErPres()
        End Try
    End Sub
    Private Sub DtpPerDatum_DropDown(sender As System.Object, e As System.EventArgs) Handles DtpPerDatum.DropDown
        Try
            RemoveHandler DtpPerDatum.ValueChanged, AddressOf DtpPerDatum_ValueChanged

        Catch ex As Exception
            ErModule = "EHdn - FrmEH - DtpPerDatum_DropDown"
            ErPres()
        End Try
    End Sub


    Private Sub DtpPerDatum_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DtpPerDatum.ValueChanged
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 1
            ErBnaam = DtpPerDatum.Text
            Fase = 3
            Dim dte As DateTime = DtpPerDatum.Value

            Fase = 5
            Dim DD, MM As String

            ' Day and month are padded to two digits, e.g. the 5th of March gives "05/03".
            DD = Format(dte.Day, "00")
            MM = Format(dte.Month, "00")

            Oude = DD & "/" & MM

            Fase = 7
            MebPerDatum.Text = Oude

        Catch ex As Exception
            ErModule = "EH-DN - FrmEH - DTPPerDatum.ValueChanged"
            ErPres()
        End Try
    End Sub

    Private Sub TxtOmschr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtOmschr.TextChanged

    End Sub

    Private Sub OptEV0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptEV0.CheckedChanged

    End Sub

    ''' <summary>
    ''' Leaving the booking year at the previous year resets the date to "01-01", the same rule
    ''' CmdOpen_Click enforces before booking.
    ''' </summary>
    Private Sub Gboekjaar_LostFocus(sender As Object, e As EventArgs) Handles Gboekjaar.LostFocus
        Try
            If Val(Gboekjaar.Text) = ditJaar - 1 Then MebPerDatum.Text = "01-01"

        Catch ex As Exception
            ErModule = "EH-DN - FrmEH - Gboekjaar_LostFocus"
            ErPres()
        End Try
    End Sub

    Private Sub Gboekjaar_TextChanged(sender As Object, e As EventArgs) Handles Gboekjaar.TextChanged

    End Sub
End Class
