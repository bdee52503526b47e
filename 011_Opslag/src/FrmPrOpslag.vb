Imports System.IO
Imports C1.Win.C1Preview
Imports C1.C1Pdf
Imports SelnoDor.GeneralFunctions
Imports C1.C1Preview.Export
Imports System.Diagnostics
Imports SelnoDor

''' <summary>
''' Print-preview form for the salary-increase report. Load builds the C1PrintDocument CP through
''' PrintDoc1 and hands it to the Prev preview control. The buttons then print, export or mail that
''' same CP. Every handler resets the shared globals Fase and erbnaam. On an exception, a handler
''' sets ErModule to its own name and then calls ErPres.
''' </summary>
Public Class FrmPrOpslag
    'Rapporten voor macro's
    Private CP As New C1.C1Preview.C1PrintDocument             'Opstellen overzicht
    Private lk1 As String                           'Lijnkleur formulier
    Private EersteKeer As Boolean
    Private TKopT As String
    Private TBrT As String
    Private Kopjes(12) As String
    Private Kol As Integer, Rij As Integer, Q As Integer, TransP(100) As Double
    ''' <summary>
    ''' Shared helper that supplies the preview buttons, default layout items, margins,
    ''' header/footer and preview sizing used below.
    ''' </summary>
    Private ReportFunctions As New ReportFunctions
    ''' <summary>
    ''' Replaced in Load by the defaults from ReportFunctions. It must be set before
    ''' SetReportMargins and before PrintDoc1, which passes it to SetHeaderFooter.
    ''' </summary>
    Private reportItems As New ReportLayOutItems
    ''' <summary>
    ''' True while the Ctrl key is held. KeyDown sets it and KeyUp clears it, so MouseWheel can zoom
    ''' the preview only while Ctrl is down.
    ''' </summary>
    Private CtrlIsIn As Boolean

    Private Sub FrmPrOpslag_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Fase = 0
            erbnaam = ""
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - FrmPrOpslag_Activated"
            ErPres()
        End Try
    End Sub
    Private Sub FrmPrOpslag_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            erbnaam = ""
            Fase = 0
            ' Closes the data first, then stores the form position so GetReportPosition can
            ' restore it on the next Load, and only then quits.
            SluitOpslag()
            GeneralFunctions.SetReportPosition(Me)
            QuitApplication()
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - FormClosed"
            ErPres()
        End Try
    End Sub
    Private Sub FrmPrOpslag_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0                        'Programmafase
            erbnaam = ""                    'Reset
            If e.KeyCode = Keys.Enter Then
                ' Turns Enter into Tab, so focus moves to the next control. Handled stops the form
                ' from also processing Enter.
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/loonverhoging")
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.Next Then
                ' Page Down scrolls the preview by 113 single scroll steps per key press, instead
                ' of the pane's own paging.
                For teller As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Prior Then
                For teller As Integer = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Keypad plus and minus zoom the preview. These two keys are not marked Handled.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "Opslag(DN) - FrmPrOpslag - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Sub LaadStart()                     'Laad het programma
        erbnaam = ""                    'Reset
        Fase = 0                        'Programmafase
    End Sub
    Private Sub FrmPrOpslag_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0                        'Programmafase
            erbnaam = ""                    'Reset
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False

        Catch ex As Exception
            ErModule = "Opslag(DN) - FrmPrOpslag - FrmPrOpslag_KeyUp"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The order matters here. Preview buttons, position and layout defaults come first, then
    ''' document properties and colours, then the company name, and the document is built last.
    ''' </summary>
    Private Sub FrmPrOpslag_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            erbnaam = ""                                                        'Reset
            Fase = 0                                                            'Programmafase
            'Naam programma, versienummer en datum
            Fase = 3
            ReportFunctions.SetPreviewControlButtons(Prev)
            GeneralFunctions.GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)
            Fase = 711                                                          'Programmafase
            CP.DocumentInfo.Title = "LogiSal"
            CP.DocumentInfo.Subject = "Opslag"
            ' Printing shrinks each page to fit the printer's printable area, so the 20 mm left
            ' offsets used below survive printers with wide hardware margins.
            Prev.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.ShrinkToPrintableArea
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4
            Fase = 3      'Programmanaam en datum

            Fase = 123      'Programma bewerkingssartups
            'Knop-achtergrondkleur
            Dim sequenceStr As String = instellingen.KnoppenHoofdmenu
            ' Reads a number from the settings string that sits between the "/KNO" tag and the
            ' next slash. InStr is 1-based while Substring is 0-based. For "/KNO255/", InStr
            ' returns 1, so strtSting is 4, which as a 0-based index points at "2". endSting is 8,
            ' so the length is 8-4-1=3, giving "255".
            Dim strtSting As Integer = InStr(sequenceStr, "/KNO") + 3
            Dim endSting As Integer = InStr(strtSting + 1, sequenceStr, "/")
            Dim monoChrome As Integer = ConvertToInt32(sequenceStr.Substring(strtSting, endSting - strtSting - 1))
            ' When the parsed value equals 123456, the value after the "/JOU" tag is parsed the
            ' same way and used instead.
            If monoChrome = 123456 Then                                         'Zwart wit printen
                strtSting = InStr(sequenceStr, "/JOU") + 3
                endSting = InStr(strtSting + 1, sequenceStr, "/")
                monoChrome = ConvertToInt32(sequenceStr.Substring(strtSting, endSting - strtSting - 1))
            End If

            ' The value is read as an OLE colour. The same colour is applied to all five command
            ' buttons.
            cmdPrint.BackColor = ColorTranslator.FromOle(monoChrome)
            cmdSetup.BackColor = ColorTranslator.FromOle(monoChrome)
            cmdPDF.BackColor = ColorTranslator.FromOle(monoChrome)
            cmdEmail.BackColor = ColorTranslator.FromOle(monoChrome)
            CmdEinde.BackColor = ColorTranslator.FromOle(monoChrome)

            Fase = 129                                                          'Programmafase
            Me.BackColor = Color.White                                          'Set back color op wit
            Prev.LeftToolStripPanel.BackColor = Color.White                     'Optional (+rechts,boven,onder)
            Prev.PreviewNavigationPanel.BackColor = Color.White                 'Tbv navigatieknoppen
            Prev.PreviewOutlineView.BackColor = Color.White                     'Tbv navigatieknoppen
            Prev.PreviewPane.BackColor = Color.White                            'Waar de documenten worden weergegeven
            Prev.PreviewStatusText.BackColor = Color.White                      'Alleen Tooltip
            Prev.PreviewStatusBar.BackColor = Color.White                       'Onderbalk io thumb en outl
            Prev.PreviewTextSearchPanel.BackColor = Color.White                 'Tbv zoeken
            Prev.PreviewThumbnailView.BackColor = Color.White                   'Thumb view
            Prev.RightToolStripPanel.BackColor = Color.White                    'Idem Left+bottom
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White

            Fase = 386                                                          'Programmafase
            ' WgNaam must be filled before PrintDoc1, because PrintKopTabel puts it in the report
            ' title.
            WgNaam = Trim(WG(1)) 'Naam van de onderneming

            ' Builds the whole document once. The output buttons rely on CP already being filled.
            Call PrintDoc1()                        'Vul eerst de afdruktab
            Prev.PreviewPane.Focus()

        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - FrmPrOpslag_Load"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrOpslag_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        'Print preview
        If CtrlIsIn Then
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()
            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub

    Private Sub FrmPrOpslag_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ReportFunctions.SetPreviewControlSize(Prev, Me)
    End Sub

    ''' <summary>
    ''' Builds the report in order: header/footer, three heading lines, a 10 mm gap, then the table.
    ''' Each later block is placed relative to "prev.bottom", so changing the order moves them.
    ''' </summary>
    Private Sub PrintDoc1()                       'Print document overzicht
        Try
            erbnaam = ""                                                        'Reset
            Fase = 0                                                            'Programmafase
            CP.DefaultUnit = CType(3, C1.C1Preview.UnitTypeEnum)                'Eenheid
            ' Loads the header and footer data into GeneralFunctions.Kop before SetHeaderFooter
            ' reads it.
            Call GeneralFunctions.GetHeaderFooterGegevens(GeneralFunctions.Kop, False)          'Haal de kop en voet gegevens op
            ReportFunctions.SetHeaderFooter(CP, reportItems, GeneralFunctions.Kop, Nothing)
            Call PrintKopTabel()
            Call PrintLegeHoogteMM(10)
            Call PrintTabelOpslag()
            ' Reflow lays out the added render objects into pages before the document is handed to
            ' the preview.
            CP.Reflow()
            Prev.Document = CP
            Exit Sub
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - Sub PrintDoc1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one table with a header row, one row per entry in Toev (1 to ToevNr) and a final
    ''' totals row. Columns are employee, old wage, new wage and difference.
    ''' </summary>
    Private Sub PrintTabelOpslag()
        'Print de loonopslag
        Try
            'Lege tabel
            Dim C1R As New C1.C1Preview.RenderTable(CP)
            Dim aantalKol As Integer = 0
            Dim aantalRij As Integer = 0
            Dim rijInd As Integer = 0
            Dim kolInd As Integer = 0
            Dim indRij As Integer = 0
            Dim totVersch As Double = 0.0

            'Maak de tabel
            aantalKol = ToevNr + 1                              'Aantal kolommen
            aantalRij = 3                                   'Aantal rijen
            Dim tblLgeV(aantalKol, aantalRij) As String
            tblLgeV(0, 0) = "Werknemers"                   'Kolomkoppen
            tblLgeV(0, 1) = "Oude loon"
            tblLgeV(0, 2) = "Nieuwe loon"
            tblLgeV(0, 3) = "Verschil"
            For indRij = 1 To ToevNr
                tblLgeV(indRij, 0) = Toev(indRij, 1)
                ' FormatNumber with 2 decimals and no digit grouping, so 1234.5 becomes "1234.50".
                ' The leading-digit argument is False, so 0.5 would show as ".50".
                tblLgeV(indRij, 1) = FormatNumber(Toev(indRij, 2), 2, False, False, False)
                tblLgeV(indRij, 2) = FormatNumber(Toev(indRij, 3), 2, False, False, False)
                ' The difference is taken from the numeric values and rounded to 2 decimals. For
                ' old 2000.00 and new 2060.50 this gives 60.5, which is stored with ToString, so
                ' it shows "60.5" rather than "60.50".
                Getal = AfrondXDec(Val(Toev(indRij, 3)) - Val(Toev(indRij, 2)), 2)
                tblLgeV(indRij, 3) = Getal.ToString()
                ' The running total adds the difference after a round trip through its 2-decimal
                ' text form.
                totVersch = totVersch + CDbl(FormatNumber(Getal, 2, False, False, False))
            Next
            ' After the For loop, indRij is ToevNr + 1, which is the extra row. Only its Verschil
            ' cell gets the total, and its other cells stay empty. With ToevNr = 0, row 1 holds a
            ' total of 0.
            tblLgeV(indRij, 3) = totVersch.ToString()

            With C1R
                ' A page break follows the table, so anything added after it starts on a new page.
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                ' Placed 7 mm below the preceding spacer, at the same 20 mm left offset as the
                ' headings.
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center                       'Alle rijen op dezelfde y-hoogte in tekst
                ' Amounts are right-aligned and only the name column is left-aligned. The fixed
                ' widths add up to 140 mm.
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right                        'Rechts uitlijnen
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left       'Eerste kolom links uitlijnen
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.Auto   'rijen hoogte aan tekst aanpassen
                .Width = C1.C1Preview.Unit.Auto

                .Cols(0).Width = "50mm"
                .Cols(1).Width = "30mm"
                .Cols(2).Width = "30mm"
                .Cols(3).Width = "30mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                ' Marks row 0 as a page header, so the column titles repeat on every page the
                ' table spans.
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Page
                ' Copies every array cell into the render table. Row ToevNr + 1 becomes the last
                ' table row.
                For rijInd = 0 To aantalKol
                    For kolInd = 0 To aantalRij
                        .Cells(rijInd, kolInd).Text = tblLgeV(rijInd, kolInd)
                    Next
                Next
            End With

            CP.Body.Children.Add(C1R)
            Exit Sub
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - Sub PrintTabelOpslag"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes three heading lines at the top of page 1. The first sits at a fixed 25 mm, and each
    ''' following line is 2 mm below the previous one.
    ''' </summary>
    Private Sub PrintKopTabel()
        Try
            erbnaam = ""                        'Reset
            Fase = 0                            'Functieaanduiding

            'Naam werkgever op pagina 1
            Dim C1T1 As New C1.C1Preview.RenderText(CP)     'Naam van de werkgever
            C1T1.Y = "25mm"
            With C1T1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .X = "20mm"
                .Style.FontBold = True
                ' Uses WgNr and WgNaam, so both must be set before the document is built.
                .Text = "Verslag Loonsverhoging " & WgNr & " " & WgNaam
            End With
            CP.Body.Children.Add(C1T1)
            Dim C1T2 As New C1.C1Preview.RenderText(CP)     'Verwerkingsdatum
            C1T2.Y = "prev.bottom + 2mm"                        'Gebaseerd op de y-waarde van C1T1
            With C1T2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .X = "20mm"
                .Style.FontBold = False
                ' The date shown is the moment the document was built, not the moment it is
                ' printed.
                .Text = "Verwerkt op " & Now.ToShortDateString
            End With
            CP.Body.Children.Add(C1T2)

            Dim C1T3 As New C1.C1Preview.RenderText(CP)     'Opslagfactor
            With C1T3
                .Y = "prev.bottom + 2mm"                        'Gebaseerd op de y-waarde van C1T2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .X = "20mm"
                .Style.FontBold = False
                ' SchaalSalVerh picks the wording. Scale-salary runs show only the factor, and
                ' other runs also show the wage code LoonK.
                If SchaalSalVerh Then
                    .Text = "Schaalsalaris. Opslagfactor: " & Perc.ToString
                Else
                    .Text = "Loonkode " & LoonK.ToString & ". Opslagfactor: " & Perc.ToString
                End If
            End With
            CP.Body.Children.Add(C1T3)
            Exit Sub
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - PrintKopTabel"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Adds vertical space of Milm millimetres below the previous object. For example, 10 produces
    ''' "prev.bottom + 10mm".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(Milm As Integer)
        Try
            Fase = 0                        'Functieaanduiding
            erbnaam = ""                    'Reset
            Dim C1T1 As New C1.C1Preview.RenderText(CP)     'Lege regel
            With C1T1
                'Milimeters onder de vorige
                .Y = "prev.bottom + " & Milm.ToString & "mm"
                .X = "20mm"
                ' A carriage return gives the spacer a line of height, so the next object starts
                ' below both the gap and this empty line.
                .Text = Chr(13)
            End With
            CP.Body.Children.Add(C1T1)

            Exit Sub
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0                        'Functieaanduiding
            erbnaam = ""                    'Reset
            ' The button is disabled and the form repainted before the blocking Print call. This
            ' shows the wait cursor and prevents a second click from starting another print.
            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - CmdPrint"
            ErPres()
        End Try
    End Sub
    Private Sub cmdPrint_MouseHover(sender As Object, e As EventArgs) Handles cmdPrint.MouseHover
        Try
            ' Converting a Boolean with CInt gives -1 for True, so Fase becomes -1 when erbnaam is
            ' empty and 0 otherwise.
            Fase = CInt(erbnaam = "")       'Functieaanduiding
            ' The tooltip appears only when a printer name is configured and is not "0". It stays
            ' visible for 2000 ms at the mouse position.
            If instellingen.printerNaam <> "" And instellingen.printerNaam <> "0" Then
                ToolTip1.Show("Direct naar " & instellingen.printerNaam, Me, Control.MousePosition.X, Control.MousePosition.Y, 2000)
            End If
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - CmdPrint_MouseHover"
            ErPres()
        End Try
    End Sub
    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmdSetup.Click
        Try
            Fase = 0                        'Functieaanduiding
            erbnaam = ""                    'Reset
            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()
            ' Opens the print dialog on the already built document, so the chosen printer and
            ' options apply to this report only.
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "Opslag - FrmPrOpslag - CmdSetup"
            ErPres()
        End Try
    End Sub

    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0                        'Functieaanduiding
            erbnaam = ""                    'Reset

            'Ontsluiting via SyteRex.exe
            Dim maillijst As New List(Of objMailGegevens)
            Dim Mail_L As New objMailGegevens
            Fase = 10
            'Object clsMail vullen
            Dim pdfNaam As String = Pad & WgNr & "\LMail" & WgNr & "loonsverhoging.pdf"
            CP.Export(pdfNaam, True)
            ' WG(10) is used as the recipient address, and the body text is derived from the
            ' subject in lower case.
            Mail_L.Email = WG(10)
            Mail_L.Onderwerp = "Verslag loonsverhoging"
            Mail_L.BodyTekst = "Bijgaand uw " & Mail_L.Onderwerp.ToLower
            Mail_L.listAttachments.Add(pdfNaam)
            maillijst.Add(Mail_L)
            ' The PDF is exported and the mail file written before SyteRex.exe is started below
            ' with the login name as argument.
            Mail_L.WriteFile(maillijst, objMailGegevens.eOptie.vanOpslag, gebruiker.loginNaam)

            'Ontsluiten via SyteRex.exe
            Fase = 30
            erbnaam = Pad & "SyteRex.exe"
            ' Starts the external mail program from Pad with the login name as its only argument.
            ' This happens after the PDF and the mail file exist.
            Process.Start(erbnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "OPslag dn - frmPrOpslag - cmd_Email_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes a ten-line text file, with each value wrapped in double quotes. The lines are
    ''' recipient, subject, body and attachment, followed by six empty values. It then starts the
    ''' external program from Pad without arguments.
    ''' </summary>
    Sub SyteRex()                  'Via een tekstbestand de bestandslocatie doorgeven aan Syterex
        Try
            erbnaam = ""                    'Reset
            Fase = 3                        'Programmafase

            'Variabelen doorgeven aan SyteRex
            Fase = 5
            Dim Onderwerp As String = "Verslag loonsverhoging "
            Dim Bijlage As String = Pad & WgNr & "\LMail" & WgNr & "Loonsverhoging.PDF"
            Dim TOMailAdr As String = WG(10)
            Dim BodyMail As String = "Bijgaand uw verslag loonsverhoging"
            ' Exports the attachment first. Pause(1) runs before the instruction file is written.
            CP.Export(Bijlage)
            Pause(1)
            Fase = 7
            erbnaam = Pad & "EMEEL"
            ' When the multiUser setting equals "199959", the login name in upper case is added to
            ' the file name. For example, "EMEEL" plus "JAN" gives "EMEELJAN.TXT", so each user
            ' gets a separate file.
            If instellingen.multiUser = "199959" Then
                erbnaam = erbnaam & gebruiker.loginNaam.ToUpper
            End If
            erbnaam = erbnaam & ".TXT"
            ' The writer is closed before the external program is started below, so the file is
            ' complete when it is read.
            Using MyStreamWriter As New StreamWriter(erbnaam)
                MyStreamWriter.Write("""" & TOMailAdr & """" & Environment.NewLine)
                MyStreamWriter.Write("""" & Onderwerp & """" & Environment.NewLine)
                MyStreamWriter.Write("""" & BodyMail & """" & Environment.NewLine)
                MyStreamWriter.Write("""" & Bijlage & """" & Environment.NewLine)
                MyStreamWriter.Write("""""" & Environment.NewLine)           'VANAF
                MyStreamWriter.Write("""""" & Environment.NewLine)           'BCC-adres
                MyStreamWriter.Write("""""" & Environment.NewLine)           'CC-adres
                MyStreamWriter.Write("""""" & Environment.NewLine)           'POP3_server
                MyStreamWriter.Write("""""" & Environment.NewLine)           'POP3_Poort
                MyStreamWriter.Write("""""" & Environment.NewLine)           'Antwoordadres
                MyStreamWriter.Flush()
                MyStreamWriter.Close()
            End Using
            Fase = 19                       'Programma SyteRex aanroepen
            erbnaam = Pad & "SyteRex.exe"
            Shell(Pad & "SyteRex.exe ", AppWinStyle.NormalFocus)
            Fase = 23
            Exit Sub
        Catch ex As Exception
            ErModule = "Opslag(dn) - FrmPrOpslag - Sub SyteRex"
            ErPres()
        End Try
    End Sub
    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        'PDF-bestand
        Try
            Fase = 0                        'Functieaanduiding
            ' Offers "Loonsverhoging.PDF" as the default name. The filter shows only .pdf files,
            ' and AddExtension appends ".PDF" when the user types a name without an extension.
            erbnaam = "Loonsverhoging.PDF"   'Default bestandsnaam
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = erbnaam
            Fase = 4
            ' The dialog starts in the folder stored in WG(36) when that folder exists, otherwise
            ' in C:\.
            If Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            ' Export happens only when the user confirms. Cancelling leaves no file written.
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Fase = 7
                erbnaam = SaveFileDialog1.FileName
                'Export to PDF using the default PDF Options
                Fase = 9
                CP.Export(erbnaam)

            End If
        Catch ex As Exception
            ErModule = "Opslag(dn) - FrmPrOpslag - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdEinde_Click(sender As Object, e As EventArgs) Handles CmdEinde.Click
        Try
            Fase = 0                        'Functieaanduiding
            erbnaam = ""                    'Reset
            ' The quitingApplication flag is set before QuitApplication is called, marking the
            ' shutdown as started from this button.
            quitingApplication = True
            QuitApplication()                       'Sluit het programma
        Catch ex As Exception
            ErModule = "Opslag(dn) - FrmPrOpslag - CmdEinde_Click"
            ErPres()
        End Try
    End Sub

End Class
