' Lets the user move employer entries between a left list of available employers and a right list
' chosen for export, and then opens the export form. The left ListBox mirrors the array WGdex with
' its count WGDexlaatste, and the right ListBox mirrors Selx with its count SelLaatste. Every move
' rewrites those arrays first and then refills the lists through VulLinks and VulRechts, sorting
' with SorteerLinks or SorteerRechts where order could break. Load copies the sorted starting
' WGdex into OorsprDex so that the two 'all' buttons can rebuild either side from it. Each handler
' resets Fase and ErBnaam, and on an exception it names its location in ErModule before calling
' ErPres.
Imports SelnoDor

Public Class frm_KiesWerkGever

    '' Zoekstring voor alfabetische zoek anders naar nummer.
    Private listWerkGevers As New List(Of SelnoDor.objListWerkGever)
    ''' <summary>
    ''' Digits typed into the employer list accumulate here, and the text is emptied whenever that
    ''' list gets focus.
    ''' </summary>
    Private searchFor As String
    ''' <summary>
    ''' False after a navigation key (arrows, page keys, Home, End) and True after any other key in
    ''' the employer list.
    ''' </summary>
    Private useSearch As Boolean = False
    ''' <summary>
    ''' Copy of the sorted starting employer entries, taken at the end of Load, from which the 'all'
    ''' buttons rebuild either side; entries sit in slots 1 to 1000 and index 0 stays unused.
    ''' </summary>
    Private OorsprDex(1000) As String
    Private OorLaatste As Integer

    ''' <summary>
    ''' True only while Load runs; it becomes False once loading finishes without an exception.
    ''' </summary>
    Private fromLoad As Boolean = True

    ''' <summary>
    ''' Informeren dat deze applicatie niet meer gebruikt wordt binnen Selnodor
    ''' Afsluiten van de applicatie
    ''' </summary>
    Private Sub InformUseAndQuitApplication()
        ' Shows a message box saying the module is no longer used, then asks the application to
        ' exit.
        Dim Wapresvar As String
        Dim Bericht As String

        Bericht = "Deze module wordt niet meer gebruikt in Selnodor."
        Wapresvar = "Selnodor - ongebruikte module"

        MsgBox(Bericht, vbOKOnly, Wapresvar)
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Runs the one-time startup, builds the instructions label, fills and sorts the left list and
    ''' keeps a backup of it; the notice from InformUseAndQuitApplication comes before all of this.
    ''' </summary>
    Private Sub frm_KiesWerkGever_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InformUseAndQuitApplication()
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' werken in oude programma (In en Uitdienst)
            If GeneralFunctions.StarterAlGedaan = False Then
                GeneralFunctions.Oude = "exportsz"
                GeneralFunctions.StartAltijd()
                Starter()
                GeneralFunctions.StarterAlGedaan = True
            End If
            GeneralFunctions.Oude = ""

            Dim wat As String
            Dim versie As String
            versie = My.Application.Info.Version.ToString
            Me.Text = "Export Nmbrs"

            ' Each line ends in vbCr so the label shows the instructions one per line, with the
            ' assembly version near the end.
            wat = "Export van werkgevers en werknemers van SelnoDor naar Nmbrs. " & vbCr
            wat = wat & "Selecteer links de werkgevers en klik op >. (wij adviseren export per stuk)" & vbCr
            wat = wat & "Houdt rekening met de reserveringen (die komen in het scherm hierna). " & vbCr
            wat = wat & "Als u 1 wg (tegelijk) exporteert dan kunt u het bedrijfsnummer opgeven. " & vbCr
            wat = wat & "Bij meer wg's tegelijk kunnen de reserveringen verschillen en verstorend werken. " & vbCr
            wat = wat & "Versie " & versie & vbCr
            wat = wat & ". "
            lbl_FormTitle.Text = wat

            ' Sorting and filling happen before the backup below, so OorsprDex receives the
            ' entries in sorted order.
            Call FillListWerkgevers()
            ' '
            ' BACKUP Dexarray voor terughalen
            ' '
            For wgloop = 1 To WGDexlaatste
                OorsprDex(wgloop) = WGdex(wgloop)
            Next
            Me.OorLaatste = SelnoDor.GeneralFunctions.WGDexlaatste

            fromLoad = False
        Catch ex As Exception
            ErModule = "ExportSZ - frm_KiesWerkGever - frm_KiesWerkGever_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_KiesWerkGever_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - frm_KiesWerkGever_FormClosing"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves focus as Tab would, and F1 or F2 opens the help page; in both cases the key is
    ''' marked handled.
    ''' </summary>
    Private Sub frm_KiesWerkGever_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/lijst-werknemers-diverse-sorteringen")
                e.Handled = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkgever - FrmKeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.QuitApplication()
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - cmd_Einde_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the left list, sorts WGdex in place and then shows its entries.
    ''' </summary>
    Private Sub FillListWerkgevers(Optional ByVal listWerkGeversFromSearch As List(Of objListWerkGever) = Nothing)
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 0
            ' maak de tabel leeg: bij new in werken toevoegen doe zelfde
            lstWgs.Items.Clear()
            SorteerLinks()
            VulLinks()

        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - FillListWerkgevers"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' This handles the OK button: it sorts the chosen employers, opens the export form and hides
    ''' this form instead of closing it.
    ''' </summary>
    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_OK.Click
        Try
            GeneralFunctions.Fase = 0
            ' Here the error context gets the current employer number WgNr instead of an empty
            ' string.
            GeneralFunctions.ErBnaam = GeneralFunctions.WgNr
            SorteerRechts()
            Dim KiezenWwhDat As New frm_Export
            KiezenWwhDat.Show()
            Me.Visible = False

        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - cmd_Print_Click"
            GeneralFunctions.ErPres()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub lst_WerkGevers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            searchFor = "" ' Bij gotfocus altijd wissen...
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - lst_WerkGevers_GotFocus"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Navigation keys switch searching off, and any other key switches it on.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right _
        Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
                useSearch = False
            Else
                useSearch = True
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - lst_WerkGevers_KeyDown"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub lst_WerkGevers_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Toelaten van de getallen 0 t/m 9! geen characters
            If e.KeyChar >= "0" And e.KeyChar <= "9" Then
                searchFor = searchFor & CStr(e.KeyChar)
                e.Handled = True
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - lst_WerkGevers_KeyPress"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Opens the export form and hides this one without sorting the chosen employers first.
    ''' </summary>
    Private Sub cmd_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ExportWnById As New frm_Export
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ExportWnById.Show()
            Me.Visible = False

        Catch ex As Exception
            GeneralFunctions.ErModule = "PrintWerkNemerGegevens-frm_KiesWerkGever-cmd_Export_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Asks for an access code once the form first appears, and then picks demo mode or full mode
    ''' or ends the program.
    ''' </summary>
    Private Sub frm_KiesWerkGever_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Dim echt As String
            Dim Txt As String
            Dim Caption As String
            Dim [Default] As String

            Caption = "Export Nmbrs"
            Txt = "Voor deze module worden extra kosten in rekening gebracht."
            Txt = Txt & Environment.NewLine
            Txt = Txt & "Geef code of type DEMO (deze exporteert 1 werknemer van 1 werkgever naar keuze)."
            Txt = Txt & Environment.NewLine
            Txt = Txt & "Bel met 000-0000000 en vraag naar Anna de Vries of Kees Bakker voor informatie over deze extra module."
            Txt = Txt & Environment.NewLine
            Txt = Txt & ""

            ' An empty answer is replaced by this default, which matches neither accepted answer
            ' below.
            [Default] = "0"      ' Set the default value.
            ' Display message, title, and default value.
            echt = Interaction.InputBox(Txt, Caption, [Default])

            If echt Is "" Then
                echt = [Default]
            End If
            ' DEMO is compared case-insensitively, so demo or Demo also set NmDemo to True. The
            ' single numeric code sets it to False, and any other answer reaches End, which stops
            ' the whole program at once.
            If echt.ToUpper = "DEMO" Then
                NmDemo = True
                Exit Sub
            ElseIf echt = "42587" Then
                NmDemo = False
            Else
                End
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - frm_KiesWerkGever_Shown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Moves each employer selected on the left into Selx. Example: WGdex holds A, B, C and B is
    ''' selected; temp becomes A, C with RecNr 2, Selx gains B at position SelLaatste plus one, and
    ''' WGdex is rebuilt as A, C with WGDexlaatste 2.
    ''' </summary>
    Private Sub cmdVoegToe_Click(sender As System.Object, e As System.EventArgs) Handles cmdVoegToe.Click
        Dim RecNr As Integer
        Dim temp() As String
        Dim sel As String

        ''toevoegen van werkgever naar te exporteren wgs.
        Try
            RecNr = 0
            ReDim temp(1000)

            For Each sel In lstWgs.SelectedItems
                RecNr = 0
                ReDim temp(1000)
                For wgloop = 1 To WGDexlaatste
                    ' Every entry equal to sel is left out, so duplicates of the same text all
                    ' leave the left side at once.
                    If Not sel = WGdex(wgloop) Then
                        RecNr = RecNr + 1
                        temp(RecNr) = WGdex(wgloop)
                    End If
                Next wgloop
                'laatste index van de te exporteren wgs +1
                'dus eerste plaats is 1 
                SelLaatste = SelLaatste + 1
                Selx(SelLaatste) = sel

                ' WGdex is rebuilt from temp, which keeps the entries packed from index 1 with no
                ' gaps.
                WGDexlaatste = 0
                ReDim WGdex(1000)

                For wgloop = 1 To RecNr
                    WGDexlaatste = WGDexlaatste + 1
                    WGdex(WGDexlaatste) = temp(wgloop)
                Next wgloop

                ' Positions after the last kept entry are set to empty strings.
                For wgloop = RecNr + 1 To 1000
                    WGdex(wgloop) = ""
                Next wgloop
            Next
            ' vullen nieuwe lijst--
            VulLinks()
            ' The left list is refilled only after the loop, so the selection being enumerated
            ' does not change partway through. The left side needs no new sort because removing
            ' entries keeps its order, but appended entries on the right do need one.
            SorteerRechts()
            VulRechts()

        Catch EX As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - SubVoegToe"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Moves each employer selected on the right back into WGdex, mirroring cmdVoegToe. The entry
    ''' is appended to WGdex and dropped from Selx, which is rebuilt packed from index 1.
    ''' </summary>
    Private Sub cmdVerwijder_Click(sender As System.Object, e As System.EventArgs) Handles cmdVerwijder.Click
        Dim RecNr As Integer
        Dim temp() As String
        Dim sel As String
        Try

            RecNr = 0
            ReDim temp(1000)

            For Each sel In lstSel.SelectedItems
                RecNr = 0
                ReDim temp(1000)
                For wgloop = 1 To SelLaatste
                    If Not sel = Selx(wgloop) Then
                        RecNr = RecNr + 1
                        temp(RecNr) = Selx(wgloop)
                    End If
                Next wgloop
                'eerste index van de te exporteren wgs
                'dus eerste plaats is 1 
                WGDexlaatste = WGDexlaatste + 1
                ' The returned entry lands after the last left entry and is out of order, which is
                ' why SorteerLinks runs before the left list is refilled.
                WGdex(WGDexlaatste) = sel

                SelLaatste = 0
                ReDim Selx(1000)

                For wgloop = 1 To RecNr
                    SelLaatste = SelLaatste + 1
                    Selx(SelLaatste) = temp(wgloop)
                Next wgloop
                'alle blanco's opnieuw vullen
                For wgloop = RecNr + 1 To 1000
                    Selx(wgloop) = ""
                Next wgloop

            Next
            ' vullen nieuwe lijst--
            SorteerLinks()
            VulLinks()
            ' Selx is shown without a new sort, because removals keep its existing order.
            VulRechts()

        Catch EX As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - SubVoegToe"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the left ListBox from WGdex positions 1 to WGDexlaatste; with a count of 0 the list
    ''' stays empty.
    ''' </summary>
    Private Sub VulLinks()
        Dim ie As Integer
        Try
            lstWgs.Items.Clear()
            For ie = 1 To WGDexlaatste
                lstWgs.Items.Add(WGdex(ie))
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - VulLinks"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the right ListBox from Selx positions 1 to SelLaatste; with a count of 0 the list
    ''' stays empty.
    ''' </summary>
    Private Sub VulRechts()
        Dim ie As Integer
        Try
            lstSel.Items.Clear()

            For ie = 1 To SelLaatste
                lstSel.Items.Add(Selx(ie))

            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - VulRechts"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Exchange sort of WGdex positions 1 to WGDexlaatste: each position val1 is swapped with any
    ''' later entry that compares smaller as text, so it ends up holding the smallest remaining
    ''' value. Because the comparison is on strings, the numbers 9, 10, 2 sort as 10, 2, 9.
    ''' </summary>
    Private Sub SorteerLinks()
        Dim ie As String
        Dim val1 As Integer
        Dim val2 As Integer

        Try
            ie = ""
            For val1 = 1 To WGDexlaatste
                For val2 = val1 To WGDexlaatste
                    If WGdex(val2) < WGdex(val1) Then
                        ie = WGdex(val1)
                        WGdex(val1) = WGdex(val2)
                        WGdex(val2) = ie
                    End If
                Next
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - Sorteerlinks"
            GeneralFunctions.ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' The same exchange sort as SorteerLinks, applied to Selx positions 1 to SelLaatste.
    ''' </summary>
    Private Sub SorteerRechts()
        Dim ie As String
        Dim val1 As Integer
        Dim val2 As Integer

        Try
            ie = ""
            For val1 = 1 To SelLaatste
                For val2 = val1 To SelLaatste
                    If Selx(val2) < Selx(val1) Then
                        ie = Selx(val1)
                        Selx(val1) = Selx(val2)
                        Selx(val2) = ie
                    End If
                Next
            Next
        Catch ex As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - SorteerRechts"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Puts every backed-up employer on the right and empties the left. Selx is refilled from
    ''' OorsprDex and WGdex is cleared, so entries that were already chosen are not doubled.
    ''' </summary>
    Private Sub cdmToevoegAll_Click(sender As System.Object, e As System.EventArgs) Handles cdmToevoegAll.Click
        Try
            lstSel.Items.Clear()
            lstWgs.Items.Clear()
            ReDim Selx(1000)
            SelLaatste = 0
            ReDim WGdex(1000)
            WGDexlaatste = 0
            For wgloop = 1 To OorLaatste
                Selx(wgloop) = OorsprDex(wgloop)
                ' SelLaatste takes OorLaatste on each pass; with an empty backup the loop does not
                ' run and the count stays 0.
                SelLaatste = OorLaatste
            Next
            ' vullen nieuwe lijst--
            VulRechts()

        Catch EX As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - CmdToevoegAll"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Empties the right side and copies the backup into WGdex, so the left list shows all
    ''' employers again in the sorted order in which the backup was taken.
    ''' </summary>
    Private Sub cmdVerwijderAll_Click(sender As System.Object, e As System.EventArgs) Handles cmdVerwijderAll.Click
        Try
            lstSel.Items.Clear()
            lstWgs.Items.Clear()
            ReDim Selx(1000)
            SelLaatste = 0
            For wgloop = 1 To OorLaatste
                WGdex(wgloop) = OorsprDex(wgloop)
                WGDexlaatste = OorLaatste
            Next
            '--------vullen nieuwe lijst--
            VulLinks()

        Catch EX As Exception
            GeneralFunctions.ErModule = "ExportSZ - frm_KiesWerkGever - CmdVerwijderAll"
            GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
