' Shows the notes in a print preview, and from there lets the user print them, change printer
' settings, save them as a PDF or e-mail them. The caller hands the notes data to the form through
' SetPrintData before the form is shown. Load then styles the form, sets up the page, fills the
' single report document through PrintActions and AddRegel, and attaches it to the preview
' control. All button handlers work on that same finished document. On closing, the form either
' saves the user settings or shows the employer selection window again, depending on whether Einde
' set the shared quit flag.
Option Strict Off
Option Explicit On

Imports System.IO
Imports SelnoDor
Imports SelnoDor.Email
Imports C1.C1Report
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.ReportFunctions

''' <summary>
''' SetPrintData must be assigned before the form loads, because Load builds the whole report from
''' notities in one pass and nothing rebuilds it later.
''' </summary>
Public Class frm_PrintNotities
    '--------------------------------------------------------------
    'Doel van scherm
    '--------------------------------------------------------------
    'Het printen van de notities
    '--------------------------------------------------------------

    Dim report As New C1.C1Preview.C1PrintDocument
    ''' <summary>
    ''' rptFunctions does the layout work on the report document declared above: margins, text,
    ''' empty lines, preview buttons and sizing. Load fills that document once, and printing, the
    ''' print dialog, PDF export and e-mail all reuse it.
    ''' </summary>
    Dim rptFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Filled only through SetPrintData. If it is still Nothing when Load runs, PrintActions fails
    ''' on notities.header and reports through its own handler, so the report gets no body.
    ''' </summary>
    Dim notities As objNotities

#Region "Private event handlers"

    ''' <summary>
    ''' Runs on every close, including the one triggered by Terug. The stored window position is
    ''' read back by GetReportPosition the next time Load runs.
    ''' </summary>
    Private Sub frm_PrintNotities_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-----------------------------------------------------------------------------------------
        'Doel: Aktie wanneer het form wordt afgesloten
        '-----------------------------------------------------------------------------------------
        'Gewijzigd:
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            'Sla laatste positie scherm op
            SelnoDor.GeneralFunctions.SetReportPosition(Me)

            ' cmd_Einde sets this flag before quitting. On that path the user settings are written
            ' instead of showing frm_KiesWerkgever again.
            If SelnoDor.GeneralFunctions.quitingApplication = True Then
                'Sluit af vanaf hoofdscherm
                SelnoDor.GeneralFunctions.instellingen.WriteFile(SelnoDor.GeneralFunctions.gebruiker)

            Else
                'Maak venster van hoofdmenu zichtbaar
                frm_KiesWerkgever.Visible = True
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - frm_PrintNotities_FormClosing"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab, so it moves focus to the next control. F1 and F2 open the same
    ''' help topic. Any exception here is ignored, so a failing help call shows nothing.
    ''' </summary>
    Private Sub frm_PrintNotities_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '-----------------------------------------------------------------------------------------
        'Doel: Voorzie de F1 en F2 toets van functionaliteit:
        '-----------------------------------------------------------------------------------------
        'Gewijzigd: 
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                'Simuleer een tab toets
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                'Toon help
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/", "notities-selnodor")
            End If
        Catch ex As Exception
            'Er is geen foutafhandeling ingevoerd. 
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: button colours, preview styling and tooltips come first, then page
    ''' settings and margins, then the content from PrintActions. Only after all that is the
    ''' document given to the preview control, so it is first shown complete.
    ''' </summary>
    Private Sub frm_PrintNotities_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        '-----------------------------------------------------------------------------------------
        'Doel: Toon datavenster
        '-----------------------------------------------------------------------------------------
        'Gewijzigd: 
        '-----------------------------------------------------------------------------------------
        Dim layOutItems As New SelnoDor.ReportLayOutItems
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            'Maak hourglas zichtbaar
            Me.Cursor = Cursors.WaitCursor

            ' Fase is set to a different value at each stage of Load (123, 129, 711, 3). Whatever
            ' value is left when an exception reaches the handler shows how far Load got.
            Fase = 123

            'Bepaal kleurcode:
            Dim hoofdmenu As String = SelnoDor.GeneralFunctions.instellingen.KnoppenHoofdmenu
            ' InStr is 1-based and Substring is 0-based, so adding 3 to the position of "/KNO"
            ' gives the 0-based index of the first character after the marker. Example: for
            ' "/KNO255/", p1 = 1+3 = 4, p2 = 8, and Substring(4, 8-4-1) gives "255".
            Dim p1 As Integer = InStr(hoofdmenu, "/KNO", CompareMethod.Binary) + 3
            Dim p2 As Integer = InStr(p1 + 1, hoofdmenu, "/", CompareMethod.Binary)
            Dim KleurWaarde As Integer = SelnoDor.GeneralFunctions.ConvertToInt32(hoofdmenu.Substring(p1, p2 - p1 - 1))
            ' When the value after "/KNO" equals 123456, the value after "/JOU" is parsed the same
            ' way and used instead.
            If KleurWaarde = 123456 Then
                p1 = InStr(hoofdmenu, "/JOU", CompareMethod.Binary) + 3
                p2 = InStr(p1 + 1, hoofdmenu, "/", CompareMethod.Binary)
                KleurWaarde = SelnoDor.GeneralFunctions.ConvertToInt32(hoofdmenu.Substring(p1, p2 - p1 - 1))
            End If

            ' FromOle reads the integer as an OLE colour value, so all six buttons get the same
            ' colour taken from the main menu setting.
            cmd_Print.BackColor = ColorTranslator.FromOle(KleurWaarde)
            cmd_Setup.BackColor = ColorTranslator.FromOle(KleurWaarde)
            cmd_PDF.BackColor = ColorTranslator.FromOle(KleurWaarde)
            cmd_Email.BackColor = ColorTranslator.FromOle(KleurWaarde)
            cmd_Terug.BackColor = ColorTranslator.FromOle(KleurWaarde)
            cmd_Einde.BackColor = ColorTranslator.FromOle(KleurWaarde)

            'kleuren van previewcontrol
            Fase = 129
            ' Every panel and toolbar of the preview control is set to white one by one, so no
            ' part keeps its default colour next to the white form.
            Me.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.LeftToolStripPanel.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.PreviewNavigationPanel.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.PreviewOutlineView.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.PreviewPane.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.PreviewStatusText.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.PreviewStatusBar.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.PreviewThumbnailView.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.RightToolStripPanel.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.TopToolStripPanel.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.BottomToolStripPanel.BackColor = Drawing.Color.White
            Me.cpp_PrintPreview.ContentPanel.BackColor = Drawing.Color.White

            'Plaats tooltips
            SetToolTips()

            'Scr707: Stel document een-van zaken in
            Fase = 711
            ' Title, subject, orientation and paper size are set before any content is added, so
            ' the layout in PrintActions uses portrait A4.
            report.DocumentInfo.Title = "SelnoDor "
            report.DocumentInfo.Subject = "Notities  "
            Me.cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = CType(1, C1.C1Preview.PageScalingEnum)
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4

            Fase = 3
            ' Adjusts the preview control's own toolbar buttons through the shared report
            ' functions.
            rptFunctions.SetPreviewControlButtons(Me.cpp_PrintPreview)

            'Scherm 4: Haal vorige positie scherm op en stel in
            SelnoDor.GeneralFunctions.GetReportPosition(Me)

            'Toon rapport
            layOutItems = rptFunctions.GetReportDefaultItems
            'Scherm 5: Stel marges in
            rptFunctions.SetReportMargins(report, layOutItems)

            ' PrintActions writes into the margins set just before. It also changes fields of this
            ' same layOutItems object as it adds text.
            PrintActions(layOutItems)

            'Toon previewcontrol
            cpp_PrintPreview.Document = report

            'Zet focus op preview panel
            Me.cpp_PrintPreview.PreviewPane.Focus()

            'Maak hourglas onzichtbaar
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - frm_PrintNotities_Load"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Closing here leaves quitingApplication unchanged, so FormClosing shows frm_KiesWerkgever
    ''' again unless the application is already quitting.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Terug.Click
        '-----------------------------------------------------------------------------------------
        'Doel: 
        '-----------------------------------------------------------------------------------------
        'Gewijzigd: 
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            'Sluit dit scherm
            Me.Close()
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - cmd_Terug_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Called on every resize, so the preview control is re-fitted to the form's new size each
    ''' time.
    ''' </summary>
    Private Sub frm_PrintNotities_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        '-----------------------------------------------------------------------------------------
        'Doel: Zorg ervoor dat de grootte van de grid meeschaalt bij het vergroten van het scherm.
        '-----------------------------------------------------------------------------------------
        'Gewijzigd: 
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            'Zorg ervoor dat het previewcontrol maximaal kan worden benut
            rptFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - frm_PrintNotities_Resize"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The button is disabled while report.Print runs, so a second click cannot start another print
    ''' job of the same document.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Print.Click
        '-----------------------------------------------------------------------------------------
        'Doel : Print de notities
        '-----------------------------------------------------------------------------------------
        'Gewijzigd:
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            'Maak hourglas zichtbaar
            Me.Cursor = Cursors.WaitCursor

            'Voorkom herprint
            cmd_Print.Enabled = False

            'Print de notities rapporten
            report.Print()

            'Maak hourglas onzichtbaar
            Me.Cursor = Cursors.Default

            'Enable printcommando
            cmd_Print.Enabled = True
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - cmd_Print_Click"
            SelnoDor.GeneralFunctions.ErPres()

            'Maak hourglas onzichtbaar
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' PrintDialog works on the already built document. The button stays disabled while the dialog
    ''' is open, so only one dialog can be opened at a time.
    ''' </summary>
    Private Sub cmd_Setup_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Setup.Click
        '-----------------------------------------------------------------------------------------
        'Doel: Verwerken wijzigen printerinstellingen
        '-----------------------------------------------------------------------------------------
        'Gewijzigd: 
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            'Maak hourglas zichtbaar
            Me.Cursor = Cursors.WaitCursor

            'Voorkom meerdere editvensters
            cmd_Setup.Enabled = False

            'Roep Print Preview-dialoog
            report.PrintDialog()

            'Maak hourglas onzichtbaar
            Me.Cursor = Cursors.Default

            'Enable setup command
            cmd_Setup.Enabled = True
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - cmd_Setup_Click"
            SelnoDor.GeneralFunctions.ErPres()

            'Maak hourglas onzichtbaar
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Exports the previewed document to a PDF file that the user picks in a save dialog.
    ''' </summary>
    Private Sub cmd_PDF_Click(sender As System.Object, e As System.EventArgs) Handles cmd_PDF.Click
        '---------------------------------------------------------------------------
        'Doel: Sla pdf op naar fysieke harde schijf
        '---------------------------------------------------------------------------
        'Gewijzigd: 
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Dim PdfFileName As String

            'Maak pdf-bestand
            sfd_SaveAsPdf.FileName = WgNr & "Notities.pdf"
            ' The default name is the employer number followed by "Notities.pdf", for example
            ' "12Notities.pdf" when WgNr is "12".
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' When the folder held in WG(36) exists, the dialog starts there; otherwise it starts
            ' in Pad.
            If Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = Pad
            End If
            ' Cancelling the dialog leaves without exporting anything.
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                PdfFileName = sfd_SaveAsPdf.FileName
            Else
                Exit Sub
            End If

            'Stel pdf-bestand samen
            Fase = 30
            ' Exports the same document that the preview shows, so the PDF matches what is on
            ' screen.
            report.Export(PdfFileName, True)

        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - cmd_PDF_Click"
            SelnoDor.GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Exports the report to a fixed PDF path, writes the mail data with that file as attachment,
    ''' then starts a separate mail program with the user's login name.
    ''' </summary>
    Private Sub cmd_Email_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Email.Click
        '-----------------------------------------------------------------------------------------
        'Doel:     Email de print naar medewerker
        '-----------------------------------------------------------------------------------------
        'Gewijzigd: 
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            Dim mailgegevens As New List(Of SelnoDor.objMailGegevens)
            Dim mailgegevens1 As New SelnoDor.objMailGegevens

            Dim AttachmentFilepath As String

            'Maak hourglas zichtbaar
            Me.Cursor = Cursors.WaitCursor

            'Genereer bestand 
            Fase = 10
            ' Pad is joined without a separator, so it must end with one. For example, Pad
            ' "C:\App\" and WgNr "12" give "C:\App\12\LMail12Notities.pdf". The employer folder
            ' under Pad must exist.
            AttachmentFilepath = SelnoDor.GeneralFunctions.Pad & SelnoDor.GeneralFunctions.WgNr & "\LMail" & SelnoDor.GeneralFunctions.WgNr & "Notities.pdf"

            ' The file name depends only on the employer number, so each e-mail for the same
            ' employer reuses and overwrites the same file.
            report.Export(AttachmentFilepath, True)

            'Stel mailbestand voor SyteRex samen
            mailgegevens1.Email = ""
            ' The body is built from the subject, giving "Bijgaand uw notities".
            mailgegevens1.Onderwerp = "Notities"
            mailgegevens1.BodyTekst = "Bijgaand uw " & mailgegevens1.Onderwerp.ToLower()
            mailgegevens1.listAttachments.Add(AttachmentFilepath)
            mailgegevens.Add(mailgegevens1)
            ' The list holds one mail item. It is written under the login name that is also passed
            ' to the mail program below, which ties the written data to that run.
            mailgegevens1.WriteFile(mailgegevens, objMailGegevens.eOptie.EmailSommierPerBrief, SelnoDor.GeneralFunctions.gebruiker.loginNaam)

            'Start email-proces
            Fase = 30
            ' ErBnaam is reused to hold the program path, so the error handling has the path if
            ' Process.Start fails. The export and WriteFile happen first, so their files exist
            ' when the program starts.
            ErBnaam = SelnoDor.GeneralFunctions.Pad & "SyteRex.exe"
            System.Diagnostics.Process.Start(ErBnaam, SelnoDor.GeneralFunctions.gebruiker.loginNaam)

            'Maak hourglas onzichtbaar
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - cmd_Email_Click"
            SelnoDor.GeneralFunctions.ErPres()

            'Maak hourglas onzichtbaar
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Supporting functions"

    ''' <summary>
    ''' Write-only. It stores the reference as given, and Load reads it through PrintActions, so it
    ''' must be set before the form is shown.
    ''' </summary>
    Public WriteOnly Property SetPrintData() As objNotities
        '-----------------------------------------------------------------------------------------
        'Doel: 
        '-----------------------------------------------------------------------------------------
        'Gewijzigd:
        '-----------------------------------------------------------------------------------------
        Set(ByVal value As objNotities)
            notities = value
        End Set
    End Property
#End Region

#Region "Private functions"

    ''' <summary>
    ''' Builds the report body from notities: the header, the employer block and, per employee, the
    ''' data lines and the notes. Without "Ontslagen werknemers ook" an employee with a leaving date
    ''' is left out.
    ''' </summary>
    Private Sub PrintActions(layOutItems As ReportLayOutItems)
        ' All text goes through the one layOutItems object. Each setting changed here or in
        ' AddRegel stays in effect for every later call until it is changed again.
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The header uses 12-point bold. The empty line after it and all lines below it use 8
            ' point.
            layOutItems.positionToPreviousControl = True
            layOutItems.fontSize = 12
            layOutItems.fontBold = True
            rptFunctions.AddText(report, layOutItems, notities.header)
            layOutItems.fontSize = 8
            rptFunctions.AddLegeRegel(report, layOutItems)
            ' fontBold is still True from the header when this first label is written, so the
            ' "Werkgever" label is bold. Its value is bold through vet. The next label, "Melding
            ' berekenen", is also bold because AddRegel left fontBold = True. From its value
            ' onward everything is not bold, except the "Werknemer" value, which sets it again.
            AddRegel(layOutItems, "Werkgever", notities.werkGever, True)
            AddRegel(layOutItems, "Melding berekenen", notities.meldingBereken)
            AddRegel(layOutItems, "Melding nieuwe wn", notities.meldingNieuweWerkNemer)
            AddRegel(layOutItems, "Notities werkgever", notities.notitiesWerkGever)

            Fase = 20
            ' Employees are printed in the order of notities.notitiesWerkNemers. Each one is
            ' preceded by an empty line.
            For Each werkNemer As objNotitiesWerkNemer In notities.notitiesWerkNemers
                ' When NotitiesGeneral.OntslagenWgMeenemen is True, everyone is printed. VB's And
                ' evaluates both sides, so werkNemerUitDienst is compared even when the switch is
                ' True.
                If Not NotitiesGeneral.OntslagenWgMeenemen And werkNemer.werkNemerUitDienst <> "" Then Continue For
                rptFunctions.AddLegeRegel(report, layOutItems)
                AddRegel(layOutItems, "Werknemer", werkNemer.werkNemerNummer & " " & werkNemer.werkNemerNaam, True)
                ' The labels inside the text are always written, so an empty field still shows,
                ' for example, "BSN " with nothing after it.
                AddRegel(layOutItems, "Gegevens", "Geslacht " & werkNemer.werkNemerGeslacht & "   Afdeling " & werkNemer.werkNemerAfdeling & "   BSN " & werkNemer.werkNemerBsn & "   Geboren " & werkNemer.werkNemerGeboortedatum)
                AddRegel(layOutItems, "Dienstverband", "In dienst " & werkNemer.werkNemerInDienst & "   Uit dienst " & werkNemer.werkNemerUitDienst & "   Einde contract " & werkNemer.werkNemerOntslag)
                AddRegel(layOutItems, "Notities", werkNemer.werkNemerOpmerkingen)
                ' Without a notes file the notes already are the calculation remark.
                If werkNemer.werkNemerOpmerkingenBereken.Trim <> "" And werkNemer.werkNemerOpmerkingenBereken.Trim <> werkNemer.werkNemerOpmerkingen.Trim Then AddRegel(layOutItems, "Melding berekenen", werkNemer.werkNemerOpmerkingenBereken)
            Next

        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - PrintActions"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>One line of the report: the label at the left, the value (one or more lines) beside it.</summary>
    Private Sub AddRegel(layOutItems As ReportLayOutItems, label As String, waarde As String, Optional vet As Boolean = False)
        ' The label goes at position 10 and the value at 45 on the same line. positionOnSameLine
        ' and fontBold are left set afterwards, and the next label inherits them.
        layOutItems.positionLeft = 10
        rptFunctions.AddText(report, layOutItems, label)
        layOutItems.positionLeft = 45
        layOutItems.positionOnSameLine = True
        layOutItems.fontBold = vet
        ' A Nothing value becomes an empty string. TrimEnd removes trailing spaces and line
        ' breaks, so multi-line notes do not end in empty lines.
        rptFunctions.AddText(report, layOutItems, If(waarde, "").TrimEnd)
    End Sub

    ''' <summary>
    ''' Returns Emp(19) unless its first two characters are "00" or "__"; in those two cases it
    ''' returns an empty string. A value shorter than two characters makes Substring throw, and the
    ''' handler then also returns an empty string.
    ''' </summary>
    Private Function GetDatumUitDienst() As String
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If Emp(19).Substring(0, 2) <> "00" And Emp(19).Substring(0, 2) <> "__" Then
                Return Emp(19)
            Else
                Return ""
            End If
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - GetDatumUitDienst"
            SelnoDor.GeneralFunctions.ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same check as GetDatumUitDienst, applied to Emp(15).
    ''' </summary>
    Private Function GetDatumOntslag() As String
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If Emp(15).Substring(0, 2) <> "00" And Emp(15).Substring(0, 2) <> "__" Then
                Return Emp(15)
            Else
                Return ""
            End If
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities-frm_PrintLoonStaat-GetDatumOntslag"
            SelnoDor.GeneralFunctions.ErPres()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' A new ToolTip component is created for each call and attaches the texts to the six buttons.
    ''' </summary>
    Private Sub SetToolTips()
        '-----------------------------------------------------------------------------------------
        'Doel: Tooltips instellen
        '-----------------------------------------------------------------------------------------
        'Gewijzigd:
        '-----------------------------------------------------------------------------------------
        Dim tipInfo As New System.Windows.Forms.ToolTip
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' In VB, comparing a string with Nothing treats Nothing as an empty string. So an
            ' empty printer name, or "0", gives the plain "Print" tooltip.
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                tipInfo.SetToolTip(Me.cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                tipInfo.SetToolTip(Me.cmd_Print, "Print")
            End If
            tipInfo.SetToolTip(Me.cmd_Setup, "Printerkeuze en aantal")
            tipInfo.SetToolTip(Me.cmd_PDF, "Maak pdf-bestand")
            tipInfo.SetToolTip(Me.cmd_Email, "E-mail deze print als pdf-bijlage")
            tipInfo.SetToolTip(Me.cmd_Terug, "Terug")
            tipInfo.SetToolTip(Me.cmd_Einde, "Einde")
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities-frm_PrintLoonStaat-SetToolTips"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets quitingApplication before QuitApplication, so that a FormClosing run during the quit
    ''' writes the user settings instead of reopening frm_KiesWerkgever.
    ''' </summary>
    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        '-----------------------------------------------------------------------------------------
        'Doel: Afsluiten SelnoDor
        '-----------------------------------------------------------------------------------------
        'Gewijzigd:
        '-----------------------------------------------------------------------------------------
        Try
            'Initialiseer para's gebruikt bij foutafhandeling
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            'Sluit applicatie af met de einde-knop
            SelnoDor.GeneralFunctions.quitingApplication = True
            SelnoDor.GeneralFunctions.QuitApplication()
        Catch ex As Exception
            'Geef melding van onverwachste fout
            SelnoDor.GeneralFunctions.ErModule = "Notities - frm_PrintNotities - cmd_Einde_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

#End Region

End Class
