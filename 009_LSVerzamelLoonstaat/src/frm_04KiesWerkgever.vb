' Lets the user pick an employer from a list, narrow the list by typing in a search box or by
' typing digits in the list itself, and choose sort orders. Once an employer is picked, its data
' is loaded and the period-selection form opens. On load, one-time startup runs, the radio buttons
' are set from the stored order, and the list is filled and sized. Choosing a list entry stores
' its first three characters in WgNr, which the Ok handler relies on. Every handler reports
' exceptions through ErModule and ErPres, and closing the form shuts the module down.
Imports SelnoDor.GeneralFunctions

Public Class frm_04KiesWerkgever
    ''' <summary>
    ''' Cached full employer list, read from file on the first fill and reused after that; search
    ''' results are filtered from it and never replace it.
    ''' </summary>
    Private listWerkGevers As New List(Of SelnoDor.objListWerkGever)
    ''' <summary>
    ''' Digits typed while the list has focus; cleared each time the list gets focus.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by KeyDown to True for any key other than a navigation key; KeyUp only searches while it
    ''' is True.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Stays True until Load finishes, so that setting the radio buttons during Load does not
    ''' refill the list before Load fills it itself.
    ''' </summary>
    Private fromLoad As Boolean = True

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""

            ' Closing raises FormClosing, which does the actual shutdown.
            Me.Close()
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - cmd_Einde_Click" : ErPres()
        End Try
    End Sub

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 7
            ' WgNr was set when the list entry was selected; these reads load that employer's data
            ' before the next form opens.
            LeesWgStam()

            'Alle loonkodes lezen
            LeesLoonKode(WgNr)

            ' Clears elements 0 through 10000 of EmpDex before LeesEmpDex refills it, so no
            ' entries from an earlier employer are left.
            Array.Clear(EmpDex, 0, 10001)
            LeesEmpDex()
            ' Employees are sorted by print number when that option is checked, otherwise by the
            ' other order.
            WerkNemerSorteer(rdb_WerknemerPrintNummer.Checked)
            ' The form is hidden rather than closed so that FormClosing, which shuts the module
            ' down, does not run.
            Me.Visible = False
            Dim frm_NewForm As New frm_04KeuzePeriode
            frm_NewForm.Show()


        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KiesWerkgever-cmd_Ok_Click" : ErPres()
        End Try

    End Sub

    Private Sub frm_04KiesWerkgever_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""

            ' The flag is set before VerzamelLoonStaatSluit is called.
            quitingApplication = True

            VerzamelLoonStaatSluit()
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - frm_04KiesWerkgever_FormClosing" : ErPres()
        End Try
    End Sub

    Private Sub frm_04KiesWerkgever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control, as Tab does; F1 and F2 both open the help
                ' page.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/verzamelloonstaat")
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - frm_04KiesWerkgever_KeyDown" : ErPres()

        End Try
    End Sub

    Private Sub frm_04KiesWerkgever_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Try
            Fase = 0
            ErBnaam = ""


            ' StarterAlGedaan makes the startup routines run only once, even if this form loads
            ' again.
            If Not StarterAlGedaan Then
                StartAltijd()
                VerzamelLoonstaatStart()
                StarterAlGedaan = True
            End If


            ' "0" means order by number and any other value means order by name; the
            ' CheckedChanged that this raises is kept from refilling the list by fromLoad.
            If instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True

            End If

            ' The list is filled first because SetFormHeightControls sizes the form from the item
            ' count.
            FillListWerkgevers()
            SetFormHeightControls()

            rdb_WerknemerPrintNummer.Checked = True

            fromLoad = False

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - frm_04KiesWerkgever_Load" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With no argument, shows the cached list, reading it from file when it is empty; a Nothing
    ''' result becomes an empty list. With an argument, shows that list instead. In both cases it
    ''' sorts the list and adds "number name" entries.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)
        Dim objWerkgever As New SelnoDor.objListWerkGever
        Dim lijst As List(Of SelnoDor.objListWerkGever)
        Try
            ErBnaam = ""
            Fase = 0

            lst_WerkGevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = If(objWerkgever.ReadFile(instellingen, gebruiker, ""), New List(Of SelnoDor.objListWerkGever))
                    lijst = (listWerkGevers)
                Else
                    lijst = (listWerkGevers)
                End If
            Else
                lijst = (listWerkGeversFromSearch)
            End If

            objWerkgever.Sorteer(lijst, rdb_WerkGeverNummer.Checked)


            Dim aantal As Integer
            Dim indexWg As Integer
            For Each item As SelnoDor.objListWerkGever In lijst
                aantal += 1
                lst_WerkGevers.Items.Add(item.nummer & " " & item.naam)
                ' indexWg holds the zero-based position of the last-opened employer, so a match on
                ' the third item gives 2. If several items match, the last one wins; if none
                ' match, it stays 0 and the first item is selected.
                If item.nummer = instellingen.werkGeverLaatstGeopend Then indexWg = aantal - 1
            Next

            ' Setting SelectedIndex raises SelectedIndexChanged, which sets WgNr and enables Ok.
            If lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = indexWg 'seleceteerd de laatste werkgever
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - FillListWerkgevers" : ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""

            ' Rerunning the search handler refills the list in the new order and keeps the current
            ' filter. Only this button's event is handled, so "1" is stored whenever it becomes
            ' unchecked.
            If Not fromLoad Then txt_Zoek_TextChanged(sender, e)


            If rdb_WerkGeverNummer.Checked Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - rdb_WerkGeverNummer_CheckedChanged" : ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkGevers.DoubleClick
        Try
            Fase = 0
            ErBnaam = ""

            ' A double-click acts as Ok only when the current selection enabled Ok.
            If cmd_Ok.Enabled = True Then cmd_Ok_Click(sender, e)
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KiesWerkgever-lst_WerkGevers_DoubleClick" : ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""

            ' Starts a new digit sequence each time the list gets focus.
            searchFor = ""
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - lst_WerkGevers_GotFocus" : ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Navigation keys turn the digit search off, so KeyUp does not override the arrow or
            ' page movement.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
            Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - lst_WerkGevers_KeyDown" : ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try


            'ingevoerde cijfers zoekstring toekennen
            If (CStr(e.KeyChar) >= "0") And (CStr(e.KeyChar) <= "9") Then
                searchFor &= CStr(e.KeyChar)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - lst_WerkGevers_KeyPress" : ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            ' SelectItem is called only once three or more digits have been collected. searchFor
            ' is not cleared after a match, so each further digit lengthens it until the list gets
            ' focus again: "00" does nothing, and "004" triggers the call.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - lst_WerkGevers_KeyUp" : ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            Fase = 0
            ErBnaam = ""

            ' List entries are built as number, space, name, so the first three characters are
            ' taken as the employer number. A blocked choice returns early with Ok disabled and
            ' leaves WgNr and the last-opened employer as they were.
            If lst_WerkGevers.SelectedIndex < 0 Then cmd_Ok.Enabled = False : Return
            ' The blocked-administration check applies only when multiUser has this exact value;
            ' the employer number is then compared with four blocked numbers from gebruiker.
            If (instellingen.multiUser = "199959") AndAlso (((lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1) Or
                (lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2) Or
                (lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3) Or
                (lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4))) Then
                MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information) : cmd_Ok.Enabled = False : Return
            Else
                'admin nummer wordt opgeslagen in publieke variabele.
                WgNr = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
                instellingen.werkGeverLaatstGeopend = WgNr

                ' The negative index already returned above, so this branch always enables Ok.
                If lst_WerkGevers.SelectedIndex >= 0 Then
                    cmd_Ok.Enabled = True
                Else
                    cmd_Ok.Enabled = False
                End If
            End If


        Catch ex As Exception
            ErModule = "VerzamelLoonstaat-frm_04KiesWerkgever-lst_WerkGevers_SelectedIndexChanged" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the list height from the item count: 147 for fewer than 11 items, 400 for 30 or more
    ''' (the form is also recentred), and otherwise 147 + 12 × (cached list count − 9). For example,
    ''' 20 cached entries give 147 + 132 = 279.
    ''' </summary>
    Private Sub SetFormHeightControls()

        Dim Verhouding As Integer = 12
        Dim changeLocation As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""

            If lst_WerkGevers.Items.Count < 11 Then
                lst_WerkGevers.Height = 147
                changeLocation = False
            ElseIf lst_WerkGevers.Items.Count >= 30 Then
                lst_WerkGevers.Height = 400
                changeLocation = True
            Else
                lst_WerkGevers.Height = (147 + (Verhouding * (listWerkGevers.Count - 9)))
                changeLocation = False
            End If

            ' Both group boxes sit 20 pixels below the list, and the form extends 125 pixels below
            ' their top.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_WerknemersPrint.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = grp_Werkgevers.Top + 125

            If changeLocation = True Then
                Dim ThisScreen As Screen

                ThisScreen = Screen.FromControl(Me)
                If changeLocation = True Then
                    ' Centres the form vertically in the working area and keeps X. For example, a
                    ' working area with top 0 and height 1040 and a form height of 545 give 520 −
                    ' 272.5 = 247.5, which CInt rounds to 248.
                    Me.Location = New Point(Me.Location.X, CInt(ThisScreen.WorkingArea.Top + ThisScreen.WorkingArea.Height / 2 - (Me.Height / 2)))
                End If

            End If
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - SetControlSize" : ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try

            ' An empty search box restores the full cached list; otherwise the cached list is
            ' filtered through FindWerkGevers.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim werkgeverssearchlist = listWerkGevers.FindAll(New Predicate(Of SelnoDor.objListWerkGever)(AddressOf FindWerkGevers))
                FillListWerkgevers(werkgeverssearchlist)
            End If

        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - txt_Zoek_TextChanged" : ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Case-insensitive substring match on the number or the name, so the text "ab" matches the
    ''' name "Abc".
    ''' </summary>
    Private Function FindWerkGevers(werkGever As SelnoDor.objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            ' In VB, = Nothing is also True for an empty string, so employers with an empty name
            ' are excluded as well.
            If werkGever.naam = Nothing Then Return False
            If (werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Or werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1) Then Return True


            Return False
        Catch ex As Exception
            ErModule = "VerzamelLoonstaat - frm_04KiesWerkgever - FindWerkgevers" : ErPres()
            ' An exception while testing an employer counts as no match.
            Return False
        End Try
    End Function
End Class
