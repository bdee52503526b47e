''' <summary>
''' Lets the user choose an employer administration from a list and print the notes kept for that
''' employer and its employees. On load it runs the one-time startup, restores the saved sort
''' choices, fills the list from the employer file and sizes the form to the length of that list.
''' The user can narrow the list through the search box or jump to an entry by typing three digits.
''' Each selection stores the first three characters of the entry as the shared WgNr and as the
''' last-opened employer. Print checks access, loads the employer and employee data through shared
''' functions, gathers the notes into an objNotities and hands it to a print form while this form is
''' hidden. Closing writes the settings back, copying the per-user fields into the user record first
''' in multi-user mode.
''' </summary>
Public Class frm_KiesWerkgever

    ''' <summary>
    ''' Cache of the full employer list, read from file only while it is empty. Search results are
    ''' never stored here, so clearing the search box brings back every employer.
    ''' </summary>
    Dim listWerkGevers As New List(Of SelnoDor.objListWerkGever)
    ''' <summary>
    ''' Digits typed into the list since it last received focus. Only lst_WerkGevers_GotFocus resets
    ''' it.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' Set on each KeyDown in the list: False for navigation keys and True for any other key, so
    ''' that KeyUp does not jump to an entry after an arrow or page key.
    ''' </summary>
    Dim useSearch As Boolean = False

#Region "Form events"

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            ' Each handler resets the shared Fase and ErBnaam fields at entry. The file-reading
            ' functions below set ErBnaam to the file path instead, so the error report that
            ' ErPres gives can name that file.
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.QuitApplication()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - cmd_Einde_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkgever_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Only when multiUser equals "199959" are the last-opened employer, the last-opened
            ' employee and both sort orders copied from instellingen into gebruiker. In any other
            ' mode, WriteFile still receives gebruiker, left unchanged.
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                SelnoDor.GeneralFunctions.gebruiker.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend
                SelnoDor.GeneralFunctions.gebruiker.werkGeverVolgorde = SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde
                SelnoDor.GeneralFunctions.gebruiker.werkNemerLaatstGeopend = SelnoDor.GeneralFunctions.instellingen.werkNemerLaatstGeopend
                SelnoDor.GeneralFunctions.gebruiker.werkNemerVolgorde = SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde
            End If
            ' The values saved here include werkGeverLaatstGeopend, set on each selection, and
            ' werkGeverVolgorde, set when the sort radio button changes.
            SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - frm_KiesWerkgever_FormClosing"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkgever_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Enter is turned into a Tab keystroke, so that it moves focus to the next control
            ' instead of acting on the current one.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/", "notities-logisal")
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - frm_KiesWerkgever_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkgever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The shared flag makes StartAltijd and NotitiesGeneral.Starter run only on the first
            ' load in the process. Any later load skips them.
            If Not SelnoDor.GeneralFunctions.StarterAlGedaan Then
                SelnoDor.GeneralFunctions.StartAltijd()
                NotitiesGeneral.Starter()
                SelnoDor.GeneralFunctions.StarterAlGedaan = True
            End If

            ' Set radiobuttons sorting
            If SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "0" Then
                ' A stored value of "0" selects sorting by number. Any other value, including an
                ' empty one, selects sorting by name. When this changes the button state,
                ' rdb_WerkGeverNummer_CheckedChanged runs and can already fill the list through
                ' the search handler.
                Me.rdb_WerkGeverNummer.Checked = True
                Me.rdb_WerkgeverNaam.Checked = False
            Else
                Me.rdb_WerkGeverNummer.Checked = False
                Me.rdb_WerkgeverNaam.Checked = True
            End If

            ' The employee order is only used at print time, for the print header and for
            ' WerkNemerSorteer.
            If SelnoDor.GeneralFunctions.instellingen.werkNemerVolgorde = "0" Then
                rdb_WerkNemerNummer.Checked = True
                rdb_WerkNemerNaam.Checked = False
            Else
                rdb_WerkNemerNummer.Checked = False
                rdb_WerkNemerNaam.Checked = True
            End If

            ' The list must be filled first, because SetFormHeightControls sizes the form from
            ' listWerkGevers.Count.
            FillListWerkgevers()
            SetFormHeightControls()

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - frm_KiesWerkgever_Load"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With no argument, shows the cached full list, reading the employer file on the first call.
    ''' With an argument, shows those search results instead. In both cases the list passes through
    ''' objWGs.Sorteer before display, and the last-opened employer is reselected.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)

        Dim objWGs As New SelnoDor.objListWerkGever
        Dim filteredList As List(Of SelnoDor.objListWerkGever)
        Dim counter As Integer
        Dim selectedRowIndex As Integer

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            lst_WerkGevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then

                If listWerkGevers.Count = 0 Then
                    ' If ReadFile returns Nothing, an empty list takes its place, so that Count
                    ' and FindAll keep working. An empty result leaves Count at 0, so the next
                    ' call without an argument reads the file again.
                    listWerkGevers = If(objWGs.ReadFile(SelnoDor.GeneralFunctions.instellingen, SelnoDor.GeneralFunctions.gebruiker, ""), New List(Of SelnoDor.objListWerkGever))
                    filteredList = listWerkGevers
                Else
                    filteredList = listWerkGevers
                End If

            Else
                filteredList = listWerkGeversFromSearch
            End If

            objWGs.Sorteer(filteredList, rdb_WerkGeverNummer.Checked)

            For Each objWG As SelnoDor.objListWerkGever In filteredList
                ' counter is one-based, so counter - 1 is the list index. For example, if the
                ' last-opened number is the third entry, counter is 3 and the index is 2. With no
                ' match the index stays 0, and the first entry is selected. If several entries
                ' match, the last one wins.
                counter = counter + 1
                ' Other code takes the first three characters of this text as the employer number.
                ' The entry must therefore start with the number.
                lst_WerkGevers.Items.Add(objWG.nummer + " " + objWG.naam)
                If objWG.nummer = SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend Then
                    selectedRowIndex = counter - 1
                End If
            Next

            If lst_WerkGevers.Items.Count > 0 Then
                ' Items were just cleared, so the index changes from -1, and
                ' lst_WerkGevers_SelectedIndexChanged runs and stores WgNr for the reselected
                ' entry.
                lst_WerkGevers.SelectedIndex = selectedRowIndex
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - FillListWerkgevers"
            SelnoDor.GeneralFunctions.ErPres()
        End Try

    End Sub

#End Region

#Region "Controls events"

    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The list is refreshed through the search handler rather than FillListWerkgevers, so
            ' that any text in the search box still filters the re-sorted list. The setting is
            ' stored as "0" for number or "1" for name and saved on close.
            SelnoDor.GeneralFunctions.WerkGeverSorteer(rdb_WerkGeverNummer.Checked)
            txt_ZoekWg_TextChanged(sender, e)

            If rdb_WerkGeverNummer.Checked Then
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "0"
            Else
                SelnoDor.GeneralFunctions.instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - rdb_WerkGeverNummer_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click

        Dim notities As New objNotities

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Printing needs a selected employer, because the access check and the data gathering
            ' both depend on it.
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer een administratie.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' waittype
            Me.Cursor = Cursors.WaitCursor
            ' waittype

            If CheckIfToegang() = False Then
                ' The wait cursor is already set, so it must be restored before leaving, after the
                ' access check has shown its message.
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' >= 07-03-2018
            ' get values for checkboxes
            NotitiesGeneral.OntslagenWgMeenemen = chk_OntslagenMeenemen.Checked

            ' These shared calls run before GetDataForPrint, which reads WG, EmpDex and
            ' EmpLaatste. WerkNemerSorteer receives the by-number choice from the employee radio
            ' button, so the employee order in the print follows that choice.
            SelnoDor.GeneralFunctions.LeesWgStam()
            SelnoDor.GeneralFunctions.LeesEmpDex()
            SelnoDor.GeneralFunctions.WerkNemerSorteer(rdb_WerkNemerNummer.Checked)

            GetDataForPrint(notities)

            ' The print form receives the gathered data through SetPrintData. This form is hidden,
            ' not closed, so FormClosing and its settings save do not run at this point.
            Dim frm_PrintNotities As New frm_PrintNotities()
            frm_PrintNotities.SetPrintData = notities
            Me.Visible = False
            frm_PrintNotities.Show()

            ' waittype
            Me.Cursor = Cursors.Default
            ' waittype

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - cmd_Print_Click"
            SelnoDor.GeneralFunctions.ErPres()
            ' waittype
            Me.Cursor = Cursors.Default
            ' waittype
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the first three characters of the selected entry equal any of the user's
    ''' four blocked administration codes, but only in multi-user mode. In any other mode it returns
    ''' True. An exception also returns False, which stops the print.
    ''' </summary>
    Private Function CheckIfToegang() As Boolean
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                ' For an entry such as "012 Example", "012" is compared with each blocked code.
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked1 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked2 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked3 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked4 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                Else
                    Return True
                End If
            Else
                Return True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - cmd_Print_Click"
            SelnoDor.GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Starting a new digit buffer on each focus makes the three-digit jump count only the
            ' digits typed since the user entered the list.
            searchFor = ""
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' Navigation keys switch the digit jump off for this keystroke, so the old contents of
            ' searchFor do not pull the selection back after the user moves with the keyboard.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_KeyDown"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Only digits are collected and marked handled. Letters and other keys pass on to the
            ' ListBox's own handling.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_KeyPress"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The jump starts once at least three digits have been collected. For example, typing
            ' 0, 1 and 2 calls SelectItem with "012" on the third KeyUp. Further digits keep
            ' lengthening searchFor until the list loses focus and gets it back.
            If searchFor.Length >= 3 And useSearch = True Then
                SelnoDor.GeneralFunctions.SelectItem(lst_WerkGevers, searchFor, 3)

            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_KeyUp"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                ' A blocked administration shows the message and leaves before WgNr is updated.
                ' WgNr then keeps the previous employer while the blocked entry stays highlighted,
                ' which is why CheckIfToegang checks the selection again before printing.
                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked1 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked2 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked3 Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = SelnoDor.GeneralFunctions.gebruiker.administratieBlocked4 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' wgNaam holds the whole entry text, number and name, while WgNr holds only the first
            ' three characters.
            NotitiesGeneral.wgNaam = lst_WerkGevers.SelectedItem.ToString
            SelnoDor.GeneralFunctions.WgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
            ' This last-opened number lets FillListWerkgevers reselect the entry, and FormClosing
            ' saves it.
            SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend = SelnoDor.GeneralFunctions.WgNr

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - lst_WerkGevers_SelectedIndexChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

#End Region

#Region "General functions"

    ''' <summary>
    ''' Fills the header, the employer line, the two employer messages taken from WG(6) and WG(19),
    ''' and the employer notes. It then adds one objNotitiesWerkNemer for each EmpDex entry from 1
    ''' to EmpLaatste, in the order set by WerkNemerSorteer.
    ''' </summary>
    Private Sub GetDataForPrint(ByRef notities As objNotities)
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' header
            If rdb_WerkNemerNummer.Checked Then
                notities.header = "Notities gesorteerd op nummer"
            Else
                notities.header = "Notities gesorteerd op naam"
            End If

            ' werkGever
            notities.werkGever = SelnoDor.GeneralFunctions.WgNr + " " + SelnoDor.GeneralFunctions.WG(1)

            '  meldingBereken
            notities.meldingBereken = If(SelnoDor.GeneralFunctions.WG(6).Length <> 0, SelnoDor.GeneralFunctions.WG(6), "")

            ' meldingNieuweWerkNemer
            notities.meldingNieuweWerkNemer = If(SelnoDor.GeneralFunctions.WG(19).Length <> 0, SelnoDor.GeneralFunctions.WG(19), "")

            ' notities
            notities.notitiesWerkGever = ReadNotitiesWerkgever(SelnoDor.GeneralFunctions.Pad + SelnoDor.GeneralFunctions.WgNr + "\" + SelnoDor.GeneralFunctions.WgNr + "te.dat")

            ' notities werknemers
            For count1 As Integer = 1 To SelnoDor.GeneralFunctions.EmpLaatste
                ' The first four characters of the index entry become EmpNr, and that must happen
                ' before LeesEmpStam. Every Emp(...) read below refers to this employee.
                SelnoDor.GeneralFunctions.EmpNr = SelnoDor.GeneralFunctions.EmpDex(count1).Substring(0, 4)
                SelnoDor.GeneralFunctions.LeesEmpStam()

                ' A new object on each pass keeps every employee's entry separate in
                ' notitiesWerkNemers.
                Dim notitiesWN As New objNotitiesWerkNemer
                notitiesWN.werkNemerNummer = SelnoDor.GeneralFunctions.EmpNr
                notitiesWN.werkNemerNaam = SamenstellenNaamWerknemer()
                ' The second character of Emp(11) is used. For example, a value "ab" gives "b",
                ' while a value of length 0 or 1 gives "".
                notitiesWN.werkNemerGeslacht = If(SelnoDor.GeneralFunctions.Emp(11).Length > 1, SelnoDor.GeneralFunctions.Emp(11).Substring(1, 1), "")
                notitiesWN.werkNemerAfdeling = SelnoDor.GeneralFunctions.Emp(17)
                notitiesWN.werkNemerBsn = SelnoDor.GeneralFunctions.Emp(9)
                notitiesWN.werkNemerGeboortedatum = SelnoDor.GeneralFunctions.Emp(10)
                notitiesWN.werkNemerInDienst = SelnoDor.GeneralFunctions.Emp(14)
                notitiesWN.werkNemerUitDienst = GetDatumUitDienst()
                notitiesWN.werkNemerOntslag = GetDatumOntslag()
                ' For WgNr "012" and EmpNr "0034", the file is Pad + "012\012TE0034.dat". The
                ' employer notes use Pad + "012\012te.dat".
                notitiesWN.werkNemerOpmerkingen = ReadNotitiesWerkNemer(SelnoDor.GeneralFunctions.Pad + SelnoDor.GeneralFunctions.WgNr + "\" + SelnoDor.GeneralFunctions.WgNr + "TE" + SelnoDor.GeneralFunctions.EmpNr + ".dat")
                notitiesWN.werkNemerOpmerkingenBereken = SelnoDor.GeneralFunctions.Emp(20)

                notities.notitiesWerkNemers.Add(notitiesWN)
            Next

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - GetDataForPrint"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when the file does not exist. Otherwise it loads the file into
    ''' rtb_OpmerkingenWerkGever, whose LoadFile(path) reads rich text, and returns only the plain
    ''' Text. A file that cannot be loaded ends in the Catch block and returns "". ErBnaam holds the
    ''' path for the error report.
    ''' </summary>
    Private Function ReadNotitiesWerkgever(bestand As String) As String
        Dim screenNotitiesWerkGever As String = ""
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = bestand
            If Not IO.File.Exists(SelnoDor.GeneralFunctions.ErBnaam) Then
                Return ""
            End If
            rtb_OpmerkingenWerkGever.LoadFile(SelnoDor.GeneralFunctions.ErBnaam)
            Return rtb_OpmerkingenWerkGever.Text

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - ReadNotitiesWerkgever"
            SelnoDor.GeneralFunctions.ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the display name from Emp(1), then the trimmed first ten characters of Emp(2), then
    ''' the trimmed remainder from position 11. Emp(2) is first passed to AddCharToString with a
    ''' target length of its own length plus 11, and the result is written back into the shared
    ''' Emp(2). For example, Emp(1) "X." and Emp(2) "ABCD" followed by six spaces and "EF" give "X.
    ''' ABCD  EF", because Naam carries its own leading space. Fase 10 marks this step for the error
    ''' report.
    ''' </summary>
    Private Function SamenstellenNaamWerknemer() As String
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            SelnoDor.GeneralFunctions.Fase = 10
            SelnoDor.GeneralFunctions.Emp(2) = SelnoDor.GeneralFunctions.AddCharToString(SelnoDor.GeneralFunctions.Emp(2), " ", SelnoDor.GeneralFunctions.Emp(2).Length + 11, SelnoDor.GeneralFunctions.StartPosition.Fixed, 0)
            Dim VoorvoegselPlusAchterNaam As String = SelnoDor.GeneralFunctions.Emp(2).Substring(0, 10).Trim()
            Dim Naam As String = " " & Mid(SelnoDor.GeneralFunctions.Emp(2), 11, Len(SelnoDor.GeneralFunctions.Emp(2)) - 10).Trim
            Return SelnoDor.GeneralFunctions.Emp(1).Trim() + " " + VoorvoegselPlusAchterNaam + " " + Naam

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - SamenstellenNaamWerknemer"
            SelnoDor.GeneralFunctions.ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the rich-text file when it exists and holds non-blank text. Otherwise it falls back to
    ''' the Emp(20) field: trimmed when there is no file, untrimmed when the file's text is blank. A
    ''' load failure returns "".
    ''' </summary>
    Private Function ReadNotitiesWerkNemer(bestand As String) As String
        Dim screenNotitiesWerkNemer As String = ""
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = bestand

            ' in database opmerkingen opgeslagen
            If Not IO.File.Exists(SelnoDor.GeneralFunctions.ErBnaam) Then
                Return SelnoDor.GeneralFunctions.Emp(20).Trim
            End If
            ' in databse opmerkingen opgeslagen

            rtb_OpmerkingenWerkNemer.LoadFile(SelnoDor.GeneralFunctions.ErBnaam)
            If rtb_OpmerkingenWerkNemer.Text.Trim.Length <> 0 Then
                screenNotitiesWerkNemer = rtb_OpmerkingenWerkNemer.Text
            Else
                screenNotitiesWerkNemer = SelnoDor.GeneralFunctions.Emp(20)
            End If

            Return screenNotitiesWerkNemer

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - ReadNotitiesWerkNemer"
            SelnoDor.GeneralFunctions.ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the Emp(19) field unchanged when it holds a date, so the print shows the stored text
    ''' and not a reformatted date.
    ''' </summary>
    Private Function GetDatumUitDienst() As String
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' A date field starting with "00", "__" or blanks (an empty date box) counts as no date and yields "".
            If SelnoDor.GeneralFunctions.Emp(19).Substring(0, 2) <> "00" And SelnoDor.GeneralFunctions.Emp(19).Substring(0, 2) <> "__" And SelnoDor.GeneralFunctions.Emp(19).Substring(0, 2).Trim <> "" Then
                Return SelnoDor.GeneralFunctions.Emp(19)
            End If
            Return ""

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - GetDatumUitDienst"
            SelnoDor.GeneralFunctions.ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Applies the same no-date rule as GetDatumUitDienst to the Emp(15) field. For example, a
    ''' value starting with "00" gives "".
    ''' </summary>
    Private Function GetDatumOntslag() As String
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If SelnoDor.GeneralFunctions.Emp(15).Substring(0, 2) <> "00" And SelnoDor.GeneralFunctions.Emp(15).Substring(0, 2) <> "__" And SelnoDor.GeneralFunctions.Emp(15).Substring(0, 2).Trim <> "" Then
                Return SelnoDor.GeneralFunctions.Emp(15)
            End If
            Return ""

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - GetDatumOntslag"
            SelnoDor.GeneralFunctions.ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sizes the list from the full cached list, not from search results, and runs only on load.
    ''' With fewer than 11 employers the height is 147, and with 30 or more it is 400. In between it
    ''' is 147 + 12 × (count − 9), so 11 employers give 171, 20 give 279 and 29 give 387.
    ''' </summary>
    Private Sub SetFormHeightControls()

        Dim rowHeight As Integer = 12
        Dim numberOfTotalListrows As Integer
        Dim numberOfActualListRows As Integer
        Dim setTopFormByCode As Boolean = False

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' calculate height and correct top-coordinates of the controls
            If listWerkGevers.Count < 11 Then
                lst_WerkGevers.Height = 147
                setTopFormByCode = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                setTopFormByCode = True
            Else
                numberOfTotalListrows = listWerkGevers.Count
                numberOfActualListRows = numberOfTotalListrows - 9
                lst_WerkGevers.Height = 147 + (rowHeight * numberOfActualListRows)
                setTopFormByCode = False
            End If

            ' add first group of controls
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            ' The two groups share one top, 20 pixels below the list, and the checkbox sits 10
            ' pixels below the employer group. The form height is then derived from that top.
            grp_WerknemersPrint.Top = grp_Werkgevers.Top
            chk_OntslagenMeenemen.Top = grp_Werkgevers.Top + grp_Werkgevers.Height + 10

            ' height main form
            Me.Height = grp_Werkgevers.Top + 145

            ' set top
            If setTopFormByCode = True Then
                ' Only the 400-pixel case centres the form vertically in the working area of its
                ' screen. For example, a working area with top 0 and height 1040 and a form height
                ' of 600 gives a top of 520 − 300 = 220, while X is kept.
                Dim wa As Screen = Screen.FromControl(Me)
                If setTopFormByCode = True Then Me.Location = New Point(Me.Location.X, CInt((wa.WorkingArea.Top + wa.WorkingArea.Height / 2) - (Me.Height / 2)))
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - SetFormHeightControls"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Empty text shows the cached full list. Otherwise FindAll builds a new list of matches, so
    ''' the cache itself is never narrowed.
    ''' </summary>
    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try

            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim foundWerkgevers As List(Of SelnoDor.objListWerkGever) = Me.listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(foundWerkgevers)
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - txt_ZoekWg_TextChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Matches when the search text occurs anywhere in the number or the name, ignoring case. For
    ''' example, "01" matches "012" and "101". In Visual Basic, comparing a string to Nothing with =
    ''' is also True for "", so entries with an empty or missing name never match, even when their
    ''' number does.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As SelnoDor.objListWerkGever) As Boolean
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If werkGever.naam = Nothing Then
                Return False
            End If

            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If

            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_KiesWerkgever - FindWerkGevers"
            SelnoDor.GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

#End Region

End Class
