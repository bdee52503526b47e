' Builds a print preview of a list of loon codes from an objLoonCodesPrint object, then lets the
' user print it, pick a printer, save it as a PDF or export it and hand it to SyteRex.exe for
' e-mail. Load styles the buttons and preview control and calls PrintActions once. PrintActions
' fills the form's single C1PrintDocument with a header, a legend, a ten-row Grondslagen table and
' a table with one row per loon code. Every output button reuses that same document.
' SetLoonCodesPrint must be assigned before the form loads, and closing the form shows
' frm_LoonCode again unless the whole application is quitting.
Imports SelnoDor
Imports LogiSal.ReportLayOutItems
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Printing

Public Class frm_PrintLoonCode

    ''' <summary>
    ''' The form's only document: PrintActions fills it once during Load, and the preview, Print,
    ''' Setup, PDF and Email all use it unchanged, so every output matches what the preview shows.
    ''' </summary>
    Private report As New C1.C1Preview.C1PrintDocument
    Private reportFunctions As New ReportFunctions
    ''' <summary>
    ''' True while Control is held down; KeyDown sets it, KeyUp clears it, and the MouseWheel
    ''' handler reads it to turn wheel movement into zoom steps.
    ''' </summary>
    Private CtrlIsIn As Boolean
    ''' <summary>
    ''' PrintActions reads this during Load without checking it, so the caller must assign it
    ''' through SetLoonCodesPrint before the form is shown.
    ''' </summary>
    Private loonCodesPrint As objLoonCodesPrint
    Public WriteOnly Property SetLoonCodesPrint As objLoonCodesPrint
        Set(value As objLoonCodesPrint)
            loonCodesPrint = value
        End Set
    End Property

    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            ' Each handler first resets Fase and ErBnaam, and its Catch sets ErModule to its own
            ' label before calling ErPres, so those shared fields point at the handler that
            ' failed.
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Set before QuitApplication so that, if this form's FormClosing runs during the quit,
            ' it skips making frm_LoonCode visible again.
            quitingApplication = True
            QuitApplication()

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes-frm_PrintLoonCode-cmdX_Click"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Closes only this form; FormClosing then stores the position and, as long as
    ''' quitingApplication is not set, makes frm_LoonCode visible again.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' keer terug naar vorige programma frm_LoonCode
            Me.Close()

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes-frm_PrintLoonCode-cmd_Terug_Click"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub frm_PrintLoonCode_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Runs on every close and is the counterpart of GetReportPosition in Load.
            GeneralFunctions.SetReportPosition(Me)

            ' kijk of inhoud of gehele scherm wordt gesloten
            If Not quitingApplication Then
                Application.OpenForms.Item("frm_LoonCode").Visible = True
            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes-frm_PrintLoonCode-frm_PrintLoonCode_FormClosing"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub frm_PrintLoonCode_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Enter is turned into Tab so it moves focus to the next control; the form sees the
            ' key first because Load sets KeyPreview.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/looncodes")

            ElseIf e.KeyCode = Keys.ControlKey Then
                ' event.ctrlkey werkt niet in preview dus op eigen werkwijze verwerken
                CtrlIsIn = True
                e.Handled = True

            ElseIf e.KeyCode = Keys.PageDown Then
                ' Page Down is emulated as 113 single scroll steps of the preview pane; setting
                ' e.Handled keeps the key from being processed further.
                For x As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True

            ElseIf e.KeyCode = Keys.PageUp Then
                For x As Integer = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True

            ElseIf e.KeyCode = Keys.Add Then
                ' Numeric keypad plus and minus zoom the preview by one step each.
                cpp_PrintPreview.PreviewPane.DoZoomIn()

            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()

            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Looncode(DN) - FrmPrintLooncode - Frm_KeyDown"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub frm_PrintLoonCode_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' Releasing Control ends the Ctrl+wheel zoom mode set in KeyDown.
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False

            End If

        Catch ex As Exception
            GeneralFunctions.ErModule = "Looncode(DN) - FrmPrintLooncode - frm_PrintLoonCode_KeyUp"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub frm_PrintLoonCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            SetToolTips()
            Me.Text = "Print looncodes"
            ' With KeyPreview on, the form's KeyDown and KeyUp run before the focused preview
            ' control gets the key, and the Ctrl, paging and zoom handling depends on that.
            Me.KeyPreview = True

            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GeneralFunctions.GetReportPosition(Me)

            ' Fase is changed before each stage, so its value when an exception is caught differs
            ' by stage.
            GeneralFunctions.Fase = 123
            Dim KnoppenAchtergrondkleur As String = GeneralFunctions.instellingen.KnoppenHoofdmenu
            Dim Achtergrondkleur As Integer
            ' Reads the number between "/KNO" and the next "/". InStr is 1-based and Substring is
            ' 0-based, so adding 3 lands on the first digit. For "/KNO255/", InStr gives 1, so
            ' vanaf = 4, the 0-based index of "2". Then tot = 8, the length is 8 - 4 - 1 = 3, and
            ' the result is "255".
            Dim vanaf As Integer = InStr(KnoppenAchtergrondkleur, "/KNO", CompareMethod.Binary) + 3
            Dim tot As Integer = InStr(vanaf + 1, KnoppenAchtergrondkleur, "/", CompareMethod.Binary)

            Achtergrondkleur = GeneralFunctions.ConvertToInt32(KnoppenAchtergrondkleur.Substring(vanaf, tot - vanaf - 1))
            ' When the /KNO value equals 123456, the value after "/LCO" is parsed the same way and
            ' used instead.
            If Achtergrondkleur = 123456 Then
                vanaf = InStr(KnoppenAchtergrondkleur, "/LCO", CompareMethod.Binary) + 3
                tot = InStr(vanaf + 1, KnoppenAchtergrondkleur, "/", CompareMethod.Binary)

                Achtergrondkleur = GeneralFunctions.ConvertToInt32(KnoppenAchtergrondkleur.Substring(vanaf, tot - vanaf - 1))

            End If
            ' The number is read as an OLE color, whose low byte is red, so 255 gives pure red;
            ' all six buttons get the same color.
            cmd_Print.BackColor = ColorTranslator.FromOle(Achtergrondkleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(Achtergrondkleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(Achtergrondkleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(Achtergrondkleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(Achtergrondkleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(Achtergrondkleur)

            GeneralFunctions.Fase = 129
            Me.BackColor = System.Drawing.Color.White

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

            ' The document is built only here, once per form instance; focus then goes to the
            ' preview pane.
            PrintActions()

            cpp_PrintPreview.PreviewPane.Focus()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes-frm_PrintLoonCode-frm_PrintLoonCode_Load"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Builds the report in layout order: document info and page setup, header and footer, title
    ''' with print date, employer, legend, Grondslagen table, Looncodes table, and finally hands it
    ''' to the preview. An exception stops the build at that point and is reported through ErPres.
    ''' </summary>
    Private Sub PrintActions()
        ' One settings object serves every AddText, AddLegeRegel and AddTable call, and each
        ' setting stays in effect until it is changed. That is why bold, left position and the
        ' same-line flag are set again between items.
        Dim verticalItems As New SelnoDor.ReportLayOutItems
        Dim tableName As String
        Dim table As C1.C1Preview.RenderTable
        Dim rij As Integer = 1

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.Fase = 711
            report.DocumentInfo.Title = "LogiSal "
            report.DocumentInfo.Subject = "Looncode  "

            ' Oversized pages are shrunk to fit when printing, and the page is A4 portrait.
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.ShrinkOversizedPages
            report.PageLayout.PageSettings.Landscape = False
            report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            GeneralFunctions.Fase = 3
            verticalItems = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(report, verticalItems)
            ' Kop is passed first to GetHeaderFooterGegevens and then to SetHeaderFooter, in that
            ' order.
            GeneralFunctions.GetHeaderFooterGegevens(GeneralFunctions.Kop, False)
            reportFunctions.SetHeaderFooter(report, verticalItems, GeneralFunctions.Kop, Nothing)

            verticalItems.fontBold = True
            verticalItems.positionLeft = 20
            reportFunctions.AddText(report, verticalItems, "Looncodes")
            ' positionOnSameLine puts the print date on the title's line at left 60; once it is
            ' set back to False, the next text starts a new line.
            verticalItems.positionOnSameLine = True
            verticalItems.positionLeft = 60
            verticalItems.fontBold = False
            reportFunctions.AddText(report, verticalItems, "geprint: " & loonCodesPrint.printDatum)
            verticalItems.positionToPreviousControl = True

            verticalItems.positionOnSameLine = False
            verticalItems.positionLeft = 20
            verticalItems.fontBold = False
            reportFunctions.AddText(report, verticalItems, "Werkgever")
            verticalItems.positionOnSameLine = True
            verticalItems.positionLeft = 40
            verticalItems.fontBold = True
            reportFunctions.AddText(report, verticalItems, loonCodesPrint.werkGever)
            verticalItems.positionOnSameLine = False
            reportFunctions.AddLegeRegel(report, verticalItems, 3)
            verticalItems.positionLeft = 20
            verticalItems.fontBold = False
            ' The legend explains the short headers of the Looncodes table; the "o" line is added
            ' only for sectors 035 and 054, the same sectors for which that column is shown.
            reportFunctions.AddText(report, verticalItems, "F/K = Bij overuren de factor en bij overigen de cumulatieven-koppeling naar inhouding (WG)")
            reportFunctions.AddText(report, verticalItems, "w = WKR Werkkostenregeling")
            reportFunctions.AddText(report, verticalItems, "k = Maakt onderdeel uit van de kostprijs")
            reportFunctions.AddText(report, verticalItems, "b = Is bijzonder loon")
            If SectorID = "035" Or SectorID = "054" Then
                reportFunctions.AddText(report, verticalItems, "o = ORT van toepassing")
            End If
            reportFunctions.AddText(report, verticalItems, "Grondslag = behoort wel/niet tot de grondslag. Zie tabel voor grondslagen per positie:")

            tableName = "Grondslagen"
            verticalItems.tableName = tableName
            ' The table is placed at fixed coordinates (left 161, top 30) instead of after the
            ' previous text.
            verticalItems.positionToPreviousControl = False
            verticalItems.positionLeft = 161
            verticalItems.positionTop = 30
            verticalItems.tableColumnHeaders = {"Grondslagen"}
            verticalItems.tableColumnWidths = {"30mm"}
            verticalItems.tableHeaderFontBold = True
            ' Index 16 of WG(40) picks the table background: "1" gives white, any other character
            ' gives light gray. If WG(40) has 16 or fewer characters, backColor keeps the value it
            ' already held.
            If WG(40).Length > 16 Then
                If WG(40).Substring(16, 1) = "1" Then
                    verticalItems.backColor = Color.White
                Else
                    verticalItems.backColor = Color.LightGray
                End If
            End If
            verticalItems.fontSize = 6
            reportFunctions.AddTable(report, verticalItems)
            table = reportFunctions.FindTable(report, tableName)
            With table
                ' Row 0 is the header, so the ten grondslag texts fill rows 1 to 10, each prefixed
                ' with the position number the legend refers to.
                .Cells(1, 0).Text = "1 = " & loonCodesPrint.grondSlag1
                .Cells(2, 0).Text = "2 = " & loonCodesPrint.grondSlag2
                .Cells(3, 0).Text = "3 = " & loonCodesPrint.grondSlag3
                .Cells(4, 0).Text = "4 = " & loonCodesPrint.grondSlag4
                .Cells(5, 0).Text = "5 = " & loonCodesPrint.grondSlag5
                .Cells(6, 0).Text = "6 = " & loonCodesPrint.grondSlag6
                .Cells(7, 0).Text = "7 = " & loonCodesPrint.grondSlag7
                .Cells(8, 0).Text = "8 = " & loonCodesPrint.grondSlag8
                .Cells(9, 0).Text = "9 = " & loonCodesPrint.grondSlag9
                .Cells(10, 0).Text = "10 = " & loonCodesPrint.grondSlag10
            End With

            tableName = "Looncodes"
            verticalItems.tableName = tableName
            ' Settings not changed here, such as tableHeaderFontBold and the column list's
            ' predecessor values, carry over from the Grondslagen table; the fixed top of 85
            ' places this table below the legend lines.
            verticalItems.fontSize = 7
            verticalItems.positionLeft = 15
            verticalItems.positionTop = 85
            If WG(40).Length > 16 Then
                If WG(40).Substring(16, 1) = "1" Then
                    verticalItems.backColor = Color.White
                Else
                    verticalItems.backColor = Color.LightGray
                End If
            End If
            ' Headers, alignments and widths are parallel arrays of 11 entries, one per column 0
            ' to 10, so changing a column means changing all three. Only F/K is right-aligned.
            verticalItems.tableColumnHeaders = {"Nr", "Omschr op slip", "Debet", "Credit", "F/K", "Typering", "Grondslag", "w", "k", "b", "o"}
            verticalItems.alignment = {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Left}
            verticalItems.tableColumnWidths = {"7mm", "33mm", "23mm", "23mm", "17mm", "38mm", "20mm", "5mm", "5mm", "5mm", "5mm"}
            reportFunctions.AddTable(report, verticalItems)
            table = reportFunctions.FindTable(report, tableName)

            ' Column 10 (o, filled from ort) is shown only for sectors 035 and 054, matching the
            ' legend.
            If SectorID = "035" Or SectorID = "054" Then
                table.Cols(10).Visible = True
            Else
                table.Cols(10).Visible = False
            End If

            ' Rows are filled from row 1 in list order, one per loon code; an empty list adds no
            ' rows here.
            For Each loonCode As objLoonCode In loonCodesPrint.listLoonCodes
                table.Cells(rij, 0).Text = loonCode.code
                table.Cells(rij, 1).Text = loonCode.omschrijving
                table.Cells(rij, 2).Text = loonCode.debet
                table.Cells(rij, 3).Text = loonCode.credit
                table.Cells(rij, 4).Text = loonCode.FK
                table.Cells(rij, 5).Text = loonCode.typering
                table.Cells(rij, 6).Text = loonCode.grondSlag
                table.Cells(rij, 7).Text = loonCode.w
                table.Cells(rij, 8).Text = loonCode.k
                table.Cells(rij, 9).Text = loonCode.b
                table.Cells(rij, 10).Text = loonCode.ort
                rij += 1
            Next

            ' The document is handed to the preview only after all content has been added.
            cpp_PrintPreview.Document = report

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes - frm_PrintLoonCode - PrintActions"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub frm_PrintLoonCode_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        ' The wheel zooms only while Control is held: a negative Delta zooms out, any other Delta
        ' zooms in.
        If CtrlIsIn Then
            If e.Delta < 0 Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            Else
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub

    Private Sub frm_PrintLoonCode_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Runs on every resize to fit the preview control to the form.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes - frm_PrintLoonCode - frm_PrintLoonCode_Resize"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor
            ' The button is disabled while report.Print runs so it cannot be started twice. Both
            ' the normal path and the Catch restore the cursor and re-enable the button.
            cmd_Print.Enabled = False
            report.Print()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes-frm_PrintLoonCode-cmd_Print_Click"
            GeneralFunctions.ErPres()

            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

        End Try
    End Sub

    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' Opens the print dialog for the same document, with the button guarded the same way
            ' as Print.
            report.PrintDialog()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes-frm_PrintLoonCode-cmd_Setup_Click"
            GeneralFunctions.ErPres()

            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True

        End Try
    End Sub

    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            sfd_SaveAsPdf.FileName = "Looncodeschema.pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            sfd_SaveAsPdf.InitialDirectory = "c:\"

            Dim File As String
            ' A cancelled dialog exits without exporting; otherwise the chosen name is used,
            ' defaulting to Looncodeschema.pdf in c:\.
            If sfd_SaveAsPdf.ShowDialog() = DialogResult.OK Then
                File = sfd_SaveAsPdf.FileName
            Else
                Exit Sub
            End If

            GeneralFunctions.Fase = 30
            report.Export(File, True)

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes-frm_PrintLoonCode-cmd_PDF_Click"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    ''' <summary>
    ''' Exports the report to a fixed PDF path, writes the mail request through
    ''' objMailGegevens.WriteFile, then starts SyteRex.exe with the login name.
    ''' </summary>
    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            Dim listMailGegevens As New List(Of objMailGegevens)
            Dim mailGegevens As New objMailGegevens

            GeneralFunctions.Fase = 10
            ' The PDF goes into a folder named after WgNr under Pad; with WgNr "12" the path is
            ' Pad & "12\12Looncode.pdf", and every send reuses that name.
            Dim pdfBestand As String = GeneralFunctions.Pad & WgNr & "\" & WgNr & "Looncode.pdf"
            report.Export(pdfBestand, True)

            ' One mail is prepared: the recipient comes from WG(10), the subject is "Looncodes",
            ' the body "Bijgaand uw looncodes" is built from the lower-cased subject, and the
            ' exported PDF is attached.
            mailGegevens.Email = WG(10)
            mailGegevens.Onderwerp = "Looncodes"
            mailGegevens.BodyTekst = "Bijgaand uw " & mailGegevens.Onderwerp.ToLower
            mailGegevens.listAttachments.Add(pdfBestand)

            listMailGegevens.Add(mailGegevens)
            ' The mail file is written before SyteRex.exe is started, and the login name is
            ' passed to it as the argument.
            mailGegevens.WriteFile(listMailGegevens, objMailGegevens.eOptie.Print, gebruiker.loginNaam)

            GeneralFunctions.Fase = 40
            ' ErBnaam holds the program path while Process.Start runs, so it is set if the start
            ' throws and the Catch runs.
            GeneralFunctions.ErBnaam = GeneralFunctions.Pad & "SyteRex.exe"
            Process.Start(GeneralFunctions.ErBnaam, GeneralFunctions.gebruiker.loginNaam)

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes - frm_PrintLoonCode - cmd_Email_Click"
            GeneralFunctions.ErPres()

        End Try
    End Sub

    Private Sub SetToolTips()
        ' A new ToolTip is created on each call; Load calls this method once.
        Dim toolTip As New ToolTip

        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""

            ' The Print tooltip names the configured printer unless no printer name is set or the
            ' name is "0".
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                toolTip.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTip.SetToolTip(cmd_Print, "Print")
            End If
            toolTip.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTip.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTip.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip.SetToolTip(cmd_Terug, "Terug")
            toolTip.SetToolTip(cmd_Einde, "Einde")

        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonCodes - frm_PrintLoonCode - SetToolTips"
            GeneralFunctions.ErPres()

        End Try
    End Sub

End Class
