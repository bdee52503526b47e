' Lets the user pick an employer and a period, then exports one row per employee of that employer
' to a semicolon-separated CSV file. Load sorts and fills the employer list; the search box, the
' sort radio buttons and digit type-ahead in the list all refill or reselect it. Each selection
' stores the employer number in WgNr and in the settings. The export button reads the employee
' index, builds a StpEntry per employee from that employee's slip lines for the chosen period,
' flattens the entries into a DataTable by reflection and writes it through a save dialog. Most
' handlers share the global error fields Fase, ErBnaam and ErModule and report failures through
' ErPres instead of rethrowing.
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Reflection
Imports Newtonsoft.Json
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSal.objListWerkGever
Imports LogiSal.objListWerkNemer
Imports LogiSal.LogiSalDexItem

Public Class frm_01EmployerKies
    ''' <summary>
    ''' Cached full employer list. It is read from file only while empty, and search results are
    ''' filtered from it, so it is never replaced by a filtered subset.
    ''' </summary>
    Dim listWerkGevers As New List(Of objListWerkGever)
    ''' <summary>
    ''' Digits typed into the employer list since it last got focus, used for type-ahead selection
    ''' by number.
    ''' </summary>
    Dim searchFor As String
    ''' <summary>
    ''' False after a navigation key, so arrow or paging keys do not retrigger the type-ahead
    ''' selection.
    ''' </summary>
    Dim useSearch As Boolean = False
    Public TijdvakcodeDezeAangifte As String
    Public EmpT As Integer

    ''' <summary>
    ''' When True, the Shown handler closes the form right after Load has finished.
    ''' </summary>
    Dim cancelLoad As Boolean = False
    ''' <summary>
    ''' True until Load has filled the list. It stops the radio-button handler from refilling the
    ''' list, and the selection handler from resetting the last-opened employee, while Load sets up
    ''' the form.
    ''' </summary>
    Private fromLoad As Boolean = True

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            ' Clears VBLdoen before closing. Close then raises FormClosing and FormClosed, which
            ' run the application shutdown steps.
            Fase = 0
            ErBnaam = ""
            VBLdoen = False
            Close()
        Catch ex As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01EmployeeKies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' FormClosed fires after FormClosing, so quitingApplication is already True when
            ' SluitPrintenSlips runs.
            Fase = 9
            ErBnaam = ""
            SluitPrintenSlips()
        Catch ex As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-frm_01EmployeeKies_FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01EmployeeKies_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = True
        Catch ex As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-frm_01EmployeeKies_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frm_EmployeeKies_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter acts like Tab and moves to the next control, except in the two named controls,
            ' where Enter keeps its own meaning.
            If e.KeyCode = Keys.Enter Then
                If Not (Me.ActiveControl.Name = "txt_Zoek" Or Me.ActiveControl.Name = "lst_Werknemers") Then
                    SendKeys.Send("{TAB}")
                End If
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/printen-logisal")
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_EmployeeKies_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_EmployeeKies_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.Text = "Aansluiting adequate pensioenregeling " + ditJaar.ToString
            Dim s As String = ""
            s = s + "Kies hieronder de werkgever en de periode."
            s = s + Environment.NewLine
            s = s + Environment.NewLine
            s = s + "Onderin kunt u de sorteerwijze instellen."
            s = s + Environment.NewLine
            lblKop.Text = s

            ' "0" means sort by number and any other value means sort by name. Setting Checked
            ' here raises CheckedChanged, but fromLoad is still True, so the list is not filled
            ' twice.
            If instellingen.werkGeverVolgorde = "0" Then
                rdb_WerkGeverNummer.Checked = True
                rdb_WerkgeverNaam.Checked = False
            Else
                rdb_WerkGeverNummer.Checked = False
                rdb_WerkgeverNaam.Checked = True
            End If

            ' The first fill sets SelectedIndex, which raises SelectedIndexChanged while fromLoad
            ' is still True, so the stored last-opened employee is kept.
            FillListWerkgevers()
            fromLoad = False
        Catch ex As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-frm_EmployeeKies_Load"
            ErPres()
        End Try
    End Sub

    Private Sub rdb_WerkGeverNummer_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_WerkGeverNummer.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            If Not fromLoad Then
                ' Refills through the search handler so the current filter stays applied under the
                ' new sort order. The previously selected employer is found again through
                ' werkGeverLaatstGeopend.
                txt_ZoekWg_TextChanged(sender, e)        'de laatst geselecteerde moet geselecteerd blijven
            End If

            ' Both radio buttons are in one group, so toggling either one raises this handler, and
            ' the stored order follows this button's state.
            If rdb_WerkGeverNummer.Checked Then
                instellingen.werkGeverVolgorde = "0"
                gebruiker.werkGeverVolgorde = "0"
            Else
                instellingen.werkGeverVolgorde = "1"
                gebruiker.werkGeverVolgorde = "1"
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-rdb_WerkGeverNummer_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Without an argument it shows the cached full list, reading it from file on first use. With
    ''' an argument it shows the given search result. In both cases it sorts by the current radio
    ''' choice and reselects the last-opened employer.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Dim w As New objListWerkGever
        Dim lijst As List(Of objListWerkGever)
        Dim teller As Integer
        Dim selectedIndex As Integer
        Try
            ErBnaam = ""
            Fase = 0

            lst_WerkGevers.Items.Clear()

            If listWerkGeversFromSearch Is Nothing Then
                If listWerkGevers.Count = 0 Then
                    listWerkGevers = w.ReadFile(instellingen, gebruiker, "")
                    lijst = listWerkGevers
                Else
                    lijst = listWerkGevers
                End If
            Else
                lijst = listWerkGeversFromSearch
            End If

            w.Sorteer(lijst, rdb_WerkGeverNummer.Checked)

            For Each werkgever As objListWerkGever In lijst
                ' The selected index defaults to 0 when no employer matches the last-opened
                ' number. With duplicate numbers, the last match wins.
                teller += 1
                lst_WerkGevers.Items.Add(werkgever.nummer & " " & werkgever.naam)
                If werkgever.nummer = instellingen.werkGeverLaatstGeopend Then
                    selectedIndex = teller - 1
                End If
            Next

            If lst_WerkGevers.Items.Count > 0 Then
                ' After Items.Clear the index is -1, so this assignment always raises
                ' SelectedIndexChanged, which sets WgNr before the licence check below reads it.
                lst_WerkGevers.SelectedIndex = selectedIndex
            End If

            'komt hier na sluiten vestiging
            'kleinelicentie bevat null na installatie
            'kleinelicentie bevat vestiging na sluiten
            'kleinelicentie bevat lege string na opheffen vestiging
            If instellingen.kleineLicentie <> Nothing Then
                ' In Visual Basic, comparing a string with Nothing also treats "" as Nothing, so
                ' this check is skipped for both. Otherwise the demo flag is off only when the
                ' licence value equals the selected employer number.
                If instellingen.kleineLicentie = WgNr Then
                    DemoVersie = False
                Else
                    DemoVersie = True
                End If
            End If

        Catch ex As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-FillListWerkgevers"
            ErPres()
        End Try
    End Sub


    Private Sub lst_WerkGevers_GotFocus(sender As Object, e As EventArgs) Handles lst_WerkGevers.GotFocus
        ' vaste tekst uit items voor zoeken
        Try
            Fase = 0
            ErBnaam = ""
            ' Each time the list gets focus, a fresh type-ahead sequence starts.
            searchFor = ""
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_GotFocus"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyDown
        ' bij gebruik pijltoetsen definitief zoeken uitzetten
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or
               e.KeyCode = Keys.Right Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or
               e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lst_WerkGevers.KeyPress
        Try
            ' Digits are collected and marked handled, which suppresses the list box's own
            ' first-character search. Other characters keep their default behaviour and are not
            ' collected.
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor += e.KeyChar
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_KeyPress"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyUp(sender As Object, e As KeyEventArgs) Handles lst_WerkGevers.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            'indien korter dan 3 geen reactie
            If searchFor.Length >= 3 And useSearch Then
                SelectItem(lst_WerkGevers, searchFor, 3)
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - lst_WerkGevers_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_WerkGevers.SelectedIndexChanged
        Dim w As New objListWerkNemer
        Try
            Fase = 0
            ErBnaam = ""
            If lst_WerkGevers.SelectedIndex = -1 Then Exit Sub

            ' The employer number is taken as the first three characters of the item text. An item
            ' "012 Name" gives "012". Text shorter than three characters makes Substring throw,
            ' and ErPres reports it.
            WgNr = lst_WerkGevers.Items(lst_WerkGevers.SelectedIndex).ToString.Substring(0, 3)
            instellingen.werkGeverLaatstGeopend = WgNr
            If Not fromLoad Then
                ' A user-made change of employer resets the last-opened employee to "0". During
                ' Load it is kept.
                instellingen.werkNemerLaatstGeopend = "0"
            End If
            lcSchrijfGebruikerEnInstellingen()

            ' The employer master data is read, and a value from it is passed to the period field,
            ' only while an export is running.
            If VBLdoen Then
                LeesWgStam()
                GPeriode.AddValue(WG(27))
            End If

        Catch ex As Exception
            ErModule = "PrintenSlips-frm_EmployeeKies-lst_WerkGevers_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub


    Private Sub frm_01EmployeeKies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If cancelLoad Then
                Me.Close()
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - frm_01EmployeeKies_Shown"
            ErPres()
        End Try
    End Sub

    Private Sub txt_ZoekWg_TextChanged(sender As Object, e As EventArgs) Handles txt_ZoekWg.TextChanged
        Try
            If txt_ZoekWg.Text.Length = 0 Then
                FillListWerkgevers()
            Else
                ' Case-insensitive substring match on number or name against the full cached list.
                ' An empty box shows the whole list again.
                Dim x As List(Of objListWerkGever) = listWerkGevers.FindAll(AddressOf FindWerkGevers)
                FillListWerkgevers(x)
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - txt_ZoekWg_TextChanged"
            ErPres()
        End Try
    End Sub

    Private Function FindWerkGevers(werkGever As objListWerkGever) As Boolean
        Try
            Fase = 0
            ErBnaam = ""
            ' Because "" equals Nothing in Visual Basic, employers with an empty name only match
            ' the search on their number.
            If werkGever.nummer.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            ElseIf werkGever.naam = Nothing Then
                Return False
            ElseIf werkGever.naam.ToUpper.IndexOf(txt_ZoekWg.Text.ToUpper) <> -1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - FindWerkGevers"
            ErPres()
            Return False
        End Try
    End Function

    Private Sub btn_VBLdoen_Click(sender As Object, e As EventArgs) Handles btn_VBLdoen.Click
        Try
            periodeKeuze = GPeriode.GetalAsInteger
            ' Periods outside 1 to 99 end the click without any message. The LostFocus check on
            ' the period field gives the feedback instead.
            If periodeKeuze < 1 Or periodeKeuze > 99 Then Exit Sub

            ' VBLdoen stays True for the whole export and is reset on both the success path and
            ' the error path.
            VBLdoen = True
            Oude = WgNr

            Dim items As List(Of StpEntry) = GetStpEntries()
            Dim dataTable As System.Data.DataTable = ToDataTable(Of StpEntry)(items)
            ToCSV(dataTable)

            VBLdoen = False
            MessageBox.Show("Klaar")
        Catch ex As Exception
            VBLdoen = False
            ErModule = "PrintenSlips - frm_EmployeeKies - btn_VBLdoen"
            ErPres()
        End Try
    End Sub

    Private Sub GPeriode_LostFocus(sender As Object, e As EventArgs) Handles GPeriode.LostFocus
        Try
            ' Val gives 0 for non-numeric text, so such text is also rejected and replaced by
            ' "01". A value above 99 is kept, but focus is sent back to the field.
            If Val(GPeriode.Text) <= 0 Or Val(GPeriode.Text) > 99 Then
                MessageBox.Show("Periode 1 t/m 99 is geldig.", "Periode invoer geweigerd.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If Val(GPeriode.Text) = 0 Then
                    GPeriode.Text = "01"
                End If
                Me.GPeriode.Focus()
                periodeKeuze = GPeriode.GetalAsInteger
            End If
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_EmployeeKies - gperiode.lostfocus"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Makes one column per public instance property and one row per item, with values in the same
    ''' property order as the columns.
    ''' </summary>
    Public Shared Function ToDataTable(Of T)(items As List(Of T)) As DataTable
        Dim data As New DataTable(GetType(T).Name)

        'Get all the properties
        Dim Props As PropertyInfo() = GetType(T).GetProperties(BindingFlags.Public Or BindingFlags.Instance)

        For Each prop As PropertyInfo In Props
            'Defining type of data column gives proper data table 
            Dim colType As Type = If((prop.PropertyType.IsGenericType AndAlso prop.PropertyType.GetGenericTypeDefinition() Is GetType(Nullable(Of))), Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType)

            data.Columns.Add(prop.Name, colType)
        Next

        For Each item As T In items
            Dim values As Object() = New Object(Props.Length - 1) {}
            For i As Integer = 0 To Props.Length - 1
                values(i) = Props(i).GetValue(item, Nothing)
            Next

            data.Rows.Add(values)
        Next

        Return data
    End Function
    ''' <summary>
    ''' Fields are separated by ';' and rows by the writer's NewLine. A value is wrapped in double
    ''' quotes only when it contains a comma or a ';'. A DBNull gives an empty field, but its
    ''' separator is still written so the columns stay aligned. An existing file is overwritten, and
    ''' nothing is written if the dialog is cancelled.
    ''' </summary>
    Public Shared Sub ToCSV(dtDataTable As DataTable)
        Dim sw As StreamWriter
        Dim sf As SaveFileDialog = New SaveFileDialog With {
            .Filter = "CSV file (*.csv)|*.csv| All Files (*.*)|*.*"
        }
        If sf.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            sw = New StreamWriter(sf.FileName, False)
            'headers
            For i As Integer = 0 To dtDataTable.Columns.Count - 1
                ' Writing the DataColumn itself outputs its ToString, which is the column name.
                ' Header names are never quoted.
                sw.Write(dtDataTable.Columns(i))
                If i < dtDataTable.Columns.Count - 1 Then
                    sw.Write(";")
                End If
            Next
            sw.Write(sw.NewLine)
            For Each dr As DataRow In dtDataTable.Rows
                For i As Integer = 0 To dtDataTable.Columns.Count - 1
                    If Not Convert.IsDBNull(dr(i)) Then
                        Dim value As String = dr(i).ToString()
                        If value.Contains(",") OrElse value.Contains(";") Then
                            value = String.Format("""{0}""", value)
                            sw.Write(value)
                        Else
                            sw.Write(dr(i).ToString())
                        End If
                    End If
                    If i < dtDataTable.Columns.Count - 1 Then
                        sw.Write(";")
                    End If
                Next
                sw.Write(sw.NewLine)
            Next
            sw.Close()
        End If
    End Sub

    ''' <summary>
    ''' Works from the SL array as it stands after LeesEmpStam and skips employees whose SL(1, 2) is
    ''' blank. GetStpEntries reads the slips per period from file instead.
    ''' </summary>
    Public Function GetStpEntries_old() As List(Of StpEntry)
        Dim result = New List(Of StpEntry)
        LeesEmpDex()
        LeesWgStam()
        For teller = 1 To EmpLaatste
            EmpNr = Strings.Left(EmpDex(teller), 4)
            LeesEmpStam()
            Dim wnInternNr As String = StringExtensions.Right($"00{SL(1, 2)}", 2)

            If Not String.IsNullOrWhiteSpace(SL(1, 2)) Then
                Dim stpEntry As StpEntry = StpMethods.GetPopulatedStpEntry(EmpNr, Emp, WG, SL)
                If stpEntry IsNot Nothing Then result.Add(stpEntry)
            End If
        Next

        Return result
    End Function

    Public Function GetStpEntries() As List(Of StpEntry)
        Dim result = New List(Of StpEntry)
        LeesEmpDex()
        LeesWgStam()
        For teller = 1 To EmpLaatste
            ' The first four characters of each index entry give the employee number, which
            ' LeesEmpStam and GetSlips both use.
            EmpNr = Strings.Left(EmpDex(teller), 4)
            LeesEmpStam()
            Dim slips As String(,) = GetSlips(WgNr, EmpNr, periodeKeuze.ToString)
            Dim stpEntry As StpEntry = StpMethods.GetPopulatedStpEntry(EmpNr, Emp, WG, slips)
            ' Employees for whom GetPopulatedStpEntry returns Nothing are left out of the export.
            If stpEntry IsNot Nothing Then result.Add(stpEntry)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Returns one row per slip line for the period and 15 fields per row. If the file is missing
    ''' or no lines match, it returns a single empty row, not an empty array.
    ''' </summary>
    Private Function GetSlips(wgNr As String, wnNr As String, Optional periodStr As String = "") As String(,)
        Dim result As String(,) = New String(0, 14) {}

        ' For example, wgNr "012" and wnNr "0005" give Pad & "012\012SL0005.dat".
        Dim filePath = Pad & wgNr & "\" & wgNr & "SL" & wnNr & ".dat"
        If Not File.Exists(filePath) Then Return result
        Dim linesArray As String() = GetSlipsByPeriod(File.ReadAllLines(filePath), periodStr)
        If linesArray.Length = 0 Then Return result

        Dim UBLinesArray As Integer = UBound(linesArray)
        If (UBLinesArray = -1) Then Return result
        result = New String(UBound(linesArray), 14) {}
        For i As Integer = 0 To UBLinesArray
            Dim line As String = linesArray(i).Replace("""", "")
            For j As Integer = 0 To 14
                ' Quotes are stripped first and only the first 15 fields are kept. A line with
                ' fewer than 15 fields throws here, and btn_VBLdoen_Click reports the exception.
                result(i, j) = line.Split(";"c)(j)
            Next
        Next
        Return result
    End Function

    Private Function GetSlipsByPeriod(linesArray As String(), period As String) As String()
        ' Pads to two digits: "3" becomes "003" and then "03", while "12" stays "12". Period "00"
        ' returns the lines unchanged, with their quotes left in.
        period = StringExtensions.Right($"00{period}", 2)

        If period = "00" Then Return linesArray

        Dim result As New List(Of String)
        Dim arrayUb = UBound(linesArray)

        Dim isPeriodLine As Boolean
        For i As Integer = 0 To arrayUb
            Dim line As String = linesArray(i).Replace("""", "")
            ' Each STARTSLIP line decides whether it and every following line, up to the next
            ' STARTSLIP, are kept. Lines before the first STARTSLIP are dropped because the flag
            ' starts False.
            If line.StartsWith("STARTSLIP;") Then
                isPeriodLine = period = "00" OrElse line.StartsWith($"STARTSLIP;{period};")
            End If
            If isPeriodLine Then result.Add(line)
        Next

        Return result.ToArray
    End Function

    ''' <summary>
    ''' Clears SL and refills it from row 1 with columns 1 to 15 of the lsf rows that belong to
    ''' slips dated inside the requested period.
    ''' </summary>
    Private Sub RepopulateSL(requestedPeriodNo As Integer)
        Dim isPeriodLine As Boolean
        Dim count As Integer
        Dim nextSoort As String
        For i = 0 To 150
            For t = 0 To 15
                SL(i, t) = ""
            Next
        Next
        LeesSlipFile(WgNr, EmpNr)
        isPeriodLine = False
        count = 0

        For ubLimit = 1 To UBound(lsf)
            If lsf(ubLimit, 1) = "STARTSLIP" Then
                ' The slip date sits in column 3 of the STARTSLIP row. That row's result applies
                ' to the rows after it until the next STARTSLIP.
                isPeriodLine = IsSlipFromRequestedPeriod(lsf(ubLimit, 3), requestedPeriodNo)
            End If
            If isPeriodLine Then
                Dim soort As String = lsf(ubLimit, 1)
                If ubLimit < UBound(lsf) Then
                    nextSoort = lsf(ubLimit + 1, 1)
                Else
                    nextSoort = ""
                End If
                ' A matching slip's EINDESLIP ends the copy unless another STARTSLIP follows
                ' directly. In that case the EINDESLIP row is copied and the next slip is tested
                ' in turn.
                If soort = "EINDESLIP" AndAlso nextSoort <> "STARTSLIP" Then Exit For
                count += 1
                For i = 1 To 15
                    SL(count, i) = lsf(ubLimit, i)
                Next
            End If
        Next
    End Sub

    Private Function IsSlipFromRequestedPeriod(slipDateString As String, requestedPeriodNo As Integer) As Boolean
        Try
            Dim periodDateRange = StpMethods.GetPeriodDateRange(requestedPeriodNo.ToString)
            If periodDateRange Is Nothing Then Return False
            ' With a Nothing provider, the current culture is used, including its date separator
            ' for "/". Text that does not fit the day/month/year pattern throws and ends up in the
            ' Catch.
            Dim slipDate As Date = Date.ParseExact(slipDateString, "dd/MM/yyyy", Nothing)
            If Not IsDate(slipDate) OrElse slipDate = DateTime.MinValue Then Return False
            ' Both ends of the period's date range are inclusive.
            If slipDate >= periodDateRange.StartDate AndAlso slipDate <= periodDateRange.EndDate Then Return True
        Catch ex As Exception
            ' Developers get the exception rethrown. Everyone else gets it reported and a False
            ' result.
            If IsDeveloper() Then Throw ex
            ErModule = "LogisalModule - frm_01EmployerKies - IsSlipFromRequestedPeriod"
            ErPres()
        End Try
        Return False
    End Function

End Class
