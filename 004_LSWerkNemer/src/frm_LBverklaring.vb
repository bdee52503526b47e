' Builds the "Loonbelastingverklaring" report for one employee as ComponentOne render objects on
' CP, shows it in the Prev preview, and lets the user print it, open a print dialog, save it as a
' PDF or export it for mailing. On load the form styles its buttons and the preview, then
' PrintDoc1 adds each section heading and its table to CP's body in a fixed order and calls
' Generate once at the end. The tables read fixed indexes of Emp, and those indexes decide which
' value lands in which row. Apart from Resize, each method catches its own exceptions, sets
' ErModule to a location tag and calls ErPres. Closing saves the report position, then either
' writes the user settings or makes frm_WerkNemer visible again.
Option Strict Off
Option Explicit On
Imports System.IO
Imports C1.C1Preview
Imports SelnoDor

Public Class frm_LBverklaring


    ''' <summary>
    ''' Layout helper used on load for the preview buttons, the margins and the default items, in
    ''' PrintDoc1 for the header and footer, and on every resize.
    ''' </summary>
    Private ReportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Replaced on load by the default items from ReportFunctions; PrintDoc1 passes it to
    ''' SetHeaderFooter, so Load must assign it before calling PrintDoc1.
    ''' </summary>
    Private reportItems As New SelnoDor.ReportLayOutItems
    Dim CtrlIsIn As Boolean


#Region "Print"


    ''' <summary>
    ''' Exports the already generated document to a PDF at a path the user picks; if the dialog is
    ''' cancelled nothing is written.
    ''' </summary>
    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        Try
            ErBnaam = ""
            Fase = 0
            ' Default file name is the fixed prefix plus WgNr, for example WgNr "12" gives
            ' "LBverklaring12.PDF"; ErBnaam is set to it so a failure can be reported with that
            ' name.
            Bnaam = "LBverklaring" & WgNr & ".PDF"
            ErBnaam = Bnaam
            Fase = 3

            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = Bnaam
            Fase = 4
            ' Starts the dialog in the folder held in WG(36) only if that folder exists; otherwise
            ' it starts at the root of drive C.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Fase = 7
                ' The chosen path replaces the default name and is copied to ErBnaam before
                ' export, so a failing export is reported with the real target path.
                Bnaam = SaveFileDialog1.FileName
                ErBnaam = Bnaam
                Fase = 9
                CP.Export(Bnaam)
            End If
        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  CmdPDF_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Prints the current document; the button is disabled and a wait cursor shown during the call,
    ''' and both are restored on success and in the Catch, so the button stays usable after an
    ''' error.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click

        Try
            ErBnaam = ""
            Fase = 0
            Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            ' Refresh repaints the form so the disabled button and wait cursor appear before the
            ' blocking print call starts.
            Refresh()
            CP.Print()
            Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            Cursor = Cursors.Default
            cmdPrint.Enabled = True
            ErModule = "Empl - frm_LBverklaring -  CmdPrint_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the print dialog for the document, with the same disable-and-wait-cursor pattern as
    ''' printing while the dialog is up.
    ''' </summary>
    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmdSetup.Click
        Try
            ErBnaam = ""
            Fase = 0
            Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Refresh()
            CP.PrintDialog()
            Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  CmdSetup_Click"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Exports the document to a fixed file under Pad and the WgNr folder, then describes one mail
    ''' with that file as attachment and starts an external program.
    ''' </summary>
    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click

        Try
            Fase = 0
            ErBnaam = ""
            Dim BestandMet As String
            Dim MailList As New List(Of objMailGegevens)
            Dim ActienMail As New objMailGegevens
            Fase = 10
            ' For example, with WgNr "12" the file is Pad & "12\LMail12LBverklaring.PDF"; the same
            ' name is reused, so a new export replaces the previous one.
            BestandMet = Pad & WgNr & "\" & "LMail" & WgNr & "LBverklaring.PDF"
            CP.Export(BestandMet, True)
            ActienMail.Email = "loonaangifte@salarisbureau.example"
            ' The subject carries EmpNaam, and the body text is built from the subject, so both
            ' name the same employee.
            ActienMail.Onderwerp = "Loonbelastingverklaring " & EmpNaam
            ActienMail.BodyTekst = "Bijgaand uw " & ActienMail.Onderwerp
            ActienMail.listAttachments.Add(BestandMet)
            MailList.Add(ActienMail)
            ' The mail data, with the PDF as attachment, is written before SyteRex.exe is started
            ' with the same login name.
            ActienMail.WriteFile(MailList, objMailGegevens.eOptie.FactuurAuto, gebruiker.loginNaam)
            Fase = 30
            ' ErBnaam holds the executable path before the start, so if the program cannot be
            ' launched the error report names it.
            ErBnaam = Pad & "SyteRex.exe"
            ' The login name is passed as the command-line argument, matching the name used when
            ' the mail file was written.
            System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Wg dn - frmWgPrint - cmd_Email_Click"
            ErPres()
        End Try
    End Sub


#End Region


#Region "Close"

    ''' <summary>
    ''' Both close buttons only call Close; the actual cleanup happens in the FormClosing and
    ''' FormClosed handlers.
    ''' </summary>
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try

            Fase = 0
            ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try

            Fase = 0
            ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  CmdX-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs after FormClosing, so when the application is quitting the report position is saved and
    ''' the settings are written a second time.
    ''' </summary>
    Private Sub frm_LBverklaring_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            Fase = 0
            ErBnaam = ""
            SetReportPosition(Me)
            If GeneralFunctions.quitingApplication Then
                lcSchrijfGebruikerEnInstellingen()
            End If

        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  FrmClosed"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Runs before the form closes. When the application is not quitting it makes frm_WerkNemer
    ''' visible again; if that form is not open, the lookup returns Nothing and the exception goes
    ''' to ErPres.
    ''' </summary>
    Private Sub frm_LBverklaring_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            Fase = 0
            ErBnaam = ""
            SetReportPosition(Me)
            If GeneralFunctions.quitingApplication Then
                lcSchrijfGebruikerEnInstellingen()
            Else
                Application.OpenForms("frm_WerkNemer").Visible = True
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_LBverlaring - frm_LBverklaring_FormClosing"
            ErPres()
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Keyboard shortcuts for the form: Enter moves to the next control, F1 or F2 opens help,
    ''' PageUp and PageDown scroll the preview, and numeric-keypad plus and minus zoom.
    ''' </summary>
    Private Sub frm_LBverklaring_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                ' Sending TAB and suppressing the key makes Enter move focus instead of being
                ' handled by the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Call Help.ShowHelp(Me, "https://support.example/kennisbank/werknemer-algemeen")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Control is only noted in CtrlIsIn and suppressed.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' One page key press runs 113 single scroll steps on the preview pane; the count
                ' sets how far one press moves.
                For l = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For l = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' The zoom keys are not suppressed, so the focused control still receives them.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If

        Catch ex As Exception
            ErModule = "WgMut - FormKeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the preview and page setup, colours the buttons, then builds and generates the
    ''' report; the document must exist before any print, PDF or mail button is used.
    ''' </summary>
    Private Sub frm_LBverklaring_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ErBnaam = ""
            Fase = 0
            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)
            ' ReportFunctions supplies the default items here; the margins are set from them, and
            ' PrintDoc1 reuses them later for the header and footer.
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)


            Fase = 711
            CP.DocumentInfo.Title = "LogiSal "
            CP.DocumentInfo.Subject = "Werkgever"
            ' The preview prints pages scaled to the margins, on A4 in portrait as set below.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.ToMargins
            CP.PageLayout.PageSettings.Landscape = False

            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            Fase = 3
            Fase = 123

            '***** CMDBUTTONS Showing
            Dim x = instellingen.KnoppenHoofdmenu
            Dim start, eind As Integer
            ' Reads the number placed between the "/KNO" tag and the next "/" in the button
            ' setting. For "/KNO255/..." InStr gives 1, so start is 4; the next "/" is at position
            ' 8, and Substring(4, 8 - 4 - 1) returns "255".
            start = InStr(x, "/KNO") + 3
            eind = InStr(start + 1, x, "/")
            Dim KleurBack = ConvertToInt32(x.Substring(start, eind - start - 1))

            ' When the value read is 123456, the value after the "/WGE" tag is read the same way
            ' and used instead.
            If KleurBack = 123456 Then
                start = InStr(x, "/WGE") + 3
                eind = InStr(start + 1, x, "/")
                KleurBack = ConvertToInt32(x.Substring(start, eind - start - 1))
            End If
            ' FromOle reads the integer as an OLE colour, where the lowest byte is red; all six
            ' buttons get the same colour.
            cmdPrint.BackColor = ColorTranslator.FromOle(KleurBack)
            cmdSetup.BackColor = ColorTranslator.FromOle(KleurBack)
            cmdPDF.BackColor = ColorTranslator.FromOle(KleurBack)
            cmdEmail.BackColor = ColorTranslator.FromOle(KleurBack)
            cmdTerug.BackColor = ColorTranslator.FromOle(KleurBack)
            cmdX.BackColor = ColorTranslator.FromOle(KleurBack)

            Fase = 129
            ' Every preview panel and toolbar is set to white so the form has one background
            ' colour.
            BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White


            Fase = 31

            ' Builds and generates the document once per load; the buttons only use the result.
            PrintDoc1()

            ' The inner Try ignores a failed focus call, so a focus problem cannot trigger the
            ' load error report after the document has been built.
            Try
                Prev.PreviewPane.Focus()
            Catch ex As Exception
            End Try


        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  FrmLoad"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Resizes the preview to the form on every size change, including during load.
    ''' </summary>
    Private Sub frm_LBverklaring_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ReportFunctions.SetPreviewControlSize(Prev, Me)
    End Sub

    ''' <summary>
    ''' Adds an empty text object Milm millimetres below the previous body object; later objects
    ''' placed at "prev.bottom" then start below it. For example, Milm 5 gives Y = "prev.bottom +
    ''' 5mm".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try

            Fase = 0
            ErBnaam = ""

            Dim rt As New RenderText(CP)
            rt.Y = "prev.bottom + " & Milm.ToString & "mm"
            rt.X = "20mm"
            rt.Text = vbCr
            CP.Body.Children.Add(rt)

        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  PrintLegeHoogteMM"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Adds the report's sections to CP's body in a set order. Each heading after the first is
    ''' placed 5mm below the previous object, so the order of the Add calls decides the page layout.
    ''' </summary>
    Private Sub PrintDoc1()

        Try
            ErBnaam = ""
            Fase = 0
            ' Sets millimetres as the default unit for CP before any object is created.
            CP.DefaultUnit = UnitTypeEnum.Mm


            ' Kop is filled with the header and footer texts and then passed to SetHeaderFooter
            ' together with reportItems.
            GetHeaderFooterGegevens(Kop)
            Oude = Kop(1)
            Oude = Kop(2).Trim
            Oude = Kop(3).Trim
            Oude = Kop(4).Trim
            Oude = Kop(5).Trim
            Oude = Kop(6).Trim
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop)


            Dim rtKop As New RenderText(CP)
            ' The title is the only object at a fixed height of 25mm; everything after it is
            ' placed relative to the object before it.
            rtKop.Y = "25mm"
            With rtKop
                .Style.Font = New Font(CP.Style.Font.FontFamily, 12)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Loonbelastingverklaring: " & EmpNaam
            End With

            CP.Body.Children.Add(rtKop)
            ' The 5mm spacer plus the heading's own "prev.bottom + 5mm" keeps the "Algemeen"
            ' heading further below the title than the later headings are from their tables.
            PrintLegeHoogteMM(5)

            Dim rtKop1 As New RenderText(CP)
            rtKop1.Y = "prev.bottom + 5mm"
            With rtKop1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 12)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Algemeen "
            End With
            CP.Body.Children.Add(rtKop1)
            PrintTabel()

            Dim rtKop2 As New RenderText(CP)
            rtKop2.Y = "prev.bottom + 5mm"
            With rtKop2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 12)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Loonheffingskorting "
            End With
            CP.Body.Children.Add(rtKop2)
            PrintLHkorting()
            ' The residency table follows the tax-credit table directly, with no heading of its
            ' own.
            PrintInwoner()

            Dim rtKop3 As New RenderText(CP)
            rtKop3.Y = "prev.bottom + 5mm"
            With rtKop3
                .Style.Font = New Font(CP.Style.Font.FontFamily, 12)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Bankrekeningnummers "
            End With
            CP.Body.Children.Add(rtKop3)
            TabelBanken()

            Dim rtKop4 As New RenderText(CP)
            rtKop4.Y = "prev.bottom + 5mm"
            With rtKop4
                .Style.Font = New Font(CP.Style.Font.FontFamily, 12)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Ondertekening "
            End With
            CP.Body.Children.Add(rtKop4)
            PrintOndertekening()
            ' Generate runs only after all objects have been added; an exception in an earlier
            ' step skips it and goes to ErPres.
            CP.Generate()

        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  PrintDoc1"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the general-data table of label and value pairs. VB array bounds are inclusive, so
    ''' (7, 1) gives 8 rows and 2 columns, and the loops also run 0 To 7 and 0 To 1.
    ''' </summary>
    Private Sub PrintTabel()
        Try
            Dim myTable1 As New RenderTable(CP)

            'setting up the table size
            Dim rijen As Integer = 7
            Dim kolommen As Integer = 1
            Dim ScanRij As Integer
            Dim ScanKol As Integer
            Dim TabelWaarden(rijen, kolommen) As String
            TabelWaarden(0, 0) = "Naam en voorletter(s)"
            TabelWaarden(0, 1) = EmpNaam
            TabelWaarden(1, 0) = "BSN"
            ' Each value is a trimmed field of Emp; the indexes fix which Emp field appears under
            ' each label.
            TabelWaarden(1, 1) = Emp(9).Trim
            TabelWaarden(2, 0) = "Straat en huisnummer"
            TabelWaarden(2, 1) = Emp(3).Trim & " " & Emp(4).Trim
            TabelWaarden(3, 0) = "Postcode en woonplaats"
            TabelWaarden(3, 1) = Emp(5).Trim & " " & Emp(6).Trim
            TabelWaarden(4, 0) = "Land en regio"
            TabelWaarden(4, 1) = Emp(7).Trim
            TabelWaarden(5, 0) = "Geboortedatum"
            TabelWaarden(5, 1) = Emp(10).Trim
            TabelWaarden(6, 0) = "Telefoonnummer"
            TabelWaarden(6, 1) = Emp(8).Trim
            TabelWaarden(7, 0) = "E-mail adres"
            TabelWaarden(7, 1) = Emp(26).Trim


            'table properties
            With myTable1
                ' BreakAfter Page makes the object that follows this table start on a new page;
                ' every table in this form sets it.
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 5mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                ' GrowOnly lets rows grow taller to fit wrapped text but never shrink below their
                ' set height.
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto
                .Cols(0).Width = "50mm"
                .Cols(1).Width = "70mm"
                'setting the grid properties
                .Style.GridLines.All = New LineDef(New Unit("0.5pt"), Color.Gray)
                'setting the formating of the headers
                .RowGroups(0, 1).Header = TableHeaderEnum.Show
                'putting text into cels of the table
                For ScanRij = 0 To rijen
                    For ScanKol = 0 To kolommen
                        .Cells(ScanRij, ScanKol).Text = TabelWaarden(ScanRij, ScanKol)
                    Next

                Next

            End With


            'adding the table to the body of c1reports
            CP.Body.Children.Add(myTable1)


        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  PrintTabel"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Builds three rows with the same label, each a Ja/Nee answer and a "Met ingang van" text,
    ''' from Emp(60) to Emp(65) in pairs.
    ''' </summary>
    Private Sub PrintLHkorting()
        Try
            Dim myTable1 As New RenderTable(CP)

            'setting up the table size
            Dim rijen As Integer = 2
            Dim kolommen As Integer = 2
            Dim ScanRij As Integer
            Dim ScanKol As Integer
            Dim TabelWaarden(rijen, kolommen) As String

            TabelWaarden(0, 0) = "Loonheffingskorting toepassen"
            ' The first row shows "Ja" only when Val of the field is 1, and "Nee" otherwise, even
            ' when the field is blank.
            If Val(Emp(60)) = 1 Then
                TabelWaarden(0, 1) = "Ja"
            Else
                TabelWaarden(0, 1) = "Nee"
            End If
            TabelWaarden(0, 2) = "Met ingang van " & Emp(61)
            TabelWaarden(1, 0) = "Loonheffingskorting toepassen"
            ' The second and third rows keep a blank field blank: "" gives an empty cell, "0"
            ' gives "Nee", and "1" gives "Ja".
            If Val(Emp(62)) = 1 Then
                TabelWaarden(1, 1) = "Ja"
            ElseIf Not Emp(62).Trim = "" Then
                TabelWaarden(1, 1) = "Nee"
            Else
                TabelWaarden(1, 1) = ""
            End If
            ' The "Met ingang van" prefix is always written, even when the date field after it is
            ' empty.
            TabelWaarden(1, 2) = "Met ingang van " & Emp(63)
            TabelWaarden(2, 0) = "Loonheffingskorting toepassen"
            If Val(Emp(64)) = 1 Then
                TabelWaarden(2, 1) = "Ja"
            ElseIf Not Emp(64).Trim = "" Then
                TabelWaarden(2, 1) = "Nee"
            Else
                TabelWaarden(2, 1) = ""
            End If
            TabelWaarden(2, 2) = "Met ingang van " & Emp(65)


            'table properties
            With myTable1
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 5mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Center
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto
                .Cols(0).Width = "50mm"
                .Cols(1).Width = "20mm"
                .Cols(2).Width = "40mm"
                'setting the grid properties
                .Style.GridLines.All = New LineDef(New Unit("0.5pt"), Color.Gray)
                'setting the formating of the headers
                .RowGroups(0, 1).Header = TableHeaderEnum.Show
                'putting text into cels of the table
                For ScanRij = 0 To rijen
                    For ScanKol = 0 To kolommen
                        .Cells(ScanRij, ScanKol).Text = TabelWaarden(ScanRij, ScanKol)
                    Next

                Next

            End With


            'adding the table to the body of c1reports
            CP.Body.Children.Add(myTable1)

        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  PrintLHkorting"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Shows whether the employee lives in the Netherlands or in another listed country, using only
    ''' Emp(69).
    ''' </summary>
    Private Sub PrintInwoner()
        Try
            Dim myTable1 As New RenderTable(CP)

            'setting up the table size
            Dim rijen As Integer = 2
            Dim kolommen As Integer = 1
            Dim ScanRij As Integer
            Dim ScanKol As Integer
            Dim TabelWaarden(rijen, kolommen) As String

            TabelWaarden(0, 0) = "Inwoner"
            ' Val of a blank or non-numeric field is 0, so such a field shows "Ja" for the
            ' Netherlands and "Nee" for the other row.
            If Val(Emp(69)) = 0 Then
                TabelWaarden(1, 1) = "Ja"
                TabelWaarden(2, 1) = "Nee"
            Else
                TabelWaarden(1, 1) = "Nee"
                ' Any nonzero value gives "Nee" for the Netherlands, but the second row shows "Ja"
                ' only when the field is exactly "1"; for example "2" or "1 " gives "Nee" in both
                ' rows.
                If Emp(69) = "1" Then
                    TabelWaarden(2, 1) = "Ja"
                Else
                    TabelWaarden(2, 1) = "Nee"
                End If
            End If
            TabelWaarden(1, 0) = "Inwoner van Nederland"
            TabelWaarden(2, 0) = "Inwoner van een andere lidstaat van de EU, van een EER-land (IJsland, Noorwegen en Liechtenstein), Zwitserland of de BES-eilanden (Bonaire, Sint Eustatius en Saba)"


            'table properties
            With myTable1
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 5mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Center
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Center
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto
                ' The first column is 100mm wide because the long country label wraps inside it
                ' and GrowOnly lets that row grow.
                .Cols(0).Width = "100mm"
                .Cols(1).Width = "20mm"
                'setting the grid properties
                .Style.GridLines.All = New LineDef(New Unit("0.5pt"), Color.Gray)
                'setting the formating of the headers
                .RowGroups(0, 1).Header = TableHeaderEnum.Show
                'putting text into cels of the table
                For ScanRij = 0 To rijen
                    For ScanKol = 0 To kolommen
                        .Cells(ScanRij, ScanKol).Text = TabelWaarden(ScanRij, ScanKol)
                    Next

                Next

            End With


            'adding the table to the body of c1reports
            CP.Body.Children.Add(myTable1)

        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  PrintInwoner"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-row table with labels only; the value column is left empty for the date and
    ''' signature to be filled in by hand.
    ''' </summary>
    Private Sub PrintOndertekening()
        Try
            Dim myTable1 As New RenderTable(CP)

            'setting up the table size
            Dim rijen As Integer = 1
            Dim kolommen As Integer = 1
            Dim ScanRij As Integer
            Dim ScanKol As Integer
            Dim TabelWaarden(rijen, kolommen) As String

            TabelWaarden(0, 0) = "Ondertekend datum"
            TabelWaarden(1, 0) = "Handtekening"


            'table properties
            With myTable1
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 5mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Center
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto
                .Cols(0).Width = "50mm"
                .Cols(1).Width = "70mm"
                ' Row 1 is 30mm high to leave room for a handwritten signature.
                .Rows(1).Height = "30mm"
                'setting the grid properties
                .Style.GridLines.All = New LineDef(New Unit("0.5pt"), Color.Gray)
                'setting the formating of the headers
                .RowGroups(0, 1).Header = TableHeaderEnum.Show
                'putting text into cels of the table
                For ScanRij = 0 To rijen
                    For ScanKol = 0 To kolommen
                        .Cells(ScanRij, ScanKol).Text = TabelWaarden(ScanRij, ScanKol)
                    Next

                Next

            End With

            'adding the table to the body of c1reports
            CP.Body.Children.Add(myTable1)


        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  PrintOndertekening"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the bank account table: a header row of Soort, IBAN and BIC, then one row each from
    ''' Emp(16), Emp(27), Emp(50) and Emp(29).
    ''' </summary>
    Private Sub TabelBanken()
        Try
            Dim myTable1 As New RenderTable(CP)

            'setting up the table size
            Dim rijen As Integer = 4
            Dim kolommen As Integer = 2
            Dim ScanRij As Integer
            Dim ScanKol As Integer
            Dim TabelWaarden(rijen, kolommen) As String

            TabelWaarden(0, 0) = "Soort"
            TabelWaarden(0, 1) = "IBAN"
            TabelWaarden(0, 2) = "BIC"

            TabelWaarden(1, 0) = "Netto 1"
            TabelWaarden(2, 0) = "Netto 2"
            TabelWaarden(3, 0) = "Netto 3"
            TabelWaarden(4, 0) = "Levensloop"

            ' Each account field is read as two fixed-width parts: characters 0 to 33 go to the
            ' IBAN column and the 11 characters from index 34 go to the BIC column. A field
            ' shorter than 45 characters makes Substring throw, so the table is not added and the
            ' error goes to ErPres.
            TabelWaarden(1, 1) = Emp(16).Substring(0, 34).Trim
            TabelWaarden(2, 1) = Emp(27).Substring(0, 34).Trim
            TabelWaarden(3, 1) = Emp(50).Substring(0, 34).Trim
            TabelWaarden(4, 1) = Emp(29).Substring(0, 34).Trim

            TabelWaarden(1, 2) = Emp(16).Substring(34, 11).Trim
            TabelWaarden(2, 2) = Emp(27).Substring(34, 11).Trim
            TabelWaarden(3, 2) = Emp(50).Substring(34, 11).Trim
            TabelWaarden(4, 2) = Emp(29).Substring(34, 11).Trim


            'table properties
            With myTable1
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 5mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .Style.TextAlignVert = AlignVertEnum.Center
                .Style.TextAlignHorz = AlignHorzEnum.Center
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.GrowOnly
                .Width = Unit.Auto
                ' The column widths add up to 110mm, sized for a 34-character IBAN and an
                ' 11-character BIC at 8 point.
                .Cols(0).Width = "30mm"
                .Cols(1).Width = "50mm"
                .Cols(2).Width = "30mm"
                'setting the grid properties
                .Style.GridLines.All = New LineDef(New Unit("0.5pt"), Color.Gray)
                'setting the formating of the headers
                .RowGroups(0, 1).Header = TableHeaderEnum.Show
                'putting text into cels of the table
                For ScanRij = 0 To rijen
                    For ScanKol = 0 To kolommen
                        .Cells(ScanRij, ScanKol).Text = TabelWaarden(ScanRij, ScanKol)
                    Next

                Next

            End With

            'adding the table to the body of c1reports
            CP.Body.Children.Add(myTable1)


        Catch ex As Exception
            ErModule = "Empl - frm_LBverklaring -  TabelBanken"
            ErPres()
        End Try
    End Sub


End Class
