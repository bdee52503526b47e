Imports System.Drawing.Printing

Imports SelnoDor

Public Class frm_KiesWerkGever

    ''' <summary>
    ''' Cache of all employers, read from file on the first fill only; search results are always
    ''' filtered from this full list, never from what the list box currently shows.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed while the list box has focus collect here for jump-to-item search; it is
    ''' emptied each time the list box gets focus.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by the list box's KeyDown before KeyPress and KeyUp run, so navigation keys never
    ''' trigger the digit search.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Stays True until the first Shown event ends, so radio-button changes made during Load do not
    ''' refill the list a second time.
    ''' </summary>
    Private fromLoad As Boolean = True

    Private Sub frm_KiesWerkGever_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' In this multi-user mode the per-user choices are copied from the settings into the
            ' user record, so WriteFile stores them for that user.
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            GeneralFunctions.instellingen.WriteFile(gebruiker)
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - frm_KiesWerkGever_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkGever_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Enter is turned into Tab so it moves focus to the next control instead of acting as
            ' a default button.
            If e.KeyCode = Keys.Enter Then
                'Change Enter key to Tab key
                System.Windows.Forms.SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/lijst-werknemers-diverse-sorteringen-logisal")
                e.Handled = True
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkgever - FrmKeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkGever_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' The shared startup routines run once per process; the flag stops them from running
            ' again if this form is loaded a second time.
            If Not GeneralFunctions.StarterAlGedaan Then

                GeneralFunctions.StartAltijd()
                PrintWerkNemerGegevensGeneral.Starter()
                GeneralFunctions.StarterAlGedaan = True
            End If

            Me.Text = "Lijst/export werknemers"
            GeneralFunctions.Fase = 10

            ' Setting Checked here raises CheckedChanged, but fromLoad is still True, so only the
            ' stored order value is rewritten; the list itself is filled just below.
            If GeneralFunctions.instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If

            ' The fill must come before the height is set, because SetFormHeightControls sizes the
            ' list box from the number of cached employers.
            FillListWerkgevers()
            SetFormHeightControls()
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - frm_KiesWerkGever_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.QuitApplication()
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the list box from the cache, or from a filtered list when one is passed. A Nothing
    ''' result from ReadFile becomes an empty list, so the next call with no argument tries to read
    ''' the file again.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim objLstWerkgever As New objListWerkGever
        Dim lstWerkGeversTOFill As List(Of objListWerkGever)
        Dim teller As Integer
        Dim selectedIndex As Integer

        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            lst_WerkGevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then

                If listWerkGevers.Count = 0 Then ' Alleen eerste keer vullen
                    listWerkGevers = If(objLstWerkgever.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    lstWerkGeversTOFill = listWerkGevers
                Else
                    lstWerkGeversTOFill = listWerkGevers
                End If
            Else
                lstWerkGeversTOFill = listWerkGeversFromSearch
            End If

            ' The list is passed to Sorteer along with whether number order is chosen, and this
            ' happens before any item is added, so the rows appear in that order.
            objLstWerkgever.Sorteer(lstWerkGeversTOFill, rdb_WerkGeverNummer.Checked)

            ' Each row is "number name". The list-box index of the last-opened employer is
            ' tracked; when several rows match, the last one wins.
            For Each item As objListWerkGever In lstWerkGeversTOFill
                teller = teller + 1
                lst_WerkGevers.Items.Add(item.nummer & " " & item.naam)
                If item.nummer = instellingen.werkGeverLaatstGeopend Then
                    selectedIndex = teller - 1
                End If
            Next

            ' If no row matches the last-opened employer, selectedIndex stays 0 and the first row
            ' is selected.
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = selectedIndex
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - FillListWerkgevers"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkGeverNummer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' After Load, a change of order refills the list through the search handler, so any
            ' filter text is kept. Fill reads the radio button directly, so it does not matter
            ' that the stored order is written afterwards.
            If Not fromLoad Then
                txt_Zoek_TextChanged(sender, e)
            End If

            ' The two radio buttons exclude each other, so this one handler is enough to record
            ' the order: "0" for number, "1" for name.
            If rdb_WerkGeverNummer.Checked = True Then
                instellingen.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - rdb_WerkGeverNummer_CheckedChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.DoubleClick
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' A nonzero selection count converts to True, so a double-click on an empty area does
            ' nothing.
            If (lst_WerkGevers.SelectedItems.Count) Then
                cmd_Print_Click(Me, e)
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - lst_WerkGevers_DoubleClick"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Dim frmSortOpt As frm_SorteringOpties
        Try
            GeneralFunctions.Fase = 0
            ' The chosen employer number is loaded first, and its SectorID is stored in Oude
            ' before the sorting form opens and uses the data.
            GeneralFunctions.ErBnaam = GeneralFunctions.WgNr
            GeneralFunctions.LeesWgStam()
            GeneralFunctions.Oude = GeneralFunctions.SectorID

            frmSortOpt = New frm_SorteringOpties()
            frmSortOpt.Show()

            ' The form is hidden, not closed, so FormClosing and its settings save do not run at
            ' this point.
            Me.Visible = False

        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - cmd_Print_Click"
            GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            searchFor = ""
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - lst_WerkGevers_GotFocus"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Navigation keys turn the search off; any other key turns it on for the KeyPress and
            ' KeyUp that follow.
            If (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End) Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - lst_WerkGevers_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Only digits are buffered and marked handled, so the list box's own first-letter
            ' search does not move the selection for them.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - lst_WerkGevers_KeyPress"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' SelectItem is called only once at least three digits are collected. For example,
            ' typing 0, 4, 2 calls it with "042" on the third KeyUp.
            If searchFor.Length >= 3 And useSearch Then
                GeneralFunctions.SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - lst_WerkGevers_KeyUp"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' In multi-user mode the first three characters of the row are compared with the
            ' user's four blocked administrations. On a match, the routine exits before WgNr
            ' changes, so the previous employer number stays current.
            If instellingen.multiUser = "199959" _
                        AndAlso (lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 _
                        Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 _
                        Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 _
                        Or lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4) Then
                MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The employer number is taken as the first three characters of the row text, which
            ' relies on numbers being three characters long. It also becomes the last-opened
            ' employer that FormClosing saves.
            WgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString().Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            ' The print button is enabled only while a row is selected.
            If lst_WerkGevers.SelectedIndex >= 0 Then
                cmd_Print.Enabled = True
            Else
                cmd_Print.Enabled = False
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens-frm_KiesWerkGever-lst_WerkGevers_SelectedIndexChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Export_Click(sender As Object, e As EventArgs)
        Dim frm_export As New frm_Export
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Like the selection handler, this takes the first three characters of the selected
            ' row as the employer number before the export form opens.
            WgNr = lst_WerkGevers.SelectedItem.ToString().Substring(0, 3)
            frm_export.Show()
            Me.Visible = False
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens-frm_KiesWerkGever-cmd_Export_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetFormHeightControls()
        Try
            Dim itemheight As Integer = 12
            Dim counter As Integer
            Const listbox_height_base = 147
            Dim platescherm As Boolean = False
            Fase = 0
            ErBnaam = ""

            'Bepaal lijst doos hoogte op basis van aantal items
            If listWerkGevers.Count < 11 Then
                lst_WerkGevers.Height = listbox_height_base
                platescherm = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_WerkGevers.Height = 400 'groter dan 30 -> geen toevoeging meer
                platescherm = True
            Else
                counter = listWerkGevers.Count - 9
                lst_WerkGevers.Height = listbox_height_base + (itemheight * counter)
                platescherm = False
            End If

            ' The group box is placed 20 pixels below the list box, and the form height follows
            ' from it, so the whole layout follows the list size.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20

            'Form hoogte
            Me.Height = grp_Werkgevers.Top + 125

            'Set form position
            If platescherm Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If platescherm Then Me.Location = New Point(Me.Location.X, currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2 - Me.Height / 2)
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens-frm_KiesWerkGever-SetFormHeightControls"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkGever_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim numberStartPars As Integer

        Try
            ' The expected number of command-line arguments includes the program path, plus one
            ' more in multi-user mode. Any argument beyond that starts printing straight away with
            ' the last-opened employer and hides this form.
            If instellingen.multiUser = "199959" Then
                numberStartPars = 2
            Else
                numberStartPars = 1
            End If

            If fromLoad Then
                If Environment.GetCommandLineArgs().Length > numberStartPars Then
                    cmd_Print.PerformClick()
                    Me.Visible = False
                End If
            End If

            ' Cleared after the first Shown, so the automatic print runs only once, and later
            ' order changes refresh the list.
            fromLoad = False
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - frm_KiesWerkGever_Shown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try

            ' With an empty search box, the full cached list is shown again; otherwise FindAll
            ' builds a new filtered list, and the cache itself is left unchanged.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim listResult As List(Of objListWerkGever)
                listResult = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(listResult)
            End If
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - txt_Zoek_TextChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive substring match on number or name. For example, "12" matches number "112"
    ''' or a name containing "12". A row with no name never matches, even when its number would.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If werkGever.naam = Nothing Then
                Return False
            End If

            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If

            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False
        Catch myerror As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens - frm_KiesWerkGever - FindWerkgevers"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function
End Class
