' Lets the user pick an employer and then one employee or all of them, works out each employee's
' annual figures from payslip bookings, and hands the results to frm_Print. Choosing an employer
' reads its employees into the shared JaarOpgaafGeneral.listWerkNemers and refills the employee
' list. Choosing an employee sets EmpNr. The print buttons run LeesWgStam, LeesLayout and
' LeesLoonKode first. VoorElkeSlip then fills the shared cumulatieven and totalen arrays for one
' employee and appends an objJaarOpgave to listJaarOpgaveGegevens. Data moves between calls
' through module-level state such as wgNr, EmpNr, Emp, WG, SL, LK and SV, so the order of these
' calls matters.
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Public Class frm_KiesWerknemer
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Full employer list, read from file once on the first FillListWerkgevers call without a search
  ''' list. Search results are separate filtered lists and never replace this cache.
  ''' SetFormHeightControls sizes the form from this cache.
  ''' </summary>
  Private listWerkGevers As List(Of objListWerkGever) = New List(Of objListWerkGever)
  ''' <summary>
  ''' Print option flags. The checkbox handlers keep them current, and cmd_Print_Click hands them to
  ''' frm_Print. Because this is a structure, assigning it to the print form passes a copy, and the
  ''' initial Nothing value gives all flags False.
  ''' </summary>
  Public printOpties As objPrintOpties = Nothing
  ''' <summary>
  ''' Digits typed into either list box since that box last got focus. The KeyUp handlers use them
  ''' to jump to an item by number.
  ''' </summary>
  Private searchFor As String
  ''' <summary>
  ''' False when the last key pressed was a navigation key, so KeyUp does not jump to the typed
  ''' number again while the user is scrolling.
  ''' </summary>
  Private useSearch As Boolean = False
  ''' <summary>
  ''' True until Load finishes. The first employer selection, made during Load, then keeps the
  ''' remembered employee instead of resetting it.
  ''' </summary>
  Private fromLoad As Boolean = True
  ''' <summary>
  ''' Values stored in instellingen.werkGeverVolgorde and werkNemerVolgorde: "0" means sort by
  ''' number, anything else means sort by name.
  ''' </summary>
  Const sorteerOpNummer As String = "0"
  Const sorteerOpNaam As String = "1"

  Private Sub frm_KiesWerknemer_Activated(sender As Object, e As EventArgs) Handles Me.Activated
    Try
      ' Every handler resets Fase and ErBnaam on entry. The values in place when ErPres runs show
      ' which step failed, and Fase is set to stage markers in GetGegevensAlleWerknemers.
      Fase = 0
      ErBnaam = ""

      ' Each activation empties the shared result list, so a new print run does not add onto
      ' records from an earlier run.
      listJaarOpgaveGegevens.Clear()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - frm_KiesWerknemer_Activated"
      ErPres()
    End Try
  End Sub

  Private Sub frm_KiesWerknemer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      Fase = 0
      ErBnaam = ""

      SluitJaaropgaaf()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - frm_KiesWerknemer_FormClosing"
      ErPres()
    End Try
  End Sub

  Private Sub frm_KiesWerknemer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles MyBase.KeyDown
    Try
      Fase = 0
      ErBnaam = ""

      ' Enter is turned into Tab so it moves focus to the next control. F1 and F2 both open the
      ' help page.
      If e.KeyCode = Keys.Enter Then
        SendKeys.Send("{TAB}")
      ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
        Help.ShowHelp(Me, "https://support.renvofen.nl/kennisbank/jaaropgaven-werknemers-logisal")
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - frm_KiesWerknemer_KeyDown"
      ErPres()
    End Try
  End Sub

  Private Sub frm_KiesWerknemer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Const sorteerOpNummer As String = "0"
    Dim listWerkGever As New objListWerkGever

    Try
      Fase = 0
      ErBnaam = ""

      Me.Text = applicationTitle & " Print jaaropgave"

      ' The startup routines run only once per process; the shared StarterAlGedaan flag stops them
      ' from running again when the form is opened again.
      If Not StarterAlGedaan Then
        StartAltijd()
        Starter()
        StarterAlGedaan = True
      End If


      ' Restores the saved sort order for both lists before filling them; any stored value other
      ' than "0" selects sorting by name.
      If instellingen.werkGeverVolgorde = sorteerOpNummer Then
        rdb_WerkGeverNummer.Checked = True
        rdb_WerkgeverNaam.Checked = False
      Else
        rdb_WerkGeverNummer.Checked = False
        rdb_WerkgeverNaam.Checked = True
      End If

      If instellingen.werkNemerVolgorde = sorteerOpNummer Then
        rdb_WerkNemerNummer.Checked = True
        rdb_WerkNemerNaam.Checked = False
      Else
        rdb_WerkNemerNummer.Checked = False
        rdb_WerkNemerNaam.Checked = True
      End If

      ' Filling the list sets SelectedIndex, which fires lst_WerkGevers_SelectedIndexChanged and
      ' loads the employees while fromLoad is still True, so the remembered employee stays
      ' selected.
      FillListWerkgevers()

      ' The mail-list button appears only when the marker file exists in the Pad folder at load
      ' time.
      If File.Exists(Pad & "SyteRexJo.tmp") Then
        Me.cmd_MailLijst.Visible = True
      Else
        Me.cmd_MailLijst.Visible = False
      End If

      ' When these assignments change a box's state, its CheckedChanged handler copies the value
      ' into printOpties, so all four print options start out on.
      chk_PrintOnkosten.Checked = True
      chk_PrintReisKosten.Checked = True
      chk_PrintKinderopvang.Checked = True
      chk_PrintAutoZaak.Checked = True

      ' Starting with the model option off lets SetChecks keep the option boxes enabled.
      chkVlgsModel.Checked = False

      fromLoad = False
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - frm_KiesWerknemer_Load"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds the employer list box from either a search result or the cached full list. It selects
  ''' the last opened employer, or the first item when that employer is not in the list.
  ''' </summary>
  Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
    ' This local hides the field of the same name and is used only to call ReadFile and Sorteer,
    ' so the cached field must be reached through Me.
    Dim listWerkGevers As objListWerkGever = New objListWerkGever

    Try
      Fase = 0
      ErBnaam = ""

      Dim teller = 0
      Dim pos = 0
      Dim useList As List(Of objListWerkGever)

      lst_WerkGevers.Items.Clear()

      If listWerkGeversFromSearch Is Nothing Then
        If Me.listWerkGevers.Count = 0 Then
          ' A Nothing result from ReadFile becomes an empty list so later Count calls still work.
          ' If the file yields no employers, the next call without a search list reads it again.
          Me.listWerkGevers =
            If(listWerkGevers.ReadFile(instellingen, gebruiker, ""), New List(Of objListWerkGever))
          useList = Me.listWerkGevers
        Else
          useList = Me.listWerkGevers
        End If
      Else
        useList = listWerkGeversFromSearch
      End If

      ' Sorteer receives the list and a flag that is True for number order; the loop below adds
      ' the items in the order the list holds afterwards.
      listWerkGevers.Sorteer(useList, rdb_WerkGeverNummer.Checked)

      For Each item In useList
        teller += 1
        ' Items are shown as "nummer naam". The SelectedIndexChanged handler takes the first three
        ' characters as the employer number, so that prefix carries meaning.
        lst_WerkGevers.Items.Add(item.nummer + " " + item.naam)

        ' pos becomes the zero-based index of the last opened employer; if the third item matches,
        ' teller is 3 and pos is 2. Without a match it stays 0.
        If item.nummer = instellingen.werkGeverLaatstGeopend Then pos = teller - 1
      Next

      If lst_WerkGevers.Items.Count > 0 Then
        ' The list was just cleared, so SelectedIndex was -1. Setting it therefore always fires
        ' SelectedIndexChanged, which reads that employer's employees.
        lst_WerkGevers.SelectedIndex = pos
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - FillListWerkgevers"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    lst_WerkGevers.GotFocus
    Try
      Fase = 0
      ErBnaam = ""

      ' Typing a number starts afresh each time the list gets focus.
      searchFor = ""
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkGevers_GotFocus"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles lst_WerkGevers.KeyDown
    Try
      Fase = 0
      ErBnaam = ""

      ' Keys.Next and Keys.Prior are Page Down and Page Up. These navigation keys switch the
      ' typed-number jump off until another key is pressed.
      If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
         e.KeyCode = Keys.Next Or e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
        useSearch = False
      Else
        useSearch = True
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkGevers_KeyDown"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles lst_WerkGevers.KeyPress
    Try
      ' Digits are collected and marked handled, so the list box does not also run its own
      ' first-character search. Other characters pass through unchanged.
      If e.KeyChar >= "0" And e.KeyChar <= "9" Then
        searchFor = searchFor + e.KeyChar
        e.Handled = True
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkGevers_KeyPress"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    lst_WerkGevers.KeyUp
    Try
      Fase = 0
      ErBnaam = ""

      ' After three or more typed digits, and only when the last key was not a navigation key,
      ' SelectItem receives the text with length 3, which matches the three-character employer
      ' number prefix. Typing 1, 2, 3 calls it with "123".
      If searchFor.Length >= 3 And useSearch Then SelectItem(lst_WerkGevers, searchFor, 3)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkGevers_KeyUp"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
    Dim listWerkNemers As New objListWerkNemer

    Try
      Fase = 0
      ErBnaam = ""

      ' Only when instellingen.multiUser has this exact value is the three-character employer
      ' number compared against the user's four blocked administrations. On a match the handler
      ' stops before wgNr or the employee list changes.
      If instellingen.multiUser = "199959" Then
        If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked1 Then
          MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK,
                          MessageBoxIcon.Information)
          Exit Sub
        End If

        If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked2 Then
          MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK,
                          MessageBoxIcon.Information)
          Exit Sub
        End If

        If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked3 Then
          MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK,
                          MessageBoxIcon.Information)
          Exit Sub
        End If

        If lst_WerkGevers.SelectedItem.ToString.Substring(0, 3) = gebruiker.administratieBlocked4 Then
          MessageBox.Show("U heeft geen toegang tot deze administratie", "LogiSal", MessageBoxButtons.OK,
                          MessageBoxIcon.Information)
          Exit Sub
        End If
      End If

      ' The selected employer number becomes the module-wide wgNr and is remembered as the last
      ' opened employer, so the next fill selects it again.
      wgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
      instellingen.werkGeverLaatstGeopend = wgNr

      ' On a user-made change the remembered employee is set to "0", so FillListWerknemers finds
      ' no matching number and selects the first employee.
      If Not fromLoad Then instellingen.werkNemerLaatstGeopend = "0"

      ' Replaces the shared employee list that searching, print-all and form sizing all read.
      JaarOpgaafGeneral.listWerkNemers = listWerkNemers.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)

      FillListWerknemers()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - rdb_WerkGeverNummer_CheckedChanged"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds the employee list box from either a filtered list or the shared full list, restores
  ''' the last opened employee, and then resizes the form.
  ''' </summary>
  Private Sub FillListWerknemers(Optional listWerkNemersFromSearch As List(Of objListWerkNemer) = Nothing)
    Dim listWerkNemers As objListWerkNemer = New objListWerkNemer

    Try
      Fase = 0
      ErBnaam = ""

      Dim teller = 0
      Dim pos = 0
      Dim useList As List(Of objListWerkNemer)

      If listWerkNemersFromSearch Is Nothing Then
        useList = JaarOpgaafGeneral.listWerkNemers
      Else
        useList = listWerkNemersFromSearch
      End If

      lst_WerkNemers.Items.Clear()

      ' Sorteer is given the list and True for number order, matching how the employer list is
      ' sorted.
      listWerkNemers.Sorteer(useList, rdb_WerkNemerNummer.Checked)

      For Each item In useList
        teller += 1
        lst_WerkNemers.Items.Add(item.nummer + " " + item.naam)
        ' pos is the zero-based index of the remembered employee; without a match the first item
        ' is selected.
        If item.nummer = instellingen.werkNemerLaatstGeopend Then pos = teller - 1
      Next

      If lst_WerkNemers.Items.Count > 0 Then lst_WerkNemers.SelectedIndex = pos

      ' Resizing runs after every fill, including search fills, but SetFormHeightControls measures
      ' the full lists, not the filtered one.
      SetFormHeightControls()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - FillListWerknemers"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Predicate for List.FindAll. It tests case-insensitively whether the search box text occurs in
  ''' the employee number or name. Employees with a Nothing number or name never match. An empty
  ''' search text matches everyone, because IndexOf("") returns 0.
  ''' </summary>
  Private Function FindWerkNemers(werkNemer As objListWerkNemer) As Boolean

    Try
      Fase = 0
      ErBnaam = ""
      If werkNemer.nummer Is Nothing Then Return False
      If werkNemer.naam Is Nothing Then Return False

      If werkNemer.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True
      If werkNemer.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then Return True

      Return False
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - FindWerkNemers"
      ErPres()

      Return False
    End Try

  End Function

  Private Sub txt_Zoek_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    txt_Zoek.KeyDown
    Try
      Fase = 0
      ErBnaam = ""

      ' Enter in the search box prints the selected employee, the same as clicking the
      ' single-employee print button.
      If e.KeyCode = Keys.Enter And lst_WerkNemers.SelectedItems.Count <> 0 Then cmd_Print_Click(Me, e)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - txt_Zoek_KeyDown"
      ErPres()
    End Try
  End Sub

  Private Sub txt_Zoek_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    txt_Zoek.TextChanged
    Try
      Fase = 0
      ErBnaam = ""

      ' Filters into a new list and leaves the shared employee list untouched. Clearing the search
      ' text shows everyone again, because every employee matches an empty text.
      Dim list As List(Of objListWerkNemer) = JaarOpgaafGeneral.listWerkNemers.FindAll(AddressOf FindWerkNemers)

      FillListWerknemers(list)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - txt_Zoek_TextChanged"
      ErPres()
    End Try
  End Sub

  Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
    Try
      Fase = 0
      ErBnaam = ""

      QuitApplication()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - cmd_Einde_Click"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkNemers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    lst_WerkNemers.DoubleClick
    Try
      Fase = 0
      ErBnaam = ""

      ' A double-click prints the selected employee; nothing happens when no employee is selected.
      If lst_WerkNemers.SelectedItems.Count = 0 Then Exit Sub
      cmd_Print_Click(Me, e)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkNemers_DoubleClick"
      ErPres()
    End Try
  End Sub

  Private Sub chk_PrintOnkosten_CheckedChanged(sender As Object, e As EventArgs) Handles chk_PrintOnkosten.CheckedChanged
    Try
      Fase = 0
      ErBnaam = ""

      ' Each option box writes its own flag into printOpties; frm_Print gets a copy of the
      ' structure when printing starts.
      printOpties.onkosten = chk_PrintOnkosten.Checked
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - chk_PrintOnkosten_CheckedChanged"
      ErPres()
    End Try
  End Sub

  Private Sub chk_PrintReisKosten_CheckedChanged(sender As Object, e As EventArgs) Handles chk_PrintReisKosten.CheckedChanged
    Try
      Fase = 0
      ErBnaam = ""

      printOpties.reisKosten = chk_PrintReisKosten.Checked
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - chk_PrintReisKosten_CheckedChanged"
      ErPres()
    End Try
  End Sub

  Private Sub chk_PrintKinderopvang_CheckedChanged(sender As Object, e As EventArgs) Handles chk_PrintKinderopvang.CheckedChanged
    Try
      Fase = 0
      ErBnaam = ""

      printOpties.kinderOpvang = chk_PrintKinderopvang.Checked
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - chk_PrintKinderopvang_CheckedChanged"
      ErPres()
    End Try
  End Sub

  Private Sub chk_PrintAutoZaak_CheckedChanged(sender As Object, e As EventArgs) Handles chk_PrintAutoZaak.CheckedChanged
    Try
      Fase = 0
      ErBnaam = ""

      printOpties.autoVanDeZaak = chk_PrintAutoZaak.Checked
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - chk_PrintAutoZaak_CheckedChanged"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Turns on the wait cursor and disables the four action buttons while a print run is busy;
  ''' KnoppenAan restores them.
  ''' </summary>
  Private Sub KnoppenUit()
    Try
      Fase = 0
      ErBnaam = ""

      Cursor = Cursors.WaitCursor

      cmd_Einde.Enabled = False
      cmd_MailLijst.Enabled = False
      cmd_PrintAll.Enabled = False
      cmd_Print.Enabled = False
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - KnoppenUit"
      ErPres()
    End Try
  End Sub

  Private Sub KnoppenAan()
    Try
      Fase = 0
      ErBnaam = ""

      Cursor = Cursors.Default

      cmd_Einde.Enabled = True
      cmd_MailLijst.Enabled = True
      cmd_PrintAll.Enabled = True
      cmd_Print.Enabled = True
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - KnoppenAan"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Shared print path. cmd_PrintAll_Click sets alleWerkNemers to True before calling it. Otherwise
  ''' only the selected employee (EmpNr) is processed.
  ''' </summary>
  Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
    Try
      Fase = 0
      ErBnaam = ""

      KnoppenUit()

      ' Applies the model checkbox before printing, so JaarOpgaafGeneral.VlgsModel and the option
      ' boxes agree.
      SetChecks()

      ' In single mode an employee must be selected, otherwise there is nothing to print.
      If lst_WerkNemers.SelectedItems.Count = 0 And alleWerkNemers = False Then
        MessageBox.Show("Selecteer eerst een werknemer.", applicationTitle, MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
        KnoppenAan()
        Exit Sub
      End If

      ' LeesLayout is given WG(17), so LeesWgStam must run before it. VoorElkeSlip later reads SV
      ' and LK, which depend on these three calls running first.
      LeesWgStam()
      LeesLayout(WG(17))
      LeesLoonKode(wgNr)

      ' The count before gathering tells whether the single-employee run added a record. If the
      ' count is 0 before and still 0 after, VoorElkeSlip failed, and no print form opens.
      Dim aantalOpgaven As Integer = listJaarOpgaveGegevens.Count
      If alleWerkNemers Then
        GetGegevensAlleWerknemers()
      Else
        GetGegevensEenWerkNemer()
        If listJaarOpgaveGegevens.Count = aantalOpgaven Then
          KnoppenAan()
          Exit Sub
        End If
      End If

      ToolStripStatusLabel1.Text = "Gegevens doorsturen naar printen op scherm. Moment a.u.b."
      PB1.Visible = False
      PB1.Value = 0
      Refresh()

      ' In all mode with name order selected, the records are reordered by surname. In every other
      ' case they keep the order of the employee list.
      If alleWerkNemers And rdb_WerkNemerNaam.Checked Then
        listJaarOpgaveGegevens = listJaarOpgaveGegevens.OrderBy(Function(x) x.werkNemerAchterNaam).ToList
      End If

      Dim printScherm As New frm_Print
      ' All mode hands over the whole record list; single mode hands over only the record
      ' VoorElkeSlip stored in jaarOpgaveGegevens.
      printScherm.SetPrintOpties = printOpties
      If alleWerkNemers Then
        printScherm.ListJaarOpgaveForPrint = JaarOpgaafGeneral.listJaarOpgaveGegevens
      Else
        printScherm.JaarOpgaveForPrint = JaarOpgaafGeneral.jaarOpgaveGegevens
      End If

      ' The selection form is hidden while the print form runs modally.
      Visible = False

      cmd_Print.Text = "Moment aub"
      cmd_Print.Enabled = False
      printScherm.ShowDialog()
      ' Restores the caption, including the access-key marker, after the print dialog closes.
      cmd_Print.Text = "1 &Werknemer"
      cmd_Print.Enabled = True

      KnoppenAan()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - cmd_Print_Click"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkNemers_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    lst_WerkNemers.GotFocus
    Try
      Fase = 0
      ErBnaam = ""

      searchFor = ""
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkNemers_GotFocus"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkNemers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles lst_WerkNemers.KeyDown
    Try
      Fase = 0
      ErBnaam = ""

      If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or
         e.KeyCode = Keys.Next Or e.KeyCode = Keys.Prior Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
        useSearch = False
      Else
        useSearch = True
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkNemers_KeyDown"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkNemers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles lst_WerkNemers.KeyPress
    Try
      Fase = 0
      ErBnaam = ""

      If e.KeyChar >= "0" And e.KeyChar <= "9" Then
        searchFor = searchFor + e.KeyChar
        e.Handled = True
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkNemers_KeyPress"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkNemers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
    lst_WerkNemers.KeyUp
    Try
      Fase = 0
      ErBnaam = ""

      If searchFor.Length >= 4 And useSearch Then SelectItem(lst_WerkNemers, searchFor, 4)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkNemers_KeyUp"
      ErPres()
    End Try
  End Sub

  Private Sub lst_WerkNemers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    lst_WerkNemers.SelectedIndexChanged
    Try
      Fase = 0
      ErBnaam = ""

      instellingen.werkNemerLaatstGeopend = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
      EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - lst_WerkNemers_SelectedIndexChanged"
      ErPres()
    End Try
  End Sub

  Private Sub cmd_PrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PrintAll.Click
    Try
      Fase = 0
      ErBnaam = ""

      KnoppenUit()

      SetChecks()

      ' alleWerkNemers is set only around the shared print call and reset afterwards, so later
      ' single prints are not affected.
      cmd_PrintAll.Text = "Moment aub"
      cmd_PrintAll.Enabled = False
      alleWerkNemers = True
      cmd_Print_Click(Me, e)
      alleWerkNemers = False
      cmd_PrintAll.Text = "&Alle werknemers"
      cmd_PrintAll.Enabled = True

      KnoppenAan()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - cmd_PrintAll_Click"
      ErPres()
      Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Single-employee gathering works on the EmpNr that the employee list selection set.
  ''' </summary>
  Private Sub GetGegevensEenWerkNemer()
    Try
      Fase = 0
      ErBnaam = ""

      VoorElkeSlip()
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - GetGegevensEenWerkNemer"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Applies the optional filters for employees without an e-mail address and for employees without
  ''' pay, then gathers figures for each remaining employee. The filters remove entries from the
  ''' shared employee list; the Finally block restores the copy taken at the start.
  ''' </summary>
  Private Sub GetGegevensAlleWerknemers()
    Dim loopCount As Integer
    Dim volledigeLijst As List(Of objListWerkNemer) = Nothing

    Try
      Fase = 0
      ErBnaam = ""

      ' Copy of the full employee list, restored in Finally even when an exception occurs, so the
      ' list box data is never left filtered.
      volledigeLijst = New List(Of objListWerkNemer)(JaarOpgaafGeneral.listWerkNemers)

      Fase = 0
      ErBnaam = ""

      PB1.Visible = True

      ToolStripStatusLabel1.Visible = True
      StatusStrip1.Visible = True

      ' Fase marks the stage (111 e-mail filter, 222 pay filter, 333 gathering, 999 done) for
      ' error reporting.
      Fase = 111
      If alleenZonderEmail Then
        ToolStripStatusLabel1.Text = "Alleen werknemers zonder e-mailadres selecteren "
        PB1.Value = 1
        PB1.Visible = True
        ' The maximum is Count + 1 and the value starts at 1 and rises once per employee; with 5
        ' employees it runs from 1 to 6 and ends exactly at the maximum.
        PB1.Maximum = JaarOpgaafGeneral.listWerkNemers.Count + 1
        Refresh()

        ' The loop runs backwards so RemoveAt does not skip the next entry. The removal edits the
        ' shared employee list in place, and the full list is put back when the run ends.
        For loopCount = JaarOpgaafGeneral.listWerkNemers.Count - 1 To 0 Step -1
          PB1.Value += 1
          Refresh()
          EmpNr = JaarOpgaafGeneral.listWerkNemers(loopCount).nummer
          LeesEmpStam()

          ' Removes every employee for whom CheckEmail returns True on the trimmed Emp(26) value,
          ' leaving the others.
          If CheckEmail(Emp(26).Trim(), False) Then
            JaarOpgaafGeneral.listWerkNemers.RemoveAt(loopCount)
          End If
        Next
      End If

      Fase = 222
      ' Drops employees whose booking amounts add up to exactly zero over all their slips. Amounts
      ' can cancel: 50 and -50 give 0, and that employee is removed.
      If NulOverslaan Then
        Dim boek As Double
        Dim j As Integer

        ToolStripStatusLabel1.Text = "Alleen werknemers met loon selecteren "
        PB1.Value = 1
        PB1.Visible = True
        PB1.Maximum = JaarOpgaafGeneral.listWerkNemers.Count + 1
        Refresh()

        loopCount = 1
        For i = JaarOpgaafGeneral.listWerkNemers.Count - 1 To 0 Step -1
          PB1.Value += 1
          Refresh()
          boek = 0
          EmpNr = JaarOpgaafGeneral.listWerkNemers(i).nummer
          LeesEmpStam()
          loopCount = 0
          BoeknEind = False
          LeesSlipFile(WgNr, EmpNr)
          ' Reads slips from index 0 until a read returns "LEEG" in SL(1,1); the amounts summed
          ' here only decide whether the total is zero.
          While BoeknEind = False
            LeesBoeking(loopCount)
            If SL(1, 1) = "LEEG" Then
              BoeknEind = True
            End If
            If SL(1, 1) <> "LEEG" Then
              boek = boek + Val(SL(15, 5))
              For j = 20 To SlLaatste - 1
                boek = boek + Val(SL(6, 5)) + Val(SL(8, 5))
                If (ConvertToInt32(SL(j, 1)) >= 100 And ConvertToInt32(SL(j, 1)) < 200) Then
                  ' Only wage codes from 100 to 199 whose LK(4) entry has "A" at position 28 add
                  ' their line amount.
                  If LK(4, ConvertToInt32(SL(j, 1)) - 100).Substring(27, 1) = "A" Then
                    boek = boek + ConvertToDouble(SL(j, 3))
                  End If
                End If
              Next
            End If
            loopCount = loopCount + 1
          End While

          If boek = 0 Then JaarOpgaafGeneral.listWerkNemers.RemoveAt(i)
        Next
      End If

      ToolStripStatusLabel1.Text = "Gegevens ophalen en optellen van alle werknemers "
      ' The maximum is Count + 2 while the value rises from 1 by one per employee, so the bar
      ' stops one step short of full.
      PB1.Maximum = JaarOpgaafGeneral.listWerkNemers.Count + 2
      PB1.Value = 1
      Refresh()

      Fase = 333
      ' VoorElkeSlip reads EmpNr and appends one record per employee, because alleWerkNemers is
      ' True during this run.
      For Each werknemer In JaarOpgaafGeneral.listWerkNemers
        EmpNr = werknemer.nummer
        EmpNaam = werknemer.naam
        PB1.Value += 1
        VoorElkeSlip()
      Next

      Fase = 999
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - GetGegevensAlleWerknemers"
      ErPres()
    Finally
      If volledigeLijst IsNot Nothing Then JaarOpgaafGeneral.listWerkNemers = volledigeLijst
    End Try
  End Sub

  ''' <summary>
  ''' Builds one employee's annual statement. Row 1 of cumulatieven is seeded from the employee
  ''' master data, each payslip adds into its own row, and every row is added into totalen. The
  ''' totals are then rounded into an objJaarOpgave, which is appended to the shared result list.
  ''' </summary>
  Private Sub VoorElkeSlip()
    Dim SlipTeller As Integer = 1
    Dim joWerknemer As New objJaarOpgave
    Dim rekNr As Integer

    Try
      Fase = 0
      ErBnaam = ""

      Dim i As Integer
      Dim jaarLoon As Double

      ' Clears the whole shared arrays (18001 and 61 elements), so figures from the previous
      ' employee do not carry over.
      Array.Clear(JaarOpgaafGeneral.cumulatieven, 0, 18001)
      Array.Clear(JaarOpgaafGeneral.totalen, 0, 61)

      zfw = 0
      artiestKvr = 0
      autoZaak = 0
      autoZaakWerknemerBijdrage = 0
      WgdSocl = 0

      ' Emp must hold this employee's data before GetCumulatieven reads it.
      LeesEmpStam()
      ' Row 1 starts with the values taken from Emp, and the first slip read adds onto them. Later
      ' slips use cleared rows 2, 3 and so on.
      GetCumulatieven(SlipTeller)

      'Zoeken naar alle boekingen
      BoeknEind = False
      LeesSlipFile(WgNr, EmpNr)
      ' Reads slips until SL(1,1) is "LEEG". SlipTeller also advances after that final empty read,
      ' which is harmless because the row it would use is not filled.
      While BoeknEind = False
        LeesBoeking(SlipTeller)
        If SL(1, 1) = "LEEG" Then BoeknEind = True
        If SL(1, 1) <> "LEEG" Then
          ' Column 43 takes SL(1,2) from each slip, which overwrites the 999 that GetCumulatieven
          ' put in row 1.
          cumulatieven(SlipTeller, 43) = ConvertToDouble(SL(1, 2))

          artiestKvr = 0
          ' artiestKvr is capped at SL(8,1) + SL(6,1); with SL(15,5) = 300 and a sum of 250 it
          ' becomes 250.
          If ConvertToInt32(SL(15, 5)) > 0 Then
            artiestKvr = ConvertToDouble(SL(15, 5))
            If ConvertToDouble(SL(8, 1)) + ConvertToDouble(SL(6, 1)) < artiestKvr Then artiestKvr = ConvertToDouble(SL(8, 1)) + ConvertToDouble(SL(6, 1))
          End If


          ' The three characters of SL(19,2) are flags. A "1" at position 1, 2 or 3 adds the
          ' slip's SL(8,5) + SL(6,5) to column 48 (plus artiestKvr), 47 or 49. "101" feeds columns
          ' 48 and 49.
          If SL(19, 2).Substring(0, 1) = "1" Then
            cumulatieven(SlipTeller, 48) = cumulatieven(SlipTeller, 48) +
                                           (ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5)) + artiestKvr)
          End If

          If SL(19, 2).Substring(1, 1) = "1" Then
            cumulatieven(SlipTeller, 47) = cumulatieven(SlipTeller, 47) +
                                           (ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5)))
          End If

          If SL(19, 2).Substring(2, 1) = "1" Then
            cumulatieven(SlipTeller, 49) = cumulatieven(SlipTeller, 49) +
                                           (ConvertToDouble(SL(8, 5)) + ConvertToDouble(SL(6, 5)))
          End If

          cumulatieven(SlipTeller, 52) = cumulatieven(SlipTeller, 52) + ConvertToDouble(SL(3, 3))
          cumulatieven(SlipTeller, 54) = cumulatieven(SlipTeller, 54) + ConvertToDouble(SL(5, 1))
          cumulatieven(SlipTeller, 57) = cumulatieven(SlipTeller, 57) + ConvertToDouble(SL(14, 5))
          ' Scans the slip's booking lines from 20 up to SlLaatste - 1. Wage codes from 100 to 199
          ' look up LK row (code - 100); other lines are classified by the marker text in SL(i,5)
          ' or by their code.
          For i = 20 To SlLaatste - 1
            If ConvertToDouble(SL(i, 1)) >= 100 And ConvertToDouble(SL(i, 1)) < 200 Then
              rekNr = ConvertToInt32(LK(7, ConvertToInt32(SL(i, 1)) - 100))
              ' Account numbers above 900 map straight onto a column: 905 goes to column 5, but
              ' only when LK(4) has "N" at position 24.
              If rekNr > 900 Then
                If LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(23, 1) = "N" Then cumulatieven(SlipTeller, rekNr - 900) = cumulatieven(SlipTeller, rekNr - 900) + ConvertToDouble(SL(i, 3))
              Else
                ' First match wins. "J" at position 19 goes to column 44, "K" at position 28 to
                ' column 55, "J" at position 20 to column 45, and anything else to column 46.
                If (LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(18, 1) = "J") Then
                  cumulatieven(SlipTeller, 44) = cumulatieven(SlipTeller, 44) + ConvertToDouble(SL(i, 3))
                ElseIf (LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) = "K") Then
                  cumulatieven(SlipTeller, 55) = cumulatieven(SlipTeller, 55) + ConvertToDouble(SL(i, 3))
                ElseIf (LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(19, 1) = "J") Then
                  cumulatieven(SlipTeller, 45) = cumulatieven(SlipTeller, 45) + ConvertToDouble(SL(i, 3))
                Else
                  cumulatieven(SlipTeller, 46) = cumulatieven(SlipTeller, 46) + ConvertToDouble(SL(i, 3))
                End If
              End If
            ElseIf SL(i, 5).ToUpper.IndexOf("ZVWV*") <> -1 Then
              zfw = zfw + ConvertToDouble(SL(i, 3))
            ElseIf SL(i, 5).ToUpper.IndexOf("ZVW*") <> -1 Then
              zfw = zfw + ConvertToDouble(SL(i, 3)) * -1
            ElseIf SL(i, 5).ToUpper.IndexOf("WNSWE*") <> -1 Then
              WgdSocl += ConvertToDouble(SL(i, 3))
            ElseIf SL(i, 5).ToUpper.IndexOf("WA*") <> -1 Then
              WgdSocl += ConvertToDouble(SL(i, 3))
            ElseIf SL(i, 5).ToUpper.IndexOf("WAOBASIS*") <> -1 Then
              Dim bedrag = ConvertToDouble(SL(i, 3))
              Dim premie = ConvertToDouble(SL(i, 14))
              WgdSocl += bedrag + premie
            ElseIf SL(i, 5).ToUpper.IndexOf("WHK*") <> -1 Then
              If SL(i, 1) >= "700" And SL(i, 1) < "900" Then WgdSocl += ConvertToDouble(SL(i, 3))
            ElseIf SL(i, 5).ToUpper.IndexOf("WAODIFF*") <> -1 Then
              If ConvertToDouble(SL(i, 1)) >= 700 And ConvertToDouble(SL(i, 1)) < 900 Then WgdSocl += ConvertToDouble(SL(i, 3))
            ElseIf ConvertToInt32(SL(i, 1)) = 401 Or ConvertToInt32(SL(i, 1)) = 402 Then
              cumulatieven(SlipTeller, 49) = cumulatieven(SlipTeller, 49) + ConvertToDouble(SL(i, 3))
            ElseIf ConvertToInt32(SL(i, 1)) = 410 Or ConvertToInt32(SL(i, 1)) = 411 Then
              cumulatieven(SlipTeller, 50) = cumulatieven(SlipTeller, 50) + ConvertToDouble(SL(i, 3))
            End If
          Next

          i = 19
          Do Until SL(i, 1).ToUpper = "EINDESLIP"
            i = i + 1
            If ConvertToInt32(SL(i, 1)) >= 100 And ConvertToInt32(SL(i, 1)) < 200 Then
              If LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) = "A" Then
                autoZaak = autoZaak + ConvertToDouble(SL(i, 3))
              ElseIf LK(4, ConvertToInt32(SL(i, 1)) - 100).Substring(27, 1) = "E" Then
                autoZaakWerknemerBijdrage = autoZaakWerknemerBijdrage + ConvertToDouble(SL(i, 3)) * -1
              End If
            End If
          Loop

          ' Column 53 is the rounded sum of columns 1 to 30 for this slip's row.
          jaarLoon = 0
          For i = 1 To 30
            jaarLoon = jaarLoon + JaarOpgaafGeneral.cumulatieven(SlipTeller, i)
          Next
          JaarOpgaafGeneral.cumulatieven(SlipTeller, 53) = Math.Round(jaarLoon, 2)

          ' totalen(i) accumulates column i over all rows, so after the loop it holds row 1's
          ' starting values plus every slip's figures.
          For i = 1 To 60
            JaarOpgaafGeneral.totalen(i) = JaarOpgaafGeneral.totalen(i) + JaarOpgaafGeneral.cumulatieven(SlipTeller, i)
          Next
        End If
        SlipTeller = SlipTeller + 1
      End While

      ' zfw is floored and its sign flipped; -123.45 floors to -124 and becomes 124.
      zfw = Math.Floor(zfw) * -1

      ' Rounds WgdSocl up to a whole number: 10.2 becomes 11 and 10 stays 10.
      Dim oldWgdSocl As Double = WgdSocl
      WgdSocl = Math.Floor(WgdSocl)
      If WgdSocl <> oldWgdSocl Then WgdSocl = WgdSocl + 1

      ' Both branches yield Math.Floor(total + 0.001), so a total just under a whole number is
      ' taken as that number: 999.9995 gives 1000, 999.5 gives 999.
      If Math.Floor(JaarOpgaafGeneral.totalen(48) + 0.001) <> Math.Floor(JaarOpgaafGeneral.totalen(48)) Then
        joWerknemer.loonVoorloonHeffing = Math.Floor(JaarOpgaafGeneral.totalen(48) + 0.001)
      Else
        joWerknemer.loonVoorloonHeffing = Math.Floor(JaarOpgaafGeneral.totalen(48))
      End If

      ' Column 50 is stored negative, so it is negated and rounded up: -456.20 gives 457.
      joWerknemer.ingehoudenLoonHeffing = Math.Ceiling(JaarOpgaafGeneral.totalen(50) * -1)

      joWerknemer.arbeidsKorting = Math.Ceiling(JaarOpgaafGeneral.totalen(54))
      joWerknemer.levensLoopVerlofKorting = Math.Ceiling(JaarOpgaafGeneral.totalen(57))

      If Math.Floor(JaarOpgaafGeneral.totalen(49) + 0.001) <> Math.Floor(JaarOpgaafGeneral.totalen(49)) Then
        joWerknemer.loonVoorZvw = Math.Floor(JaarOpgaafGeneral.totalen(49) + 0.001)
      Else
        joWerknemer.loonVoorZvw = Math.Floor(JaarOpgaafGeneral.totalen(49))
      End If

      joWerknemer.premieZvw = Math.Ceiling(JaarOpgaafGeneral.zfw)
      joWerknemer.socialeLastenWgDeel = WgdSocl
      ' Reimbursements and the company car value are rounded down; the premium and the employee's
      ' own contribution are rounded up.
      joWerknemer.algemeneOnkostenvergoeding = Math.Floor(JaarOpgaafGeneral.totalen(44))
      joWerknemer.reisKostenVergoeding = Math.Floor(JaarOpgaafGeneral.totalen(45))
      joWerknemer.kinderOpvangVergoeding = Math.Floor(JaarOpgaafGeneral.totalen(55))
      joWerknemer.autoZaak = Math.Floor(JaarOpgaafGeneral.autoZaak)
      joWerknemer.autoEigenBijdrage = Math.Ceiling(JaarOpgaafGeneral.autoZaakWerknemerBijdrage)
      joWerknemer.werkNemerNummer = EmpNr

      ' The salutation code is the second character of Emp(11). GetNaam also uses SV(23), so
      ' LeesLayout must have run first.
      Dim aanhef As String = Emp(11).Substring(1, 1)
      joWerknemer.GetAanhef(aanhef)
      joWerknemer.GetNaam(Emp(1), Emp(2), SV(23))

      joWerknemer.werkNemerAdres = Emp(3).Trim() & " " & Emp(4)
      joWerknemer.werkNemerPostcodePlaats = Emp(5).Trim() & " " & Emp(6).Trim()
      joWerknemer.werkNemerIndienst = Emp(14)
      joWerknemer.GetUitDienst(Emp(19))
      ' Payroll number: employer number, "wn", then employee number; "012" and "0345" give
      ' "012wn0345".
      joWerknemer.werkNemerLoonNummer = wgNr & "wn" & EmpNr
      joWerknemer.werkNemerGeboorteDatum = Emp(10).Trim
      Dim werknemerBsn As String = Emp(9).Trim
      ' Mid is 1-based. A "1" in character 41 of WG(40) leaves the BSN empty on the statement.
      If Mid(WG(40), 41, 1) = "1" Then werknemerBsn = ""

      joWerknemer.werkNemerBsn = werknemerBsn

      ' In "only without e-mail" mode the employer's address WG(10) goes into the employee e-mail
      ' field; otherwise Emp(26) is used.
      If ((JaarOpgaafGeneral.alleenZonderEmail)) Then
        joWerknemer.werkNemerEmail = WG(10).Trim()
      Else
        joWerknemer.werkNemerEmail = Emp(26).Trim()
      End If

      joWerknemer.werkNemerTabelKleur = If(Emp(68) = "0", "Wit", "Groen")
      joWerknemer.werkGeverNaam = WG(1).Trim()
      joWerknemer.werkGeverAdres = WG(2).Trim & " " & WG(3).Trim
      joWerknemer.werkGeverPostcodePlaats = WG(4).Trim & " " & WG(5).Trim
      joWerknemer.werkGeverLBNummer = WG(12).Trim()
      joWerknemer.werkGeverNummer = wgNr
      joWerknemer.werkNemerInDienstHistorisch = Emp(44)

      joWerknemer.werkNemerWachtwoord = Emp(38).Trim()

      ' Tax credit slot 1 is always filled with "Ja" or "Nee". Slots 2 and 3 are filled only when
      ' their Emp field is not empty, and otherwise keep the objJaarOpgave defaults.
      If ConvertToInt32(Emp(60)) = 1 Then
        joWerknemer.loonHeffingskorting1JaNee = "Ja"
      Else
        joWerknemer.loonHeffingskorting1JaNee = "Nee"
      End If

      joWerknemer.loonHeffingskorting1Vanaf = Emp(61)

      If (Emp(62).Length > 0) Then
        If ConvertToInt32(Emp(62)) = 1 Then
          joWerknemer.loonHeffingskorting2JaNee = "Ja"
        Else
          joWerknemer.loonHeffingskorting2JaNee = "Nee"
        End If

        joWerknemer.loonHeffingskorting2Vanaf = Emp(63)
      End If

      If (Emp(64).Length > 0) Then
        If ConvertToInt32(Emp(64)) = 1 Then
          joWerknemer.loonHeffingskorting3JaNee = "Ja"
        Else
          joWerknemer.loonHeffingskorting3JaNee = "Nee"
        End If

        joWerknemer.loonHeffingskorting3Vanaf = Emp(65)
      End If

      ' The client number is looked up only while it is still empty.
      If LogiKlantnr = "" Then Call BepaalKlantnr()

      joWerknemer.EmpEmail = Emp(26).Trim
      joWerknemer.EmpFirstName = DashIfEmpty(Emp(30))
      joWerknemer.EmpLastName = DashIfEmpty(Emp(1))
      joWerknemer.EmpBirthDate = DateIfEmpty(Emp(10))
      joWerknemer.BsnNr = Emp(9).Trim
      joWerknemer.EmployerName = DashIfEmpty(WG(1))
      joWerknemer.EmployerLoonhefNr = WG(12)
      joWerknemer.LogisalKlantNr = LogiKlantnr.Trim
      joWerknemer.DocPeriod = "0"

      joWerknemer.EmpEmployedSince = DateIfEmpty(Emp(14))
      ' Takes SL(1,3) as left by the last LeesBoeking call of the slip loop above.
      joWerknemer.DocDate = DateIfEmpty(SL(1, 3))
      joWerknemer.IsJaaropgave = True
      joWerknemer.SlipSerial = "0"
      joWerknemer.SendSlipMethod = GetSlipMethod(WG(44))

      ' Every record is appended. In single mode it is also kept as jaarOpgaveGegevens, the one
      ' value cmd_Print_Click passes to frm_Print.
      If ((JaarOpgaafGeneral.alleWerkNemers)) Then
        listJaarOpgaveGegevens.Add(joWerknemer)
      Else
        JaarOpgaafGeneral.jaarOpgaveGegevens = joWerknemer
        listJaarOpgaveGegevens.Add(joWerknemer)
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - VoorElkeSlip"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Returns "---" for Nothing, empty or whitespace-only text, and otherwise the trimmed text.
  ''' </summary>
  Private Function DashIfEmpty(ByVal str As String) As String
    If (If(str, "")).Trim.Length = 0 Then
      Return "---"
    Else
      Return str.Trim()
    End If
  End Function

  ''' <summary>
  ''' Trims the text and returns "01/01/1900" when nothing is left, so the date fields are never
  ''' empty.
  ''' </summary>
  Private Function DateIfEmpty(dateString As String) As String
    dateString = (If(dateString, "")).Trim()
    If dateString.Length = 0 Then
      Return "01/01/1900"
    Else
      Return dateString
    End If
  End Function
  ''' <summary>
  ''' Expects "key=value" in WG(44) and returns the trimmed value: "x=Post" gives "Post". Empty
  ''' input, no "=", more than one "=", or an empty value all give "EmailWithPdf".
  ''' </summary>
  Private Function GetSlipMethod(wg44 As String) As String
    If (If(wg44, "")).Trim() = "" Then
      Return "EmailWithPdf"
    Else
      Dim parts As String() = wg44.Split("="c)
      ' UBound equal to 1 means the split produced exactly two parts.
      If (UBound(parts) <> 1) Then
        Return "EmailWithPdf"
      Else
        Dim value As String = parts(1).Trim()
        If value.Length = 0 Then
          Return "EmailWithPdf"
        Else
          Return value
        End If
      End If
    End If
  End Function

  ''' <summary>
  ''' Copies one 190-entry layout block from LO into SV(1..190). The block is chosen by the first
  ''' three digits of the code minus 100; code "103" gives IndexLo 3, so SV(1) = LO(411) through
  ''' SV(190) = LO(600).
  ''' </summary>
  Private Sub LeesLayout(ByVal code As String)
    Try
      Fase = 0
      ErBnaam = ""

      Dim IndexLo As Integer = ConvertToInt32(code.Substring(0, 3)) - 100

      For j As Integer = 1 To 190
        SV(j) = LO(((IndexLo - 1) * 200) + 10 + j)
      Next j

    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - LeesLayout"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Seeds row slipTeller from the employee master data, then sets zfw and adds to WgdSocl from the
  ''' employee's per-slot amounts. VoorElkeSlip has already cleared these accumulators.
  ''' </summary>
  Private Sub GetCumulatieven(ByVal slipTeller As Integer)
    Dim jaarLoon As Double = 0

    Try
      Fase = 0
      ErBnaam = ""

      ' 999 stays in column 43 only when no slip is read; otherwise the first slip overwrites it.
      cumulatieven(slipTeller, 43) = 999
      cumulatieven(slipTeller, 48) = ConvertToDouble(Emp(125)) + ConvertToDouble(Emp(175))
      cumulatieven(slipTeller, 49) = ConvertToDouble(Emp(126)) + ConvertToDouble(Emp(176))
      cumulatieven(slipTeller, 50) = ConvertToDouble(Emp(102))
      cumulatieven(slipTeller, 52) = ConvertToDouble(Emp(107))
      cumulatieven(slipTeller, 55) = 0
      cumulatieven(slipTeller, 54) = ConvertToDouble(Emp(110))

      ' Columns 1 to 30 come from Emp(145) to Emp(174).
      For j As Integer = 1 To 30
        cumulatieven(slipTeller, j) = ConvertToDouble(Emp(j + 144))
      Next j

      For i As Integer = 1 To 30
        jaarLoon += cumulatieven(slipTeller, i)
      Next
      cumulatieven(slipTeller, 53) = Math.Round(jaarLoon, 2)

      ' The employer has 30 slots with a marker at WG(j*30+22), that is WG(52), WG(82) up to
      ' WG(922). The first matching slot j gives the employee amounts Emp(j+180) and Emp(j+130); j
      ' = 2 reads WG(82), Emp(182) and Emp(132).
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSZVW*" Then
          ' zfw is set here, not added to, so this loop sets the starting value for the
          ' adjustments that follow.
          zfw = ConvertToDouble(Emp(j + 180))
          zfw = zfw + ConvertToDouble(Emp(j + 130)) * -1
          Exit For
        End If
      Next j

      Fase = 120
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSZVWV*" Then
          zfw = zfw + ConvertToDouble(Emp(j + 180))
          zfw = zfw - ConvertToDouble(Emp(j + 130)) * -1
          Exit For
        End If
      Next

      ' Each marker contributes Emp(j+130) from its first matching slot only, because Exit For
      ' ends the scan.
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSWE*" Then
          WgdSocl = WgdSocl + ConvertToDouble(Emp(j + 130))
          Exit For
        End If
      Next
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSWAOBASIS*" Then
          WgdSocl = WgdSocl + ConvertToDouble(Emp(j + 130))
          Exit For
        End If
      Next
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSWAODIFF*" Then
          WgdSocl = WgdSocl + ConvertToDouble(Emp(j + 130))
          Exit For
        End If
      Next
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSWHK*" Then
          WgdSocl = WgdSocl + ConvertToDouble(Emp(j + 130))
          Exit For
        End If
      Next
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSWA*" Then
          WgdSocl = WgdSocl + ConvertToDouble(Emp(j + 130))
          Exit For
        End If
      Next
      For j As Integer = 1 To 30
        If WG(j * 30 + 22) = "WNSWE*" Then
          WgdSocl = WgdSocl + ConvertToDouble(Emp(j + 130))
          Exit For
        End If
      Next

    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - GetCumulatieven"
      ErPres()
    End Try
  End Sub

  Private Sub cmd_MailLijst_Click(sender As Object, e As EventArgs) Handles cmd_MailLijst.Click
    Try
      Fase = 0
      ErBnaam = ""

      ' ErBnaam holds the program path, so a failed start is reported with that path. The login
      ' name and "SerieJo" are passed as arguments.
      ErBnaam = Pad & "SyteRex.exe"
      Process.Start(ErBnaam, gebruiker.loginNaam & " SerieJo")
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - cmd_MailLijst_Click"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Sizes both list boxes from the full employer and employee counts. Below 11 items in both lists
  ''' they are 121 high. At 30 or more in either list they are 374 high and the form is centred
  ''' vertically. In between they get 121 plus 12 per item above 9 of the larger list: 15 employees
  ''' give 121 + 12 * 6 = 193.
  ''' </summary>
  Private Sub SetFormHeightControls()
    Dim extraItems As Integer
    Dim itemHeight As Integer = 12
    Dim formMaximize As Boolean = False

    Try
      Fase = 0
      ErBnaam = ""

      If listWerkGevers.Count < 11 And JaarOpgaafGeneral.listWerkNemers.Count < 11 Then
        lst_WerkGevers.Height = 121
        lst_WerkNemers.Height = 121

        formMaximize = False
      Else
        If (listWerkGevers.Count >= 30 Or JaarOpgaafGeneral.listWerkNemers.Count >= 30) Then
          lst_WerkGevers.Height = 374
          lst_WerkNemers.Height = 374

          formMaximize = True
        Else
          If listWerkGevers.Count > JaarOpgaafGeneral.listWerkNemers.Count Then
            extraItems = listWerkGevers.Count - 9
          Else
            extraItems = JaarOpgaafGeneral.listWerkNemers.Count - 9
          End If

          lst_WerkGevers.Height = 121 + itemHeight * extraItems
          lst_WerkNemers.Height = 121 + itemHeight * extraItems

          formMaximize = False
        End If
      End If

      ' The option groups sit 20 pixels below the employer list, and the form ends 125 pixels
      ' below them.
      grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
      grp_Werknemers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20

      Me.Height = grp_Werkgevers.Top + 125

      If formMaximize Then
        Dim currentScreen As System.Windows.Forms.Screen
        currentScreen = System.Windows.Forms.Screen.FromControl(Me)

        If formMaximize Then
          ' Only the vertical position changes: the form is centred in the working area of the
          ' screen it is on, and its X position is kept.
          Me.Location = New System.Drawing.Point(Me.Location.X, CInt(currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2 - Me.Height / 2))
        End If
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - SetFormHeightControls"
      ErPres()
    End Try
  End Sub

  Private Sub chk_AlleenZonderEmail_CheckedChanged(sender As Object, e As EventArgs) Handles _
    chk_AlleenZonderEmail.CheckedChanged
    Try
      Fase = 0
      ErBnaam = ""

      ' Module-wide flag read by GetGegevensAlleWerknemers to filter employees and by VoorElkeSlip
      ' to pick the e-mail field.
      alleenZonderEmail = chk_AlleenZonderEmail.Checked
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - chk_AlleenZonderEmail_CheckedChanged"
      ErPres()
    End Try
  End Sub

  Private Sub rdb_WerkGeverNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.Click
    Try
      Fase = 0
      ErBnaam = ""

      ' Stores the new order and reruns the employer search, so the list is re-sorted with the
      ' current filter kept.
      instellingen.werkGeverVolgorde = If(rdb_WerkGeverNummer.Checked, sorteerOpNummer, sorteerOpNaam)

      txt_ZoekWg_TextChanged(sender, e)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - rdb_WerkGeverNummer_Click"
      ErPres()
    End Try
  End Sub

  Private Sub rdb_WerkgeverNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkgeverNaam.Click
    Try
      Fase = 0
      ErBnaam = ""

      instellingen.werkGeverVolgorde = If(rdb_WerkgeverNaam.Checked, sorteerOpNaam, sorteerOpNummer)

      txt_ZoekWg_TextChanged(sender, e)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - rdb_WerkgeverNaam_Click"
      ErPres()
    End Try
  End Sub

  Private Sub rdb_WerkNemerNaam_Click(sender As Object, e As EventArgs) Handles rdb_WerkNemerNaam.Click
    Try
      Fase = 0
      ErBnaam = ""

      ' Stores the new order and reruns the employee filter, which refills and re-sorts the
      ' employee list.
      instellingen.werkNemerVolgorde = If(rdb_WerkNemerNaam.Checked, sorteerOpNaam, sorteerOpNummer)

      txt_Zoek_TextChanged(sender, e)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - rdb_WerkNemerNaam_Click"
      ErPres()
    End Try
  End Sub

  Private Sub rdb_WerkNemerNummer_Click(sender As Object, e As EventArgs) Handles rdb_WerkNemerNummer.Click
    Try
      Fase = 0
      ErBnaam = ""

      instellingen.werkNemerVolgorde = If(rdb_WerkNemerNummer.Checked, sorteerOpNummer, sorteerOpNaam)

      txt_Zoek_TextChanged(sender, e)
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - rdb_WerkNemerNummer_Click"
      ErPres()
    End Try
  End Sub

  Private Sub chk_DatumInDienstHistorisch_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chk_DatumInDienstHistorisch.CheckedChanged
    Try
      printOpties.datumInDienstHistorisch = chk_DatumInDienstHistorisch.Checked
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - chk_DatumInDienstHistorisch_CheckedChanged"
      ErPres()
    End Try
  End Sub

  Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
    Try
      ' With an empty search box the cached full list is shown; otherwise only the employers
      ' matching the search text.
      If txt_ZoekWg.Text.Length = 0 Then
        FillListWerkgevers()
      Else
        Dim list As List(Of objListWerkGever) =
            listWerkGevers.FindAll(AddressOf FindWerkGevers)

        FillListWerkgevers(list)
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - txt_ZoekWg_TextChanged"
      ErPres()
    End Try
  End Sub

  Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
    Try
      Fase = 0
      ErBnaam = ""
      ' In VB, comparing a string with Nothing is also True for an empty string, so employers with
      ' an empty or missing name never match.
      If werkGever.naam = Nothing Then Return False

      If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True
      If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then Return True

      Return False
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - FindWerkGevers"
      ErPres()

      Return False
    End Try
  End Function

  Private Sub chk_NulOverslaan_CheckedChanged(sender As Object, e As EventArgs) Handles chk_NulOverslaan.CheckedChanged
    Try
      Fase = 0
      ErBnaam = ""

      ' Module-wide flag that makes GetGegevensAlleWerknemers drop employees whose bookings total
      ' zero.
      NulOverslaan = chk_NulOverslaan.Checked
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - chk_NulOverslaan_CheckedChanged"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' The model checkbox goes through SetChecks so the option boxes and JaarOpgaafGeneral.VlgsModel
  ''' change together.
  ''' </summary>
  Private Sub chkVlgsModel_CheckedChanged(sender As Object, e As EventArgs) Handles chkVlgsModel.CheckedChanged
    SetChecks()
  End Sub

  ''' <summary>
  ''' With the model option on, the five option boxes are cleared and disabled, and their
  ''' CheckedChanged handlers set the matching printOpties flags to False. With it off, the boxes
  ''' are enabled again but stay cleared until the user ticks them.
  ''' </summary>
  Private Sub SetChecks()

    Try
      If Me.chkVlgsModel.Checked = True Then
        Me.chk_PrintOnkosten.Checked = False
        Me.chk_PrintReisKosten.Checked = False
        Me.chk_PrintKinderopvang.Checked = False
        Me.chk_PrintAutoZaak.Checked = False
        Me.chk_DatumInDienstHistorisch.Checked = False

        Me.chk_PrintOnkosten.Enabled = False
        Me.chk_PrintReisKosten.Enabled = False
        Me.chk_PrintKinderopvang.Enabled = False
        Me.chk_PrintAutoZaak.Enabled = False
        Me.chk_DatumInDienstHistorisch.Enabled = False

        JaarOpgaafGeneral.VlgsModel = True
      Else
        JaarOpgaafGeneral.VlgsModel = False

        chk_PrintOnkosten.Enabled = True
        chk_PrintReisKosten.Enabled = True
        chk_PrintKinderopvang.Enabled = True
        chk_PrintAutoZaak.Enabled = True
        chk_DatumInDienstHistorisch.Enabled = True
      End If
    Catch ex As Exception
      ErModule = "Jaaropgaaf - frmKiesWerknemer - SetChecks"
      ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Value type of print flags. Copying it to frm_Print hands over a snapshot, so later checkbox
  ''' changes do not reach a print form already opened.
  ''' </summary>
  Public Structure objPrintOpties
    Public onkosten As Boolean
    Public reisKosten As Boolean
    Public kinderOpvang As Boolean
    Public autoVanDeZaak As Boolean
    Public datumInDienstHistorisch As Boolean
  End Structure
End Class
