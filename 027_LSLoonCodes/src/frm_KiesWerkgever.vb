' Lets the user pick an employer administration, or the Master set, from a list, then hides itself
' and opens frm_LoonCode for that choice. On load it runs the start routines once, restores the
' sort order from instellingen, fills the list and sizes the form to the number of employers.
' FillListWerkgevers builds the list from the cached listWerkGevers, which is read once through
' objListWerkGever.ReadFile, or from a filtered subset that txt_Zoek_TextChanged makes with
' FindWerkGevers; the sort radio buttons rebuild the list through that same path. Selecting an
' entry sets wgNaam and WgNr and records the number as last opened, and the next fill preselects
' that entry. Digits typed in the list collect in searchFor and, from three on, move the selection
' through SelectItem.
Imports SelnoDor

Public Class frm_KiesWerkgever

    ''' <summary>
    ''' Runs after the form has closed, following FormClosing, and calls SluitLoonCodes there.
    ''' </summary>
    Private Sub frm_KiesWerkgever_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            Fase = 0
            ErBnaam = ""

            SluitLoonCodes()

        Catch ex As Exception
            ErModule = "looncode - frm_KiesWerkGever - frm_KiesWerkgever_FormClosed"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Any close of this form, including the window's close button, sets quitingApplication, the
    ''' same flag cmd_Einde_Click sets before QuitApplication.
    ''' </summary>
    Private Sub frm_KiesWerkgever_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = True

        Catch ex As Exception
            ErModule = "looncode - frm_KiesWerkGever - frm_KiesWerkgever_FormClosing"
            ErPres()
        End Try

    End Sub


    Private Sub frm_KiesWerkgever_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = ""

            ' Enter is turned into a Tab keystroke, so it moves focus to the next control instead
            ' of activating anything.
            If e.KeyCode = Keys.Enter Then

                SendKeys.Send("{TAB}")

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then

                ' F1 and F2 both open the same help page.
                Help.ShowHelp(Me, "https://support.example/kennisbank/looncodes")

            End If
        Catch ex As Exception
            ErModule = "looncode - frm_KiesWerkGever - frm_KiesWerkgever_KeyDown"
            ErPres()
        End Try


    End Sub

    Private Sub frm_KiesWerkgever_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Fase = 0
            ErBnaam = ""

            ' StarterAlGedaan makes StartAltijd and Starter run only on the first load in which
            ' the flag is still False; later loads skip them.
            If Not StarterAlGedaan Then
                StartAltijd()
                Starter()
                StarterAlGedaan = True

            End If

            Me.Text = "Looncode " + ditJaar.ToString

            ' The radio buttons must be set before FillListWerkgevers, because that method reads
            ' rdb_WerkGeverNummer.Checked to choose the sort order.
            If instellingen.werkGeverVolgorde = sorteerOpNummer Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If

            FillListWerkgevers()

            ' Sizing comes after the fill because SetFormHeightControls uses listWerkGevers.Count,
            ' and on first load that list is only read inside FillListWerkgevers.
            SetFormHeightControls()

        Catch ex As Exception

            ErModule = "looncode - frm_KiesWerkGever - frm_KiesWerkGever_Load"
            ErPres()

        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click

        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = True
            QuitApplication()

        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkGever - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkGevers.DoubleClick

        Try
            Fase = 0
            ErBnaam = ""

            ' The empty Then branch makes a double-click with nothing selected do nothing;
            ' otherwise it behaves like the Openen button.
            If lst_WerkGevers.SelectedItems.Count = 0 Then
            Else
                cmd_Openen_Click(Me, e)
            End If

        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkGever - lst_WerkGevers_DoubleClick"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Digits typed while the list has focus, collected by KeyPress and cleared only when the list
    ''' gets focus again.
    ''' </summary>
    Dim searchFor As String
    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus

        Try
            Fase = 0
            ErBnaam = ""

            searchFor = ""

        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkGever - lst_WerkGevers_GotFocus"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Openen_Click(sender As Object, e As EventArgs) Handles cmd_Openen.Click

        Try
            Fase = 0
            ErBnaam = ""

            ' Nothing is opened without a selection, so wgNaam and WgNr always come from a
            ' selected entry here.
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer de administratie die geopend moet worden.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                ' Clears masterMuteer so a True left by cmd_Master_Click does not carry over to an
                ' employer opened from the list.
                masterMuteer = False
                ' The form is hidden rather than closed, so its FormClosing and FormClosed
                ' handlers, which set quitingApplication and call SluitLoonCodes, do not run.
                Visible = False
                Dim ofrm_LCuitzondering = New frm_LoonCode
                ofrm_LCuitzondering.Show()

            End If


        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-cmd_Openen_Click"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Clears and refills the ListBox with entries shaped as nummer, space, naam. With no argument
    ''' it uses the cached list, reading it once if empty; with a search result it shows only that
    ''' subset. It preselects the entry whose number equals werkGeverLaatstGeopend: if "012" is
    ''' third after sorting, index reaches 3 and the selection is 2. If no entry matches,
    ''' indexLaatstGopend stays 0 and the first entry is selected. Setting SelectedIndex raises
    ''' SelectedIndexChanged, which applies the access check.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)

        Dim werkGever As objListWerkGever = New objListWerkGever
        Dim index As Integer
        Dim indexLaatstGopend As Integer

        Try
            ErBnaam = ""
            Fase = 0

            lst_WerkGevers.Items.Clear()

            Dim listWerkGevers_ As List(Of objListWerkGever)

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then

                    ' A Nothing result from ReadFile becomes an empty list, so Count stays 0 and
                    ' the file is read again on the next unfiltered fill.
                    listWerkGevers = If(werkGever.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
                    listWerkGevers_ = listWerkGevers

                Else
                    listWerkGevers_ = listWerkGevers

                End If
            Else
                listWerkGevers_ = listWerkGeversFromSearch

            End If
            ' The True or False from rdb_WerkGeverNummer.Checked passes the chosen order to
            ' Sorteer before the loop adds the entries.
            werkGever.Sorteer(listWerkGevers_, rdb_WerkGeverNummer.Checked)

            For Each item In listWerkGevers_
                index = index + 1
                lst_WerkGevers.Items.Add(item.nummer + " " + item.naam)
                If item.nummer = instellingen.werkGeverLaatstGeopend Then
                    indexLaatstGopend = index - 1
                End If
            Next

            ' Guard for an empty list, where setting SelectedIndex to 0 would fail.
            If lst_WerkGevers.Items.Count > 0 Then
                lst_WerkGevers.SelectedIndex = indexLaatstGopend
            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-FillListWerkgevers"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Master_Click(sender As Object, e As EventArgs) Handles cmd_Master.Click

        Try
            Fase = 0
            ErBnaam = ""

            Dim response = MessageBox.Show("De Master bevat de looncodes die gebruikt worden voor elke nieuwe werkgever die u aanmaakt." + Environment.NewLine +
                                           "Wilt u dit muteren?",
                                           "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

            ' Choosing Yes sets masterMuteer and uses the fixed name "Master" instead of a list
            ' entry, then opens frm_LoonCode the same way cmd_Openen_Click does.
            If response = DialogResult.Yes Then
                masterMuteer = True
                wgNaam = "Master"
                Visible = False
                Dim ofrm_LCuitzondering = New frm_LoonCode
                ofrm_LCuitzondering.Show()
            End If


        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-cmd_Master_Click"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown

        Try
            Fase = 0
            ErBnaam = ""

            ' Navigation keys turn the number search off, so KeyUp does not pull the selection
            ' back to the typed number while the user scrolls; any other key turns it on again.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
        e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkGever - lst_WerkGevers_KeyDown"
            ErPres()
        End Try

    End Sub
    Private useSearch As Boolean = False
    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress

        Try

            ' Digits are added to searchFor and marked handled, so the ListBox's own type-to-find
            ' does not act on them; other characters pass through unchanged.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkGever - lst_WerkGevers_KeyPress"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp

        Try
            Fase = 0
            ErBnaam = ""

            ' The jump starts at three digits: typing 0, 1, 2 gives "012", length 3, which with
            ' useSearch True goes to SelectItem.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If

        Catch ex As Exception
            ErModule = "LoonCodes - frm_KiesWerkGever - lst_WerkGevers_KeyUp"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged

        Try
            Fase = 0
            ErBnaam = ""

            ' SelectedIndex is -1 after ClearSelected or Items.Clear; leaving here keeps the
            ' Substring calls below from running without a selection.
            If lst_WerkGevers.SelectedIndex = -1 Then Exit Sub

            ' Only for this multiUser value are the first three characters of the entry, its
            ' number, compared with the user's four blocked administrations; a match clears the
            ' selection and stops, so wgNaam and WgNr keep their earlier values.
            If instellingen.multiUser = "199959" Then

                If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lst_WerkGevers.ClearSelected()
                    Exit Sub
                ElseIf lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lst_WerkGevers.ClearSelected()
                    Exit Sub
                ElseIf lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lst_WerkGevers.ClearSelected()
                    Exit Sub
                ElseIf lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lst_WerkGevers.ClearSelected()
                    Exit Sub
                End If


            End If

            wgNaam = lst_WerkGevers.SelectedItem.ToString
            ' WgNr is the first three characters of the entry, so this relies on employer numbers
            ' being three characters long.
            WgNr = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)

            instellingen.werkGeverLaatstGeopend = WgNr


        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Sizes the list from the full cached count, not from a filtered list. Under 11 employers the
    ''' list is 147 high; at 30 or more it is 400 and the form is centred vertically; in between it
    ''' is 147 plus 12 per employer above 9. For 20 that is 147 + 12 * 11 = 279, for 29 it is 387.
    ''' </summary>
    Private Sub SetFormHeightControls()
        Dim numberOfAddition As Integer

        Dim heightPerAddition As Integer = 12
        Dim centerForm As Boolean = False

        Try
            Fase = 0
            ErBnaam = ""

            If listWerkGevers.Count < 11 Then
                lst_WerkGevers.Height = 147
                centerForm = False
            ElseIf listWerkGevers.Count >= 30 Then
                lst_WerkGevers.Height = 400
                centerForm = True
            Else

                numberOfAddition = listWerkGevers.Count - 9
                lst_WerkGevers.Height = 147 + (heightPerAddition * numberOfAddition)
                centerForm = False
            End If

            ' The button group sits 20 below the list and the form ends 125 below the group's top,
            ' so all three move together when the list grows.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = grp_Werkgevers.Top + 125

            If centerForm Then
                Dim thisScreen As Screen
                thisScreen = Screen.FromControl(Me)
                ' Only Y changes: the form's centre is placed at the middle of the working area of
                ' the screen that holds it, and X is kept.
                If centerForm Then Me.Location = New Point(Me.Location.X, CInt(thisScreen.WorkingArea.Top + thisScreen.WorkingArea.Height / 2 - (Me.Height / 2)))
            End If


        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-SetFormHeightControls"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerkgeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkgeverNaam.Click

        Try
            Fase = 0
            ErBnaam = ""

            ' On Click the button's Checked already shows the new state, so the stored order
            ' becomes the sorteerOpNaam or sorteerOpNummer code.
            instellingen.werkGeverVolgorde = If(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)

            ' Rebuilding through the search handler keeps any active filter when the order
            ' changes.
            txt_Zoek_TextChanged(sender, e)

        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-rdb_WerkgeverNaam_Click"
            ErPres()
        End Try

    End Sub

    Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click

        Try
            Fase = 0
            ErBnaam = ""

            instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)

            txt_Zoek_TextChanged(sender, e)

        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-rdb_WerkGeverNummer_Click"
            ErPres()
        End Try

    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged

        Try


            ' An empty search box shows the full cached list; any text shows only the employers
            ' FindWerkGevers accepts.
            If txt_Zoek.Text.Length = 0 Then
                FillListWerkgevers()
            ElseIf txt_Zoek.Text.Length > 0 Then

                Dim list = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(list)

            End If

        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-txt_Zoek_TextChanged"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Predicate for FindAll: it accepts an employer whose number or name contains the search text,
    ''' ignoring case, so "bak" matches "Bakkerij". Comparing a string to Nothing in Visual Basic is
    ''' also True for an empty string, so employers without a name are never shown in a search.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""

            If werkGever.naam = Nothing Then Return False
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True

            Return False

        Catch ex As Exception
            ErModule = "LoonCodes-frm_KiesWerkGever-FindWerkgevers"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cache of all employers, filled on the first unfiltered fill; searches filter it and
    ''' SetFormHeightControls sizes the list from its count.
    ''' </summary>
    Private listWerkGevers As New List(Of objListWerkGever)

    ''' <summary>
    ''' These string codes are what instellingen.werkGeverVolgorde stores: "0" sorts by number, "1"
    ''' by name.
    ''' </summary>
    Const sorteerOpNummer = "0"
    Const sorteerOpNaam = "1"

End Class
