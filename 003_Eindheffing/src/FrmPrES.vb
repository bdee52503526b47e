' Builds a C1PrintDocument preview of booked Eindheffing or Afdrachtvermindering rows, choosing
' the report by instellingen.keuzeMenu. The user can then print it, open the print dialog, save it
' as a PDF or mail it as a PDF attachment. Loading the form sets colours and margins and then
' calls PrintDoc1, which adds a title block, a spacer and one data table to the shared CP and
' gives it to the Prev control. The rows come from the shared arrays EHB/EHBLaatste or
' SB/SBlaatste. The print, setup, PDF and mail handlers all work on that same CP, so it is built
' before they are used, and each handler reports failures through ErModule and ErPres.
Imports C1.C1Preview
Imports SelnoDor.GeneralFunctions
Imports SelnoDor
Imports System.Drawing.Printing
Imports System.IO

Public Class FrmPrES
#Region "Print"
    ''' <summary>
    ''' The one document shared by the build routines and by the print, setup, PDF and mail
    ''' handlers. Content is appended to its Body, so building it a second time would add a second
    ''' copy.
    ''' </summary>
    Dim CP As New C1.C1Preview.C1PrintDocument

    Dim TKopT As String
    Dim TBrT As String
    Dim Kopjes(12) As String
    Dim Kol As Integer, Rij As Integer

    ''' <summary>
    ''' Supplies header/footer, margin and preview-control helpers. reportItems is replaced with the
    ''' default layout items in FrmPrES_Load before PrintDoc1 uses it.
    ''' </summary>
    Private ReportFunctions As New ReportFunctions
    Private reportItems As New ReportLayOutItems
    ''' <summary>
    ''' True while the Control key is held down, set in KeyDown and cleared in KeyUp.
    ''' FrmPrES_MouseWheel zooms only while it is True.
    ''' </summary>
    Private CtrlIsIn As Boolean

    ''' <summary>
    ''' Only clears ErBnaam, so no stale file or context name is carried into a later error report.
    ''' </summary>
    Public Sub LaadStart()
        ErBnaam = ""
    End Sub

    ''' <summary>
    ''' Fills CP in a fixed order: document info and page settings, then header/footer, title block,
    ''' a 2 mm spacer and one table. It then reflows CP and gives it to Prev. Fase is raised step by
    ''' step so that an error report shows how far the build got.
    ''' </summary>
    Private Sub PrintDoc1()
        Try
            ErBnaam = ""

            Fase = 0
            Fase = 711
            CP.DocumentInfo.Title = "Renvofen DN print"
            CP.DocumentInfo.Subject = "Eindheffing of Subsidie"
            ' Shrink scaling lets the printer reduce a page that does not fit the paper instead of
            ' cutting it off.
            Prev.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.Shrink
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = PaperKind.A4
            Fase = 3
            CP.DefaultUnit = C1.C1Preview.UnitTypeEnum.Mm
            ' Header/footer data is fetched into Kop and applied before any body content is added,
            ' so every generated page carries it.
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)
            ' Drukt de kop
            PrintKopTabel()

            PrintLegeHoogteMM(2)

            Fase = 4
            ' Menu choice "20" gets the Eindheffing table, and every other value gets the SB
            ' table, although PrintKopTabel titles only "20" and "21".
            If instellingen.keuzeMenu = "20" Then

                PrintTabelEH()
            Else
                PrintTabelSubs()

            End If

            ' Reflow lays out the pages before the document is assigned, so the preview shows the
            ' finished page layout.
            CP.Reflow()
            Prev.Document = CP
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - Sub PrintDoc1"
            ErPres()
        End Try
    End Sub   ' Sub PrintDoc1

    ''' <summary>
    ''' Copies the EHB rows into a string grid with a header row and renders it as a 13-column
    ''' table, 6 pt in size, whose header repeats on every page.
    ''' </summary>
    Private Sub PrintTabelEH()
        ' Print EH
        Try

            Dim RT As New C1.C1Preview.RenderTable(CP)
            Dim NRij As Integer = EHBLaatste
            Dim NKol As Integer = 12
            Dim Rij, Kol As Integer
            ' VB bounds are inclusive, so with EHBLaatste = 3 this is a 4 x 13 grid: row 0 for the
            ' headers and rows 1 to 3 for data, in columns 0 to 12.
            Dim TabelLup(NRij, NKol) As String
            TabelLup(0, 0) = "P"
            TabelLup(0, 1) = "Dd"                        ' Datum
            TabelLup(0, 2) = "Wn"                        ' Werknemernummer
            TabelLup(0, 3) = "Omschrijving"
            TabelLup(0, 4) = "Grondslag"
            TabelLup(0, 5) = "Categorie"
            TabelLup(0, 6) = "Lft"
            TabelLup(0, 7) = "Kol"
            TabelLup(0, 8) = "LHk"
            TabelLup(0, 9) = "Jaarloon"
            TabelLup(0, 10) = "Tarief"
            TabelLup(0, 11) = "%"
            TabelLup(0, 12) = "LH"

            ' EHB is read from column 1, so EHB(r, 1..13) lands in TabelLup(r, 0..12). An
            ' EHBLaatste of 0 leaves only the header row.
            For Rij = 1 To EHBLaatste
                For Kol = 1 To 13
                    TabelLup(Rij, Kol - 1) = EHB(Rij, Kol)
                Next
            Next
            With RT
                ' A page break follows the table, so anything added after it starts on a new page.
                .BreakAfter = BreakEnum.Page
                .X = "10mm"
                ' The position is relative to the bottom of the object placed just before it,
                ' which here is the spacer from PrintLegeHoogteMM.
                .Y = "prev.bottom + 7mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 6)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                ' Right alignment is applied to columns 4, 9, 11 and 12, which are Grondslag,
                ' Jaarloon, % and LH, so their figures line up.
                .Cols(4).Style.TextAlignHorz = AlignHorzEnum.Right
                .Cols(9).Style.TextAlignHorz = AlignHorzEnum.Right
                .Cols(11).Style.TextAlignHorz = AlignHorzEnum.Right
                .Cols(12).Style.TextAlignHorz = AlignHorzEnum.Right

                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto
                .Cols(0).Width = "5mm"
                .Cols(1).Width = "14mm"
                .Cols(2).Width = "10mm"
                .Cols(3).Width = "25mm"
                .Cols(4).Width = "15mm"
                .Cols(5).Width = "45mm"
                .Cols(6).Width = "10mm"
                .Cols(7).Width = "10mm"
                .Cols(8).Width = "10mm"
                .Cols(9).Width = "15mm"
                .Cols(10).Width = "15mm"
                .Cols(11).Width = "10mm"
                .Cols(12).Width = "10mm"

                .Style.GridLines.All = New LineDef("0.5pt", Drawing.Color.Gray)
                'repeat header on all pages
                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                'fill table cells
                For Rij = 0 To NRij
                    For Kol = 0 To NKol
                        .Cells(Rij, Kol).Text = TabelLup(Rij, Kol)
                    Next
                Next
            End With 'RT

            CP.Body.Children.Add(RT)
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - Sub PrintTabelEH"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same layout as PrintTabelEH, but for the SB rows: five columns, placed 20 mm from the left,
    ''' with only Bedrag aligned to the right.
    ''' </summary>
    Private Sub PrintTabelSubs()

        ' Print Subs
        Try

            Dim RT As New C1.C1Preview.RenderTable(CP)
            Dim NRij As Integer = SBlaatste
            Dim NKol As Integer = 4
            Dim Rij, Kol As Integer
            Dim TabelLup(NRij, NKol) As String
            TabelLup(0, 0) = "Per"
            TabelLup(0, 1) = "Datum"
            TabelLup(0, 2) = "Categorie"
            TabelLup(0, 3) = "Bedrag"
            TabelLup(0, 4) = "Omschrijving"

            ' SB(r, 1..5) is shifted one place left into TabelLup(r, 0..4), below the header row
            ' 0.
            For Rij = 1 To SBlaatste
                For Kol = 1 To 5
                    TabelLup(Rij, Kol - 1) = SB(Rij, Kol)
                Next
            Next
            With RT
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 6)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(3).Style.TextAlignHorz = AlignHorzEnum.Right
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto
                .Cols(0).Width = "8mm"
                .Cols(1).Width = "14mm"
                .Cols(2).Width = "50mm"
                .Cols(3).Width = "20mm"
                .Cols(4).Width = "60mm"

                .Style.GridLines.All = New LineDef("0.5pt", Drawing.Color.Gray)
                'repeat header on all pages
                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                'fill table cells
                For Rij = 0 To NRij
                    For Kol = 0 To NKol
                        .Cells(Rij, Kol).Text = TabelLup(Rij, Kol)
                    Next
                Next
            End With 'RT

            CP.Body.Children.Add(RT)

        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - PrintTabelSubs"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds two bold 7 pt lines of text. The title is placed at an absolute 20 mm from the top, and
    ''' the print date goes 6 mm below it.
    ''' </summary>
    Private Sub PrintKopTabel()
        Try
            ErBnaam = ""
            Fase = 0
            Dim RT1 As C1.C1Preview.RenderText
            RT1 = New C1.C1Preview.RenderText(CP)
            ' Regel 6
            With RT1
                .Y = "20mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                ' The title adds WgNr and the trimmed WG(1). A menu value other than "20" or "21"
                ' prints a warning text instead of a title.
                If instellingen.keuzeMenu = "20" Then
                    .Text = "Boekingen Eindheffing " + WgNr + "  " + WG(1).Trim()
                ElseIf instellingen.keuzeMenu = "21" Then
                    .Text = "Boekingen Afdrachtvermindering " + WgNr + "  " + WG(1).Trim()
                Else
                    .Text = "Code aansturing LogiSal onjuist"
                End If
            End With
            CP.Body.Children.Add(RT1)
            ' Regel 7
            RT1 = New C1.C1Preview.RenderText(CP)
            With RT1
                .Y = "prev.bottom + 6mm"
                .Style.Font = New System.Drawing.Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                ' The date is taken when the document is built, not when it is printed.
                .Text = "Geprint: " + Now.ToShortDateString
            End With
            CP.Body.Children.Add(RT1)
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - PrintKopTabel"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Adds an invisible line that pushes the next object down, because that object is positioned
    ''' from prev.bottom.
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            Dim RT1 As C1.C1Preview.RenderText
            RT1 = New C1.C1Preview.RenderText(CP)
            With RT1
                ' With Milm = 2 the position becomes "prev.bottom + 2mm".
                .Y = "prev.bottom + " + Milm.ToString + "mm"
                .X = "20mm"
                .Text = vbCr
            End With
            CP.Body.Children.Add(RT1)

        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends CP straight to the printer. The button is disabled and the wait cursor is shown while
    ''' printing, and both are restored on success and in the Catch block.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False ' Bedbutton
            ' Refresh repaints the form so the disabled button and wait cursor show before the
            ' blocking Print call.
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default        ' Bedbutton
            cmdPrint.Enabled = True ' Bedbutton
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - CmdPrint"
            Me.Cursor = Cursors.Default        ' Bedbutton
            cmdPrint.Enabled = True ' Bedbutton
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' When a printer name is set and is not "0", shows a tooltip naming that printer at the mouse
    ''' position for 2000 ms.
    ''' </summary>
    Private Sub cmdPrint_MouseHover(sender As Object, e As EventArgs) Handles cmdPrint.MouseHover
        Try
            Fase = 0
            ErBnaam = ""
            If instellingen.printerNaam <> "" And instellingen.printerNaam <> "0" Then
                ' MousePosition is in screen coordinates, so it is converted to form client
                ' coordinates before the tooltip is placed.
                ToolTip1.Show("Direct naar " + instellingen.printerNaam, Me, Me.PointToClient(System.Windows.Forms.Control.MousePosition).X, Me.PointToClient(System.Windows.Forms.Control.MousePosition).Y, 2000)
            End If
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - CmdPrint_MouseHover"
            ErPres()
        End Try
    End Sub

    Private Sub CmdEinde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEinde.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Leaves the whole program through the shared QuitApplication rather than just closing
            ' this form.
            QuitApplication()
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - CmdEinde Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Closing raises FrmPrES_FormClosed, which saves the form position.
            Me.Close()
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - cmdTerug_click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the print dialog for CP, with the same button and cursor handling as cmdPrint_Click on
    ''' both the success path and the error path.
    ''' </summary>
    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Try
            Fase = 0
            ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False  ' BedButn
            Me.Refresh()
            CP.PrintDialog()
            Me.Cursor = Cursors.Default    ' BedButn
            cmdSetup.Enabled = True ' BedButn
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - CmdSetup"
            Me.Cursor = Cursors.Default    ' BedButn
            cmdSetup.Enabled = True ' BedButn
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports CP to a fixed PDF path and records one mail entry for the current login. It then
    ''' starts a mail program from Pad, passing that login name.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 1
            Dim MailGegevens As New List(Of objMailGegevens)
            Dim objMailGegevens As New objMailGegevens
            Dim BestN As String

            If instellingen.keuzeMenu = "20" Then
                Fase = 61
                objMailGegevens.Onderwerp = "Eindheffing "
                ' For example, with WgNr "7" the file is Pad + "7\LMail7Eindheffing.PDF". The
                ' subject and file name follow the menu choice.
                BestN = Pad + WgNr + "\LMail" + WgNr + "Eindheffing.PDF"
            Else
                Fase = 62
                objMailGegevens.Onderwerp = "Afdrachtvermindering "
                BestN = Pad + WgNr + "\LMail" + WgNr + "Afdrachtvermindering.PDF"
            End If

            ' The PDF must exist before its path goes into the mail data and SyteRex is started.
            Fase = 10
            CP.Export(BestN, True)
            ' The recipient address is taken from WG(10).
            objMailGegevens.Email = WG(10)
            objMailGegevens.listAttachments.Add(BestN)
            MailGegevens.Add(objMailGegevens)
            ' All mail entries go in as one list, here with a single item, and are written
            ' together with the PDF option and the login name.
            objMailGegevens.WriteFile(MailGegevens, objMailGegevens.eOptie.bePDFverbruik, gebruiker.loginNaam)

            Fase = 30
            ' ErBnaam holds the program path so that a failed start names it in the error report.
            ErBnaam = Pad + "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Kasstaat-frm_PrintKasStaat-cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Offers a PDF save dialog with a default name built from WgNr and the menu choice. CP is
    ''' exported only when the user confirms.
    ''' </summary>
    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0
            If instellingen.keuzeMenu = "21" Then
                ErBnaam = WgNr + "Afdrachtverminderingen.PDF"
            Else
                ErBnaam = WgNr + "Eindheffingen.PDF"
            End If
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            ' WG(36) is used as the start folder only if that directory exists. Otherwise the
            ' dialog starts at C:\.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            Fase = 7
            ErBnaam = SaveFileDialog1.FileName
            Fase = 9
            ' Cancel leaves nothing written. ErBnaam keeps the chosen name, which then appears in
            ' an error report if the export fails.
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                ErBnaam = SaveFileDialog1.FileName
                CP.Export(ErBnaam, True)
            End If

        Catch ex As Exception
            ErModule = "EHdn - FrmPrES - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

#End Region

    Private Sub FrmPrES_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Resets the cursor whenever the form becomes active again.
        Cursor = Cursors.Default
    End Sub

    Private Sub FrmPrES_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ErBnaam = ""
            Fase = 0

            ' The form position is saved on every close.
            SetReportPosition(Me)
            ' The Eindheffing part is shut down only when the close is part of quitting the
            ' application.
            If quitingApplication = True Then
                SluitEindHeffingen()
            End If

        Catch ex As Exception
            ErModule = "EH(dn) - FrmPrES - FormClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Maps keys for the form. Enter moves focus like Tab, F1 or F2 opens the help page for
    ''' HelpAdres, and Ctrl is tracked for wheel zoom. Page keys scroll the preview in 113 small
    ''' steps, and + and - zoom.
    ''' </summary>
    Private Sub FrmPrES_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim i As Integer
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Sending Tab moves focus to the next control, and marking the key as handled
                ' stops the original Enter from reaching that control.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/" + HelpAdres)
                e.Handled = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                ' The zoom keys are not marked as handled, so the focused control still receives
                ' them.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If


        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrEs - Frm_KeyDown"
            ErPres()
        End Try
    End Sub


    Private Sub FrmPrES_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            ' Clearing the flag on release stops wheel zoom once Ctrl is let go.
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrEs - FrmPrES_KeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the form title, preview buttons, saved position and report margins, colours the buttons
    ''' and preview control, and finally builds the document unless the emailGemaakt flag is set.
    ''' </summary>
    Private Sub FrmPrES_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ErBnaam = ""
            Fase = 0
            If instellingen.keuzeMenu = "21" Then
                Me.Text = "Printen historie afdrachtverminderingen"
            Else
                Me.Text = "Printen historie eindheffingen"
            End If
            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)

            ' report layout items
            reportItems = ReportFunctions.GetReportDefaultItems
            ReportFunctions.SetReportMargins(CP, reportItems)

            Fase = 123
            Dim Tekst As String = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based, so Pa points to the first character after
            ' "/KNO". For "/KNO12345/", Pa = 4 and Pe = 10, and the length 10 - 4 - 1 = 5 yields
            ' "12345". The entry must be followed by a closing slash.
            Dim Pa As Integer = InStr(Tekst, "/KNO", CompareMethod.Binary) + 3   ' zoek kleur knoppen Frmhoofdmenu
            Dim Pe As Integer = InStr(Pa + 1, Tekst, "/", CompareMethod.Binary)

            Dim TekstNr As Integer = ConvertToInt32(Tekst.Substring(Pa, Pe - Pa - 1))
            ' When the parsed value equals 123456, the colour is read from the "/PRI" entry
            ' instead, with the same parsing arithmetic.
            If TekstNr = 123456 Then
                Pa = InStr(Tekst, "/PRI", CompareMethod.Binary) + 3   ' zoek kleur knoppen Frmhoofdmenu
                Pe = InStr(Pa + 1, Tekst, "/", CompareMethod.Binary)
                TekstNr = ConvertToInt32(Tekst.Substring(Pa, Pe - Pa - 1))
            End If
            ' The parsed integer is read as an OLE colour value, and the same colour goes on all
            ' six buttons.
            cmdPrint.BackColor = System.Drawing.ColorTranslator.FromOle(TekstNr)
            cmdSetup.BackColor = System.Drawing.ColorTranslator.FromOle(TekstNr)
            cmdPDF.BackColor = System.Drawing.ColorTranslator.FromOle(TekstNr)
            cmdEmail.BackColor = System.Drawing.ColorTranslator.FromOle(TekstNr)
            cmdTerug.BackColor = System.Drawing.ColorTranslator.FromOle(TekstNr)
            CmdEinde.BackColor = System.Drawing.ColorTranslator.FromOle(TekstNr)

            ' alle backcolors voor preview control
            Fase = 129
            Me.BackColor = System.Drawing.Color.White
            Me.Prev.LeftToolStripPanel.BackColor = System.Drawing.Color.White
            Me.Prev.PreviewNavigationPanel.BackColor = System.Drawing.Color.White
            Me.Prev.PreviewOutlineView.BackColor = System.Drawing.Color.White
            Me.Prev.PreviewPane.BackColor = System.Drawing.Color.White
            Me.Prev.PreviewStatusText.BackColor = System.Drawing.Color.White
            Me.Prev.PreviewStatusBar.BackColor = System.Drawing.Color.White
            Me.Prev.PreviewTextSearchPanel.BackColor = System.Drawing.Color.White
            Me.Prev.PreviewThumbnailView.BackColor = System.Drawing.Color.White
            Me.Prev.RightToolStripPanel.BackColor = System.Drawing.Color.White
            Me.Prev.TopToolStripPanel.BackColor = System.Drawing.Color.White
            Me.Prev.ToolBars.Navigation.ToolStrip.BackColor = System.Drawing.Color.White
            Me.Prev.ToolBars.File.ToolStrip.BackColor = System.Drawing.Color.White
            Me.Prev.ToolBars.Page.ToolStrip.BackColor = System.Drawing.Color.White
            Me.Prev.ToolBars.Text.ToolStrip.BackColor = System.Drawing.Color.White
            Me.Prev.ToolBars.Zoom.ToolStrip.BackColor = System.Drawing.Color.White
            Me.Prev.BottomToolStripPanel.BackColor = System.Drawing.Color.White
            Me.Prev.ContentPanel.BackColor = System.Drawing.Color.White
            ' When the flag is set it is cleared, and this load ends without calling PrintDoc1, so
            ' CP stays empty for this form.
            If emailGemaakt = True Then
                emailGemaakt = False
                Exit Sub
            End If
            PrintDoc1()
        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - FrmPrES_Load"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' While Ctrl is held, scrolling the wheel toward the user (negative Delta) zooms out, and any
    ''' other Delta zooms in. Without Ctrl the wheel is ignored here.
    ''' </summary>
    Private Sub FrmPrES_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0
            ErBnaam = ""
            If CtrlIsIn = True Then
                If e.Delta < 0 Then
                    Prev.PreviewPane.DoZoomOut()
                Else
                    Prev.PreviewPane.DoZoomIn()
                End If
            End If


        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - FrmPrES_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrES_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""
            ' The Prev control is resized to match the form on every resize.
            ReportFunctions.SetPreviewControlSize(Prev, Me)

        Catch ex As Exception
            ErModule = "Eindheffing - FrmPrint - FrmPrES_Resize"
            ErPres()
        End Try
    End Sub

End Class
