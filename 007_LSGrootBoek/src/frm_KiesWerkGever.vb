' Shows a start-up window listing the available employers, from which the user opens one
' employer's ledger form or the Master ledger. Load runs the one-time start-up, applies the saved
' sort order, fills the list and sizes the form to it. The full list is read once into
' listWerkGevers and cached; typing in txt_Zoek refills the ListBox with a filtered subset, while
' digits typed into the ListBox itself jump to a matching entry. Each handler first resets
' GeneralFunctions.Fase and ErBnaam, and its Catch records the method name in ErModule before
' calling ErPres.
Imports SelnoDor

Public Class frm_KiesWerkGever

    '08-07-2023 start

    Private listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed while the ListBox has focus, collected by KeyPress and cleared on GotFocus;
    ''' KeyUp uses them to jump to a matching item.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' False after a navigation key, so KeyUp does not jump back to the typed digits while the user
    ''' moves with the arrow keys.
    ''' </summary>
    Private useSearch As Boolean
    ''' <summary>
    ''' Stays True until Load finishes, so the radio-button changes made in Load do not trigger a
    ''' refill before FillListWerkgevers runs there.
    ''' </summary>
    Private fromLoad As Boolean = True

    '08-07-2023, einde



    Private Sub frm_KiesWerkGever_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If e.KeyCode = Windows.Forms.Keys.Enter Then
                ' Enter moves focus to the next control by sending a Tab key, instead of pressing
                ' a button.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/grootboek-logisal")
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - frm_KiesWerkGever_KeyDown"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub frm_KiesWerkGever_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' The shared start-up routines run once per application; the flag is set afterward, so
            ' later loads of this form skip them.
            If Not GeneralFunctions.StarterAlGedaan Then
                GeneralFunctions.StartAltijd()
                GrootBoekGeneral.Starter()
                GeneralFunctions.StarterAlGedaan = True
            End If

            ' Setting "0" means number order; any other value selects name order. Setting Checked
            ' here fires CheckedChanged, which fromLoad keeps from refilling the list.
            If GeneralFunctions.instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If

            FillListWerkgevers()

            ' Sizing must follow the fill, because the height is computed from
            ' listWerkGevers.Count.
            SetFormHeightControls() ' 08-05-2023; sizing controls depend on [listWerkGevers.count]

            fromLoad = False

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - frm_KiesWerkGever_Load"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.QuitApplication()

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Without an argument it shows the cached full list, reading it on the first call. With a
    ''' search result it shows only that subset. In both cases it reselects the last opened
    ''' employer, or the first item if that employer is absent.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional ByVal listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        ' fills [lst_WerkGevers] and selects last, if isAllowed()

        Dim objListWerkGever As New objListWerkGever ' 08-07-2023

        Dim use As List(Of objListWerkGever)
        Dim itemNumber As Integer
        Dim index_Last As Integer

        Try

            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0

            lst_WerkGevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then

                    ' If ReadFile returns Nothing, an empty list is used instead. An empty list
                    ' leaves Count at 0, so the next call without a search list reads the file
                    ' again.
                    listWerkGevers = If(objListWerkGever.ReadFile(
                    GeneralFunctions.instellingen,
                    GeneralFunctions.gebruiker,
                    ""
                    ), New List(Of objListWerkGever))
                    use = listWerkGevers
                Else
                    use = listWerkGevers
                End If
            Else
                use = listWerkGeversFromSearch
            End If

            ' The chosen list and whether number order is selected are passed to Sorteer before
            ' the items are added.
            objListWerkGever.Sorteer(use,
                                     rdb_WerkGeverNummer.Checked
                                     )

            For Each werkGever As objListWerkGever In use
                itemNumber = itemNumber + 1
                ' Each entry is shown as the number, a space and the name; cmd_Openen_Click and
                ' ToegangTotAdministratie later take the first three characters of this text as
                ' the employer number.
                lst_WerkGevers.Items.Add(
                    werkGever.nummer + " " + werkGever.naam
                    )
                If werkGever.nummer = GeneralFunctions.instellingen.werkGeverLaatstGeopend Then
                    ' itemNumber counts from 1, so the ListBox index is one less. If no entry
                    ' matches, index_Last stays 0 and the first item is selected.
                    index_Last = itemNumber - 1
                End If
            Next

            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = index_Last
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek-frm_KiesWerkGever-FillListWerkgevers"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    Private Sub rdb_WerkGeverNummer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.WerkGeverSorteer(rdb_WerkGeverNummer.Checked)

            ' Refills through the search handler, so the current filter text is kept and the list
            ' is shown in the new order. Skipped during Load.
            If Not fromLoad Then txt_Zoek_TextChanged(sender, e)

            ' The chosen order is written back to the settings, where Load reads it the next time.
            If rdb_WerkGeverNummer.Checked Then
                GeneralFunctions.instellingen.werkGeverVolgorde = "0"
            Else
                GeneralFunctions.instellingen.werkGeverVolgorde = "1"
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek-frm_KiesWerkGever-rdb_WerkGeverNummer_CheckedChanged"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub cmd_Openen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Openen.Click

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If lst_WerkGevers.SelectedItems.Count = 0 Then
                MessageBox.Show(
                "Selecteer de administratie die geopend moet worden.",
                "LogiSal",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information
                )
                Exit Sub
            End If

            ' Cleared because cmd_Master_Click sets it True. A normal employer must not open in
            ' Master mode.
            GrootBoekGeneral.masterMuteer = False 'Replace 30/07/2023

            If ToegangTotAdministratie() Then

                ' The employer number is the first three characters of the selected text. The same
                ' value is stored as the last opened employer, which FillListWerkgevers reselects
                ' next time.
                GeneralFunctions.WgNr = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
                GrootBoekGeneral.wgNaam = lst_WerkGevers.SelectedItem.ToString
                GeneralFunctions.instellingen.werkGeverLaatstGeopend = GeneralFunctions.WgNr

                Dim frm As New frm_GrootBoek
                frm.Show()

                ' This chooser closes once the ledger form is shown.
                Close()

            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek-frm_KiesWerkGever-cmd_Openen_Click"
            GeneralFunctions.ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' The block check applies only when the multiUser setting equals the code compared below. It
    ''' then refuses, with a message, if the selected number matches any of the user's four blocked
    ''' administrations. An exception also returns False, so the form is not opened.
    ''' </summary>
    Private Function ToegangTotAdministratie() As Boolean
        '08-07-2023; 
        ' This function checks if the user is allowed to enter

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If GeneralFunctions.instellingen.multiUser = "199959" Then
                If _
                lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = GeneralFunctions.gebruiker.administratieBlocked1 Or
                lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = GeneralFunctions.gebruiker.administratieBlocked2 Or
                lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = GeneralFunctions.gebruiker.administratieBlocked3 Or
                lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = GeneralFunctions.gebruiker.administratieBlocked4 Then
                    MessageBox.Show(
                                    "U heeft geen toegang tot deze administratie",
                                    "LogiSal",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information
                                    )
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek-frm_KiesWerkGever-ToegangTotAdministratie"
            GeneralFunctions.ErPres()
            Return False
        End Try

    End Function

    Private Sub cmd_Master_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Master.Click

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If MessageBox.Show(
                "De Master bevat het grootboek dat gebruikt wordt voor elke nieuwe werkgever die u aanmaakt." & Environment.NewLine &
                 "Wilt u dit muteren?",
                 "LogiSal",
                 MessageBoxButtons.YesNo,
                 MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then

                ' Master mode opens the ledger form without setting WgNr; the name "Master" is
                ' what the ledger form receives.
                GrootBoekGeneral.masterMuteer = True
                GrootBoekGeneral.wgNaam = "Master"

                Dim frmGrootBoek As New frm_GrootBoek
                frmGrootBoek.Show()

                Close()

            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek-frm_KiesWerkGever-cmd_Master_Click"
            GeneralFunctions.ErPres()
        End Try


    End Sub


    Private Sub lst_WerkGevers_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.DoubleClick

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If lst_WerkGevers.SelectedItems.Count = 0 Then Exit Sub

            ' Reuses the Open button handler, so the selection and access checks also apply to a
            ' double-click.
            cmd_Openen_Click(Me, e)

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek-frm_KiesWerkGever-lst_WerkGevers_DoubleClick"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_WerkGevers.GotFocus

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Each time the list gains focus, the digit search starts over.
            searchFor = ""

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - lst_WerkGevers_GotFocus"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    Private Sub lst_WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyDown

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""


            ' Only these navigation keys turn the digit jump off; any other key turns it back on.
            If e.KeyCode = Keys.Up Or
                e.KeyCode = Keys.Down Or
                e.KeyCode = Keys.Left Or
                e.KeyCode = Keys.Right Or
                e.KeyCode = Keys.PageDown Or
                e.KeyCode = Keys.PageUp Or
                e.KeyCode = Keys.Home Or
                e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If


        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - lst_WerkGevers_KeyDown"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_WerkGevers.KeyPress


        Try

            ' Only the digits 0 to 9 are collected. Marking them handled keeps the ListBox's own
            ' type-to-find from also moving the selection.
            If CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9" Then
                searchFor += CStr(e.KeyChar)
                e.Handled = True
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - lst_WerkGevers_KeyPress"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' The ListBox grows with the number of employers: under 11 it is 147 high; from 11 to 29 it is
    ''' 147 plus 12 per employer above 9 (20 employers give 147 + 12 × 11 = 279); at 30 or more it
    ''' is capped at 400. The group box and form height follow it.
    ''' </summary>
    Private Sub SetFormHeightControls()

        Dim visibleItemAmount As Integer
        Dim itemHeight As Integer = 12
        Dim changeLocation As Boolean = False

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            If listWerkGevers.Count < 11 Then 'minimum height: 10 itemzen + 1 height lst_Werkgevers '08-06-2023
                lst_WerkGevers.Height = 147
                changeLocation = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                changeLocation = True
            Else
                visibleItemAmount = listWerkGevers.Count - 9 '08-06-2023
                lst_WerkGevers.Height = 147 + itemHeight * visibleItemAmount
                changeLocation = False
            End If

            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            ' The form height is the group box top plus 125, so the group box stays inside the
            ' form.
            Me.Height = grp_Werkgevers.Top + 125

            If changeLocation Then
                Dim currentScreen As Screen = Screen.FromControl(Me)
                If changeLocation Then
                    ' Centres the form vertically on its screen's working area, keeping X
                    ' unchanged. For example, a working area with top 0 and height 1040 and a form
                    ' 600 high gives Y = 520 − 300 = 220.
                    Location = New Point(Location.X, currentScreen.WorkingArea.Top + CInt(currentScreen.WorkingArea.Height / 2 - Me.Height / 2))
                End If
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek-frm_KiesWerkGever-SetFormHeightControls"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    Private Sub lst_WerkGevers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lst_WerkGevers.KeyUp

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' The jump runs only once at least three digits have been collected and the last key
            ' was not a navigation key. The collected digits and the length 3 are passed to
            ' SelectItem.
            If searchFor.Length >= 3 And useSearch Then
                SelnoDor.GeneralFunctions.SelectItem(lst_WerkGevers, searchFor, 3) '28-10-2023
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - lst_WerkGevers_KeyUp"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try

            ' Empty search text shows the full cached list again.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                ' Filtering always runs over the full cached list, not the previous result, so
                ' shortening the search text widens the result again.
                Dim searchList = listWerkGevers.FindAll(New Predicate(Of objListWerkGever)(AddressOf FindWerkGevers))
                FillListWerkgevers(searchList)
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - txt_Zoek_TextChanged"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean

        Try

            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' In VB, comparing a String with Nothing is also True for an empty string. Entries
            ' with no name are left out even if their number matches.
            If werkGever.naam = Nothing Then
                Return False
            End If

            ' The match is a case-insensitive substring search, first in the number and then in
            ' the name. For example, "12" matches number "112" or a name containing "12".
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If

            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            GeneralFunctions.ErModule = "GrootBoek - frm_KiesWerkGever - FindWerkgevers"
            GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

End Class
