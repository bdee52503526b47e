' Lets the user pick an employer administration from a list, filter and sort it, and then open,
' restore or create one. Load runs one-time startup, sets the sort radio from stored settings,
' fills the list and sizes the form, and may jump straight into frmWgMut when VolgWg names an
' employer other than the last one opened. The full list is read once into listWerkGevers, and the
' search box and sort radios rebuild the visible ListBox from that cache through
' FillListWerkgevers. Selecting a row writes its first three characters into the shared WgNr and
' instellingen.werkGeverLaatstGeopend, which the open, restore and create handlers use to build
' the data file path. Each handler resets the shared Fase/ErBnaam error context and sends
' exceptions to ErPres with its own ErModule label.
Imports SelnoDor

Public Class frmWgKies

    ''' <summary>
    ''' Cache of every employer, filled by ReadFile on the first FillListWerkgevers call and kept
    ''' for the form's lifetime; search filters run over this list, not over the ListBox rows.
    ''' </summary>
    Private listWerkGevers As List(Of SelnoDor.objListWerkGever) = New List(Of SelnoDor.objListWerkGever)
    ''' <summary>
    ''' Digits typed while the list has focus build up here; only GotFocus clears it, so it keeps
    ''' growing across matches.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by KeyDown: False after a navigation key so KeyUp does not override the arrow-driven
    ''' selection, True after any other key.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Values stored in instellingen.werkGeverVolgorde; on load anything other than "0" is treated
    ''' as name order.
    ''' </summary>
    Private Const sorteerOpNummer As String = "0"
    Private Const sorteerOpNaam As String = "1"

    Private Sub frmWgKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Resets the shared error context so ErPres reports against this handler rather than a
            ' previous one.
            Fase = 0 : ErBnaam = ""
            ' The flag makes the startup routines run only once per process, even when this form
            ' is loaded again later.
            If StarterAlGedaan = False Then
                Call StartAltijd()
                Call StartDezeModule()
                StarterAlGedaan = True
            End If

            Me.Text = "Werkgever " & ditJaar.ToString()

            ' The radio must be set before filling, because FillListWerkgevers sorts on
            ' Rdb_werkgevernummer.Checked.
            If instellingen.werkGeverVolgorde = sorteerOpNummer Then
                Rdb_werkgevernummer.Checked = True
            Else
                Rdb_werkgevernaam.Checked = True
            End If

            ' Filling comes before sizing, since SetFormHeightControls derives the height from the
            ' number of rows.
            Call FillListWerkgevers()
            Call SetFormHeightControls()

            ' A non-empty VolgWg that differs from the last-opened employer opens that employer
            ' directly, e.g. VolgWg "012" gives the path Pad & "012\012WG.dat".
            If VolgWg <> instellingen.werkGeverLaatstGeopend And VolgWg <> "" Then
                WgNr = VolgWg
                Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
                ' When CheckBestandOpen returns True the direct open is abandoned and this form
                ' stays up.
                If CheckBestandOpen() Then Exit Sub
                Call LeesWgStam()
                ' Recording VolgWg as last opened means a later load with the same VolgWg shows
                ' the list instead of jumping again.
                instellingen.werkGeverLaatstGeopend = VolgWg

                frmWgMut.Show()
                ' Closing here raises FormClosed, which calls SluitWerkGever.
                Me.Close()
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - frmWgKies - frmWgKies_Load"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' With no argument it shows the cached list, reading the file first if the cache is empty;
    ''' with a search result it shows only that subset. The chosen list is sorted, added as "nummer
    ''' naam" rows, and the last-opened employer is reselected.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)
        Dim werkgever As SelnoDor.objListWerkGever = New SelnoDor.objListWerkGever
        Try
            Fase = 0 : ErBnaam = ""
            Dim list As List(Of SelnoDor.objListWerkGever)
            Dim index = 0, geselecteerd As Integer

            lst_WerkGevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    ' A Nothing result from ReadFile becomes an empty list so Count and FindAll
                    ' keep working; the cache then stays empty and the next call reads the file
                    ' again.
                    listWerkGevers = If(werkgever.ReadFile(instellingen, gebruiker, ""), New List(Of SelnoDor.objListWerkGever))
                    list = listWerkGevers
                Else
                    list = listWerkGevers
                End If
            Else
                list = listWerkGeversFromSearch
            End If

            ' Without a search argument, list refers to the cache object itself, so the sort is
            ' applied to listWerkGevers.
            werkgever.Sorteer(list, Rdb_werkgevernummer.Checked)

            For Each wgv As SelnoDor.objListWerkGever In list
                index += 1
                lst_WerkGevers.Items.Add(wgv.nummer & " " & wgv.naam)
                ' index counts rows already added, so index - 1 is the zero-based row; e.g. last
                ' opened "045" in the third row gives index 3 and geselecteerd 2. With no match
                ' geselecteerd stays 0.
                If wgv.nummer = instellingen.werkGeverLaatstGeopend Then geselecteerd = index - 1
            Next

            ' Setting SelectedIndex raises SelectedIndexChanged, which rewrites WgNr and
            ' werkGeverLaatstGeopend from the row text; when the last-opened number is not in the
            ' list, the first row becomes the new last-opened employer.
            If lst_WerkGevers.Items.Count > 0 Then lst_WerkGevers.SelectedIndex = geselecteerd
        Catch ex As Exception
            ErModule = "Kasstaat-frm_WerkgeverKies-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkGevers.DoubleClick
        Try
            Fase = 0 : ErBnaam = ""
            ' Double-click goes through the same checks as the Open button.
            Call CmdOpen_Click(sender, e)
        Catch ex As Exception
            ErModule = "WG(dn) - frmWgKies - lst_WerkGevers_DoubleClick"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0 : ErBnaam = ""
            ' Clears digits typed during an earlier focus so they are not prefixed to a new
            ' search.
            searchFor = ""
        Catch ex As Exception
            ErModule = "WG(dn) - frmWgKies - lst_WerkGevers_gotfocus"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            ' Enter opens the selected employer; SuppressKeyPress stops the KeyPress and KeyUp
            ' search handling from acting on it.
            If e.KeyCode = Keys.Enter Then
                Call CmdOpen_Click(sender, e)
                e.SuppressKeyPress = True
                Exit Sub
            End If

            ' Navigation keys switch the digit search off so KeyUp leaves the arrow-chosen row in
            ' place.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
            e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.[End] Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - frmWgKies - lst_WerkGevers_Keydown"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Only digits are buffered; Handled = True keeps the ListBox's own first-letter search
            ' from moving the selection.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - frmWgKies - lst_WerkGevers_keypress"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            ' Search starts once three digits are buffered, e.g. typing 0, 4, 5 gives "045" and
            ' the third key's KeyUp calls SelectItem with it.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - frmWgKies - lst_WerkGevers_keyUp"
            Call ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged() Handles lst_WerkGevers.SelectedIndexChanged
        Try
            ' Rows start with a three-character number as built in FillListWerkgevers; shorter row
            ' text makes Substring throw into the handler below.
            WgNr = lst_WerkGevers.Text.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
        Catch ex As Exception
            ErModule = ("WG(dn) - frmWgKies - lst_WerkGevers_SelectedIndexChanged")
            Call ErPres()
        End Try
    End Sub

    Private Sub FrmKies_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            ' F1 and F2 both open the help page; SuppressKeyPress stops the key reaching the
            ' focused control.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.example/kennisbank/werkgever-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - FormKeyDown"
            Call ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Try
            ' Exit leaves the application instead of only closing this form.
            Call QuitApplication()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgKies = CmdExit_click"
            Call ErPres()
        End Try
    End Sub

    Private Sub CmdOpen_Click(sender As Object, e As EventArgs) Handles CmdOpen.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Without a selected row there is no number to open, so the user is told to choose
            ' one.
            If lst_WerkGevers.SelectedItems.Count = 0 Then
                MessageBox.Show("Selecteer een werkgever.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Per-user blocks apply only when multiUser equals this fixed code: the row's number
            ' is compared with each of the four blocked fields of gebruiker, and any match refuses
            ' access.
            If instellingen.multiUser = "199959" Then ' Alleen als MultiUser dan kan je administraties blokkeren als de supervisor
                Dim toegankelijk As Boolean = True
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then toegankelijk = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then toegankelijk = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then toegankelijk = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then toegankelijk = False
                If toegankelijk = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
            End If

            ' Left and Substring give the same three characters here; the number feeds both the
            ' path and the stored setting.
            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            ' A True result from CheckBestandOpen aborts the open with this form still shown.
            If CheckBestandOpen() Then Exit Sub

            instellingen.werkGeverLaatstGeopend = WgNr
            ' The last-opened number is persisted before switching forms so the next start
            ' reselects it.
            Call lcSchrijfGebruikerEnInstellingen()

            Try
                ' An empty Try keeps a failing Focus call from stopping the open.
                lst_WerkGevers.Focus()
            Catch
            End Try

            frmWgMut.Show()
            ' The form is hidden rather than closed, since closing would call SluitWerkGever
            ' through FormClosed.
            Me.Visible = False
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - CmdOpenClick"
            Call ErPres()
        End Try
    End Sub

    Private Sub cmdNwe_Click(sender As Object, e As EventArgs) Handles cmdNwe.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' In multi-user mode a user limited to one three-digit administration may not create
            ' new ones, e.g. alleenToegangTot "007" gives Val 7 and length 3, so it is refused,
            ' while "" gives Val 0 and passes.
            If instellingen.multiUser = "199959" Then
                If Val(gebruiker.alleenToegangTot) > 0 And Val(gebruiker.alleenToegangTot) < 1000 And Len(gebruiker.alleenToegangTot) = 3 Then
                    MessageBox.Show("U mag geen administraties aanmaken. Raadpleeg de supervisor.")
                    Exit Sub
                End If
            End If

            Dim VerlaagLicentie, GewensteLicentie As Integer
            ' The 16th character of instellingen.sleutel (zero-based index 15) picks the tier:
            ' "A", "B" and "C" map to 11, 12 and 13, and any other character is converted as a
            ' digit, e.g. "7" gives 7.
            If (instellingen.sleutel.Substring(15, 1)) = "A" Then
                GewensteLicentie = 11
            Else
                If (instellingen.sleutel.Substring(15, 1)) = "B" Then
                    GewensteLicentie = 12
                Else
                    If (instellingen.sleutel.Substring(15, 1)) = "C" Then
                        GewensteLicentie = 13
                    Else
                        GewensteLicentie = ConvertToInt32(Mid(instellingen.sleutel, 16, 1))
                    End If
                End If
            End If

            ' Tier 9 computes a limit of 200 plus 100 times the 4th key character when the 3rd is
            ' "8"; e.g. "8" then "2" gives 400. With WGDexlaatste 399 an information message is
            ' shown, with 400 or more a warning, and both return.
            If GewensteLicentie = 9 Then
                If Mid(instellingen.sleutel, 16, 1) = "9" Then
                    Dim BestaandeLicentie As Integer = 200
                    If Mid(instellingen.sleutel, 3, 1) = "8" Then
                        VerlaagLicentie = Mid(instellingen.sleutel, 4, 1)
                        BestaandeLicentie += VerlaagLicentie * 100
                    End If
                    If WGDexlaatste = BestaandeLicentie - 1 Then
                        Oude = "U gaat administratie nummer " & WGDexlaatste + 1 & " maken."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "Deze administratie kunt u maken maar de volgende niet."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "Overleg met Renvofen voor een upgrade."
                        MessBody = Oude : MessKop = "Licentie LogiSal"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If WGDexlaatste >= BestaandeLicentie Then
                        Oude = "U gaat administratie nummer " & WGDexlaatste + 1 & " maken."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "U overschrijdt daarmee uw licentie."
                        Oude = Oude & Chr(13)
                        Oude = Oude & "Overleg met Renvofen voor een upgrade."
                        MessBody = Oude : MessKop = "Licentie LogiSal"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End If
            Else

                ' The empty branches let tiers 8, 7, 6 and 5 below 100, 50, 20 and 10 fall through
                ' to the number dialog without a message. One short of the limit (e.g. tier 7 with
                ' 49) shows a notice and continues; at or over the limit shows a warning and
                ' returns.
                If (GewensteLicentie = 8 And WGDexlaatste < 99) Then
                ElseIf (GewensteLicentie = 7 And WGDexlaatste < 49) Then
                ElseIf (GewensteLicentie = 6 And WGDexlaatste < 19) Then
                ElseIf (GewensteLicentie = 5 And WGDexlaatste < 9) Then
                ElseIf (GewensteLicentie = 8 And WGDexlaatste = 99) Then
                    Oude = "U gaat administratie nummer 100 maken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "U kunt met deze licentie maximaal 100 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade voordat u de 101ste wilt maken. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf (GewensteLicentie = 8 And WGDexlaatste >= 100) Then
                    Oude = "U kunt met deze licentie maximaal 100 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf (GewensteLicentie = 7 And WGDexlaatste = 49) Then
                    Oude = "U gaat administratie nummer 50 maken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "U kunt met deze licentie maximaal 50 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade voordat u de 51ste wilt maken. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf (GewensteLicentie = 7 And WGDexlaatste >= 50) Then
                    Oude = "U kunt met deze licentie maximaal 50 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf (GewensteLicentie = 6 And WGDexlaatste = 19) Then
                    Oude = "U gaat administratie nummer 20 maken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "U kunt met deze licentie maximaal 20 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade voordat u de 21ste wilt maken. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf (GewensteLicentie = 6 And WGDexlaatste >= 20) Then
                    Oude = "U kunt met deze licentie maximaal 20 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf (GewensteLicentie = 5 And WGDexlaatste = 9) Then
                    Oude = "U gaat administratie nummer 10 maken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "U kunt met deze licentie maximaal 10 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade voordat u de 11de wilt maken. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf (GewensteLicentie = 5 And WGDexlaatste >= 10) Then
                    Oude = "U kunt met deze licentie maximaal 10 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf ((GewensteLicentie = 11 Or GewensteLicentie = 12 Or GewensteLicentie = 13) And WGDexlaatste >= 2) Then
                    Oude = "U kunt met deze licentie maximaal 2 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                ElseIf (GewensteLicentie = 1 And WGDexlaatste >= 2) Then
                    Oude = "U kunt met deze licentie maximaal 10 administraties aanmaken."
                    Oude = Oude & Chr(13)
                    Oude = Oude & "Overleg met Renvofen voor een upgrade. "
                    MessKop = "Licentie LogiSal"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    ' Any remaining case scans WGdex(1) to WGdex(WGDexlaatste) for
                    ' instellingen.kleineLicentie and stops on a match; with WGDexlaatste 0 the
                    ' loop body never runs.
                    Dim TeltWG As Integer
                    For TeltWG = 1 To WGDexlaatste
                        If WGdex(TeltWG) = instellingen.kleineLicentie Then
                            Oude = "U heeft een licentie voor 1 administratie en die bestaat al."
                            Oude = Oude & Chr(13)
                            Oude = Oude & "Overleg met Renvofen voor een upgrade. "
                            MessKop = "Licentie LogiSal"
                            MessBody = Oude
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    Next
                End If
            End If
            ' Oude is cleared before the number dialog opens modally with this form as owner.
            Oude = ""
            FrmNweNr.ShowDialog(Me)
            Exit Sub
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - CmdNweClick"
            Call ErPres()
        End Try
    End Sub

    Private Sub cmdHerstel_Click(sender As Object, e As EventArgs) Handles cmdHerstel.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim toegankelijk As Boolean
            ' Same per-user block check as the Open button, applied before a restore.
            If instellingen.multiUser = "199959" Then

                toegankelijk = True ' Alleen als MultiUser dan kan je administraties blokkeren als de supervisor
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked1 Then toegankelijk = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked2 Then toegankelijk = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked3 Then toegankelijk = False
                If lst_WerkGevers.Text.Substring(0, 3) = gebruiker.administratieBlocked4 Then toegankelijk = False
                If toegankelijk = False Then
                    MessageBox.Show("U heeft geen toegang tot deze administratie")
                    Me.Refresh()
                    Exit Sub
                End If
            End If

            WgNr = Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            ' Here the return value is ignored and the shared CBO flag is tested after the call,
            ' so the user may still continue when the file is already in use.
            Call CheckBestandOpen()
            If CBO = 1 Then
                Oude = "Bestand " & Bnaam & " is reeds in gebruik!" & Chr(13) & "Wilt u toch doorgaan?"
                MessKop = "Controle op dubbel gebruik" : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If Antw = Windows.Forms.DialogResult.No Then Exit Sub
            End If
            ' Unlike Open, the setting is changed in memory only; lcSchrijfGebruikerEnInstellingen
            ' is not called here.
            instellingen.werkGeverLaatstGeopend = WgNr
            Me.Hide()
            frmHerstel.Show()
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - cmdHerstel_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub cmdMaak_Click(sender As Object, e As EventArgs) Handles cmdMaak.Click
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 302
            ' The Fase numbers mark progress for ErPres; the entry must be exactly three
            ' characters long.
            If Len(Getal1.Text) <> 3 Then
                MessKop = "Invoercontrole"
                MessBody = "Vul eerst een nummer van 3 posities in."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Getal1.Focus()
                Exit Sub
            End If

            Fase = 305
            ' Normalises the entry to three digits: "045" gives Val 45, 10045, Str " 10045", last
            ' three "045"; "7a1" gives Val 7, so "007". "000" or "abc" give 0 and are refused
            ' below.
            Dim WerkGeverNummer As String = Microsoft.VisualBasic.Right(Str(10000 + Val(Getal1.Text)), 3)
            If Val(WerkGeverNummer) = 0 Then
                Fase = 9
                MessKop = "Invoercontrole" : MessBody = "Waarde nul is niet toegestaan."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Getal1.Focus()
                Exit Sub
            End If

            Fase = 315
            ' Walks every row by selecting it and compares numerically; an empty list gives Count
            ' - 1 = -1, so the loop ends before running. Only rows currently shown, which the
            ' search box may have filtered, are compared.
            Dim i As Integer, NogBestaat As Integer = 0 : i = -1
            Do Until i = lst_WerkGevers.Items.Count - 1
                i += 1
                Fase = i
                ' Each selection raises SelectedIndexChanged, so WgNr and werkGeverLaatstGeopend
                ' end up holding the last row until WgNr is overwritten after the loop.
                lst_WerkGevers.SelectedIndex = i
                ErBnaam = lst_WerkGevers.Text
                If Val(WerkGeverNummer) = Val(Microsoft.VisualBasic.Left(lst_WerkGevers.Text, 3)) Then
                    NogBestaat = 1
                End If
            Loop

            Fase = 317 : ErBnaam = "nummer bestaat"
            If NogBestaat = 1 Then
                Fase = 319
                MessKop = "Nummercontrole" : MessBody = "NUMMER IS NIET UNIEK"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Getal1.Text = ""
                Getal1.Focus()
                Exit Sub
            End If

            Fase = 321
            ' WgNr is set after the loop so the new number replaces the values the row selections
            ' wrote.
            WgNr = WerkGeverNummer
            Dim Maak As New FrmNweWg
            Maak.Show()

            Fase = 323
            ' Restores the normal layout: entry controls hidden, order frame shown and Open
            ' enabled again.
            cmdNwe.Text = "Nieuwe"
            lblNwe.Visible = False
            Getal1.Visible = False
            cmdMaak.Visible = False
            FraWgVolg.Visible = True
            Getal1.Text = ""
            CmdOpen.Enabled = True
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - CmdMaakClick"
            Call ErPres()
        End Try
    End Sub

    Private Sub frmWgKies_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 0 : ErBnaam = ""
            ' SluitWerkGever runs on every close, including the Close in the direct-open path of
            ' Load.
            Call SluitWerkGever()
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - frmWgKies_FormClosed"
            Call ErPres()
        End Try
    End Sub

    Private Sub SetFormHeightControls()
        Dim gram As Integer = 12, largeList As Boolean = False
        Try
            Fase = 0 : ErBnaam = ""
            ' Under 11 rows the list is 199 high and 30 or more rows give 400; in between it grows
            ' 12 per cached entry beyond 9, e.g. 15 entries give 199 + 12 * 6 = 271.
            If lst_WerkGevers.Items.Count < 11 Then
                lst_WerkGevers.Height = 199
                largeList = False
            Else
                If lst_WerkGevers.Items.Count >= 30 Then
                    lst_WerkGevers.Height = 400
                    largeList = True
                Else
                    Dim i As Integer
                    i = listWerkGevers.Count - 9
                    lst_WerkGevers.Height = 199 + (gram * i)
                    largeList = False
                End If
            End If
            ' The order frame sits 20 below the list and the form height follows the frame, so
            ' both move with the list.
            FraWgVolg.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = FraWgVolg.Top + 125

            If largeList Then
                Dim scr As Screen = Screen.FromControl(Me)

                If largeList = True Then
                    ' Only tall forms are recentred vertically within the working area of the
                    ' screen showing them; the X position is kept.
                    Me.Location = New Point(Me.Location.X, CInt(scr.WorkingArea.Top + scr.WorkingArea.Height / 2 - Me.Height / 2))
                End If
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - SetFormHeightControls"
            Call ErPres()
        End Try
    End Sub

    Private Sub Rdb_werkgevernummer_Click(sender As Object, e As EventArgs) Handles Rdb_werkgevernummer.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' The new order is stored, then the list is rebuilt through the search handler so an
            ' active filter stays applied while resorting.
            instellingen.werkGeverVolgorde = If(Rdb_werkgevernummer.Checked, sorteerOpNummer, sorteerOpNaam)
            Call txt_Zoek_TextChanged(sender, e)
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - Rdb_werkgevernummer_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub Rdb_werkgevernaam_Click(sender As Object, e As EventArgs) Handles Rdb_werkgevernaam.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' Mirrors the number radio, storing the opposite value when this radio is unchecked.
            instellingen.werkGeverVolgorde = If(Rdb_werkgevernaam.Checked, sorteerOpNaam, sorteerOpNummer)
            Call txt_Zoek_TextChanged(sender, e)
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - Rdb_werkgevernaam_Click"
            Call ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            ' An empty search box shows the whole cache; otherwise FindAll runs FindWerkGevers on
            ' each cached entry.
            If txt_Zoek.Text.Length = 0 Then
                Call FillListWerkgevers()
            Else
                Dim result As List(Of SelnoDor.objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                Call FillListWerkgevers(result)
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - txt_Zoek_TextChanged"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Matches case-insensitively when the search text occurs anywhere in nummer or naam; entries
    ''' whose naam equals Nothing, which in VB includes an empty string, are excluded even when the
    ''' number matches.
    ''' </summary>
    Private Function FindWerkGevers(werkGever As SelnoDor.objListWerkGever) As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            If werkGever.naam = Nothing Then
                Return False
            End If
            If werkGever.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            If werkGever.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
            Return False
        Catch ex As Exception
            ErModule = "WG(dn) - Wgkies - FindWerkgevers"
            Call ErPres()
            ' An error on one entry drops it from the result instead of ending the whole search.
            Return False
        End Try
    End Function
End Class
