' Builds a printable employee document in a C1 print preview and lets the user print it, pick a
' printer, save it as PDF or pass it to a mail step. The caller sets PrintGegevens and
' PrintOnderdeel, then the Load handler colours the buttons, applies default margins and lays out
' content on one shared C1PrintDocument. For the master record card it builds a details page, then
' a second page with bank, message and pay-code sections. For a social-insurance notice it asks
' which paper is loaded and places fields either in a free layout or at fixed spots for a
' preprinted form. One ReportLayOutItems object carries position and font settings from one
' ReportFunctions call to the next, and each Sub reports failures through
' GeneralFunctions.ErModule and ErPres.
Imports System.Drawing.Printing
Imports C1.Win
Imports C1.Win.C1Preview
Imports C1.C1Preview
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSalDataClasses
Imports C1.C1Pdf
Imports C1.C1Pdf.Serialization
Imports C1.C1Report
Imports C1.C1Zip
''' <summary>
''' Form for one print run. Load reads werknemerGegevens and currentOnderdeel only once, so both
''' write-only properties must be set before the form is shown. Every button then works on the
''' document that Load built.
''' </summary>
Public Class frm_PrintWerknemer
    ''' <summary>
    ''' The single document for this form instance. Load fills it, the preview shows it, and the
    ''' print, setup, PDF and mail buttons all use the same object. Nothing else adds to it after
    ''' Load, so a second export gives the same content.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument()
    ''' <summary>
    ''' Helper that places every text, table, frame, blank line and page break on the report. The
    ''' layout items object is passed to it on each call, so whatever settings are active at the
    ''' time of the call decide where an element lands.
    ''' </summary>
    Private reportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Employee values that the card and the blank notice print directly, such as naamWn,
    ''' dienstVerband and caoCode. This field is set only through PrintGegevens.
    ''' </summary>
    Private werknemerGegevens As StamKaartGegevens
    ''' <summary>
    ''' True while the Ctrl key is held: KeyDown sets it and KeyUp clears it. MouseWheel zooms only
    ''' while it is set, so a plain wheel turn does not zoom the preview.
    ''' </summary>
    Private CtrlIsIn As Boolean


    ''' <summary>
    ''' Chooses the layout in Load. If PrintOnderdeel is never set, it keeps the default value of
    ''' the first member, PrintStamKaartgegevens, so the record card is built.
    ''' </summary>
    Private currentOnderdeel As Onderdeel

    ''' <summary>
    ''' Layout choices that a caller passes through PrintOnderdeel. The Select in Load acts on
    ''' PrintStamKaartgegevens and on PrintMeldingSocialeVerz.
    ''' </summary>
    Public Enum Onderdeel
        PrintStamKaartgegevens
        PrintMeldingSocialeVerz
        PrintMeldingGakForm
        PrintMeldingPienForm
    End Enum

    ''' <summary>
    ''' Write-only input for the employee values. It has to be assigned before Show, because Load
    ''' runs once and reads the field during layout.
    ''' </summary>
    Public WriteOnly Property PrintGegevens() As StamKaartGegevens
        Set(value As StamKaartGegevens)
            werknemerGegevens = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only input for the layout choice. Like PrintGegevens, it only has an effect if it is
    ''' set before Load runs.
    ''' </summary>
    Public WriteOnly Property PrintOnderdeel() As Onderdeel
        Set(value As Onderdeel)
            currentOnderdeel = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the form. FormClosing then does the real work of storing the form position and either
    ''' finishing an application shutdown or showing the employee form again.
    ''' </summary>
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmdX_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Does exactly the same as the Einde button: it resets the error markers and closes the form,
    ''' so the return path is decided in FormClosing.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Terug_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every way the form closes, including both buttons. It stores the form placement
    ''' first, so GetReportPosition in Load can restore it the next time this form opens.
    ''' </summary>
    Private Sub frm_PrintWerknemer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            'sla eventualee wijzigingen op in de gebruikerrecord als de gebruiker de parameter *
            'Als afsluitvraag opslaan ? AAN heeft gezet.
            GeneralFunctions.SetReportPosition(Me)

            ' When the application is shutting down, the user and settings records are written
            ' here. Otherwise control goes back to the employee form, which expects a form named
            ' frm_WerkNemer to be open. If it is not, the lookup gives Nothing and the Catch path
            ' runs.
            If GeneralFunctions.quitingApplication Then
                GeneralFunctions.lcSchrijfGebruikerEnInstellingen() 'complete processing afsluiting environment
            Else
                Application.OpenForms("frm_WerkNemer").Visible = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_FormClosing" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard handling for the whole form. It turns Enter into Tab, opens help, tracks Ctrl for
    ''' wheel zoom, scrolls the preview with PageDown/PageUp and zooms with the numeric-pad plus and
    ''' minus keys.
    ''' </summary>
    Private Sub frm_PrintWerknemer_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            ' Enter is suppressed and sent on as Tab, so it moves focus to the next control
            ' instead of triggering a default action.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                ' F1 and F2 both open the same help page, and the key press is suppressed so the
                ' focused control does not also react to it.
                Help.ShowHelp(Me, "https://support.example/kennisbank/werknemer-algemeen-logisal")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Ctrl is suppressed here and only recorded. The matching KeyUp clears the flag,
                ' so zooming with the wheel works only while the key is held down.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Next Then
                ' One PageDown press calls DoScrollDown 113 times, so each press moves the preview
                ' by a fixed number of scroll steps. Changing the count changes how far the page
                ' jumps, and PageUp below mirrors it with DoScrollUp.
                For i As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Prior Then
                ' This mirrors the PageDown loop with the same count, so PageUp followed by
                ' PageDown comes back to the same scroll position.
                For i As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' The plus and minus keys zoom by one preview step each. Unlike the other keys,
                ' they are not suppressed.
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_KeyDown" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the Ctrl flag only when the Ctrl key itself is released. Releasing any other key
    ''' leaves wheel zoom as it was.
    ''' </summary>
    Private Sub frm_PrintWerknemer_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_KeyUp" : GeneralFunctions.ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' The order matters: first the preview controls and form placement are set, then the document
    ''' properties and button colours, then the default layout items and margins. The content is
    ''' built after that, and the finished document is handed to the preview last.
    ''' </summary>
    Private Sub frm_PrintWerknemer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim reportItems As New SelnoDor.ReportLayOutItems
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            ' Configures the preview's toolbar buttons before any document is attached.
            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            ' Restores the window placement that FormClosing saved through SetReportPosition.
            GeneralFunctions.GetReportPosition(Me)
            'Eigenschappen van het rapport
            GeneralFunctions.Fase = 711
            ' The title and subject go into the document information, which exported PDFs carry
            ' along.
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Werknemer  "

            'Eigenschappen van de preview van het rapport
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.AutomaticPageScaling
            'Landscape/Potret & PapierSoort
            report.PageLayout.PageSettings.Landscape = False
            ' Portrait A4 is fixed here. The absolute positions used by PrintGak, PrintPien and
            ' the notice blocks assume this page size and orientation.
            report.PageLayout.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4


            ''' haal de backcolor van de voorgrond op en pas toe
            GeneralFunctions.Fase = 3
            GeneralFunctions.Fase = 123
            Dim tekst As String
            Dim vanaf As Integer
            Dim tot As Integer
            Dim formulierKleur As Integer
            ' The colour number is cut out of the settings string. vanaf is the 1-based position
            ' of "/KNO" plus 3; used as a 0-based Substring start, it points at the first
            ' character after the tag. tot is the 1-based position of the next "/". For tekst
            ' "/KNO255/": vanaf = 4, tot = 8, length 8-4-1 = 3, which gives "255". If "/KNO" is
            ' missing, or no "/" follows it, Substring throws and the Catch ends the whole load.
            tekst = instellingen.KnoppenHoofdmenu
            vanaf = InStr(tekst, "/KNO") + 3
            tot = InStr(vanaf + 1, tekst, "/")
            formulierKleur = ConvertToInt32(tekst.Substring(vanaf, tot - vanaf - 1))
            ' If the value read after "/KNO" equals 123456, the same cut is repeated on the
            ' segment after "/EMP", and that number is used instead.
            If formulierKleur = 123456 Then
                vanaf = InStr(tekst, "/EMP") + 3
                tot = InStr(vanaf + 1, tekst, "/")
                formulierKleur = ConvertToInt32(tekst.Substring(vanaf, tot - vanaf - 1))
            End If
            ' FromOle reads the integer with red in the lowest byte, so 255 gives pure red. All
            ' six buttons get the same colour.
            cmd_Print.BackColor = ColorTranslator.FromOle(formulierKleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(formulierKleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(formulierKleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(formulierKleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(formulierKleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(formulierKleur)


            GeneralFunctions.Fase = 129
            ' The form and every panel, toolbar and view inside the preview control are set to
            ' white one by one. Any part left out would keep the control's default colour.
            Me.BackColor = Color.White

            cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White

            cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            cpp_PrintPreview.PreviewPane.BackColor = Color.White

            cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White

            cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White

            cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White

            cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            cpp_PrintPreview.ContentPanel.BackColor = Color.White


            'Beginmarges van het rapport
            GeneralFunctions.Fase = 4
            ' Every layout starts from the default items returned here. The same defaults set the
            ' page margins once, before any content is added.
            reportItems = reportFunctions.GetReportDefaultItems
            reportFunctions.SetReportMargins(report, reportItems)

            ' Picks the content builder. Each case also sets the window caption, which ends in
            ' AP(33) followed by a full stop.
            Select Case currentOnderdeel
                Case Onderdeel.PrintStamKaartgegevens
                    Me.Text = "Printen Stamkaart " & AP(33) & "."
                    ' Builds the two-page record card directly on report. The builder catches its
                    ' own errors, so a failure halfway leaves a partial document and Load still
                    ' continues.
                    StamKaartPrintActions(reportItems)
                Case Onderdeel.PrintMeldingSocialeVerz
                    Me.Text = "Printen Melding Sociale Verzekering " & AP(33) & "."
                    ' Asks the user for the paper type and then builds the notice. If the answer
                    ' matches none of the listed options, this step adds no content.
                    MeldingSocialeVerzPrintActions(reportItems)

            End Select

            ' The document is assigned only after it is fully built, so the preview shows the
            ' final content. Focus then goes to the preview pane.
            cpp_PrintPreview.Document = report
            cpp_PrintPreview.PreviewPane.Focus()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_Load" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Zooms only while Ctrl is held, as recorded by CtrlIsIn. A negative Delta (wheel turned
    ''' toward the user) zooms out, and zero or a positive Delta zooms in.
    ''' </summary>
    Private Sub frm_PrintWerknemer_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_MouseWheel" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each resize passes the form to SetPreviewControlSize, so the preview control is sized again
    ''' against the form's new size.
    ''' </summary>
    Private Sub frm_PrintWerknemer_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - frm_PrintWerknemer_Resize" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the master record card. Page one has a header block and the details grid from
    ''' PrintStamGegevens. After a page break, page two has the bank table, the optional message and
    ''' slip texts, and the pay-code table.
    ''' </summary>
    Private Sub StamKaartPrintActions(ByVal reportItems As SelnoDor.ReportLayOutItems)
        Dim linkReportMainTable As String
        ' Declared with upper bound 6, so it has seven slots. GetHeaderFooterGegevens fills the
        ' array, and SetHeaderFooter uses it for the document header and footer.
        Dim headerFooterGegevens(6) As String

        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            'Haal de rapport header/footer objecten op
            GeneralFunctions.GetHeaderFooterGegevens(headerFooterGegevens)
            reportFunctions.SetHeaderFooter(report, reportItems, headerFooterGegevens)
            ' The title is bold at position 10. The print timestamp follows on the same line at
            ' 32, and the employer and employee values later reuse 32 as their value column.
            reportItems.fontBold = True
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1001 : GeneralFunctions.ErBnaam = "Stamkaart"
            reportFunctions.AddText(report, reportItems, "Stamkaart")

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 32
            reportItems.fontBold = False
            GeneralFunctions.Fase = 1001 : GeneralFunctions.ErBnaam = "Stamkaart"
            ' Short date and time in the current culture's format, taken when the card is built
            ' and not when it is printed.
            reportFunctions.AddText(report, reportItems, "geprint: " & Now.ToShortDateString & " " &
                    Now.ToShortTimeString)

            ' From here on each element is placed relative to the one before it. That stays in
            ' force for the rest of page one, including PrintStamGegevens.
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1003 : GeneralFunctions.ErBnaam = "werkgever"
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 32
            ' ErBnaam holds the exact text about to be printed, so the error path can report which
            ' value was being placed.
            GeneralFunctions.Fase = 1005 : GeneralFunctions.ErBnaam = WgNr & " " & WG(1)
            reportFunctions.AddText(report, reportItems, WgNr & " " & WG(1))

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1007 : GeneralFunctions.ErBnaam = "Werknemer :"
            reportFunctions.AddText(report, reportItems, "Werknemer:")
            reportItems.positionOnSameLine = True
            ' Only the employee number and name are bold. The next row turns bold off again inside
            ' PrintStamGegevens.
            reportItems.fontBold = True
            reportItems.positionLeft = 32
            GeneralFunctions.Fase = 1009 : GeneralFunctions.ErBnaam = EmpNr & " " & werknemerGegevens.naamWn
            reportFunctions.AddText(report, reportItems, EmpNr & " " & werknemerGegevens.naamWn)

            reportItems.positionOnSameLine = False
            ' Two blank lines separate the header block from the details grid.
            reportFunctions.AddLegeRegel(report, reportItems, 2)

            PrintStamGegevens(reportItems)
            reportFunctions.AddPageBreak(report)
            ' Page two starts from fresh default items, so settings changed on page one, such as
            ' lineSpacing 3 and relative placement, do not carry over.
            reportItems = reportFunctions.GetReportDefaultItems
            reportItems.fontBold = True
            reportItems.positionLeft = 10
            GeneralFunctions.Fase = 1011 : GeneralFunctions.ErBnaam = "Banken " & Emp(1).Trim
            reportFunctions.AddText(report, reportItems, "Banken " & Emp(1).Trim)
            reportItems.positionOnSameLine = True
            reportItems.fontBold = False
            reportItems.positionLeft = 55
            GeneralFunctions.Fase = 1012 : GeneralFunctions.ErBnaam = "Geprint datum tijd"
            ' The long date and time format is used here, while page one uses the short formats.
            reportFunctions.AddText(report, reportItems, "Geprint: " & Now.ToLongDateString & " " & Now.ToLongTimeString)
            ' The table name links AddTable to the FillTableCell calls below. Each FillTableCell
            ' call must pass the same string to reach this table.
            linkReportMainTable = "Banken"
            reportItems.tableName = linkReportMainTable
            reportItems.positionToPreviousControl = True
            reportItems.fontSize = 6
            reportItems.positionLeft = 10
            reportItems.tableHeaderFontBold = True
            ' Character 16 of WG(40) picks the table background: "1" gives white and anything else
            ' gives light grey. WG(40) must be at least 17 characters long, or Substring throws
            ' and the rest of the card is skipped.
            If (WG(40).Substring(16, 1) = "1") Then
                reportItems.backColor = Color.White
            Else
                reportItems.backColor = Color.LightGray

            End If
            ' Six headers, six widths and six alignments, one per column. Columns 0 to 5 in the
            ' fills below follow this order.
            reportItems.tableColumnHeaders = New String() {"Soort", "Bankrekeningnr.", "Omschrijving", "V", "Begunstigde", "Woonplaats"}
            reportItems.tableColumnWidths = New String() {"15mm", "40mm", "40mm", "8mm", "40mm", "40mm"}
            reportItems.alignment = {AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Center, AlignHorzEnum.Left, AlignHorzEnum.Left}
            reportFunctions.AddTable(report, reportItems)

            'Print de Banken
            reportFunctions.FillTableCell(report, linkReportMainTable, "Netto 1", 1, 0)
            ' Column 0 gets a fixed label for each of rows 1 to 5. Each row then reads one
            ' fixed-layout record: Emp(16), Emp(27), Emp(50), Emp(21) and Emp(29) in that order.
            reportFunctions.FillTableCell(report, linkReportMainTable, "Netto 2", 2, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Netto 3", 3, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Reserve", 4, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Levensl", 5, 0)

            ' Each bank record is cut at fixed offsets: characters 0–17 for the account number,
            ' 45–74 for the description, 76 for the single V flag, 77–96 for the beneficiary and
            ' 97–117 for the place. Every record must be at least 118 characters long, or a
            ' Substring throws and the rest of the card is not built.
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(16).Substring(0, 18).Trim, 1, 1)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(27).Substring(0, 18).Trim, 2, 1)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(50).Substring(0, 18).Trim, 3, 1)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(21).Substring(0, 18).Trim, 4, 1)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(29).Substring(0, 18).Trim, 5, 1)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(16).Substring(45, 30).Trim, 1, 2)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(27).Substring(45, 30).Trim, 2, 2)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(50).Substring(45, 30).Trim, 3, 2)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(21).Substring(45, 30).Trim, 4, 2)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(29).Substring(45, 30).Trim, 5, 2)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(16).Substring(76, 1).Trim, 1, 3)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(27).Substring(76, 1).Trim, 2, 3)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(50).Substring(76, 1).Trim, 3, 3)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(21).Substring(76, 1).Trim, 4, 3)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(29).Substring(76, 1).Trim, 5, 3)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(16).Substring(77, 20).Trim, 1, 4)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(27).Substring(77, 20).Trim, 2, 4)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(50).Substring(77, 20).Trim, 3, 4)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(21).Substring(77, 20).Trim, 4, 4)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(29).Substring(77, 20).Trim, 5, 4)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(16).Substring(97, 21).Trim, 1, 5)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(27).Substring(97, 21).Trim, 2, 5)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(50).Substring(97, 21).Trim, 3, 5)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(21).Substring(97, 21).Trim, 4, 5)
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(29).Substring(97, 21).Trim, 5, 5)

            ' After the small table font, size 8 is restored for the texts that follow.
            reportItems.fontSize = 8
            reportItems.positionToPreviousControl = True
            reportFunctions.AddLegeRegel(report, reportItems)

            ' A non-zero length converts to True, so the message block is printed only when
            ' Emp(20) holds more than spaces. The same test on Emp(24) controls the slip text
            ' below.
            If Emp(20).Trim.Length Then
                reportItems.positionToPreviousControl = True
                reportItems.positionOnSameLine = False
                reportItems.fontBold = True
                GeneralFunctions.Fase = 1019 : GeneralFunctions.ErBnaam = "Boodschap"
                reportFunctions.AddText(report, reportItems, "Boodschap")
                reportItems.fontBold = False
                GeneralFunctions.Fase = 1021 : GeneralFunctions.ErBnaam = Emp(20)
                ' The free text goes in with the extra AddText arguments True, False, 80, 25, the
                ' same ones used for the slip text.
                reportFunctions.AddText(report, reportItems, Emp(20), True, False, 80, 25)
            End If
            If Emp(24).Trim.Length Then
                reportItems.fontBold = True
                GeneralFunctions.Fase = 1023 : GeneralFunctions.ErBnaam = "Vermelding op slip"
                reportFunctions.AddText(report, reportItems, "Vermelding op slip")
                reportItems.fontBold = False
                GeneralFunctions.Fase = 1025 : GeneralFunctions.ErBnaam = Emp(24)
                reportFunctions.AddText(report, reportItems, Emp(24), True, False, 80, 25)
            End If
            ' A blank line always follows, whether or not either optional text was printed.
            reportFunctions.AddLegeRegel(report, reportItems)

            reportItems.fontBold = True
            GeneralFunctions.Fase = 1030 : GeneralFunctions.ErBnaam = "Looncodes"
            ' The heading is bold, and bold is switched off again before the table so that the
            ' table rows are not bold.
            reportFunctions.AddText(report, reportItems, "Looncodes")
            reportItems.fontBold = False
            linkReportMainTable = "Looncodes"
            reportItems.tableName = linkReportMainTable
            reportItems.fontSize = 6
            reportItems.positionLeft = 10
            reportItems.tableHeaderFontBold = True
            ' The same WG(40) character test as for the bank table, so both tables on page two
            ' share one background.
            If (WG(40).Substring(16, 1) = "1") Then
                reportItems.backColor = Color.White
            Else
                reportItems.backColor = Color.LightGray

            End If
            reportItems.tableColumnHeaders = New String() {"Code", "Omschrijving", "Bedrag"}
            reportItems.tableColumnWidths = New String() {"20mm", "65mm", "20mm"}
            reportItems.alignment = {AlignHorzEnum.Right, AlignHorzEnum.Left, AlignHorzEnum.Right}
            reportFunctions.AddTable(report, reportItems)
            ' One row per entry, from 1 to WlkLaatste. When WlkLaatste is 0 or less, the table
            ' keeps only its header row.
            For i As Integer = 1 To WlkLaatste
                reportFunctions.FillTableCell(report, linkReportMainTable, Wlk(1, i), i, 0)
                ' The description is looked up with the code minus 100. For example, code "105"
                ' reads LK(2, 5). A code below 100 gives a negative index, which throws and ends
                ' the table early.
                reportFunctions.FillTableCell(report, linkReportMainTable, LK(2, ConvertToInt32(ConvertToInt32(Wlk(1, i)) - 100)), i, 1)
                reportFunctions.FillTableCell(report, linkReportMainTable, Wlk(2, i), i, 2)
            Next i

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - StamKaartPrintActions" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Asks which paper is loaded and sends the layout to one of three builders. The answer is
    ''' compared as exact text "1", "2" or "3", and "1" is prefilled.
    ''' </summary>
    Private Sub MeldingSocialeVerzPrintActions(ByVal reportItems As SelnoDor.ReportLayOutItems)
        Dim papierSoort As String
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            ' InputBox blocks until the user answers. The -1, -1 arguments leave the dialog
            ' position to the default.
            papierSoort = Interaction.InputBox("Leg het papier van uw keuze in de printer en kies hieronder: " & Environment.NewLine & "1 = Op blanco papier" & Environment.NewLine & "2 = Invullen op Gakformulier MSV" & Environment.NewLine & "3 = Invullen op Pienformulier melding arbeidsverhouding", "LogiSal", "1", -1, -1)
            Select Case papierSoort
                Case "1" 'Blanco papier
                    PrintBlanco(reportItems)
                Case "2" 'Gak-papier
                    PrintGak(reportItems)
                Case "3" 'Pien-papier
                    PrintPien(reportItems)
                Case Else 'Geen geldige keuze ingevoerd

            End Select

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - MeldingSocialeVerzPrintActions" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the document that Load built straight to printing, without rebuilding it.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            report.Print()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Print_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Lays out the details grid as rows of two label/value pairs. Each row has a label at kolPos0
    ''' and a value at kolPos1, then a second label at kolPos2 and a value at kolPos3, and
    ''' positionOnSameLine keeps the four on one line.
    ''' </summary>
    Private Sub PrintStamGegevens(ByVal reportItems As SelnoDor.ReportLayOutItems)
        ' These are the column starts and the widths passed as AddText's fourth argument. For
        ' example, "Postcode" goes at 10 with width 37 and its value at 50 with width 50, then
        ' "Datum miv" at 100 and its value at 155, each with width 50.
        Dim kolPos0 As Integer = 10
        Dim kolPos1 As Integer = 50
        Dim kolPos2 As Integer = 100
        Dim kolPos3 As Integer = 155
        Dim kolw0 As Integer = 37
        Dim kolw1 As Integer = 50
        Dim kolw2 As Integer = 50
        Dim kolw3 As Integer = 50
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            reportItems.fontBold = False
            ' Tighter line spacing lets the long grid fit on page one. It is set on the shared
            ' items object, and StamKaartPrintActions replaces that object with fresh defaults
            ' after the page break.
            reportItems.lineSpacing = 3

            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1700
            reportFunctions.AddText(report, reportItems, "Geboortenaam", kolw0)
            ' positionOnSameLine is set to True after each label. A row break needs an explicit
            ' False before the next left-hand label, as from the Plaatsnaam row onward.
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1701
            ' Most values are trimmed before printing, so padded fixed-width fields do not push
            ' text into the next column.
            reportFunctions.AddText(report, reportItems, Emp(39).Trim, kolw1)

            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1704
            reportFunctions.AddText(report, reportItems, "Straat", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1705
            reportFunctions.AddText(report, reportItems, Emp(3).Trim, kolw1)

            reportItems.positionOnSameLine = True
            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1706
            reportFunctions.AddText(report, reportItems, "Nummer Ink. verhouding(LA)", kolw2)
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1707
            reportFunctions.AddText(report, reportItems, Emp(37).Trim, kolw3)

            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1708
            reportFunctions.AddText(report, reportItems, "Huisnummer", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1709
            reportFunctions.AddText(report, reportItems, Emp(4).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1711
            reportFunctions.AddText(report, reportItems, "1ste code LH korting", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1712
            reportFunctions.AddText(report, reportItems, Emp(60).Trim, kolw3)

            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1713
            reportFunctions.AddText(report, reportItems, "Postcode", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1714
            reportFunctions.AddText(report, reportItems, Emp(5).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1715
            reportFunctions.AddText(report, reportItems, "Datum miv", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1716
            reportFunctions.AddText(report, reportItems, Emp(61).Trim, kolw3)

            ' From this row on, each row starts by setting positionOnSameLine to False, which puts
            ' its first label on a new line.
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1717
            reportFunctions.AddText(report, reportItems, "Plaatsnaam", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1718
            reportFunctions.AddText(report, reportItems, Emp(6).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1719
            reportFunctions.AddText(report, reportItems, "2de code LH korting", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1720
            reportFunctions.AddText(report, reportItems, Emp(62).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1721
            reportFunctions.AddText(report, reportItems, "Woonland", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1722
            reportFunctions.AddText(report, reportItems, Emp(7).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1723
            reportFunctions.AddText(report, reportItems, "Datum miv", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1724
            reportFunctions.AddText(report, reportItems, Emp(63).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1725
            reportFunctions.AddText(report, reportItems, "Telefoonnummer", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1726
            reportFunctions.AddText(report, reportItems, Emp(8).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1727
            reportFunctions.AddText(report, reportItems, "3de code LH korting", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1728
            reportFunctions.AddText(report, reportItems, Emp(64).Trim, kolw3)


            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1729
            reportFunctions.AddText(report, reportItems, "E-mail adres", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1731
            reportFunctions.AddText(report, reportItems, Emp(26).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1732
            reportFunctions.AddText(report, reportItems, "Datum miv", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1733
            reportFunctions.AddText(report, reportItems, Emp(65).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1734
            reportFunctions.AddText(report, reportItems, "BSN", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1735
            reportFunctions.AddText(report, reportItems, Emp(9).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1736
            reportFunctions.AddText(report, reportItems, "Tabelkleur (0=wit 1=groen)", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1737
            reportFunctions.AddText(report, reportItems, Emp(68).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1738
            reportFunctions.AddText(report, reportItems, "Geboortedatum", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1739
            reportFunctions.AddText(report, reportItems, Emp(10).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1740
            reportFunctions.AddText(report, reportItems, "Inkomenscode", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1741
            reportFunctions.AddText(report, reportItems, Emp(70).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1742
            reportFunctions.AddText(report, reportItems, "Nationaliteit", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1743
            ' Emp(11) holds several items: character 0 is tested for marital status, character 1
            ' for gender, and the remainder from index 2 is printed here as nationality.
            reportFunctions.AddText(report, reportItems, Emp(11).Substring(2).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1744
            reportFunctions.AddText(report, reportItems, "Bijzondere categorie", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1745
            ' The raw flag goes through ConvertToJaNee, the same conversion used for the other
            ' yes/no fields in this grid.
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(71)), kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1746
            reportFunctions.AddText(report, reportItems, "Burgerlijke staat", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            ' The first character of Emp(11) maps "1" to Ongehuwd and "2" to Gehuwd. Anything else
            ' prints Onbekend.
            If Emp(11).Substring(0, 1) = "1" Then
                GeneralFunctions.Fase = 1747
                reportFunctions.AddText(report, reportItems, "Ongehuwd", kolw1)
            ElseIf Emp(11).Substring(0, 1) = "2" Then
                GeneralFunctions.Fase = 1748
                reportFunctions.AddText(report, reportItems, "Gehuwd", kolw1)
            Else
                GeneralFunctions.Fase = 1749
                reportFunctions.AddText(report, reportItems, "Onbekend", kolw1)
            End If
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1750
            reportFunctions.AddText(report, reportItems, "Artiest binnenland", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1751
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(72)), kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1752
            reportFunctions.AddText(report, reportItems, "Man/Vrouw", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            ' The comparison ignores case, so "v" and "V" both give Vrouw. Any other character,
            ' including a space, prints Man.
            If Emp(11).Substring(1, 1).ToUpper = "V" Then
                GeneralFunctions.Fase = 1753
                reportFunctions.AddText(report, reportItems, "Vrouw", kolw1)
            Else
                GeneralFunctions.Fase = 1754
                reportFunctions.AddText(report, reportItems, "Man", kolw1)
            End If
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1755
            reportFunctions.AddText(report, reportItems, "Artiest buitenland", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1756
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(76)), kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1757
            reportFunctions.AddText(report, reportItems, "identiteitsbewijs", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1758
            reportFunctions.AddText(report, reportItems, Emp(28).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1759
            reportFunctions.AddText(report, reportItems, "Artiest % kostenaftrek", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1760
            reportFunctions.AddText(report, reportItems, Emp(73).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1761
            reportFunctions.AddText(report, reportItems, "Beroep", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1762
            reportFunctions.AddText(report, reportItems, Emp(13).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1763
            reportFunctions.AddText(report, reportItems, "Aannemers enz j/n", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1764
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(75)).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1765
            reportFunctions.AddText(report, reportItems, "Datum in dienst", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1766
            reportFunctions.AddText(report, reportItems, Emp(14).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1767
            reportFunctions.AddText(report, reportItems, "Reserve", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1768
            reportFunctions.AddText(report, reportItems, Emp(78).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1769
            reportFunctions.AddText(report, reportItems, "Contract t/m datum of 0", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1770
            reportFunctions.AddText(report, reportItems, Emp(15).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1771
            reportFunctions.AddText(report, reportItems, "Beroepssporter buitenland", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1772
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(79)).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1773
            reportFunctions.AddText(report, reportItems, "Afdeling", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1774
            reportFunctions.AddText(report, reportItems, Emp(17).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1775
            reportFunctions.AddText(report, reportItems, "Reden geen bijtelling", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1776
            ' Some rows take their value from werknemerGegevens, as set through PrintGegevens,
            ' instead of from Emp.
            reportFunctions.AddText(report, reportItems, werknemerGegevens.autoVanDeZaak, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1777
            reportFunctions.AddText(report, reportItems, "Ontslagen j/n", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1778
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(18)), kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1779
            reportFunctions.AddText(report, reportItems, "Personeelslening", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1780
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(58)), kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1781
            reportFunctions.AddText(report, reportItems, "Datum uit dienst", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1782
            reportFunctions.AddText(report, reportItems, Emp(19).Trim, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1783
            ' The label itself lists the code meanings, and the stored Emp(90) value is printed as
            ' it is next to it.
            reportFunctions.AddText(report, reportItems, "Loontijdvak 0=M 1=W 2=4W 3=K 4=D", kolw2)
            reportItems.positionOnSameLine = True
            GeneralFunctions.Fase = 1784
            reportItems.positionLeft = kolPos3
            reportFunctions.AddText(report, reportItems, Emp(90).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1785
            reportFunctions.AddText(report, reportItems, "Basis dienstverband", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1786
            reportFunctions.AddText(report, reportItems, werknemerGegevens.dienstVerband, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1787
            reportFunctions.AddText(report, reportItems, "Dagen per week", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1788
            reportFunctions.AddText(report, reportItems, Emp(92).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1789
            reportFunctions.AddText(report, reportItems, "Invloed Verz. plicht", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1790
            reportFunctions.AddText(report, reportItems, werknemerGegevens.invloedVerzekeringsPlicht, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1791
            reportFunctions.AddText(report, reportItems, "Uren per week", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1792
            reportFunctions.AddText(report, reportItems, Emp(93).Trim, kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1793
            reportFunctions.AddText(report, reportItems, "CAO code", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1794
            reportFunctions.AddText(report, reportItems, werknemerGegevens.caoCode, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1795
            reportFunctions.AddText(report, reportItems, "Schakelaar WG aan/uit 30x", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1796
            ' The two switch strings Emp(94) and Emp(95) are printed untrimmed, so their full
            ' fixed-width content shows.
            reportFunctions.AddText(report, reportItems, Emp(94), kolw3)

            GeneralFunctions.Fase = 1799
            ' This row has only the right-hand pair, with no label at kolPos0. positionOnSameLine
            ' is still False, so it starts a new line.
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos2
            reportFunctions.AddText(report, reportItems, "Schakelaar WN aan/uit 30x", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1800
            reportFunctions.AddText(report, reportItems, Emp(95), kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1801
            reportFunctions.AddText(report, reportItems, "Code incl. lager loon", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1802
            reportFunctions.AddText(report, reportItems, werknemerGegevens.codeLagerLoon, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1803
            reportFunctions.AddText(report, reportItems, "verzekerd ZW", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1804
            ' Only character 4 of Emp(58) is converted here, while the Personeelslening row
            ' converts the whole of Emp(58). Emp(58) must be at least 5 characters long for this
            ' row.
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(58).Substring(4, 1)), kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1805
            reportFunctions.AddText(report, reportItems, "Duur contract", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1806
            ' sociaalInformatie.contractDuur maps 0 to Onbepaalde tijd and 1 to Bepaalde tijd. Any
            ' other value keeps Onbekend. PrintDiverseGegevens applies the same mapping.
            Dim contractDuur As String = "Onbekend"
            If sociaalInformatie.contractDuur = 0 Then
                contractDuur = "Onbepaalde tijd"
            ElseIf sociaalInformatie.contractDuur = 1 Then
                contractDuur = "Bepaalde tijd"
            End If
            reportFunctions.AddText(report, reportItems, contractDuur, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1807
            reportFunctions.AddText(report, reportItems, "Afw bruto uurloon", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1808
            reportFunctions.AddText(report, reportItems, Emp(97), kolw3)

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            GeneralFunctions.Fase = 1809
            reportFunctions.AddText(report, reportItems, "Vrijstelling 55+", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            GeneralFunctions.Fase = 1810
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(werknemerGegevens.vrijstelling55Plus), kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1811
            reportFunctions.AddText(report, reportItems, "Afw netto uurloon", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1812
            reportFunctions.AddText(report, reportItems, Emp(98), kolw3)

            ' This row does not set Fase, so a failure here reports the Fase left by the previous
            ' row.
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            reportFunctions.AddText(report, reportItems, "LKV (Oud/AG/Baan/Herpl)", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            reportFunctions.AddText(report, reportItems, werknemerGegevens.lkv, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1813
            reportFunctions.AddText(report, reportItems, "Res. Vakgeld op slip", kolw2)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1814
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(Emp(99)), kolw3)

            GeneralFunctions.Fase = 1820
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            reportFunctions.AddText(report, reportItems, "Ao ", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            ' SchriftelijkeAO 1 prints Schriftelijk and 0 prints Niet schriftelijk. Any other
            ' value keeps Onbekend.
            Dim schriftelijkeAo As String = "Onbekend"
            If sociaalInformatie.SchriftelijkeAO = 1 Then
                schriftelijkeAo = "Schriftelijk"
            ElseIf sociaalInformatie.SchriftelijkeAO = 0 Then
                schriftelijkeAo = "Niet schriftelijk"
            End If
            reportFunctions.AddText(report, reportItems, schriftelijkeAo, kolw1)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos2
            GeneralFunctions.Fase = 1821
            reportFunctions.AddText(report, reportItems, "Jaarurennorm", kolw2)
            reportItems.positionOnSameLine = True


            reportItems.positionLeft = kolPos3
            GeneralFunctions.Fase = 1824
            ' Jaarurennorm is shown as yes/no through ConvertToJaNee.
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(werknemerGegevens.Jaarurennorm), kolw3)
            GeneralFunctions.Fase = 1828
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = kolPos0
            reportFunctions.AddText(report, reportItems, "Werkgeversbetaling ", kolw0)
            reportItems.positionOnSameLine = True

            reportItems.positionLeft = kolPos1
            ' The last row has only the left-hand pair, and the grid ends here. The caller adds a
            ' page break next.
            reportFunctions.AddText(report, reportItems, ConvertToJaNee(werknemerGegevens.Werkgeversbetaling), kolw1)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintStamGegevens" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the print dialog for the same document, so the user can choose a printer and settings
    ''' before printing.
    ''' </summary>
    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            report.PrintDialog()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Setup_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the document as a PDF. The suggested name is "Stamkaart" plus the employee number, so
    ''' EmpNr "12" gives "Stamkaart12.pdf". The dialog opens in the folder from WG(36) when that
    ''' folder exists, and in c:\ otherwise.
    ''' </summary>
    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Dim fileName As String

        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            sfd_SaveAsPdf.FileName = "Stamkaart" & EmpNr & ".pdf" ' Default filenaam
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            If Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "c:\"
            End If

            ' Cancelling leaves the Sub before anything is exported, so no file is written.
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then ' Toon filedialog
                fileName = sfd_SaveAsPdf.FileName
            Else
                Exit Sub ' Annuleer
            End If
            GeneralFunctions.Fase = 30
            ' Fase 30 marks the export step, so a failure while writing the file reports that
            ' phase.
            report.Export(fileName, True)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_PDF_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the card by mail in three steps. It exports the PDF into the employer folder under
    ''' GeneralFunctions.Pad, writes a mail request file that points to it, and then starts the
    ''' executable that reads that request. The request uses the login name of the current user.
    ''' </summary>
    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            Dim mailGegevens As New List(Of SelnoDor.objMailGegevens)
            Dim mailBericht As New SelnoDor.objMailGegevens
            Dim filenamePdf As String

            GeneralFunctions.Fase = 10


            ' The path is Pad, then WgNr, then the fixed "\LMail" prefix, WgNr again,
            ' "stamWerknemer" and EmpNr. With WgNr "7" and EmpNr "12" the file is Pad &
            ' "7\LMail7stamWerknemer12.pdf". The export overwrites any earlier file with that
            ' name.
            filenamePdf = GeneralFunctions.Pad & WgNr & "\LMail" & WgNr & "stamWerknemer" & EmpNr & ".pdf"
            report.Export(filenamePdf, True)


            GeneralFunctions.Fase = 20
            ' The recipient is Emp(26), the value the details grid prints as the e-mail address.
            ' The body is "Bijgaand uw " followed by the subject in lower case, which gives
            ' "Bijgaand uw stamkaart".
            mailBericht.Email = Emp(26)
            mailBericht.Onderwerp = "Stamkaart"
            mailBericht.BodyTekst = "Bijgaand uw " & mailBericht.Onderwerp.ToLower
            mailBericht.listAttachments.Add(filenamePdf)
            mailGegevens.Add(mailBericht)
            ' The list holds this one message with the PDF attached. WriteFile stores it with the
            ' ReadyMade option under the login name, and the process started next is given that
            ' same name.
            mailBericht.WriteFile(mailGegevens, SelnoDor.objMailGegevens.eOptie.ReadyMade, gebruiker.loginNaam)

            ' ErBnaam is set to the executable path, so a failing Process.Start reports which
            ' program it tried to run.
            GeneralFunctions.Fase = 30 : ErBnaam = GeneralFunctions.Pad + "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - cmd_Email_Click" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the notice on blank paper. It prints a header line with the timestamp, employer and
    ''' employee, then six blocks in order: employer, employee, reasons, insurance, other data and
    ''' signatures. The blocks set their own positionTop values, and several begin from fresh
    ''' default items, so their place on the page does not depend on the header lines.
    ''' </summary>
    Private Sub PrintBlanco(reportItems As SelnoDor.ReportLayOutItems)
        Try

            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            reportItems.fontBold = False
            ' The timestamp starts with positionOnSameLine set to True, so it is placed beside
            ' whatever came before it instead of on a new line.
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 60
            reportFunctions.AddText(report, reportItems, "geprint: " & Now.ToShortDateString & " " &
                    Now.ToShortTimeString)

            reportItems.positionOnSameLine = False
            reportItems.positionToPreviousControl = True
            reportItems.positionLeft = 20
            reportFunctions.AddText(report, reportItems, "Werkgever:")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 55
            ' The first three characters of WGnaam come before WG(1). WGnaam must be at least 3
            ' characters long, or Substring throws and none of the blocks are printed.
            reportFunctions.AddText(report, reportItems, WGnaam.Substring(0, 3) & " " & WG(1))

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 20
            reportFunctions.AddText(report, reportItems, "Werknemer:")
            reportItems.fontBold = True
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 55
            reportFunctions.AddText(report, reportItems, werknemerGegevens.naamWn)
            ' Each block catches its own errors, so one failing block leaves its part incomplete
            ' while the blocks after it are still built.
            PrintBlokWerkgever(reportItems)
            PrintBlokWerkNemer(reportItems)
            PrintRedenen(reportItems)
            PrintVerzekeringGegevens(reportItems)
            PrintDiverseGegevens(reportItems)
            PrintHandtekeningen(reportItems)
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintBlanco" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a preprinted form by putting each value at a fixed positionLeft/positionTop spot, so
    ''' every value lands in its box. The coordinates follow the form, and changing the page layout
    ''' or margins moves every value off its box.
    ''' </summary>
    Private Sub PrintGak(reportItems As SelnoDor.ReportLayOutItems)
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            reportItems.fontBold = True
            reportItems.positionLeft = 45
            reportItems.positionTop = 70
            reportFunctions.AddText(report, reportItems, WG(8).Trim)
            reportItems.positionLeft = 45
            reportItems.positionTop = 77
            reportFunctions.AddText(report, reportItems, WG(13).Trim)

            reportItems.positionLeft = 79
            reportItems.positionTop = 93
            reportFunctions.AddText(report, reportItems, Emp(9).Trim)
            reportItems.positionLeft = 145
            reportItems.positionTop = 93
            reportFunctions.AddText(report, reportItems, Emp(10).Trim)

            reportItems.positionLeft = 80
            reportItems.positionTop = 105
            ' The two values are joined with no separator.
            reportFunctions.AddText(report, reportItems, Emp(1) & Emp(2))

            reportItems.positionTop = 105
            ' An "X" marks the gender box: 178 when character 1 of Emp(11) is exactly "M", and 191
            ' for any other character.
            If Emp(11).Substring(1, 1) = "M" Then
                reportItems.positionLeft = 178
            Else
                reportItems.positionLeft = 191
            End If
            reportFunctions.AddText(report, reportItems, "X")

            reportItems.positionLeft = 80
            reportItems.positionTop = 111
            reportFunctions.AddText(report, reportItems, Emp(3) & " " & Emp(4))
            reportItems.positionLeft = 80
            reportItems.positionTop = 118
            reportFunctions.AddText(report, reportItems, Emp(5) & Emp(6))

            reportItems.positionLeft = 116
            reportItems.positionTop = 131
            reportFunctions.AddText(report, reportItems, Emp(14))
            ' The end date Emp(19) is printed only when Emp(18) has a non-zero numeric value. Val
            ' reads leading digits, so "1" passes and "0" does not.
            If Val(Emp(18)) <> 0 Then
                reportItems.positionLeft = 116
                reportItems.positionTop = 144
                reportFunctions.AddText(report, reportItems, Emp(19))
            End If
            reportItems.positionLeft = 90
            reportItems.positionTop = 213
            ' The days value is multiplied by 4 before printing. For example, Emp(92) "5" prints
            ' "20", and a non-numeric value prints "0".
            reportFunctions.AddText(report, reportItems, (Val(Emp(92)) * 4).ToString())

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintGak" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a second preprinted form in the same fixed-coordinate way, starting from fresh default
    ''' items so that bold and positions do not depend on what the caller left set.
    ''' </summary>
    Private Sub PrintPien(reportItems As SelnoDor.ReportLayOutItems)

        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            reportItems = reportFunctions.GetReportDefaultItems
            reportItems.fontBold = True
            reportItems.positionLeft = 70
            reportItems.positionTop = 36
            reportFunctions.AddText(report, reportItems, WG(13))
            reportItems.positionLeft = 70
            reportItems.positionTop = 42
            reportFunctions.AddText(report, reportItems, WG(1))
            reportItems.positionLeft = 70
            reportItems.positionTop = 48
            reportFunctions.AddText(report, reportItems, WG(2) & " " & WG(3))
            reportItems.positionLeft = 70
            reportItems.positionTop = 54
            reportFunctions.AddText(report, reportItems, WG(4) & " " & WG(5))

            reportItems.positionLeft = 55
            reportItems.positionTop = 65
            reportFunctions.AddText(report, reportItems, Emp(9))

            reportItems.positionLeft = 55
            reportItems.positionTop = 73
            reportFunctions.AddText(report, reportItems, Emp(1))


            ' This writes back to the shared Emp(2) as well. A value shorter than 11 characters
            ' gets 10 extra spaces. For example, "J.K." (length 4) becomes 14 characters, so the
            ' first 10 characters are "J.K." plus spaces and Substring(10) is four spaces. Longer
            ' values are split at character 10 between the two positions.
            If Emp(2).Length < 11 Then Emp(2) = Emp(2).PadRight(Emp(2).Length + 10)
            reportItems.positionLeft = 150
            reportItems.positionTop = 80
            reportFunctions.AddText(report, reportItems, Emp(2).Substring(0, 10))
            If Emp(2).Length >= 10 Then
                reportItems.positionLeft = 55
                reportItems.positionTop = 80
                reportFunctions.AddText(report, reportItems, Emp(2).Substring(10))
            End If

            reportItems.positionLeft = 55
            reportItems.positionTop = 85
            reportFunctions.AddText(report, reportItems, Emp(10))
            ' Emp(11).Substring(1, 1) = Geslacht

            If Emp(11).Substring(1, 1) = "M" Then
                reportItems.positionLeft = 157
            Else
                reportItems.positionLeft = 167
            End If
            reportItems.positionTop = 86
            reportFunctions.AddText(report, reportItems, "X")

            reportItems.positionLeft = 55
            reportItems.positionTop = 104
            reportFunctions.AddText(report, reportItems, Emp(3))
            reportItems.positionLeft = 55
            reportItems.positionTop = 110
            reportFunctions.AddText(report, reportItems, Emp(4))
            reportItems.positionLeft = 55
            reportItems.positionTop = 115
            reportFunctions.AddText(report, reportItems, Emp(5) & " " & Emp(6))

            ' Marital status "2" puts the "X" at 78. Every other value, including "1", puts it at
            ' 53.
            If Emp(11).Substring(0, 1) = "2" Then
                reportItems.positionLeft = 78
            Else
                reportItems.positionLeft = 53
            End If
            reportItems.positionTop = 120
            reportFunctions.AddText(report, reportItems, "X")

            reportItems.positionLeft = 139
            reportItems.positionTop = 174
            ' Emp(93), which the details grid labels as hours per week, goes into its box
            ' untrimmed.
            reportFunctions.AddText(report, reportItems, Emp(93))
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintPien" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Draws the employer block on the blank notice. An empty text item forms the background box,
    ''' and then label/value pairs follow in two columns: labels at plaatsKol and values at
    ''' gegevensKol.
    ''' </summary>
    Private Sub PrintBlokWerkgever(reportItems As SelnoDor.ReportLayOutItems)
        Dim plaatsKol As Integer = 20
        Dim gegevensKol As Integer = 43
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            reportItems.positionToPreviousControl = False
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 17
            reportItems.positionTop = 40
            ' A single-space text with fixed extra arguments (True, False, 85, 55) at 17/40 makes
            ' the box behind the block. It is placed absolutely, because positionToPreviousControl
            ' is False.
            reportFunctions.AddText(report, reportItems, " ", True, False, 85, 55)
            GeneralFunctions.Fase = 1101 : GeneralFunctions.ErBnaam = "Werkgever"
            reportItems.positionToPreviousControl = False
            reportItems.positionLeft = plaatsKol
            reportItems.positionTop = 43
            reportItems.fontBold = True
            ' The first label is placed absolutely at row 43, and each pair after it is placed
            ' relative to the previous control.
            reportFunctions.AddText(report, reportItems, "Werkgever")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            reportItems.fontBold = False
            GeneralFunctions.Fase = 1103 : GeneralFunctions.ErBnaam = WG(1)
            reportFunctions.AddText(report, reportItems, WG(1))
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1104 : GeneralFunctions.ErBnaam = "adres"
            reportFunctions.AddText(report, reportItems, "Adres")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1105 : GeneralFunctions.ErBnaam = WG(2) & WG(3)
            ' Street and house number (WG(2) and WG(3)) are joined with no space.
            reportFunctions.AddText(report, reportItems, WG(2) & WG(3))
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1106 : GeneralFunctions.ErBnaam = "Postcode"
            reportFunctions.AddText(report, reportItems, "Postcode")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1107 : GeneralFunctions.ErBnaam = WG(4)
            reportFunctions.AddText(report, reportItems, WG(4))
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1108 : GeneralFunctions.ErBnaam = "Plaats"
            reportFunctions.AddText(report, reportItems, "Plaats")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1109 : GeneralFunctions.ErBnaam = WG(5)
            reportFunctions.AddText(report, reportItems, WG(5))
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1110 : GeneralFunctions.ErBnaam = "Uwv nr"
            reportFunctions.AddText(report, reportItems, "UWV nr")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1111 : GeneralFunctions.ErBnaam = WG(13)
            reportFunctions.AddText(report, reportItems, WG(13))
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1112 : GeneralFunctions.ErBnaam = "lbnr"
            reportFunctions.AddText(report, reportItems, "Lb nr")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1113 : GeneralFunctions.ErBnaam = WG(12)
            reportFunctions.AddText(report, reportItems, WG(12))

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintBlokWerkgever" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Draws the employee block to the right of the employer block. The layout is the same, but the
    ''' box uses yellow and True as its second flag. Fase is set to 1 before every step, so a
    ''' failure anywhere in this block reports the same phase.
    ''' </summary>
    Private Sub PrintBlokWerkNemer(reportItems As SelnoDor.ReportLayOutItems)
        Dim plaatsKol As Integer = 104
        Dim gegevensKol As Integer = 134
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            reportItems.positionOnSameLine = False
            reportItems.positionToPreviousControl = False
            reportItems.positionLeft = 101
            reportItems.positionTop = 40
            ' The yellow back colour is set on the shared items just before the box and is not
            ' reset in this method.
            reportItems.backColor = Color.Yellow
            reportFunctions.AddText(report, reportItems, " ", True, True, 84, 55)
            reportItems.positionToPreviousControl = False
            reportItems.positionLeft = plaatsKol
            reportItems.positionTop = 43
            reportItems.fontBold = True
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Werknemer")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            reportItems.fontBold = False
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(1))
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Voorletters")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(2))
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Straat")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(3))
            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Huisnummer")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(4))

            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Postcode")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(5))

            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Plaatsnaam")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(6))

            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Land")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(7))

            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "BSN")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(9))

            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Geboortedatum")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, Emp(10))

            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Burg stand")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = gegevensKol
            ' Marital status uses the same mapping as the details grid: "1" is Ongehuwd, "2" is
            ' Gehuwd, anything else is Onbekend.
            If Emp(11).Substring(0, 1) = "1" Then
                GeneralFunctions.Fase = 1
                reportFunctions.AddText(report, reportItems, "Ongehuwd")
            ElseIf Emp(11).Substring(0, 1) = "2" Then
                GeneralFunctions.Fase = 1
                reportFunctions.AddText(report, reportItems, "Gehuwd")
            Else
                GeneralFunctions.Fase = 1
                reportFunctions.AddText(report, reportItems, "Onbekend")
            End If

            reportItems.positionToPreviousControl = True
            reportItems.positionOnSameLine = False
            reportItems.positionLeft = plaatsKol
            GeneralFunctions.Fase = 1
            reportFunctions.AddText(report, reportItems, "Geslacht")
            reportItems.positionOnSameLine = True
            ' In this block only an exact "M" gives Man, and every other character prints Vrouw.
            ' The details grid uses the opposite default and tests for "V".
            reportItems.positionLeft = gegevensKol
            ' Emp(11).Substring(1, 1) = Geslacht

            If Emp(11).Substring(1, 1) = "M" Then
                GeneralFunctions.Fase = 1
                reportFunctions.AddText(report, reportItems, "Man")
            Else
                GeneralFunctions.Fase = 1
                reportFunctions.AddText(report, reportItems, "Vrouw")
            End If


        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintBlokWerkNemer" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the reasons for the notice as lines starting with "0". It adds the entry date next to
    ''' the entry line, and the leaving date next to the leaving line when one can be parsed. It
    ''' does not reset the error markers first, so ErBnaam keeps whatever the employee block left.
    ''' </summary>
    Private Sub PrintRedenen(reportItems As SelnoDor.ReportLayOutItems)
        Dim datum As DateTime
        Try

            ' It starts from fresh defaults at row 113, and the lines after the heading stack
            ' relative to each other.
            reportItems = reportFunctions.GetReportDefaultItems
            reportItems.fontBold = True
            reportItems.positionLeft = 20
            reportItems.positionTop = 113
            GeneralFunctions.Fase = 2
            reportFunctions.AddText(report, reportItems, "Reden van melding")
            reportItems.fontBold = False
            reportItems.positionToPreviousControl = True
            GeneralFunctions.Fase = 2
            reportFunctions.AddText(report, reportItems, "0 Indiensttreding") 'R1
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 80
            GeneralFunctions.Fase = 2
            ' The entry date Emp(14) is always printed beside the first reason, whether or not it
            ' holds a valid date.
            reportFunctions.AddText(report, reportItems, Emp(14))

            reportItems.positionOnSameLine = False
            reportItems.positionLeft = 20
            GeneralFunctions.Fase = 2
            reportFunctions.AddText(report, reportItems, "0 Wijziging 'gegevens over verzekering'") 'R2
            GeneralFunctions.Fase = 2
            reportFunctions.AddText(report, reportItems, "0 Wijziging 'overige gegevens'") 'R3
            GeneralFunctions.Fase = 2
            reportFunctions.AddText(report, reportItems, "0 Uitdiensttreding") 'R4
            ' The leaving date is shown only if Date.TryParse accepts it under the current
            ' culture. Afterwards positionOnSameLine and positionLeft are restored, so the next
            ' reason starts its own line.
            If Date.TryParse(Emp(19), datum) Then
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 80
                GeneralFunctions.Fase = 2
                reportFunctions.AddText(report, reportItems, Emp(19))
                reportItems.positionOnSameLine = False
                reportItems.positionLeft = 20
            End If
            GeneralFunctions.Fase = 2
            reportFunctions.AddText(report, reportItems, "0 Overlijden") 'R5
            GeneralFunctions.Fase = 2
            reportFunctions.AddText(report, reportItems, "0 Correctie op vorige melding") 'R6
            GeneralFunctions.Fase = 2
            ' The list ends with a bare "0" line that has no text after it.
            reportFunctions.AddText(report, reportItems, "0")
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintRedenen" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the two-column insurance table. Column 0 holds labels taken from WG, and column 1
    ''' holds Ja or Neen decided per row from the Emp(95) switch string and a flag in WG.
    ''' </summary>
    Private Sub PrintVerzekeringGegevens(reportItems As SelnoDor.ReportLayOutItems)
        Dim index As Integer
        Dim waardeVerzekering As Integer
        Try
            reportItems = reportFunctions.GetReportDefaultItems
            reportItems.tableName = "Verzekeringen"
            reportItems.fontSize = 6
            reportItems.positionLeft = 185
            reportItems.positionTop = 113
            reportItems.backColor = Color.Silver
            reportItems.tableColumnHeaders = New String() {"Verzekering voor:"}
            ' There is one header but two widths, 30 mm for the label and 15 mm for the answer.
            ' alignToRight with positionLeft 185 places the table from the right side.
            reportItems.tableColumnWidths = New String() {"30mm", "15mm"}
            reportItems.alignToRight = True
            reportFunctions.AddTable(report, reportItems)


            ' The labels come from WG(50), WG(80), and so on up to WG(920), one every 30, which is
            ' 30 labels in rows 1 to 30. Row i reads WG(20 + 30 × i).
            For i As Integer = 50 To 920 Step 30
                index += 1
                reportFunctions.FillTableCell(report, "Verzekeringen", WG(i), index, 0)
            Next

            ' Answers are filled for rows 1 to 29. Row i checks character i − 1 of Emp(95), so
            ' Emp(95) needs at least 29 characters. Fase is set to the row number, so a failure
            ' shows which row it happened on.
            For i As Integer = 1 To 29
                GeneralFunctions.Fase = i
                'waarde eerst ophalen om te testen via stringlijst Emp(95) invloed
                If Emp(95).Substring(i - 1, 1) = "1" Then
                    ' With the switch on, the employer flag at index i*30+21, after the row's
                    ' label, decides: i = 1 reads WG(51) and i = 2 reads WG(81). "N" gives Neen
                    ' and anything else gives Ja. A switch other than "1" always gives Neen.
                    waardeVerzekering = i * 30 + 20 'L.O.
                    If WG(waardeVerzekering + 1) = "N" Then
                        reportFunctions.FillTableCell(report, "Verzekeringen", "Neen", i, 1)
                    Else
                        reportFunctions.FillTableCell(report, "Verzekeringen", "Ja", i, 1)
                    End If
                Else
                    reportFunctions.FillTableCell(report, "Verzekeringen", "Neen", i, 1)
                End If

            Next i

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintVerzekeringGegevens" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the "Diverse gegevens" table with fixed labels in column 0. Column 1 gets codes from
    ''' Emp and sociaalInformatie turned into text.
    ''' </summary>
    Private Sub PrintDiverseGegevens(reportItems As SelnoDor.ReportLayOutItems)
        Dim linkReportMainTable As String
        Dim tekst As String
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""
            reportItems = reportFunctions.GetReportDefaultItems
            linkReportMainTable = "Diversen"
            reportItems.tableName = linkReportMainTable
            reportItems.fontSize = 6
            reportItems.positionLeft = 17
            reportItems.positionTop = 150
            reportItems.backColor = Color.Silver
            reportItems.tableColumnHeaders = New String() {"Diverse gegevens:"}
            reportItems.tableColumnWidths = New String() {"40mm", "60mm"}
            reportFunctions.AddTable(report, reportItems)

            reportItems.fontBold = False

            reportFunctions.FillTableCell(report, linkReportMainTable, "Aard Inkomstenverhouding", 1, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Verzekeringplicht", 2, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Code CAO", 3, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Duur contract", 4, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Loonheffingskorting", 6, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Loonperiode", 7, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Loonsom", 8, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Werkdagen per week", 9, 0)
            reportFunctions.FillTableCell(report, linkReportMainTable, "Werkuren per week", 10, 0)

            ' Emp(40) is read with Val. Values 1 to 9 map to an employment type, and any other
            ' number, or a non-numeric text (which Val reads as 0), leaves the cell empty.
            If Val(Emp(40)) = 1 Then
                tekst = "Arbeidsovereenkomst"
            ElseIf Val(Emp(40)) = 2 Then
                tekst = "Deelvisser"
            ElseIf Val(Emp(40)) = 3 Then
                tekst = "Musicus/artiest"
            ElseIf Val(Emp(40)) = 4 Then
                tekst = "Stagiaire"
            ElseIf Val(Emp(40)) = 5 Then
                tekst = "WSW-er"
            ElseIf Val(Emp(40)) = 6 Then
                tekst = "Uitzendkracht"
            ElseIf Val(Emp(40)) = 7 Then
                tekst = "Publiekrechtelijke aanstelling"
            ElseIf Val(Emp(40)) = 8 Then
                tekst = "opting-in regeling"
            ElseIf Val(Emp(40)) = 9 Then
                tekst = "Overige fictieve dienstbetrekkingen"
            Else
                tekst = ""
            End If

            reportFunctions.FillTableCell(report, linkReportMainTable, tekst, 1, 1)
            ' invloedVerzekeringsPlicht 0 to 5 maps to its description, and any other value leaves
            ' the cell empty.
            If sociaalInformatie.invloedVerzekeringsPlicht = 0 Then
                tekst = "N.v.t."
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 1 Then
                tekst = "Familie van de eigenaar"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 2 Then
                tekst = "Vorige eigenaar"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 3 Then
                tekst = "DGA"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 4 Then
                tekst = "Oproep zonder verplichting"
            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
                tekst = "Oproep met verplichting"
            Else
                tekst = ""
            End If
            reportFunctions.FillTableCell(report, linkReportMainTable, tekst, 2, 1)
            ' The CAO code from Emp(45) is trimmed.
            reportFunctions.FillTableCell(report, linkReportMainTable, Emp(45).Trim, 3, 1)
            If sociaalInformatie.contractDuur = 0 Then
                reportFunctions.FillTableCell(report, linkReportMainTable, "Onbepaalde tijd", 4, 1)
            ElseIf sociaalInformatie.contractDuur = 1 Then
                reportFunctions.FillTableCell(report, linkReportMainTable, "Bepaalde tijd", 4, 1)
            Else
                reportFunctions.FillTableCell(report, linkReportMainTable, "Onbekend", 4, 1)
            End If

            ' codeLagerLoon is written to row 5 as yes/no.
            reportFunctions.FillTableCell(report, linkReportMainTable, ConvertToJaNee(sociaalInformatie.codeLagerLoon), 5, 1)

            ' Starts from field 1 and replaces it with field 2, then field 3, whenever that field
            ' is numerically non-zero, so the last non-zero field wins. Only the value 1 prints
            ' Ja. For example, Emp(60) "1", Emp(62) "0" and Emp(64) "2" give "2", which prints
            ' Nee.
            tekst = Emp(60) 'Lh-kortingsveld 1
            If Val(Emp(62)) Then
                tekst = Emp(62) 'Lh-kortingsveld 2
            End If
            If Val(Emp(64)) Then
                tekst = Emp(64) 'Lh-kortingsveld 3
            End If
            If Val(tekst) = 1 Then
                reportFunctions.FillTableCell(report, linkReportMainTable, "Ja", 6, 1)
            Else
                reportFunctions.FillTableCell(report, linkReportMainTable, "Nee", 6, 1)
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintDiverseGegevens" : GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Draws the two signature frames and their captions at fixed spots near the bottom of the
    ''' page, then calls GeneralFunctions.LeesAlgpercFix as the last step of the blank-paper notice.
    ''' </summary>
    Private Sub PrintHandtekeningen(reportItems As SelnoDor.ReportLayOutItems)
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            reportItems = reportFunctions.GetReportDefaultItems

            ' Werkgever kader
            reportItems.fontSize = 6
            reportItems.positionLeft = 17
            reportItems.positionTop = 260
            ' AddKader takes False, 80, 25 here. The second frame uses the same size.
            reportFunctions.AddKader(report, reportItems, False, 80, 25)

            ' Werknemer kader
            reportItems.positionLeft = 185
            reportItems.positionTop = 260
            ' alignToRight with positionLeft 185 places the second frame from the right side, and
            ' it stays set for the two captions that follow.
            reportItems.alignToRight = True
            reportFunctions.AddKader(report, reportItems, False, 80, 25)
            reportItems.positionLeft = 21
            reportItems.positionTop = 265
            GeneralFunctions.Fase = 3
            reportFunctions.AddText(report, reportItems, "Handtekening werknemer")
            reportItems.positionLeft = 109
            reportItems.positionTop = 265
            GeneralFunctions.Fase = 3
            reportFunctions.AddText(report, reportItems, "Handtekening werkgever")

            ' Runs after all notice content is placed. Any exception it raises goes to this
            ' method's Catch.
            GeneralFunctions.LeesAlgpercFix()
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - PrintHandtekeningen" : GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SetToolTips()
        Dim ToolTip1 As New ToolTip
        Try
            GeneralFunctions.Fase = 0 : GeneralFunctions.ErBnaam = ""

            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                ToolTip1.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                ToolTip1.SetToolTip(cmd_Print, "Print")
            End If
            ToolTip1.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            ToolTip1.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            ToolTip1.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            ToolTip1.SetToolTip(cmd_Terug, "Terug")
            ToolTip1.SetToolTip(cmd_Einde, "Einde")
        Catch ex As Exception
            GeneralFunctions.ErModule = "Emp - frm_PrintWerknemer - SetToolTips" : GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
