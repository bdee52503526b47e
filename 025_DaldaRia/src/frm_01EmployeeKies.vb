' Lets the user pick an employer and an employee, then hands off to one of several salary-slip
' printing flows. On load it either prints one pending slip straight away through Jumpie, or fills
' the employer list. Selecting an employer reloads and fills the employee list. Digit type-ahead
' and text filters narrow both lists, and the sort radio buttons store their choice in
' instellingen. Choices reach the follow-up forms through shared state declared outside this
' class, such as WgNr, EmpNr, isMultipleEmployees and instellingen, not through parameters. When
' VBLdoen is set, the form instead runs JALLETO.EXE for one employer and period, then prints slips
' for all of that employer's employees.
Imports SelnoDor
Imports LogiSalDataClasses

Public Class frm_01EmployeeKies
    ' Declarations
    Private listWerkGevers As List(Of objListWerkGever) = New List(Of objListWerkGever)
    ''' <summary>
    ''' Employees of the selected employer, replaced on every employer selection; txt_Zoek filters
    ''' this list.
    ''' </summary>
    Private listWerkNemers As List(Of objListWerkNemer) = New List(Of objListWerkNemer)
    ''' <summary>
    ''' Digits typed in either list box, cleared when either list gets focus; KeyUp hands it to
    ''' SelectItem once it holds 3 digits (employers) or 4 digits (employees).
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' Set by the KeyDown handlers so that navigation keys do not trigger the type-ahead selection
    ''' in KeyUp.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Set in Load when the key check fails; Shown reads it and closes the form once it has been
    ''' displayed.
    ''' </summary>
    Private cancelLoad As Boolean = False
    ''' <summary>
    ''' True until Load finishes, so that first filling the lists neither re-filters employers from
    ''' the sort handler nor resets the last-opened employee.
    ''' </summary>
    Dim fromLoad As Boolean = True

    ''' <summary>
    ''' Handlers here follow one pattern: reset Fase and ErBnaam, and on an exception set ErModule
    ''' to a label and call ErPres, so failures are reported instead of propagating.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' VBLdoen is cleared so that the next load of this form starts in the normal selection
            ' mode.
            VBLdoen = False
            Me.Close()
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01EmployeeKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Fase = 9
            ErBnaam = ""
            ' Runs however the form is closed, with Fase set to 9 just before.
            SluitPrintenSlips()
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-frm_01EmployeeKies_FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01EmployeeKies_FormClosing(ByVal sender As Object,
                                               ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            ' FormClosing runs before FormClosed, so this flag is already set when
            ' SluitPrintenSlips is called.
            quitingApplication = True
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-frm_01EmployeeKies_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_EmployeeKies_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Enter acts like Tab, except in the search box and the employee list, where their
                ' own KeyDown handlers use Enter to open the selected employee.
                If Not (Me.ActiveControl.Name = "txt_Zoek" Or Me.ActiveControl.Name = "lst_WerkNemers") Then
                    SendKeys.Send("{TAB}")
                End If
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' F1 and F2 both open the same online help page.
                Help.ShowHelp(Me, "https://support.example/kennisbank/printen-logisal")
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_EmployeeKies_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_EmployeeKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim Volgnr As String
            Fase = 0
            ErBnaam = ""
            Text = "Printen salarisspecificaties " & ditJaar.ToString
            Dim kop As String = ""
            ' In this mode the employee controls are hidden and the period box, start button and
            ' close button are moved into the space they leave.
            If VBLdoen Then
                kop &= "U gaat van 1 werkgever doen: "
                kop &= Environment.NewLine
                kop &= "Berekenen - Printen Slips - Betaalstaat - Journaal en Loonaangifte."
                kop &= Environment.NewLine
                kop &= "Alle meldingen worden onderdrukt."
                kop &= Environment.NewLine
                kop &= Environment.NewLine
                kop &= "Deze optie is in 2018 experimenteel."
                Text = "Horizontaal serieverwerken"
                lbl_KiesZoek.Visible = False
                txt_Zoek.Visible = False
                lst_WerkNemers.Visible = False
                grp_Werknemers.Visible = False
                cmd_WerknemersOpenen.Visible = False
                cmd_ProductieDatum.Visible = False
                cmd_MailPdf.Visible = False
                lblKop.Text = ""
                LPe.Location = New Point(300, 151)
                LPe.Visible = True
                GPeriode.Location = New Point(383, 148)
                GPeriode.Visible = True
                btn_VBLdoen.Location = New Point(470, 147)
                btn_VBLdoen.Visible = True
                cmd_Einde.Location = New Point(470, 176)
            Else
                kop &= "Kies hieronder de werkgever en de werknemer."
                kop &= Environment.NewLine
                kop &= "Of kies voor meer werknemers tegelijk met de knoppen aan de rechterkant"
                kop &= Environment.NewLine
                kop &= "Meer werknemers of op productiedatum."
                kop &= Environment.NewLine
                kop &= Environment.NewLine
                kop &= "Onderin kunt u de sorteerwijze instellen."
                kop &= Environment.NewLine
            End If
            lblKop.Text = kop

            ' For this exact multiUser value, the pending slip id is read from the user record;
            ' otherwise it is read from the settings.
            If instellingen.multiUser = "199959" Then
                Volgnr = gebruiker.slipIdPrinten
            Else
                Volgnr = instellingen.SlipIDPrinten
            End If
            ' An empty slip id means an interactive start, so the key is checked; a failed check
            ' only sets cancelLoad, and loading carries on until Shown closes the form.
            If Volgnr = vbNullString Then
                cancelLoad = Not ControleerSleutel()
            End If
            PrintenSlipsStart()
            SetToolTips()
            If Not Volgnr = vbNullString Then
                ' AndAlso binds tighter than OrElse, so this reads IsDate OrElse (length at least
                ' 8 AndAlso PROFORMA prefix); the length test keeps Substring from throwing.
                ' "PROFORMA123" goes to Jumpie, while a non-empty value such as "ABC" falls
                ' through to the normal lists.
                If IsDate(Volgnr) OrElse Volgnr.Length >= 8 AndAlso Volgnr.Substring(0, 8) = "PROFORMA" Then
                    Jumpie(Volgnr)
                    Exit Sub
                End If
            End If

            ' The sort must be set before FillListWerkgevers, which sorts by
            ' rdb_WerkGeverNummer.Checked; fromLoad is still True, so the handler only stores the
            ' order.
            If instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If

            ' Selecting the stored employer raises SelectedIndexChanged, which loads and fills the
            ' employee list.
            FillListWerkgevers()

            ' Changing these buttons can raise rdb_WerknemerNummer_CheckedChanged, which re-sorts,
            ' re-filters and writes the settings file, even during load.
            If instellingen.werkNemerVolgorde = "0" Then
                rdb_WerknemerNummer.Checked = True
            Else
                rdb_WerknemerNaam.Checked = True
            End If
            ' If anything above throws, fromLoad stays True, and later sort changes and employer
            ' selections keep behaving as during load.
            fromLoad = False
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-frm_EmployeeKies_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints one slip for the last-opened employer and employee stored in instellingen, without
    ''' using the lists, then disposes the form.
    ''' </summary>
    Private Sub Jumpie(slipIdPrinten As String)
        Dim specList As List(Of objSalarisSpecificatie) = New List(Of objSalarisSpecificatie)
        Try
            Fase = 0
            ErBnaam = ""
            If slipIdPrinten.Substring(0, 8) = "PROFORMA" Then
                ' Takes everything after the 8-character prefix, which jalleTo puts straight
                ' before the slip id. For example "PROFORMA" & "123" gives WensSlip "123".
                WensSlip = slipIdPrinten.Substring(8)
                ' onderdeelKostPrijs tells the shared print code whether this is a cost-price
                ' print or a normal slip.
                onderdeelKostPrijs = True
            Else
                WensSlip = slipIdPrinten
                onderdeelKostPrijs = False
            End If

            ' The lists are never filled on this path, so the employer and employee come only from
            ' the stored settings.
            WgNr = instellingen.werkGeverLaatstGeopend
            EmpNr = instellingen.werkNemerLaatstGeopend
            ' These run in this order so that employee, general and cumulative data are loaded
            ' before PrintEen fills specList.
            LeesEmpStam()
            GetAlgemeneGegevens()
            CumulatievenReserveringen()
            PrintEen(specList)
            ' ShowDialog blocks, so the pending id is cleared only after the print form has been
            ' closed.
            If slipIdPrinten.Substring(0, 8) = "PROFORMA" Then
                Dim form = New frm_01PrintKostPrijs With {.SetBoekingToPrint = WensSlip, .SetkostPrijsSpecificatie = specList}
                form.ShowDialog()
            Else
                Dim form = New frm_01PrintSlipFile With {.SetSalarisSpecificatie = specList}
                form.ShowDialog()
            End If

            ' Clearing and saving the pending id makes the next start show the selection lists
            ' instead of jumping here again.
            instellingen.SlipIDPrinten = ""
            instellingen.WriteFile(gebruiker)

            ' Load exits straight after Jumpie returns, so nothing else runs on the disposed form.
            Me.Dispose()
        Catch
            ErModule = "PrintenSlips-frm_EmployeeKies-Jumpie"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' After load, the filter is re-run, which refills and re-sorts the employer list with
            ' the new order.
            If Me.fromLoad = False Then
                txt_ZoekWg_TextChanged(sender, e)
            End If
            ' Order codes are "0" for number and "1" for name, kept in both instellingen and
            ' gebruiker.
            If rdb_WerkGeverNummer.Checked Then
                instellingen.werkGeverVolgorde = "0"
                gebruiker.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
                gebruiker.werkGeverVolgorde = "1"
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' With no argument, it shows the cached employers and reads them from file only while the
    ''' cache is empty; with an argument it shows that filtered list instead.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional ByVal listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim line As objListWerkGever = New objListWerkGever
        Dim objSortList As List(Of objListWerkGever)
        Dim counter As Integer
        Dim currentSelection As Integer

        Try
            ErBnaam = ""
            Fase = 0
            lst_WerkGevers.Items.Clear()
            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = line.ReadFile(instellingen, gebruiker, "")
                    objSortList = listWerkGevers
                Else
                    objSortList = listWerkGevers
                End If
            Else
                objSortList = listWerkGeversFromSearch
            End If

            ' The flag passed is whether to sort by number; the list shown is objSortList after
            ' this call.
            line.Sorteer(objSortList, Me.rdb_WerkGeverNummer.Checked)
            For Each objListWerkGever In objSortList
                counter += 1
                lst_WerkGevers.Items.Add(objListWerkGever.nummer & " " & objListWerkGever.naam)
                ' The stored employer's position is remembered. For "001 A", "005 B", "012 C" with
                ' "005" stored, currentSelection is 1; with no match it stays 0, and the first
                ' item is chosen.
                If objListWerkGever.nummer = instellingen.werkGeverLaatstGeopend Then
                    currentSelection = counter - 1
                End If
            Next
            If lst_WerkGevers.Items.Count > 0 Then
                ' Clear left the index at -1, so this assignment always changes it and raises
                ' SelectedIndexChanged, which sets WgNr and loads that employer's employees.
                lst_WerkGevers.SelectedIndex = currentSelection
            End If
            ' WgNr has just been set by the selection above; an empty kleineLicentie leaves
            ' DemoVersie as it was.
            If instellingen.kleineLicentie <> vbNullString Then
                If instellingen.kleineLicentie = WgNr Then
                    DemoVersie = False
                Else
                    DemoVersie = True
                End If
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-FillListWerkgevers"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Focus starts a fresh type-ahead number.
            searchFor = ""
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Navigation keys turn off type-ahead, so moving with arrows or paging does not
            ' reselect by the typed digits.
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
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Digits are collected and marked handled, so the ListBox's own first-character search
            ' does not also move the selection; other keys pass through.
            If (e.KeyChar >= "0") And (e.KeyChar <= "9") Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Employer numbers are 3 characters, matching the Substring(0, 3) used on selection.
            ' Typing 0, 1 and 2 gives "012" and calls SelectItem with it; the buffer keeps growing
            ' until focus resets it.
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_KeyUp"
            ErPres()
        End Try

    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Dim objlistwerknemer As objListWerkNemer = New objListWerkNemer
        Try
            Fase = 0
            ErBnaam = ""
            ' The number is read back from the item text built in FillListWerkgevers as nummer & "
            ' " & naam, so "012 Name" gives "012"; numbers are assumed to be 3 characters.
            WgNr = lst_WerkGevers.Items.Item(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            ' A user-made change resets the last-opened employee to "0", so the employee list
            ' selects its first item unless an employee is numbered "0".
            If fromLoad = False Then
                instellingen.werkNemerLaatstGeopend = "0"
            End If
            lcSchrijfGebruikerEnInstellingen()
            ' Reloads employees for the new employer and shows them unfiltered, whatever txt_Zoek
            ' currently holds.
            listWerkNemers = objlistwerknemer.ReadFile(instellingen, instellingen.werkGeverLaatstGeopend)
            FillListWerknemers()

            ' Only in VBLdoen mode are the employer's data read and the period box given the value
            ' WG(27).
            If VBLdoen Then
                Call LeesWgStam()
                GPeriode.AddValue(WG(27))
            End If

            ' The mail button appears only when a maillijst.txt exists in the WgNr folder under
            ' Pad.
            If System.IO.File.Exists(Pad & WgNr & "\maillijst.txt") Then
                cmd_MailPdf.Visible = True
            Else
                cmd_MailPdf.Visible = False
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillListWerkgevers but never reads a file: it shows listWerkNemers, or the
    ''' filtered list passed in, and then resizes the form.
    ''' </summary>
    Private Sub FillListWerknemers(Optional ByVal listWerkNemersFromSearch As List(Of objListWerkNemer) = Nothing)
        Dim line As objListWerkNemer = New objListWerkNemer
        Dim objSortList As List(Of objListWerkNemer)
        Dim Counter As Integer
        Dim currentSelection As Integer
        Try
            ErBnaam = ""
            Fase = 0
            lst_WerkNemers.Items.Clear()

            If listWerkNemersFromSearch Is Nothing Then
                objSortList = listWerkNemers
            Else
                objSortList = listWerkNemersFromSearch
            End If

            line.Sorteer(objSortList, rdb_WerknemerNummer.Checked)
            For Each objListWerkNemer In objSortList
                Counter += 1
                lst_WerkNemers.Items.Add(objListWerkNemer.nummer & " " & objListWerkNemer.naam)
                ' Restores the stored employee as the selection, falling back to the first item
                ' (index 0) when it is not found.
                If objListWerkNemer.nummer = instellingen.werkNemerLaatstGeopend Then
                    currentSelection = Counter - 1
                End If
            Next

            If lst_WerkNemers.Items.Count > 0 Then
                lst_WerkNemers.SelectedIndex = currentSelection
            End If

            ' Resizing uses the full cached list counts, not the number of items shown after
            ' filtering.
            SetFormHeightAndControls()
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - FillListWerknemers"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerknemerNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerknemerNummer.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            ' Runs on both check and uncheck; the filter call then refills the list in the new
            ' order before the order is saved.
            WerkNemerSorteer(rdb_WerknemerNummer.Checked)

            txt_Zoek_TextChanged(sender, e)
            If rdb_WerknemerNummer.Checked Then
                instellingen.werkNemerVolgorde = "0"
            Else
                instellingen.werkNemerVolgorde = "1"
            End If
            instellingen.WriteFile(gebruiker)

        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-rdb_WerknemerNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Zoek_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Zoek.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter opens an employee only when one is selected in the list.
            If lst_WerkNemers.SelectedItems.Count > 0 And e.KeyCode = Keys.Enter Then
                Me.cmd_WerkNemerOpenen.PerformClick()
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-txt_Zoek_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub txt_Zoek_TextChanged(sender As Object, e As EventArgs) Handles txt_Zoek.TextChanged
        Try
            ErBnaam = ""
            Fase = 0
            Dim SearchList As List(Of objListWerkNemer)
            ' IndexOf with an empty string returns 0, so an empty search box matches every
            ' employee.
            SearchList = listWerkNemers.FindAll(AddressOf FindWerkNemers)
            FillListWerknemers(SearchList)
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-txt_Zoek_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_WerkNemerOpenen_Click(sender As Object, e As EventArgs) Handles cmd_WerkNemerOpenen.Click
        Try

            printVerschillendeWerkGevers = False
            isMultipleEmployees = False

            ' Only the employee is checked here; an employer selection is assumed, since the
            ' employee list is filled from it.
            If lst_WerkNemers.SelectedIndex = -1 Then
                MessageBox.Show("U dient eerst een werknemer te kiezen.", "LogiSal", MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Numbers come from the item text: 3 characters for the employer and 4 for the
            ' employee, so "0042 Name" gives EmpNr "0042".
            WgNr = lst_WerkGevers.SelectedItem.ToString.Substring(0, 3)
            EmpNr = lst_WerkNemers.SelectedItem.ToString.Substring(0, 4)

            instellingen.werkGeverLaatstGeopend = WgNr
            instellingen.werkNemerLaatstGeopend = EmpNr
            lcSchrijfGebruikerEnInstellingen()
            isMultipleEmployees = False


            GetAlgemeneGegevens()
            ' frm_01Keuze is shown non-modally and this form is only hidden, so its close handlers
            ' and SluitPrintenSlips do not run here.
            Dim form = New frm_01Keuze
            form.Show()
            Me.Visible = False
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-cmd_WerkNemerOpenen_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prints for the whole selected employer: saves the employee order, requires an employer, then
    ''' opens frm_01WerkgeverOpties with isMultipleEmployees set to True.
    ''' </summary>
    Private Sub cmd_WerknemersOpenen_Click(sender As Object, e As EventArgs) Handles cmd_WerknemersOpenen.Click
        Try
            printVerschillendeWerkGevers = False
            isMultipleEmployees = False

            'See if we are doing werknemers on name or number
            If rdb_WerknemerNummer.Checked Then
                instellingen.werkNemerVolgorde = "0"
            Else
                instellingen.werkNemerVolgorde = "1"
            End If

            If lst_WerkGevers.SelectedIndex <> -1 Then
                ' WgNaamEven receives the full item text, number and name together.
                WgNaamEven = lst_WerkGevers.SelectedItem.ToString
            Else
                MessageBox.Show("Selecteer een werkgever", applicationTitle, MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
                Exit Sub
            End If

            ' WgNr and EmpNr are saved as they stand from the last list selections; the selected
            ' item is not parsed again here.
            instellingen.werkGeverLaatstGeopend = WgNr
            instellingen.werkNemerLaatstGeopend = EmpNr
            lcSchrijfGebruikerEnInstellingen()
            isMultipleEmployees = True

            'Get the general setting and set the form.

            GetAlgemeneGegevens()
            Me.Visible = False
            Dim form = New frm_01WerkgeverOpties
            form.Show()
        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-cmd_WerknemersOpenen_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_MailPdf_Click(sender As Object, e As EventArgs) Handles cmd_MailPdf.Click
        Try
            Fase = 0
            ErBnaam = ""

        Catch excError As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-cmd_WerknemersOpenen_Click"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_ProductieDatum_Click(sender As Object, e As EventArgs) Handles cmd_ProductieDatum.Click
        Try
            isMultipleEmployees = False
            Fase = 0
            ErBnaam = ""

            ' Hides this form and opens the production-date form with isMultipleEmployees set to
            ' True.
            Me.Visible = False
            isMultipleEmployees = True

            'We need to get the slips per day production date

            Dim form As New frm_01Datum
            frm_01Datum.Show()
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - cmd_ProductieDatum_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' A case-insensitive substring match on number or name, so "ja" matches a name such as
    ''' "Jansen"; an entry whose check throws is reported and then left out.
    ''' </summary>
    Private Function FindWerkNemers(ByVal werkNemer As objListWerkNemer) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            If werkNemer.nummer.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If
            If werkNemer.naam.ToUpper.IndexOf(txt_Zoek.Text.ToUpper) <> -1 Then
                Return True
            End If
            Return False
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - FindWerkNemers"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub lst_WerkNemers_DoubleClick(sender As Object, e As EventArgs) Handles lst_WerkNemers.DoubleClick
        Try
            Fase = 0
            ErBnaam = ""
            ' cmd_WerkNemerOpenen then checks that an employee is selected.
            If lst_WerkGevers.SelectedIndex <> -1 Then
                cmd_WerkNemerOpenen.PerformClick()
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkNemers_DoubleClick"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sizes both lists from the larger list count. Both under 11 gives 121. Either at 30 or more
    ''' gives 374 and recentres the form. Otherwise, with counts 5 and 20, loop2 = 20 - 9 = 11 and
    ''' the height is 121 + 12 * 11 = 253.
    ''' </summary>
    Private Sub SetFormHeightAndControls()
        Try
            Dim delta As Integer = 12
            Dim loop2 As Integer
            Dim screenHasTo As Boolean = False

            Dim maxListbox As Integer = 374
            Dim minListBox As Integer = 121

            Fase = 0
            ErBnaam = ""

            If listWerkGevers.Count < 11 And
                    listWerkNemers.Count < 11 Then
                lst_WerkGevers.Height = minListBox
                lst_WerkNemers.Height = minListBox
                screenHasTo = False
            ElseIf listWerkGevers.Count >= 30 Or
                    listWerkNemers.Count >= 30 Then
                lst_WerkGevers.Height = maxListbox
                lst_WerkNemers.Height = maxListbox
                screenHasTo = True
            Else
                If listWerkGevers.Count > listWerkNemers.Count Then
                    loop2 = listWerkGevers.Count - 9
                Else
                    loop2 = listWerkNemers.Count - 9
                End If
                lst_WerkGevers.Height = minListBox + (delta * loop2)
                lst_WerkNemers.Height = minListBox + (delta * loop2)
                screenHasTo = False
            End If

            ' Both group boxes sit 20 pixels below the employer list, and the form ends 125 pixels
            ' below them; both lists share one height, so either can be the reference.
            grp_Werkgevers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            grp_Werknemers.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 20
            Me.Height = grp_Werkgevers.Top + 125

            If screenHasTo Then
                ' Centres the form vertically in the working area of the screen that holds it,
                ' keeping its horizontal position.
                Dim principalScreen As Screen = Screen.FromControl(Me)
                If screenHasTo Then
                    Me.Location = New Drawing.Point(Me.Location.X, CInt(principalScreen.WorkingArea.Top + principalScreen.WorkingArea.Height / 2 - (Me.Height / 2)))
                End If
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - SetFormHeightAndControls"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkNemers.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Focus starts a fresh type-ahead number for employees.
            searchFor = ""

        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkNemers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or
           e.KeyCode = Keys.Down Or
           e.KeyCode = Keys.Left Or
           e.KeyCode = Keys.Right Or
           e.KeyCode = Keys.PageDown Or
           e.KeyCode = Keys.PageUp Or
           e.KeyCode = Keys.Home Or
           e.KeyCode = Keys.End Then
                useSearch = False
            ElseIf e.KeyCode = Keys.Enter Then
                useSearch = False
                cmd_WerkNemerOpenen.PerformClick()
            Else
                useSearch = True
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkNemers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkNemers.KeyPress
        Try
            ' Same digit collection as for employers, feeding the 4-digit employee type-ahead.
            If (e.KeyChar >= "0") And (e.KeyChar <= "9") Then
                searchFor &= e.KeyChar
                e.Handled = True
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkNemers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkNemers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkNemers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Employee numbers are 4 characters, matching the Substring(0, 4) in
            ' cmd_WerkNemerOpenen_Click.
            If searchFor.Length >= 4 And useSearch Then
                SelectItem(lst_WerkNemers, searchFor, 4)
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkNemers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        Dim toolTip As ToolTip = New ToolTip
        Try
            Fase = 0
            ErBnaam = ""
            toolTip.SetToolTip(cmd_WerkNemerOpenen, "Open de geselecteerde werknemer en print 1 of meer slips")
            toolTip.SetToolTip(cmd_WerknemersOpenen, "Open de geselecteerde werkgever en print alle slips van een (of alle) periode(n).")
            toolTip.SetToolTip(cmd_ProductieDatum, "Alle slips die op een bepaalde dag door u gemaakt zijn printen.")
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - SetToolTips"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01EmployeeKies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Closing here, after the form is shown, applies the failed key check that was
            ' recorded in Load.
            If cancelLoad Then
                Me.Close()
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_01EmployeeKies_Shown"
            ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            ' An empty filter shows the whole cached list, including employers without a name,
            ' which a non-empty filter always drops.
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                Dim SearchList As List(Of objListWerkGever)
                SearchList = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(SearchList)
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - txt_ZoekWg_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Function FindWerkGevers(ByVal werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' Nameless employers are excluded before either substring test is run.
            If werkGever.naam = vbNullString Then
                Return False
            End If
            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If
            If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            End If
            Return False
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - FindWerkGevers"
            ErPres()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the batch mode for the selected employer: JALLETO.EXE books the period, then every
    ''' employee's slip for that period is gathered and printed together.
    ''' </summary>
    Private Sub btn_VBLdoen_Click(sender As Object, e As EventArgs) Handles btn_VBLdoen.Click
        Try
            periodeKeuze = GPeriode.GetalAsInteger
            ' Periods outside 1 to 99 are ignored silently; GPeriode_LostFocus is what warns the
            ' user.
            If periodeKeuze < 1 Or periodeKeuze > 99 Then
                Exit Sub
            End If
            VBLdoen = True

            'Benodigdheden starten = JALLETO
            Oude = WgNr
            ' Arguments take the form "VBLDOEN <period> <employer>", e.g. "VBLDOEN 3 012".
            ' The steps below wait until the program has exited, so they read the slips it booked.
            Process.Start(New ProcessStartInfo() With {.FileName = Pad & "JALLETO.EXE",
                                                       .Arguments = "VBLDOEN " & periodeKeuze.ToString & " " & WgNr,
                                                       .WindowStyle = ProcessWindowStyle.Hidden}).WaitForExit()

            'Layoutfile lezen
            LeesLayoutSlips()
            'Werknemers 1 voor 1 aflopen en printvariabelen vullen
            'Hoofdroutines
            isMultipleEmployees = True
            ' These shared flags are set as the employer-options flow expects, so KiesSlipPer and
            ' PrintVeel behave as if that form had made the choice.
            GetAlgemeneGegevens()
            AlleenZonderEmail = False
            AlleenZonderESS = False
            onderdeelKostPrijs = False
            DSteller = 0
            SourceFormName = "WerkGeverOpties"
            SpecsVanAfd = 0

            Dim specList As List(Of objSalarisSpecificatie) = New List(Of objSalarisSpecificatie)
            LeesEmpDex()
            Fase = 8
            ' Each EmpDex entry begins with a 4-character employee number; if EmpLaatste is below
            ' 1, no employee is processed.
            For Volgnr As Integer = 1 To EmpLaatste
                EmpNr = EmpDex(Volgnr).Substring(0, 4)
                KiesSlipPer()
            Next

            PrintVeel(specList)
            ' The print form is shown non-modally, so VBLdoen is cleared and "Klaar" appears while
            ' it is still open.
            Dim form = New frm_01PrintSlipFile With {.SetSalarisSpecificatie = specList}
            form.Show()
            VBLdoen = False
            MessageBox.Show("Klaar")

        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - btn_VBLdoen"
            ErPres()
        End Try
    End Sub

    Private Sub GPeriode_LostFocus(sender As Object, e As EventArgs) Handles GPeriode.LostFocus
        Try
            ' Val of empty text is 0. "150" shows the warning but keeps its text, so periodeKeuze
            ' becomes 150 and btn_VBLdoen_Click then ignores it; an empty or zero entry is
            ' replaced by "01".
            If Val(GPeriode.Text) <= 0 Or Val(GPeriode.Text) > 99 Then
                MessageBox.Show("Periode 1 t/m 99 is geldig.", "Periode invoer geweigerd.", MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
                If Val(GPeriode.Text) = 0 Then
                    GPeriode.Text = "01"
                End If
                GPeriode.Focus()
                periodeKeuze = GPeriode.GetalAsInteger
            End If
        Catch excError As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - gperiode.lostfocus"
            ErPres()
        End Try
    End Sub

    Private Sub GPeriode_TextChanged(sender As Object, e As EventArgs) Handles GPeriode.TextChanged

    End Sub
End Class
