' Lets the user pick an employer and one of its employees, then starts a payroll calculation, a
' batch run, history, notes or an hours import for them. On its first load the form adds a
' "Pelsalix" plus login-name line to openmodu.fix, and it can switch straight to FrmBulk when
' started with VBLDOEN arguments. Choosing an employer calls LeesWgStam, resets the filters and
' rebuilds the employee list from EmpDex, filtered when the stored flag or the user asks for it.
' The period box and period date are kept in step with WG(27) and WG(28), which are written back
' through SchrijfWgStam. Most state lives in shared variables such as WgNr, EmpNr, EmpDex,
' EmpLaatste, PerDatum and Oude; Oude also carries the "SortEmpAfwijkend" marker between handlers.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports SelnoDor
Imports SelnoDor.Services

Public Class frmKies
  ''' <summary>
  ''' Cache of all employers, read from file by the first FillListWerkgevers call and reused
  ''' afterwards; the employer search filters this list rather than reading the file again.
  ''' </summary>
  Dim listWerkGevers As New List(Of SelnoDor.objListWerkGever)
  Dim GetypteNr As String
  ''' <summary>
  ''' Digits typed into either list box, built up by the KeyPress handlers and cleared when a list
  ''' gets focus; the KeyUp handlers search once it holds 3 digits for employers or 4 for employees.
  ''' </summary>
  Dim searchFor As String
  ''' <summary>
  ''' Set by the KeyDown handlers: false after a navigation key, so arrowing through a list never
  ''' snaps the selection back to the typed number.
  ''' </summary>
  Dim useSearch As Boolean = False
  ''' <summary>
  ''' True until Load finishes; while it is set, choosing an employer keeps the last-opened employee
  ''' number instead of resetting it to "0".
  ''' </summary>
  Dim fromLoad As Boolean = True

  Private Sub frmKies_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
    ' The status label is shown only while DoeLstEmpDubbelklik is opening frmEmolu, so it is
    ' hidden again whenever this form comes back to the front.
    ToolStripStatusLabel1.Visible = False
  End Sub

  Private Sub FrmKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      'afsluiting van logisal
      GeneralFunctions.instellingen.werkNemerLaatstGeopend = GeneralFunctions.EmpNr
      GeneralFunctions.instellingen.werkGeverLaatstGeopend = GeneralFunctions.WgNr

      SluitBereken()
      ' SluitBereken always runs on close; the end routine is skipped only when VanForm is
      ' "Slipzien".
      If VanForm = "Slipzien" Then
        'niets
      Else
        DoeEindePelsalix()
      End If
    Catch ex As Exception
      ErModule = "Bereken - frmKies - FormClosed" : ErPres()
    End Try
  End Sub

  Private Sub FrmKies_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Enter acts like Tab everywhere except in the employee list, where LstEmp_KeyPress treats
      ' Enter as a request to calculate; SuppressKeyPress keeps the Enter from reaching the
      ' focused control.
      If e.KeyCode = Keys.Enter And Not LstEmp.Focused Then
        SendKeys.Send("{TAB}")
        e.SuppressKeyPress = True
      ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
        Help.ShowHelp(Me, "https://help.payroll.example/kennisbank/berekenen-algemeen")
        e.SuppressKeyPress = True
      End If
    Catch ex As Exception
      ErModule = "Bereken - frmKies - FrmKies_KeyDown" : ErPres()
    End Try
  End Sub

  Private Sub FrmKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      ErBnaam = "" : Fase = 0
      ' StarterAlGedaan makes registration and module start-up run once per process, so loading
      ' the form again later goes straight to building the lists.
      If Not StarterAlGedaan Then
        Fase = 2 : StartAltijd()
        Dim staatOnjuistOpen As Boolean : staatOnjuistOpen = False
        ' Each line of openmodu.fix marks an open module. "Pelsalix" plus this login name means this
        ' user already has calculation open.
        Using Reader = New StreamReader(Pad + "openmodu.fix")
          ' The whole file is scanned and a match anywhere sets the flag; ErBnaam ends up holding
          ' the last line read. If openmodu.fix does not exist, the reader throws, the catch
          ' reports it and the rest of Load is skipped.
          Do While Reader.Peek >= 0
            ErBnaam = Reader.ReadLine()
            If ErBnaam = "Pelsalix" & gebruiker.loginNaam Then staatOnjuistOpen = True
          Loop
        End Using
        Fase = 4
        ' OK ends the process at once with End; Cancel continues, and a second marker line for the
        ' same user is then appended below.
        If staatOnjuistOpen = True Then
          GeneralFunctions.Result = MessageBox.Show("LogiSal Bereken staat al open. Klik op OK en activeer Berekenen in uw taakbalk.", "LogiSal Bereken", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
          If GeneralFunctions.Result = Windows.Forms.DialogResult.OK Then
            End
          End If
        End If

        Fase = 6
        ' The file is opened in append mode, so this user's marker line is added to the existing
        ' ones rather than replacing them.
        Using writer = New StreamWriter(Pad + "openmodu.fix", True)
          writer.WriteLine("Pelsalix" & gebruiker.loginNaam)
          writer.Flush()
        End Using
        Fase = 8
        StartDezeModule()
        Fase = 10
        StarterAlGedaan = True
      End If
      Fase = 20
      ' Arguments are stored from Temp(1) upward, so Temp(n) is the n-th argument; Temp has room
      ' for indices 1 to 5.
      Dim NrTeller As Integer : NrTeller = 0
      Dim Temp As String()
      ReDim Temp(5)
      For Each Arg As String In My.Application.CommandLineArgs
        NrTeller = NrTeller + 1 '// kijken aantal parameters
        Temp(NrTeller) = Arg
      Next

      Fase = 220
      VBLdoen = False
      ' Batch mode needs at least two arguments with the first equal to VBLDOEN in any case; the
      ' second is the period and the third the employer number, e.g. "VBLDOEN 3 012" gives period
      ' "3" and employer "012".
      If NrTeller > 1 Then
        If Temp(1).ToUpper = "VBLDOEN" Then
          Fase = 221
          VBLdoen = True
          Fase = 222
          VBLperiode = Temp(2)
          Fase = 223
          VBLwg = Temp(3)
        End If
      End If
      Fase = 24
      If VBLdoen Then
        Fase = 26
        WgNr = VBLwg
        Periode = VBLperiode
        LeesWgStam()
        Fase = 28
        ' When character 6 of WG(43) is "1" and WG(21) is longer than 130 characters, WG(21) holds
        ' a 10-character slot per period starting at position 7, and the first 5 characters of a
        ' slot are the dd/mm date. Period 3 gives index 2 and reads Mid(WG(21), 27, 5); a slot
        ' starting with "00" falls back to 31/12 of the year. GPeriode_LostFocus uses the same
        ' table.
        If Mid(WG(43), 6, 1) = "1" Then
          If Len(WG(21)) > 130 Then
            Dim periodeIndex As Integer
            periodeIndex = ConvertToInt32(VBLperiode) - 1
            Oude = Mid(WG(21), 7 + (periodeIndex * 10), 5)
            If Microsoft.VisualBasic.Left(Oude, 2) <> "00" Then
              PerDatum = Oude & "/" & ditJaar.ToString
            Else
              PerDatum = "31/12/" & ditJaar.ToString
            End If
            WG(28) = PerDatum
          End If
        End If
        Fase = 30
        ' In batch mode the form closes right after FrmBulk is shown, so FormClosed runs
        ' SluitBereken and the end routine here too.
        Dim BulkScherm As New FrmBulk
        BulkScherm.Show()
        Me.Close()
        Exit Sub
      End If

      Fase = 40
      Dim werkGeverVolgorde = instellingen.werkGeverVolgorde
      Try
        ' Copy failures are swallowed so that a missing or locked file never stops the form from
        ' loading.
        Fase = 42 : If instellingen.naamKantoor.Length > 3 Then FileCopy(Pad + "instel.kop", Pad + "instel2.kop")
      Catch ex As Exception
      End Try

      Fase = 50
      SetToolTips()

      ' The picker is limited to the configured book year, and ditJaar is set from the same value;
      ' every date string built later appends ditJaar.
      Fase = 55 : DtpPerDatum.MaxDate = New Date(ConvertToInt32(instellingen.boekJaar), 12, 31)
      DtpPerDatum.MinDate = New Date(ConvertToInt32(instellingen.boekJaar), 1, 1)
      ditJaar = ConvertToInt32(instellingen.boekJaar)

      Fase = 300
      ' opbouwtabellen van locbrw voor delayed charges, koopkracht, diversen
      Dim Tel, Tel2 As Integer
      ' Empties the 4 by 31 Wlk table before any calculation starts.
      For Tel = 0 To 30
        For Tel2 = 0 To 3
          Wlk(Tel2, Tel) = ""
        Next
      Next Tel
      SalAanpasWyzDag = False
      Fase = 378
      Fase = 381 : Oude = "VanFrmKiesActivate"
      ChkInclOntslagen.Checked = True
      Fase = 382
      btnAfd.Text = GekozenAfd.ToString
      Fase = 383 : Oude = ""
      Fase = 384
      ' An empty or non-numeric werkGeverVolgorde gives Val 0 and so the number order; checking an
      ' option that changes state fires OptNr0_CheckedChanged, which refills the list and saves
      ' the setting.
      If Val(instellingen.werkGeverVolgorde) = 0 Then
        OptNr0.Checked = True
      Else
        OptNr1.Checked = True
      End If
      Fase = 386
      WerkGeverSorteer(OptNr0.Checked)
      ' Filling the employer list selects the last-opened employer, which fires
      ' lst_WerkGevers_SelectedIndexChanged and builds the employee list while fromLoad is still
      ' true.
      Fase = 390
      ' layout
      FillListWerkgevers()
      Fase = 389
      ErBnaam = ""
      WensSlip = ""
      Bulken = False
      Text = "Berekenen Salarissen " & ditJaar.ToString
      ' The login name is added to the caption only when it is longer than one character.
      If gebruiker.loginNaam <> Nothing Then
        If Len(gebruiker.loginNaam) > 1 Then
          Text = "Berekenen Salarissen " & ditJaar.ToString & "  (" & gebruiker.loginNaam & ")"
        End If
      End If
      ' When VorigeEmp lies below the number of the last EmpDex entry, its entry is searched from
      ' 1 to EmpLaatste and selected at list index GT - 1, because EmpDex starts at 1 and the list
      ' at 0. If no entry matches, the sub exits here before fromLoad is cleared.
      If VorigeEmp <> "" And Val(VorigeEmp) < Val(Microsoft.VisualBasic.Left(EmpDex(EmpLaatste), 4)) Then
        LstEmp.SelectedIndex = EmpLaatste - 1
        GT = 0
        Do
          GT = GT + 1
          If GT > EmpLaatste Then Exit Sub
        Loop Until Val(Microsoft.VisualBasic.Left(EmpDex(GT), 4)) = Val(VorigeEmp)
        LstEmp.SelectedIndex = GT - 1
      End If
      fromLoad = False
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - frmKies-Load " : ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Fills the employer list from search results when given, otherwise from the cache, loading it
  ''' on first use, and sorts by number or name according to OptNr0. The last-opened employer is
  ''' selected; when none matches, laatstbekeken stays 0 and the first entry is picked. Because
  ''' Clear leaves no selection, setting SelectedIndex always fires SelectedIndexChanged and loads
  ''' that employer.
  ''' </summary>
  Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of SelnoDor.objListWerkGever) = Nothing)
    Dim objWerkGever As New SelnoDor.objListWerkGever
    Dim sortedList As List(Of SelnoDor.objListWerkGever)
    Dim nummer As Integer
    Dim laatstbekeken As Integer
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      'Layout
      lst_WerkGevers.Items.Clear()
      If listWerkGeversFromSearch Is Nothing Then
        If listWerkGevers.Count = 0 Then
          ' A Nothing result from ReadFile becomes an empty list, so the later Count and FindAll
          ' calls still work.
          listWerkGevers = If(objWerkGever.ReadFile(instellingen, gebruiker, ""), New List(Of SelnoDor.objListWerkGever))
          sortedList = listWerkGevers
        Else
          sortedList = listWerkGevers
        End If
      Else
        sortedList = listWerkGeversFromSearch
      End If
      objWerkGever.Sorteer(sortedList, OptNr0.Checked)
      For Each item In sortedList
        nummer = nummer + 1
        ' Entries read as number, a space, then name; other handlers take the first three
        ' characters as WgNr, so "012 Example" gives WgNr "012".
        lst_WerkGevers.Items.Add(item.nummer + " " + item.naam)
        If item.nummer = instellingen.werkGeverLaatstGeopend Then
          laatstbekeken = nummer - 1
        End If
      Next

      If lst_WerkGevers.Items.Count > 0 Then
        lst_WerkGevers.SelectedIndex = laatstbekeken
      End If

    Catch ex As Exception
      ErModule = "Bereken - frmKies = FillListWerkgevers" : ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds the employee list. When Oude is "SortEmpAfwijkend" and the list has not yet been
  ''' built for this WgNr, the filtered path runs; otherwise the full index is read and sorted. Both
  ''' paths set LaatstGesorteerdeWgnr to WgNr, so callers that want the filtered path again must
  ''' clear it first, as CmdSortEmp_Click and employer selection do.
  ''' </summary>
  Sub FillListWerknemer()
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      If LaatstGesorteerdeWgnr <> WgNr And Oude = "SortEmpAfwijkend" Then
        'Als de sorteerregels zijn gewijzigd
        EmpIndexAndersSamenstellen()
      Else
        LeesEmpDex()
        WerkNemerSorteer(Not OptEV1.Checked)
        LaatstGesorteerdeWgnr = WgNr
      End If
      LstEmp.Items.Clear()
      ' EmpDex starts at 1 and the list at 0; each entry must begin with the 4-digit employee
      ' number used to preselect the last-opened employee.
      For GT As Integer = 1 To EmpLaatste
        LstEmp.Items.Add(EmpDex(GT))
        If LstEmp.Items(GT - 1).ToString.Substring(0, 4) = instellingen.werkNemerLaatstGeopend Then LstEmp.SelectedIndex = GT - 1
      Next
      ' Falls back to the first employee when the last-opened one is not in the list.
      If LstEmp.SelectedItems.Count = 0 And LstEmp.Items.Count > 0 Then LstEmp.SelectedIndex = 0

      'FormHeight Controls
      SetFormHeightControls()

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - FillListWerknemer" : ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds EmpDex, keeping only employees who are in service on the period date, who are not
  ''' dismissed before the period start (unless dismissed staff are included), and who are in the
  ''' chosen department. The kept entries overwrite EmpDex, EmpLaatste shrinks to their count and
  ''' the result is sorted again.
  ''' </summary>
  Private Sub EmpIndexAndersSamenstellen()
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

      Dim TimeEmp As Boolean
      Dim GewensteAfd As String
      ' Scratch copy with indices 0 to 10000, matching the 10001 EmpDex elements cleared below.
      Dim EmpDexSpaar(10000) As String
      Dim Index As Integer
      Dim SPDatum As Date

      Oude = WgNr : LeesEmpDex()

      ' Start of the period: when WG(21) starts with "1", it is four weeks before the period date
      ' plus one day (28/01 gives 31/12 of the year before, plus one day, 01/01). When WG(21)
      ' starts with "0", it is the first of the period date's month. In any other case the period
      ' date itself is used.
      SPDatum = DtpPerDatum.Value
      If WG(21).Substring(0, 1) = "1" Then
        SPDatum = DateAdd(DateInterval.WeekOfYear, -4, DtpPerDatum.Value)
        SPDatum = DateAdd(DateInterval.DayOfYear, +1, SPDatum)

      ElseIf WG(21).Substring(0, 1) = "0" Then
        SPDatum = ConvDatum("01-" & DtpPerDatum.Value.Month.ToString & "-" & ditJaar.ToString)
      End If

      Oude = SPDatum.ToString : Oude = ""

      Index = 0
      For Tel As Integer = 1 To EmpLaatste
        TimeEmp = True
        ' EmpNr is overwritten for every employee read, so after the loop it holds the last entry
        ' examined until the list selection sets it again.
        EmpNr = EmpDex(Tel).Substring(0, 4)
        LeesWerknemerBestand()
        ' Being in service is tested against the period date, but dismissal against the start of
        ' the period computed above.
        TimeEmp = CheckDatumInDienst(DtpPerDatum.Value.ToString)
        If Not ChkInclOntslagen.Checked Then
          If TimeEmp = True Then TimeEmp = Not CheckIfOntslagen(SPDatum.ToString)
        End If
        ' A department text of "0" means all departments, so no department test is made.
        If btnAfd.Text <> "0" Then
          If TimeEmp = True Then TimeEmp = CheckAfdeling(btnAfd.Text)
        End If

        If TimeEmp = True Then
          Index = Index + 1
          EmpDexSpaar(Index) = EmpDex(Tel)
        End If
      Next Tel

      EmpLaatste = Index
      'Tabel EmpDex opnieuw vullen met het gefilterde bestand
      System.Array.Clear(EmpDex, 0, 10001)
      For Tel As Integer = 1 To Index
        EmpDex(Tel) = EmpDexSpaar(Tel)
      Next Tel

      WerkNemerSorteer(Not OptEV1.Checked)
      LaatstGesorteerdeWgnr = WgNr

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - EmpIndexAndersSamenstellen" : ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Starts a fresh number search each time the list is entered.
      searchFor = ""
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - lst_WerkGevers_GotFocus" : ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Navigation keys turn the number search off, so an earlier 3-digit entry does not pull the
      ' selection back; any other key turns it on again.
      If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
        useSearch = False
      Else
        useSearch = True
      End If
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - lst_WerkGevers_KeyDown" : ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
    Try
      ' Only digits are collected, and they are marked handled so the list box's own first-letter
      ' jump does not move the selection as well.
      If e.KeyChar >= "0" And e.KeyChar <= "9" Then
        searchFor += e.KeyChar
        e.Handled = True
      End If
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - lst_WerkGevers_KeyPress" : ErPres()
    End Try
  End Sub

  Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

      ' searchFor is not cleared after a match, so typing more digits makes it longer than 3.
      If searchFor.Length >= 3 And useSearch = True Then
        SelectItem(lst_WerkGevers, searchFor, 3)
      End If

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - lst_WerkGevers_KeyUp" : ErPres()
    End Try
  End Sub

  Private Sub CmdSortEmp_Click(sender As Object, e As EventArgs) Handles CmdSortEmp.Click
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

      Dim WGChecked As Boolean : WGChecked = False
      ' Filtering is needed when dismissed employees are left out or a department other than 0 is
      ' chosen.
      If ChkInclOntslagen.Checked = False Then WGChecked = True 'niet alle werknemers sorteren
      If Val(btnAfd.Text) <> 0 Then WGChecked = True
      ' Without filtering the index is read and sorted here; FillListWerknemer below then takes
      ' its own unfiltered path as well.
      If WGChecked = False Then 'Sorterend werknemerbestand Standaard
        LeesEmpDex()
        WerkNemerSorteer(Not OptEV1.Checked)
      Else 'Sorterend werknemerbestand Wijkend
        Dim gekozenDatum As Date = DtpPerDatum.Value
        ' With filtering, the picker date becomes PerDatum, the chosen employee order is stored,
        ' LaatstGesorteerdeWgnr is cleared and the Oude marker is set, so that FillListWerknemer
        ' takes the filtered path for this employer.
        PerDatum = ConvertDdtoString(DtpPerDatum.Value)
        EerstePerdatum = PerDatum
        If OptEV0.Checked = True Then
          instellingen.werkNemerVolgorde = "0"
        Else
          instellingen.werkNemerVolgorde = "1"
        End If

        Fase = 88
        If ChkInclOntslagen.Checked Then ZonderOntslagenEmps = False Else ZonderOntslagenEmps = True
        LaatstGesorteerdeWgnr = ""
        Oude = "SortEmpAfwijkend"
      End If

      ' Position 17 of WG(43) stores whether dismissed employees are left out; employer selection
      ' reads it back as WG(43).Substring(16, 1) and restores the check box.
      If ChkInclOntslagen.Checked Then
        WG(43) = VervangDeelString(WG(43), 17, "0")
      Else
        WG(43) = VervangDeelString(WG(43), 17, "1")
      End If

      SchrijfWgStam()
      FillListWerknemer()
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - CmdSortEmp_click" : ErPres()
    End Try
  End Sub

  Private Sub txtZN_Enter(sender As Object, e As EventArgs) Handles txtZN.Enter
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

      ' SelectAll is deferred with BeginInvoke so it runs after focus handling has finished;
      ' otherwise a mouse click placing the caret would undo the selection.
      Me.BeginInvoke(New Action(Sub() txtZN.SelectAll()))
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - txtZN_Enter" : ErPres()
    End Try
  End Sub

  Private Sub txtZN_TextChanged(sender As Object, e As EventArgs) Handles txtZN.TextChanged
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      Fase = 6
      ' Emptying the search box returns the selection to the first employee.
      If txtZN.Text.Length = 0 Then
        If LstEmp.Items.Count > 0 Then LstEmp.SelectedIndex = 0
        Exit Sub
      End If
      Fase = 11
      Dim Tel As Integer
      Tel = 0
      Fase = 17
      ' A leading digit means a prefix match on the entry, which starts with the 4-digit number,
      ' so "00" selects the first entry beginning with "00". Anything else is a case-insensitive
      ' match anywhere in the entry. When nothing matches, the sub exits and the selection stays
      ' as it was.
      If Asc(txtZN.Text.Substring(0, 1)) >= 48 And Asc(txtZN.Text.Substring(0, 1)) <= 57 Then
        ' er wordt op nummer gezocht
        Fase = 21
        Do
          Tel = Tel + 1 : If Tel > EmpLaatste Then Exit Sub
        Loop Until Microsoft.VisualBasic.Left(EmpDex(Tel), Len(txtZN.Text)) = txtZN.Text
      Else
        ' er wordt op naam gezocht
        Fase = 27
        Do
          Tel = Tel + 1 : If Tel > EmpLaatste Then Exit Sub
        Loop Until EmpDex(Tel).ToUpper.IndexOf(txtZN.Text.ToUpper) <> -1
      End If
      Fase = 41
      ' in EMPDEX is het gevraagde nummer gevonden op plaats tel
      If Tel - 1 >= LstEmp.Items.Count Then Exit Sub
      LstEmp.SelectedIndex = Tel - 1
      Fase = 99
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - TxtZN-changed" : ErPres()
    End Try
  End Sub

  Private Sub LstEmp_GotFocus(sender As Object, e As EventArgs) Handles LstEmp.GotFocus
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      searchFor = ""
    Catch ex As Exception
      ErModule = "JalleToN - frmKies - LstEmp_GotFocus" : ErPres()
    End Try
  End Sub

  Private Sub LstEmp_KeyUp(sender As Object, e As KeyEventArgs) Handles LstEmp.KeyUp
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Employee numbers have four digits, so the search waits for four typed digits.
      If searchFor.Length >= 4 And useSearch = True Then
        SelectItem(LstEmp, searchFor, 4)
      End If

    Catch ex As Exception
      ErModule = "JalleToN - frmKies - LstEmp_KeyUp" : ErPres()
    End Try
  End Sub

  Private Sub LstEmp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstEmp.SelectedIndexChanged
    ' Padding with "0000" makes EmpNr "0000" when nothing is selected instead of a shorter string.
    ' Clearing Oude also drops the "SortEmpAfwijkend" marker, so that marker only lasts until the
    ' employee selection changes.
    EmpNr = Microsoft.VisualBasic.Left(LstEmp.Text & "0000", 4)
    Oude = ""
  End Sub
  Private Sub LstEmp_DoubleClick() Handles LstEmp.DoubleClick
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      DoeLstEmpDubbelklik()
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - LstEmp_DoubleClick" : ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Looks up the selected employer by WgNr through EmployerService and passes it to the shared
  ''' tariff check; callers stop when it returns False.
  ''' </summary>
  Public Function IsWaoTarifValidPlusMessage() As Boolean
    Dim werkgeverService As EmployerService = New EmployerService(Pad)
    Dim gekozenWerkgever As SelnoDor.Data.Employer = werkgeverService.GetEmployer(WgNr)
    Return Methods.IsWaoTarifValidPlusMessage(Pad, gekozenWerkgever)
  End Function

  ''' <summary>
  ''' Runs the checks before a calculation in a fixed order: blocked key, sector, tariff, empty
  ''' period date, employer notice, an employee chosen, period date written, period 1 date, license
  ''' and employee limit, and the employee file not already open. Any failed check returns before
  ''' the controls are disabled. Only after all checks pass is the form hidden and frmEmolu shown.
  ''' </summary>
  Public Sub DoeLstEmpDubbelklik()
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      Dim Moeproblemen As Boolean : Moeproblemen = False
      ' The stored license key is compared with a fixed list of keys that stop the calculation.
      If instellingen.sleutel = "<BLOCKED_LICENSE_KEY_1>" Then Moeproblemen = True
      If instellingen.sleutel = "<BLOCKED_LICENSE_KEY_2>" Then Moeproblemen = True
      If instellingen.sleutel = "<BLOCKED_LICENSE_KEY_3>" Then Moeproblemen = True
      If instellingen.sleutel = "<BLOCKED_LICENSE_KEY_4>" Then Moeproblemen = True
      If instellingen.sleutel = "<BLOCKED_LICENSE_KEY_5>" Then Moeproblemen = True
      If Moeproblemen = True Then
        MessageBox.Show("Deze licentiesleutel is geblokkeerd. Bel met Renvofen b.v.", "Licentie LogiSal")
        Exit Sub
      End If

      ' Sector "000" stops the calculation after telling the user how to set a sector.
      If SectorID = "000" Then
        MessageBox.Show("" &
          "De sectorindeling staat op 000." & Environment.NewLine &
          "Dat is vermoedelijk een fout van LogiSal bij het importeren uit 2020. Excuus daarvoor." & Environment.NewLine &
          "Ga naar Werkgever > Openen en klik op de knop W (rechtsboven)." & Environment.NewLine &
          "Kies voor Nee en kies dan de sector." & Environment.NewLine &
          "Deze bewerking wordt beeindigd.",
          "LogiSal Controle", MessageBoxButtons.OK,
          MessageBoxIcon.Information)
        Exit Sub
      End If

      If Not IsWaoTarifValidPlusMessage() Then
        Exit Sub
      End If

      ' A trimmed text of only "-" is treated as an empty period date.
      If MebPerDatum.Text.Trim() = "-" Then
        MessageBox.Show("Veld 'periodedatum' is verplicht", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        MebPerDatum.Focus()
        Exit Sub
      End If

      ' A message of more than one character in WG(6) is shown before every calculation; Refresh
      ' first redraws the form behind it.
      Fase = 11 : If WG(6).Length > 1 Then Me.Refresh() : Result = MessageBox.Show(WG(6), "Melding van Werkgever tab Algemeen", MessageBoxButtons.OK)
      TabelChange = False

      If LstEmp.Text = "" Then
        Result = MessageBox.Show("U dient eerst een werknemer te maken of te kiezen.", "Kies Werknemer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End If

      'Controle of periodedatum klopt met boekmaand.
      ControleerPeriodeDatum()

      ' toevoeging v2.082 DatumControle periode 1, maandloner : boekdatum moet 31 januari zijn
      If ditJaar <> 2021 And ditJaar <> 2027 Then
        ' Apart from two listed years, period 1 with a period date of 31/01 asks for confirmation
        ' when WG(21) starts with "1", and No cancels. PerDatum has the dd/mm/yyyy form written by
        ' ControleerPeriodeDatum, so its first five characters are dd/mm.
        If WG(21).Substring(0, 1) = "1" And Val(GPeriode.Text) = 1 Then
          If PerDatum.Substring(0, 5) = "31/01" Then
            Result = MessageBox.Show("Klopt deze datum wel? 31/01 hoort bij maandloon.", "Datumcontrole", MessageBoxButtons.YesNo)
            Me.Refresh()
            If Result = DialogResult.No Then Exit Sub
          End If
        End If
      End If

      Periode = GPeriode.Text

      ' The period number and the matching period date are written only when the period differs
      ' from WG(27). The date is rebuilt with two-digit day and month, so a date on day 5 of month
      ' 3 becomes "05/03/" followed by ditJaar.
      If Val(WG(27)) <> Val(Periode) Then
        WG(27) = Periode
        If IsDate(MebPerDatum.Text & "/" & ditJaar.ToString) Then
          Dim DatumTijdelijk As Date
          DatumTijdelijk = ConvDatum(MebPerDatum.Text & "/" & ditJaar.ToString)
          Dim DatumSchrijven As String
          Dim temp1 As String : temp1 = Format(DatumTijdelijk.Day, "00")
          Dim temp2 As String : temp2 = Format(DatumTijdelijk.Month, "00")
          DatumSchrijven = temp1 & "/" & temp2 & "/" & ditJaar.ToString
          WG(28) = DatumSchrijven
        End If
        SchrijfWgStam()
      End If

      ' EmpNr is read from the list text again, and both numbers are saved as last opened before
      ' the employer's reservations and wage codes are read.
      EmpNr = Microsoft.VisualBasic.Left(LstEmp.Text, 4)
      instellingen.werkGeverLaatstGeopend = WgNr
      instellingen.werkNemerLaatstGeopend = EmpNr
      'bewaren te gebruiken nummers
      lcSchrijfGebruikerEnInstellingen()
      LeesReserveringen(WgNr)
      LeesLoonKode(WgNr)

      VorigeWG = WgNr

      ' Keys whose 16th and 24th characters form one of three listed letter pairs skip the
      ' check-character test. For all other keys the last character must match a value derived
      ' from the 16th character, and a mismatch stops here.
      If instellingen.sleutel.Substring(15, 1) = "A" And instellingen.sleutel.Substring(23, 1) = "X" Or
     instellingen.sleutel.Substring(15, 1) = "B" And instellingen.sleutel.Substring(23, 1) = "Y" Or
     instellingen.sleutel.Substring(15, 1) = "C" And instellingen.sleutel.Substring(23, 1) = "Z" Then
        'Geen controle bij max aantal werkgevers

      Else
        Dim y As Integer : y = ConvertToInt32(instellingen.sleutel.Substring(15, 1))

        y = y + 1
        If y = 10 Then y = 0
        If Val(instellingen.sleutel.Substring(Len(instellingen.sleutel) - 1, 1)) <> y Then
          Oude = "De licentiesleutel klopt niet (yz). Bel Renvofen."
          Result = MessageBox.Show(Oude, "licentie", MessageBoxButtons.OK, MessageBoxIcon.Error)
          Exit Sub
        End If
      End If
      Fout = 0
      ' Keys whose 16th character is "2", "3" or "4" limit the employee count to 1, 5 or 50, but
      ' only for the employer whose number equals kleineLicentie. EmpLaatste counts the list as
      ' currently filtered.
      If instellingen.sleutel.Substring(15, 1) = "2" Or instellingen.sleutel.Substring(15, 1) = "3" Or
      instellingen.sleutel.Substring(15, 1) = "4" Then
        If Val(WgNr) = Val(instellingen.kleineLicentie) Then
          If instellingen.sleutel.Substring(15, 1) = "2" And EmpLaatste > 1 Then Fout = 1
          If instellingen.sleutel.Substring(15, 1) = "3" And EmpLaatste > 5 Then Fout = 3
          If instellingen.sleutel.Substring(15, 1) = "4" And EmpLaatste > 50 Then Fout = 5
        End If
      End If
      If Fout > 0 Then
        Oude = "U heeft meer werknemers dan uw licentie toestaat. Bel Renvofen voor een hogere licentie."
        Result = MessageBox.Show(Oude, "Licentie", MessageBoxButtons.OK) : Me.Refresh()
        Exit Sub
      End If

      CmdBereken.Enabled = False
      Me.Refresh()

      Dim empl As New frmEmolu()

      ' Employee file path: employer 012 and employee 0007 give Pad & "012\012EMP0007.dat" minus
      ' the P, that is Pad & "012\012EM0007.dat". An open file re-enables the button and stops
      ' here; otherwise it is recorded through SchrijfOpenBestandenFix.
      Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
      If CheckBestandOpen() = True Then CmdBereken.Enabled = True : Exit Sub
      Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
      SchrijfOpenBestandenFix(True, False)

      StatusStrip1.Visible = True
      ToolStripStatusLabel1.Visible = True

      ' Everything that could change the employer, employee or period is disabled while frmEmolu
      ' is opened.
      CmdB.Enabled = False
      Cmdeind.Enabled = False
      cmdUrenImport.Enabled = False
      CmdHistorie.Enabled = False

      CmdSortEmp.Enabled = False
      btnAfd.Enabled = False
      DtpPerDatum.Enabled = False
      GPeriode.Enabled = False
      MebPerDatum.Enabled = False
      CmdNotitie.Enabled = False

      ChkInclOntslagen.Enabled = False
      OptEV0.Enabled = False
      OptEV1.Enabled = False
      OptNr0.Enabled = False
      OptNr1.Enabled = False
      lst_WerkGevers.Enabled = False
      LstEmp.Enabled = False
      Me.Refresh()


      ' VanForm = "Kies" marks where frmEmolu was opened from, and FormClosed checks VanForm. Show
      ' does not wait, so the lines after it run at once and re-enable the controls while the form
      ' is hidden.
      Me.Visible = False
      VanForm = "Kies"
      empl.Show()

      StatusStrip1.Visible = False
      ToolStripStatusLabel1.Visible = False

      CmdBereken.Enabled = True
      CmdB.Enabled = True
      Cmdeind.Enabled = True
      cmdUrenImport.Enabled = True
      CmdHistorie.Enabled = True

      CmdSortEmp.Enabled = True
      btnAfd.Enabled = True
      DtpPerDatum.Enabled = True
      GPeriode.Enabled = True
      MebPerDatum.Enabled = True
      CmdNotitie.Enabled = True

      ChkInclOntslagen.Enabled = True
      OptEV0.Enabled = True
      OptEV1.Enabled = True
      OptNr0.Enabled = True
      OptNr1.Enabled = True
      lst_WerkGevers.Enabled = True
      LstEmp.Enabled = True

    Catch ex As Exception
      ErModule = "Bereken - frmKies - DoeLstEmpDubbelKlik" : ErPres()
    End Try
  End Sub

  Private Sub GPeriode_GotFocus(sender As Object, e As EventArgs) Handles GPeriode.GotFocus
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      GPeriode.SelectAll()

    Catch ex As Exception
      ErModule = "Bereken - frmKies - GPeriode_GotFocus" : ErPres()
    End Try
  End Sub

  Private Sub LstEmp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LstEmp.KeyPress
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

      ' Enter in the employee list starts a calculation, which is why FrmKies_KeyDown does not
      ' turn it into Tab there.
      If e.KeyChar = ChrW(Keys.Enter) Then LstEmp_DoubleClick()

      'Search while typing
      If e.KeyChar >= "0" And e.KeyChar <= "9" Then
        ' Digits are collected for the number search as in the employer list and kept from the
        ' list box's own first-letter jump.
        searchFor += e.KeyChar
        e.Handled = True
      End If

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - LstEmp_Keypress" : ErPres()
    End Try
  End Sub

  Private Sub CmdHistorie_Click(sender As Object, e As EventArgs) Handles CmdHistorie.Click
    Try
      ErBnaam = "" : GeneralFunctions.Fase = 0
      ' An empty list text means no employee is chosen, or there are none.
      If LstEmp.Text = "" Then
        Fase = 1
        MessageBox.Show("Selecteer een medewerker of er zijn geen medewerkers.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If
      Fase = 2
      EmpNr = Microsoft.VisualBasic.Left(LstEmp.Text, 4)
      instellingen.werkGeverLaatstGeopend = WgNr
      instellingen.werkNemerLaatstGeopend = EmpNr
      'bewaren te gebruiken nummers
      lcSchrijfGebruikerEnInstellingen()
      EmpNaam = LstEmp.Text

      ' History stops when the employee's data file is already open, using the same path rule as a
      ' calculation.
      Bnaam = Pad & WgNr & "\" & WgNr & "EM" & EmpNr & ".dat"
      If CheckBestandOpen() = True Then Exit Sub

      ' The employee is read, the valid byz percentage is found starting from EersteJlVByzP = 0,
      ' and JLvByzP is then reset before the slip file is read; this order keeps the first
      ' percentage in EersteJlVByzP.
      LeesEmpStam()
      PelsalixLeesEmpLK()
      'aankoppeling aan lwn (4g): bepalen laagste byz% en leesbyz doen
      EersteJlVByzP = 0 'rem niet van tevoren bepalen 3.41
      ByzPercBepalen()
      'vorige regel bepaald welke byz% geldig is en vult EmpJLvbyzP
      EersteJlVByzP = JLvByzP

      'zorgen dat bedragen worden opgeteld en niet vervangen worden door slipgegevens.
      Dim Tel As Integer = 0
      Dim Tel2 As Integer = 0
      For Tel = 0 To 30
        For Tel2 = 0 To 3
          Wlk(Tel2, Tel) = ""
        Next
      Next Tel
      JLvByzP = 0
      LeesSlipFile(WgNr, EmpNr)
      ' The form hides and stays loaded while FrmHistorie is shown.
      Me.Visible = False
      Dim HistorieScherm As New FrmHistorie
      HistorieScherm.Show()

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - CmdHistorie_click" : ErPres()
    End Try
  End Sub

  Private Sub Cmdeind_Click(sender As Object, e As EventArgs) Handles Cmdeind.Click
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

      'Afsluiting van logisal
      quitingApplication = True
      Me.Close()
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - Cmdeind_Click" : ErPres()
    End Try
  End Sub

  Private Sub CmdBereken_Click(sender As Object, e As EventArgs) Handles CmdBereken.Click
    Try
      ErBnaam = "" : GeneralFunctions.Fase = 0
      ' A calculation needs a selected employee; it then takes the same path as a double-click,
      ' with Status cleared first.
      If LstEmp.SelectedItems.Count = 0 Then
        MessageBox.Show("Selecteer een medewerker waarvoor berekend moet worden.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      Else
        Status = ""
        Fase = 15
        DoeLstEmpDubbelklik()
      End If
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - Bereken_Click" : ErPres()
    End Try
  End Sub

  Private Sub CmdB_Click_1(sender As Object, e As EventArgs) Handles CmdB.Click
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Batch run: the tariff and a chosen employee are checked, the period date is written, and
      ' the month of PerDatum is compared with the period number.
      TabelChange = False

      If Not IsWaoTarifValidPlusMessage() Then
        Exit Sub
      End If

      If LstEmp.Text = "" Then
        MessKop = LI
        MessBody = "U dient eerst een werknemer te maken of te kiezen."
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      'Controle of periodedatum klopt met boekmaand.
      ControleerPeriodeDatum()

      Periode = GPeriode.Text
      ' Characters 4 and 5 of the dd/mm/yyyy PerDatum are the month: "31/03/..." with period 3
      ' passes, while period 4 asks the user to confirm.
      If Val(Mid(PerDatum, 4, 2)) <> Val(Periode) Then
        Oude = "Kloppen periodenummer " & Periode & " en datum " & PerDatum
        MessKop = "Controle"
        MessBody = Oude
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If Antw = Windows.Forms.DialogResult.No Then
          Exit Sub
        End If
      End If

      'vanaf hier verder met code serieverwerking


      Fase = 137
      ' The demo checks read WG(27), the period that GPeriode_LostFocus writes. Demo mode refuses
      ' batch runs in periods 7 and 10, and above period 3 it only shows a notice and continues.
      If DemoVersie And Val(WG(27)) = 7 Then
        Oude = "U kunt in de DEMONSTRATIE-versie niet Serieverwerken in periode 7."
        Oude = Oude & Environment.NewLine : Oude = Oude & Environment.NewLine
        Oude = Oude & "Voor een licentie gaat u naar www.payroll.example"
        Oude = Oude & Environment.NewLine
        Oude = Oude & "U kunt korting krijgen op de aanschaf van een licentie."
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Kijk bij de prijzen."
        MessKop = "LogiSal Demonstratie" : MessBody = Oude
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      Else
        Oude = ""
      End If

      If DemoVersie And Val(WG(27)) = 10 Then
        Oude = "U kunt in de DEMONSTRATIE-versie niet Serieverwerken in periode 10."
        Oude = Oude & Environment.NewLine : Oude = Oude & Environment.NewLine
        Oude = Oude & "Voor een licentie gaat u naar www.payroll.example"
        Oude = Oude & Environment.NewLine
        Oude = Oude & "U kunt korting krijgen op de aanschaf van een licentie."
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Kijk bij de prijzen."
        MessKop = "LogiSal Demonstratie" : MessBody = Oude
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      Else
        Oude = ""
      End If

      If DemoVersie And Val(WG(27)) > 3 Then
        Oude = ""
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Schaduwdraaien doet u het best vanaf periode 1."
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Dan heeft u geen problemen met cumulatieven en de VCR."
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Zie ook: https://help.payroll.example/kennisbank/schaduwdraaien"
        Oude = Oude & Environment.NewLine
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Deze mededeling wordt alleen getoond als u met een demonstratie-versie werkt."
        Oude = Oude & Environment.NewLine
        Oude = Oude & "Voor een licentie gaat u naar www.payroll.example"
        MessKop = "LogiSal Demonstratie" : MessBody = Oude
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If

      Oude = ""
      ' The form is hidden rather than closed while FrmBulk is shown.
      Me.Visible = False
      Dim BulkScherm As New FrmBulk
      BulkScherm.Show()
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - CmdB_click" : ErPres()
    End Try
  End Sub

  Private Sub CmdNotitie_Click(sender As Object, e As EventArgs) Handles CmdNotitie.Click
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' NotitieStatus is reset before the notes window opens; the window does not block this form.
      NotitieStatus = False
      Dim notitieVenster As New FrmRTB
      notitieVenster.Show()
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - CmdNotitie_click" : ErPres()
    End Try
  End Sub

  Private Sub ControleerPeriodeDatum()
    Try
      ' The date is validated as typed text plus the year. An invalid date only moves focus to the
      ' picker and leaves WG(28), PerDatum and EerstePerdatum unchanged, so callers go on with
      ' their earlier values.
      GeneralFunctions.Fase = 1 : GeneralFunctions.ErBnaam = MebPerDatum.Text.Replace("-", "/") & "/" & ditJaar.ToString
      If Not IsDatum(ErBnaam) Then
        Try : DtpPerDatum.Focus() : Catch ex As Exception : Err().Clear() : End Try
        Exit Sub
      End If

      Fase = 3 : Dim DatumTijdelijk As Date : DatumTijdelijk = ConvDatum(MebPerDatum.Text & "/" & ditJaar.ToString)
      Fase = 5
      ' Rebuilt with two-digit day and month as dd/mm/yyyy, then copied to PerDatum and
      ' EerstePerdatum and saved at once.
      Dim temp1 As String : temp1 = Format(DatumTijdelijk.Day, "00")
      Dim temp2 As String : temp2 = Format(DatumTijdelijk.Month, "00")
      WG(28) = temp1 & "/" & temp2 & "/" & ditJaar.ToString

      Fase = 7 : PerDatum = WG(28) : EerstePerdatum = PerDatum
      SchrijfWgStam()

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - Sub ControleerPeriodeDatum" : ErPres()
    End Try
  End Sub

  Private Sub GPeriode_LostFocus(sender As Object, e As EventArgs) Handles GPeriode.LostFocus
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Periods from 1 to 99 are accepted. A value of 0 or non-numeric text is replaced by "01",
      ' and focus goes back to the box without saving.
      If Val(GPeriode.Text) <= 0 Or Val(GPeriode.Text) > 99 Then
        MessKop = "Periode invoer geweigerd."
        MessBody = "Periode 1 t/m 99 is geldig."
        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        If Val(GPeriode.Text) = 0 Then GPeriode.Text = "01"
        GPeriode.Focus()
        Exit Sub
      End If

      Fase = 879 'Datum wordt aangehouden bij aanvang als er die wordt meegegeven
      Dim periodeIndex As Integer
      Dim DatTemp As Date

      ' Uses the same per-period date table as Load: period 12 reads Mid(WG(21), 117, 5). A slot
      ' starting with "00", or one that is not a valid date, falls back to 31/12, and the result
      ' is copied to MebPerDatum, WG(28) and the picker.
      If Mid(WG(43), 6, 1) = "1" Then
        If Len(WG(21)) > 130 Then
          periodeIndex = ConvertToInt32(GPeriode.Text) - 1
          Oude = Mid(WG(21), 7 + (periodeIndex * 10), 5)
          If Microsoft.VisualBasic.Left(Oude, 2) <> "00" Then
            MebPerDatum.Text = Oude
            PerDatum = Oude & "/" & ditJaar.ToString
            If ConvertToDate(PerDatum, DatTemp, "00/00/0000", False, "") Then
              Fase = 880
            Else
              Fase = 881
              PerDatum = "31/12/" & ditJaar.ToString
              DatTemp = ConvDatum("31/12/" & ditJaar.ToString)
            End If
            Fase = 882
          Else
            Fase = 883
            PerDatum = "31/12/" & ditJaar.ToString
            DatTemp = ConvDatum("31/12/" & ditJaar.ToString)
          End If
          WG(28) = PerDatum
          DtpPerDatum.Value = DatTemp
        End If
      End If

      ' Without the table, EerstePerdatum takes whatever PerDatum already holds; the period is
      ' always written to WG(27) and saved.
      EerstePerdatum = PerDatum
      Fase = 381 : WG(27) = GPeriode.Text
      SchrijfWgStam()

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - GPeriode.Lostfocus" : ErPres()
    End Try
  End Sub

  Private Sub MebPerDatum_Enter(sender As Object, e As EventArgs) Handles MebPerDatum.Enter
    Try
      ' Deferred for the same reason as in txtZN_Enter.
      Me.BeginInvoke(New Action(Sub() MebPerDatum.SelectAll()))
    Catch ex As Exception
      Err().Clear()
    End Try
  End Sub

  Private Sub MebPerDatum_LostFocus(sender As Object, e As EventArgs) Handles MebPerDatum.LostFocus
    Try
      ' A rejected date restores the box from the dd/mm part of WG(28).
      If IsDatum(MebPerDatum.Text.Replace("-", "/") & "/" & ditJaar.ToString) Then
        ControleerPeriodeDatum()
      Else
        MsgBox("Datum niet geaccepteerd", MsgBoxStyle.OkOnly, "LogiSal Bereken")
        MebPerDatum.Text = WG(28).Substring(0, 5)
        Try : MebPerDatum.Focus() : Catch ex As Exception : Err().Clear() : End Try
      End If
      ' zet sorteren wijkend om bij wijziging van datum
      If Not ChkInclOntslagen.Checked Then
        CmdSortEmp_Click(sender, e)
      End If

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - MebPerDatum.Lostfocus" : ErPres()
    End Try
  End Sub

  Private Sub DtpPerDatum_CloseUp(sender As Object, e As EventArgs) Handles DtpPerDatum.CloseUp
    Try
      ' Restores the handler removed in DtpPerDatum_DropDown and runs it once, so only the date
      ' finally chosen in the calendar reaches MebPerDatum.
      AddHandler Me.DtpPerDatum.ValueChanged, AddressOf Me.DtpPerDatum_ValueChanged
      DtpPerDatum_ValueChanged(sender, System.EventArgs.Empty)
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - DtpPerDatum_CloseUp" : ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' The ValueChanged handler is taken off while the calendar is dropped down; CloseUp adds it back
  ''' and copies the picker's date into MebPerDatum.
  ''' </summary>
  Private Sub DtpPerDatum_DropDown(sender As Object, e As EventArgs) Handles DtpPerDatum.DropDown
    Try
      'voorkom dat datum heen en weer springt als datum geweigerd wordt
      'op deze wijze blijft de vorige datum in het MebPerDatum staan, die wordt niet vervangen
      RemoveHandler Me.DtpPerDatum.ValueChanged, AddressOf Me.DtpPerDatum_ValueChanged
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - DtpPerDatum_DropDown" : ErPres()
    End Try
  End Sub
  Private Sub DtpPerDatum_ValueChanged(sender As Object, e As EventArgs) Handles DtpPerDatum.ValueChanged
    Try
      Dim DatumTemp As String
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      Fase = 1 : GeneralFunctions.ErBnaam = DtpPerDatum.Text
      Dim DtpValChanged As Date
      Fase = 3 : DtpValChanged = DtpPerDatum.Value
      Fase = 5
      ' Copies only dd/mm into MebPerDatum; WG(28) is updated later by ControleerPeriodeDatum when
      ' that box loses focus or a calculation starts.
      Dim temp1 As String : temp1 = Format(DtpValChanged.Day, "00")
      Dim temp2 As String : temp2 = Format(DtpValChanged.Month, "00")
      Oude = temp1 & "/" & temp2
      Fase = 7 : MebPerDatum.Text = Oude
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - DtpPerDatum.ValueChanged" : ErPres()
    End Try
  End Sub

  Private Sub FrmKies_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' keuzeMenu "88" opens history directly for the current EmpNr and WgNr; the setting is
      ' cleared first so this happens only once.
      If instellingen.keuzeMenu = "88" Then
        Fase = 5
        was88 = True
        Fase = 7
        'inlezen werknemer, met nummer aangehouden in keuzeMenu
        EmpNaam = LstEmp.Text : Oude = EmpNr
        Oude = WgNr
        LeesWerknemerBestand()
        EmpNaam = Emp(1)

        Fase = 9 : instellingen.keuzeMenu = ""
        Fase = 11
        LeesSlipFile(WgNr, EmpNr)
        Fase = 13
        FrmHistorie.Show()
        Fase = 15
        Hide()
      End If

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - FrmKies-Shown" : ErPres()
    End Try
  End Sub

  Private Sub OptNr0_CheckedChanged(sender As Object, e As EventArgs) Handles OptNr0.CheckedChanged
    Try
      ' Only OptNr0 has this handler, and a radio button raises it both when checked and when
      ' unchecked, so any change of order runs it. Calling the search handler refills the employer
      ' list in the new order while keeping the current search filter.
      txt_ZoekWg_TextChanged(sender, e)

      If OptNr0.Checked Then
        instellingen.werkGeverVolgorde = "0"
      Else
        instellingen.werkGeverVolgorde = "1"
      End If
      lcSchrijfGebruikerEnInstellingen()
    Catch ex As Exception
      ErModule = "Empl-frmKiesWerkNemer-rdb_WerkGeverNummer_CheckedChanged" : ErPres()
    End Try
  End Sub

  Private Sub SetToolTips()
    Dim toolTipControl As New System.Windows.Forms.ToolTip()
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

      toolTipControl.SetToolTip(CmdBereken, "Berekenen en eventueel boeken en printen.")
      toolTipControl.SetToolTip(CmdB, "Meer werknemers (eventueel volgens een script) tegelijk boeken.")
      toolTipControl.SetToolTip(CmdHistorie, "Bekijken, wijzigen, verwijderen van boekingen.")
      toolTipControl.SetToolTip(FraEmpVolg, "Maak uw selectie en klik op OK.")

      toolTipControl.SetToolTip(CmdNotitie, "Bekijk en schrijf notities voor deze werkgever.")
    Catch ex As Exception
      ErModule = "Bereken - frmKies - SetToolTips" : ErPres()
    End Try

  End Sub

  Private Sub SetFormHeightControls()
    Dim intSpacer As Integer : intSpacer = 10
    Dim intMaxRecords As Integer
    Dim startCenterScreen As Boolean = False
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Three layouts: both lists under 11 entries give the compact size; 30 or more in either
      ' gives the largest size and recentres the form; in between, both lists grow by 10 pixels
      ' per entry of the longer one, so 20 entries make the employer list 130 + 200 = 330 high.
      If LstEmp.Items.Count < 11 And lst_WerkGevers.Items.Count < 11 Then
        lst_WerkGevers.Height = 147
        LstEmp.Height = 121
        LPe.Top = 208
        Lpd.Top = 237
        DtpPerDatum.Top = 237
        MebPerDatum.Top = 237
        CmdNotitie.Top = 367
        startCenterScreen = False
      ElseIf LstEmp.Items.Count >= 30 Or lst_WerkGevers.Items.Count >= 30 Then
        lst_WerkGevers.Height = 400
        LstEmp.Height = 374
        LPe.Top = 461
        Lpd.Top = 490
        DtpPerDatum.Top = 490
        MebPerDatum.Top = 490
        CmdNotitie.Top = 620
        startCenterScreen = True
      Else
        If lst_WerkGevers.Items.Count > LstEmp.Items.Count Then
          intMaxRecords = lst_WerkGevers.Items.Count
        Else
          intMaxRecords = LstEmp.Items.Count
        End If

        lst_WerkGevers.Height = 130 + (intSpacer * intMaxRecords)
        LstEmp.Height = 105 + (intSpacer * intMaxRecords)
        LPe.Top = 208 + (intSpacer * intMaxRecords)
        Lpd.Top = 237 + (intSpacer * intMaxRecords)
        DtpPerDatum.Top = 237 + (intSpacer * intMaxRecords)
        MebPerDatum.Top = 237 + (intSpacer * intMaxRecords)
        CmdNotitie.Top = 367 + (intSpacer * intMaxRecords)
        startCenterScreen = False
      End If

      ' The controls below are then placed one under another, starting from the employer list's
      ' bottom edge, and the form height follows from the group box position.
      LPe.Top = lst_WerkGevers.Top + lst_WerkGevers.Height + 15
      GPeriode.Top = LPe.Top

      Lpd.Top = LPe.Top + LPe.Height + 7
      DtpPerDatum.Top = Lpd.Top
      MebPerDatum.Top = Lpd.Top

      'Groupbox - Werkgevers weergeven
      FraWgVolg.Top = Lpd.Top + Lpd.Height + 10
      FraEmpVolg.Top = FraWgVolg.Top
      lstAfd.Top = FraEmpVolg.Top
      CmdNotitie.Top = FraEmpVolg.Top + FraEmpVolg.Height - CmdNotitie.Height

      Me.Height = FraWgVolg.Top + 170

      If startCenterScreen = True Then
        Dim currentScreen As Screen = Screen.FromControl(Me)
        ' Only the vertical position changes: the form is centred in the screen's working area.
        If startCenterScreen = True Then Me.Location = New System.Drawing.Point(Me.Location.X, CInt(currentScreen.WorkingArea.Top + currentScreen.WorkingArea.Height / 2 - Me.Height / 2))
      End If

    Catch ex As Exception
      ErModule = "Bereken - frmKies - SetFormHeightControls" : ErPres()
    End Try
  End Sub

  Private Function CheckIfOntslagen(periodeDatum As String) As Boolean
    Dim begrip As Date

    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      If EmpNr = "0003" Then
        Oude = ""
      End If
      ' Emp(18) equal to 0 means not dismissed. A date in Emp(19) that cannot be read counts as
      ' dismissed, and so does an exception, so such employees are left out of the filtered list.
      If Val(Emp(18)) = 0 Then
        Return False
      End If

      If ConvertToDate(Emp(19), begrip, "00/00/0000", False, "") Then
        'startdatum wel juist
        If DateDifference(Emp(19), periodeDatum, GeneralFunctions.returnType.dagen) < 0 Then
          Return True
        Else
          Return False
        End If
      Else
        Return True
      End If
    Catch ex As Exception
      ErModule = "Bereken - frmKies - CheckIfOntslagen" : ErPres()
      Return True
    End Try
  End Function

  Private Function CheckAfdeling(afdeling As String) As Boolean

    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Department 0 is treated as 1 on both sides, so with filter "1" employees whose Emp(17) is
      ' empty, "0" or "1" all match.
      Dim afdNr1 As Double = Val(afdeling)
      If afdNr1 = 0 Then
        afdNr1 = 1
      End If

      Dim afdNr2 As Double = Val(Emp(17))
      If afdNr2 = 0 Then
        afdNr2 = 1
      End If

      If afdNr2 = afdNr1 Then
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      ErModule = "Bereken - frmKies - CheckAfdeling" : ErPres()
      Return False
    End Try

  End Function

  Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
    Dim werkGeverBlocked As Boolean
    Dim begrip As Date

    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' With this multiUser setting, only employers whose three-character number is listed in the
      ' user's administratieBlocked1 to administratieBlocked4 may be opened.
      If instellingen.multiUser = "199959" Then
        werkGeverBlocked = True
        Select Case lst_WerkGevers.Text.Substring(0, 3)
          Case gebruiker.administratieBlocked1, gebruiker.administratieBlocked2, gebruiker.administratieBlocked3, gebruiker.administratieBlocked4
            werkGeverBlocked = False
        End Select
        If Not werkGeverBlocked Then
          MessageBox.Show("U heeft geen toegang tot deze administratie")
          Exit Sub
        End If
      End If

      Fase = 4 : WgNr = lst_WerkGevers.Text.Substring(0, 3)
      ' Clears EmpDex up to AW before the new employer's list is built.
      For i As Integer = 1 To AW : EmpDex(i) = "" : Next i

      LstEmp.Items.Clear()
      If Val(instellingen.werkNemerVolgorde) = 0 Then
        OptEV0.Checked = True
      Else
        OptEV1.Checked = True
      End If

      GeneralFunctions.ErBnaam = "" : Fase = 4 : WgNr = lst_WerkGevers.Text.Substring(0, 3)
      instellingen.werkGeverLaatstGeopend = WgNr
      lcSchrijfGebruikerEnInstellingen()
      ' Outside Load the last-opened employee is reset to "0", so the new list falls back to its
      ' first entry.
      If Not fromLoad Then
        instellingen.werkNemerLaatstGeopend = "0"
      End If

      Fase = 6 : Oude = "VanList1Click"
      ' Filters are reset before LeesWgStam; WG(43) may then switch the dismissed filter back on,
      ' and the department filter returns to all.
      ZonderOntslagenEmps = False
      ChkInclOntslagen.Checked = True
      btnAfd.Text = "0"
      Oude = ""
      Fase = 7 : LeesWgStam()

      Fase = 73
      ' Checks ten entries, WG(352), WG(382) and so on up to WG(622); a "WNSWA*" in any of them
      ' stops loading this employer before its departments and codes are read.
      For T As Integer = 352 To 622 Step 30
        If WG(T) = "WNSWA*" Then
          MessageBox.Show("Deze administratie is niet juist ingericht. Er zit nog Sectorpremie in. ", "Werkgever", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          Exit Sub
        End If
      Next

      LeesWgAfd()
      LeesReserveringen(WgNr)
      LeesLoonKode(WgNr)


      CheckVVAAisAan = False : VorigeWG = WgNr

      Fase = 9 : GPeriode.AddValue(WG(27))
      Fase = 11
      ' A period date earlier than 1 January of the book year is raised to 1 January.
      If ConvDatum(WG(28)) < ConvDatum("01/01/" & ditJaar.ToString) Then WG(28) = "01/01/" & ditJaar.ToString

      PerDatum = WG(28)

      Oude = WG(43)
      ' A stored "exclude dismissed" choice clears LaatstGesorteerdeWgnr and sets the Oude marker,
      ' so FillListWerknemer takes the filtered path.
      If WG(43).Substring(16, 1) = "1" Then
        ChkInclOntslagen.Checked = False
        JalleToBas.LaatstGesorteerdeWgnr = ""
        Oude = "SortEmpAfwijkend"
      Else
        ChkInclOntslagen.Checked = True
      End If

      FillListWerknemer()

      Fase = 8
      ' Index 0 is the "all" entry and indices 1 to 100 are Afd(1) to Afd(100), so the selected
      ' index equals the department number that lstAfd_SelectedIndexChanged puts in btnAfd.Text.
      lstAfd.Items.Clear() : lstAfd.Items.Add("Alle afdelingen")
      For i As Integer = 1 To 100
        lstAfd.Items.Add(Afd(i))
      Next i

      If ZonderOntslagenEmps Then ChkInclOntslagen.Checked = False

      ' Setting the picker fires its ValueChanged handler, which copies dd/mm into MebPerDatum.
      Fase = 15 : If ConvertToDate(PerDatum, begrip, "00/00/0000", False, "") Then DtpPerDatum.Value = begrip

    Catch ex As Exception
      ErModule = "Bereken - frmKies - lst_WerkGevers_SelectedIndexChanged" : ErPres()
    End Try
  End Sub

  Private Sub LstEmp_KeyDown(sender As Object, e As KeyEventArgs) Handles LstEmp.KeyDown
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Same search on/off rule as the employer list.
      If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
        useSearch = False
      Else
        useSearch = True
      End If
    Catch ex As Exception
      ErModule = "Bereken - frmKies - lst_WerkGevers_KeyDown" : ErPres()
    End Try
  End Sub

  Private Sub btnAfd_Click(sender As Object, e As EventArgs) Handles btnAfd.Click
    Try
      ' Only the department list stays usable until a department is picked;
      ' lstAfd_SelectedIndexChanged enables the controls again.
      lstAfd.Visible = True
      lst_WerkGevers.Enabled = False : LstEmp.Enabled = False

      txtZN.Enabled = False
      CmdBereken.Enabled = False
      CmdB.Enabled = False
      CmdHistorie.Enabled = False
      cmdUrenImport.Enabled = False
      Cmdeind.Enabled = False

      FraWgVolg.Enabled = False
      GPeriode.Enabled = False
      MebPerDatum.Enabled = False
      txtZN.Enabled = False

      OptNr0.Enabled = False : OptNr1.Enabled = False
      OptEV0.Enabled = False : OptEV1.Enabled = False

      ChkInclOntslagen.Enabled = False
    Catch ex As Exception
      ErModule = "Bereken - frmKies - btnAfd_Click" : ErPres()
    End Try

  End Sub

  Private Sub lstAfd_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAfd.SelectedIndexChanged
    Try
      lstAfd.Visible = False
      lst_WerkGevers.Enabled = True
      LstEmp.Enabled = True
      txtZN.Enabled = True
      CmdBereken.Enabled = True
      CmdB.Enabled = True
      CmdHistorie.Enabled = True
      cmdUrenImport.Enabled = True
      Cmdeind.Enabled = True

      FraWgVolg.Enabled = True
      GPeriode.Enabled = True
      MebPerDatum.Enabled = True
      txtZN.Enabled = True

      OptNr0.Enabled = True : OptNr1.Enabled = True
      OptEV0.Enabled = True : OptEV1.Enabled = True

      ChkInclOntslagen.Enabled = True
      ' Index 0 gives "0", meaning all departments; the filter takes effect on the next
      ' CmdSortEmp_Click.
      GekozenAfd = lstAfd.SelectedIndex.ToString
      btnAfd.Text = lstAfd.SelectedIndex.ToString
    Catch ex As Exception
      ErModule = "Bereken - frmKies - lstAfd_SelectedIndexChanged" : ErPres()
    End Try
  End Sub

  ''' <summary>
  ''' Reads a semicolon-separated hours file into Temp3 and turns it into rows of seven or eight
  ''' fields in UI, either from a marker layout (when an *IMP1 field is found) or by taking the
  ''' first seven columns as they are. The rows are checked, with Fout set to 1, 2 or 4 for a bad
  ''' field, 5 for a duplicate, 6 for two dots and 7 for a code column out of range. Codes below 200
  ''' stay in UI, codes 951 to 959 are appended to Snim, and UrenImport is set only when no check
  ''' fails.
  ''' </summary>
  Private Sub cmdUrenImport_Click(sender As Object, e As EventArgs) Handles cmdUrenImport.Click
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      Dim Tel1 As Integer
      Dim aU1, aU2 As Integer
      Dim ImportUitvoeren As Boolean = False
      Dim iU1, iU5, iU6, iU7, iU8 As Integer
      Dim UI2(1000) As String
      Dim AfdelingUren As Integer

      Dim imax As Integer : imax = 0
      Dim Temp2(5000, 100) As String
      Dim Temp3(5000, 100) As String
      Dim UIteller As Integer
      Dim GrensGescheiden As String = ""
      Dim ActieveKode As String = ""
      Dim laatsteRegel As Integer
      Dim startRegel As Integer = 0

      Dim Regel As Integer
      Dim Kolom As Integer
      Dim j As Integer
      Dim t As Integer

      Fase = 2
      Fout = 0
      'Leegmaken van tabel voor Uren Import
      For t = 1 To 1000
        ' Empties UI before each import so no rows from an earlier file remain.
        For j = 1 To 8
          UI(t, j) = ""
        Next
      Next
      Fase = 4

      CD1.Title = "Uren-import bestand openen"
      ' Opens in the folder named in WG(36) when that folder exists.
      If System.IO.Directory.Exists(WG(36)) = True Then
        CD1.InitialDirectory = WG(36)
      Else
        CD1.InitialDirectory = "C:\"
      End If

      Fase = 6
      CD1.Filter = "CSV bestanden (*.csv)|*.csv|Tekst bestanden (*.txt)|*.txt|Alle bestanden (*.*)|*.*"
      CD1.FilterIndex = 1
      CD1.FileName = "*.CSV"

      If CD1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
        Exit Sub
      End If
      'Lees het uren bestand in

      Fase = 13
      ErBnaam = CD1.FileName

      Dim lineCounter As Integer
      Dim fieldCounter As Integer

      lineCounter = 0
      fieldCounter = 0

      Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(ErBnaam)

        'TextFieldType is Delimited
        MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited

        'Scheidingsteken
        MyReader.Delimiters = New String() {";"}

        While Not MyReader.EndOfData
          Try
            Fase = 17
            'Read a line of data
            lineCounter = lineCounter + 1
            ' imax keeps the highest field count seen on any line and sets how many columns are
            ' copied later.
            If fieldCounter > imax Then imax = fieldCounter
            fieldCounter = 0

            For Each field As String In MyReader.ReadFields()
              Fase = 21
              fieldCounter = fieldCounter + 1
              Temp3(lineCounter, fieldCounter) = field
              ' Decimal commas become dots, so "7,5" is stored as "7.5".
              Temp3(lineCounter, fieldCounter) = Temp3(lineCounter, fieldCounter).Replace(",", ".")

              ' Padded with spaces and upper-cased so short fields can be compared with the
              ' five-character markers.
              Oude = Microsoft.VisualBasic.Left((Temp3(lineCounter, fieldCounter) & "     ").ToUpper, 5)

              ' This runs before the *IMP1 test, so the field after the *IMP1 field becomes
              ' ActieveKode: "*IMP1;012" gives "012", which is used as field 1 of every imported
              ' row.
              If ImportUitvoeren = True And ActieveKode = "" Then ActieveKode = Temp3(lineCounter, fieldCounter)

              If Oude = "*IMP1" Then ImportUitvoeren = True

              If ImportUitvoeren = True Then
                ' The *IMP2 field marks the employee number column and the header row where
                ' copying starts; *IMP7 and *IMP8 mark the columns for fields 7 and 8.
                If Oude = "*IMP2" Then
                  iU5 = fieldCounter 'iU5: kolom met werknemernummer
                  startRegel = lineCounter
                End If
              End If
              If ImportUitvoeren = True Then
                If Oude = "*IMP7" Then iU6 = fieldCounter
              End If
              If ImportUitvoeren = True Then
                If Oude = "*IMP8" Then iU7 = fieldCounter
              End If

            Next
          Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
            ' A malformed line is reported and skipped, but it has already been counted, so its
            ' row in Temp3 stays empty.
            MsgBox("Line " & ex.Message & " is invalid.  Skipping")
          End Try
        End While
      End Using

      Fase = 33
      laatsteRegel = lineCounter

      'Loop door alle regels in Temp3 en haal alleen de regels op die importeerbaar zijn
      Fase = 51
      If ImportUitvoeren = True Then
        lineCounter = 0
        ' Rows from the *IMP2 header onward are copied, so the header becomes row 1 of Temp2 and
        ' data starts at row 2.
        For Regel = startRegel To laatsteRegel
          lineCounter = lineCounter + 1
          For Kolom = 1 To imax
            Temp2(lineCounter, Kolom) = Temp3(Regel, Kolom)
          Next
        Next
        laatsteRegel = lineCounter

        Fase = 35
        UIlaatste = 0
        AfdelingUren = 0
        For Kolom = 1 To imax + 1
          ' Each column whose header starts with *IMP4 is one wage code, taken from the header's
          ' last three characters: "*IMP4-120" gives "120" and LK row 20. Every non-zero cell in
          ' the column becomes a UI row, and a code outside 99 to 199 sets Fout 7.
          If UCase(Microsoft.VisualBasic.Left(Temp2(1, Kolom), 5)) = "*IMP4" Then
            For Regel = 2 To laatsteRegel
              If Val(Temp2(Regel, Kolom)) Then
                Fase = 61
                AfdelingUren = AfdelingUren + 1 : UI(AfdelingUren, 1) = ActieveKode
                UI(AfdelingUren, 2) = Temp2(Regel, iU5) : UI(AfdelingUren, 3) = "X"
                UI(AfdelingUren, 4) = Microsoft.VisualBasic.Right(Temp2(1, Kolom), 3)
                If Val(UI(AfdelingUren, 4)) < 99 Or Val(UI(AfdelingUren, 4)) > 199 Then
                  Fout = 7 : Exit For
                End If
                Oude = LK(4, CInt(UI(AfdelingUren, 4)) - 100)
                If Val(Temp2(Regel, Kolom)) = 30 Then 'optie bij code 30 als er in Loonkode AB staat, neemt Pelsalix Basis A waarde van Kode 30 uit Loonkode (bedrag of percentage)
                  Oude = LK(4, CInt(UI(AfdelingUren, 4)) - 100)
                End If

                ' Column 4 of LK for this code decides where the value goes: "J" at position 12,
                ' 14, 15 or 16, "D" or "Z" at 30, or a column 3 value of 20 or 21 puts it in field
                ' 5. Otherwise it goes in field 6, and "J" at position 11 or 13 also clears field
                ' 5.
                If Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 12, 1) = "J" Or
                  Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 14, 1) = "J" Or
                  Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 15, 1) = "J" Or
                  Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 16, 1) = "J" Or
                  Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 30, 1) = "D" Or
                  Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 30, 1) = "Z" Or
                  Val(LK(3, CInt(UI(AfdelingUren, 4)) - 100)) = 20 Or
                  Val(LK(3, CInt(UI(AfdelingUren, 4)) - 100)) = 21 Then
                  UI(AfdelingUren, 5) = Temp2(Regel, Kolom).Replace(",", ".") : UI(AfdelingUren, 6) = ""
                Else  'uren in veld J
                  If Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 11, 1) = "J" Or
                   Mid(LK(4, CInt(UI(AfdelingUren, 4)) - 100), 13, 1) = "J" Then
                    UI(AfdelingUren, 5) = "" : UI(AfdelingUren, 6) = Temp2(Regel, Kolom).Replace(",", ".")
                  Else
                    'overig genomen in veld J
                    UI(AfdelingUren, 6) = Temp2(Regel, Kolom).Replace(",", ".")
                  End If

                End If
                Oude = UI(AfdelingUren, 6)
                UI(AfdelingUren, 7) = ""
                ' Positive values in the *IMP7 and *IMP8 columns become fields 7 and 8.
                If Val(Temp2(Regel, iU6)) > 0 Then UI(AfdelingUren, 7) = Temp2(Regel, iU6).Replace(",", ".")
                UI(AfdelingUren, 8) = ""
                If Val(Temp2(Regel, iU7)) > 0 Then UI(AfdelingUren, 8) = Temp2(Regel, iU7).Replace(",", ".")
              End If
            Next Regel

            'Reserveringskodes
          ElseIf UCase(Microsoft.VisualBasic.Left(Temp2(1, Kolom), 8)) = "*RESVBIJ" Then
            ' Reservation columns: a final digit of 1 to 9 gives code "95" plus that digit, so
            ' "*RESVBIJ3" becomes 953 with the value in field 5; *RESVAF columns put it in field 6
            ' instead.
            Fase = 101
            GrensGescheiden = Microsoft.VisualBasic.Right(Temp2(1, Kolom), 1)
            If Val(GrensGescheiden) > 0 And Val(GrensGescheiden) < 10 Then
              For Regel = 2 To laatsteRegel
                If Val(Temp2(Regel, Kolom)) Then
                  AfdelingUren = AfdelingUren + 1 : UI(AfdelingUren, 1) = ActieveKode
                  UI(AfdelingUren, 2) = Temp2(Regel, iU5) : UI(AfdelingUren, 3) = "X"
                  UI(AfdelingUren, 4) = "95" & GrensGescheiden
                  UI(AfdelingUren, 5) = Temp2(Regel, Kolom).Replace(",", ".")
                  UI(AfdelingUren, 6) = ""
                  UI(AfdelingUren, 7) = ""
                End If
              Next Regel
            End If
          ElseIf UCase(Microsoft.VisualBasic.Left(Temp2(1, Kolom), 7)) = "*RESVAF" Then
            Fase = 201
            GrensGescheiden = Microsoft.VisualBasic.Right(Temp2(1, Kolom), 1)

            If Val(GrensGescheiden) > 0 And Val(GrensGescheiden) < 10 Then
              For Regel = 2 To laatsteRegel
                If Val(Temp2(Regel, Kolom)) Then
                  AfdelingUren = AfdelingUren + 1 : UI(AfdelingUren, 1) = ActieveKode
                  UI(AfdelingUren, 2) = Temp2(Regel, iU5) : UI(AfdelingUren, 3) = "X"
                  UI(AfdelingUren, 4) = "95" & GrensGescheiden
                  UI(AfdelingUren, 6) = Temp2(Regel, Kolom).Replace(",", ".")
                  UI(AfdelingUren, 5) = "" : UI(AfdelingUren, 7) = ""

                End If
              Next Regel
            End If
          End If

        Next Kolom
        UIlaatste = AfdelingUren
      Else


        ' Without *IMP1, every line's first seven columns are taken as fields 1 to 7 as they
        ' stand.
        Fase = 220
        For Regel = 1 To laatsteRegel
          For Kolom = 1 To 7
            UI(Regel, Kolom) = (Temp3(Regel, Kolom) & "").Replace(",", ".")
          Next
        Next
        UIlaatste = laatsteRegel

      End If

      'controle 1 : Er mag niet een bestand zijn geimporteerd die niet op dit scherm staat opgesteld
      Fase = 222
      Oude = ""

      Fase = 230
      ' Fout 7 from the column scan is kept; later checks overwrite Fout, so the last failure
      ' found sets the message, while iU1 keeps the first bad row.
      If Fout <> 7 Then Fout = 0
      For Regel = 1 To UIlaatste
        ' Accepted ranges: field 1 from 1 to 999, field 2 from 1 to 9999, field 4 from 100 to 959.
        If Val(UI(Regel, 1)) = 0 Then
          Fout = 1
          If iU1 = 0 Then iU1 = Regel
        End If
        If Val(UI(Regel, 1)) > 999 Then
          Fout = 1
          If iU1 = 0 Then iU1 = Regel
        End If

        If Val(UI(Regel, 2)) = 0 Then
          Fout = 2
          If iU1 = 0 Then iU1 = Regel
        End If
        If Val(UI(Regel, 2)) > 9999 Then
          Fout = 2
          If iU1 = 0 Then iU1 = Regel
        End If

        If Val(UI(Regel, 4)) = 0 Then
          Fout = 4
          If iU1 = 0 Then iU1 = Regel
        End If
        If Val(UI(Regel, 4)) < 100 Then
          Fout = 4
          If iU1 = 0 Then iU1 = Regel
        End If
        If Val(UI(Regel, 4)) > 959 Then
          Fout = 4
          If iU1 = 0 Then iU1 = Regel
        End If


        'controle 2 : bedragen mogen niet meer dan 1 punt bevatten
        Fase = 1810
        ' An amount in field 6 with more than one dot is refused.
        ErBnaam = UI(Regel, 6)
        If InStr(UI(Regel, 6), ".") > 0 Then
          Fase = 1811

          If UI(Regel, 6).IndexOf(".") <> UI(Regel, 6).LastIndexOf(".") Then
            Fout = 6
          End If

        End If
      Next Regel

      'controle 3  : Regels met dezelfde werkgever, werknemer en loonkode
      If Fout = 0 Then
        ' Two rows with the same employer, employee and code are refused, except codes 956 to 959.
        ' Exit For leaves aU1 and aU2 at the duplicate pair quoted in the message.
        Fase = 90
        For aU1 = 1 To UIlaatste - 1
          For aU2 = aU1 + 1 To UIlaatste
            If UI(aU2, 1) = UI(aU1, 1) And UI(aU2, 2) = UI(aU1, 2) And
               UI(aU2, 4) = UI(aU1, 4) Then
              If UI(aU2, 4) <> "959" And UI(aU2, 4) <> "958" And UI(aU2, 4) <> "957" And UI(aU2, 4) <> "956" Then
                Fout = 5 : Exit For
              End If
            End If
          Next aU2
          If Fout = 5 Then Exit For
        Next aU1
      End If

      'Loonkoden onder 200 blijven in de tabel UI, reserveringen 951 t/m 959 gaan naar Snim
      Fase = 80
      ' Rows are compacted through Temp3: codes below 200 stay in UI, 951 to 959 are added after
      ' the SnimL rows already present, and codes from 200 to 950 are dropped.
      If Fout = 0 Then
        For aU1 = 1 To UIlaatste
          If Val(UI(aU1, 4)) < 200 Then
            UIteller = UIteller + 1
            For aU2 = 1 To 7 : Temp3(UIteller, aU2) = UI(aU1, aU2) : Next aU2
          ElseIf Val(UI(aU1, 4)) >= 951 And Val(UI(aU1, 4)) <= 959 Then
            SnimL = SnimL + 1
            For aU2 = 1 To 7 : Snim(SnimL, aU2) = UI(aU1, aU2) : Next aU2
          End If
        Next aU1
        For aU1 = 0 To 5000 : For aU2 = 0 To 7 : UI(aU1, aU2) = "" : Next aU2 : Next
        For aU1 = 1 To UIteller
          For aU2 = 1 To 7 : UI(aU1, aU2) = Temp3(aU1, aU2) : Next aU2
        Next aU1
        UIlaatste = UIteller
      End If

      If Fout = 0 Then
        Fase = 200
        UrenImport = True
        Oude = "Import uren gelukt"

        If ImportUitvoeren = True Then
          Oude = Oude & vbCr
          Oude = Oude & "Met deze import mag u niet meer van werkgever veranderen tot u klaar bent."
        End If
        MsgBox(Oude, MsgBoxStyle.OkOnly, "LogiSal Import Uren") : Me.Refresh()
      ElseIf Fout = 5 Then
        Fase = 210
        Oude = "Import uren NIET AKKOORD."
        Oude = Oude & vbCr
        Oude = Oude & "Voor werknemer " & UI(aU1, 2) & " kan niet 2 x dezelfde loonkode " & UI(aU1, 4) & "  worden geimporteerd."
        Oude = Oude & vbCr
        Oude = Oude & "Dit kan ook betekenen dat deze werknemer 2 x in het sheet staat."
        Oude = Oude & vbCr
        Oude = Oude & "Regel " & aU1 & " is gelijk aan regel " & aU2 & " (regelnr gebaseerd op verticaal bestand)."
        Resp = MsgBox(Oude, MsgBoxStyle.OkOnly, "LogiSal Import Uren") : Me.Refresh()

      ElseIf Fout = 6 Then
        Fase = 211
        Oude = "Import uren NIET AKKOORD."
        Oude = Oude & vbCr
        Oude = Oude & "Er zijn bedragen gedetecteerd met 2 punten."
        Resp = MsgBox(Oude, MsgBoxStyle.OkOnly, "LogiSal Import Uren") : Me.Refresh()

      Else
        ' Any other failure reports the first bad row and the Fout number as the field.
        Resp = MsgBox("Import niet goed. Foute waarde op regel " & iU1 & " Veld " & Fout & ".",
            MsgBoxStyle.OkOnly, "LogiSal Import Uren") : Me.Refresh()
      End If
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - CmdUrenImport_click" : ErPres()
    End Try
  End Sub

  Private Sub GPeriode_TextChanged(sender As Object, e As EventArgs) Handles GPeriode.TextChanged

  End Sub

  Private Sub MebPerDatum_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MebPerDatum.MaskInputRejected

  End Sub

  Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
    Try
      ' An empty search shows the full cached list again.
      If txt_ZoekWg.Text.Length = 0 Then
        FillListWerkgevers()
        Exit Sub
      End If

      Dim gevondenWerkgevers As List(Of SelnoDor.objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
      FillListWerkgevers(gevondenWerkgevers)

    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - txt_ZoekWg_TextChanged" : ErPres()
    End Try
  End Sub

  Private Function FindWerkGevers(ByVal werkGever As SelnoDor.objListWerkGever) As Boolean
    Try
      GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
      ' Employers without a name never match. Otherwise the search text may appear anywhere in the
      ' number or name, in any case, so "01" matches both "012" and "101".
      If werkGever.naam = Nothing Then
        Return False
      End If

      If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper()) <> -1 Then
        Return True
      End If
      If werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper()) <> -1 Then
        Return True
      End If
      Return False
    Catch ex As Exception
      ErModule = "JalleToN - FrmKies - FindWerkGevers" : ErPres()
      Return False
    End Try
  End Function

End Class
