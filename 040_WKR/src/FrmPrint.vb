' Builds and shows a print preview of the employer's work-cost report for the year, then lets the
' user print it, save it as PDF, mail it or post the excise levy. On load, the form sets the
' period count, colours the buttons and calls PrintDoc1, which adds a title and four tables to CP
' in a fixed order before generating the document. The totals table fills the form fields
' WerkKostBenL and RA and the shared AanTeGeven array, and the actual-figures table then reads
' WerkKostBenL and leaves OverSchr for CmdEH_Click. Closing the form in any way ends the
' application, so navigation away hides it instead.
Option Compare Binary
Option Explicit On
Option Strict On

Imports SelnoDor.GeneralFunctions

Public Class FrmPrint
    ''' <summary>
    ''' Shared report helper that supplies the default layout items, margins, header/footer and
    ''' preview sizing used by this form.
    ''' </summary>
    Private ReportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' The initial instance is replaced in Load by ReportFunctions.GetReportDefaultItems before any
    ''' margins or header are applied.
    ''' </summary>
    Private reportItems As New SelnoDor.ReportLayOutItems
    ''' <summary>
    ''' True while the Control key is held down: set in KeyDown, cleared in KeyUp, and read by
    ''' MouseWheel to turn the wheel into zoom.
    ''' </summary>
    Private CtrlIsIn As Boolean
    ''' <summary>
    ''' Number of period rows filled in the totals table and summed for levies already declared: 12
    ''' or 13, chosen in Load from WG(21).
    ''' </summary>
    Private AantalPer As Integer
    ''' <summary>
    ''' Running total of the amounts already assigned to earlier periods in AanTeGeven, so that each
    ''' period only gets the part of the cumulative excess that is new.
    ''' </summary>
    Private RA As Double
    ''' <summary>
    ''' Sum of codes plus bookings over all periods, built up in PrintTabelTotaalOverzicht and read
    ''' by PrintTabelWerkelijkheid, so the totals table has to be added first.
    ''' </summary>
    Private WerkKostBenL As Double = 0


    ''' <summary>
    ''' Fase is set at numbered steps and ErModule names the handler before ErPres is called on any
    ''' exception; every handler in this form follows that pattern.
    ''' </summary>
    Private Sub FrmWgPrint_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter moves focus to the next control like Tab does, and the key is suppressed so it
            ' does not also act on the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/werkkostenregeling")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Only records the key; the zoom itself happens in FrmPrint_MouseWheel while the
                ' flag is set.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' 56 regels op pagina is 113
                For i = 1 To 113
                    ' One page step is made of 113 single scroll steps of the preview pane.
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                ' 56 regels op pagina is 113
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' The numeric keypad plus and minus keys zoom the preview in and out; these keys
                ' are not suppressed.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub FrmWgPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0

            ' Only the first character of WG(21) is tested, so any value that does not start with
            ' "0", including an empty one, gives 13 periods.
            If Microsoft.VisualBasic.Left(WG(21), 1) = "0" Then
                AantalPer = 12  ' Boekjaar
            Else
                AantalPer = 13  ' Kalenderjaar
            End If
            Fase = 3
            Cursor = Cursors.Default
            Fase = 100

            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems

            ReportFunctions.SetReportMargins(CP, reportItems)

            Fase = 123 ' haalt kleur op van knoppen
            Dim knoppenInstr As String = instellingen.KnoppenHoofdmenu
            Dim p1 As Integer
            Dim p2 As Integer
            ' InStr is 1-based and Substring is 0-based, and the +3 and -1 offsets make up for
            ' this. For "x/KNO255/", InStr gives 2, so p1=5, p2=9 and Substring(5, 3) returns
            ' "255".
            p1 = InStr(knoppenInstr, "/KNO", CompareMethod.Binary) + 3
            p2 = InStr(p1 + 1, knoppenInstr, "/", CompareMethod.Binary)
            Dim Kleur As Integer = ConvertToInt32(knoppenInstr.Substring(p1, p2 - p1 - 1))
            ' Bij geen eigen kleur hoofdmenu vanaf shared pakken maar in deze app alleen werkkosten = 123456
            If Kleur = 123456 Then
                p1 = InStr(knoppenInstr, "/WKR", CompareMethod.Binary) + 3
                p2 = InStr(p1 + 1, knoppenInstr, "/", CompareMethod.Binary)
                Kleur = ConvertToInt32(knoppenInstr.Substring(p1, p2 - p1 - 1))
            End If
            ' FromOle reads the integer as an OLE colour, so its low byte is red and its third
            ' byte is blue.
            cmdPrint.BackColor = ColorTranslator.FromOle(Kleur)
            cmdSetup.BackColor = ColorTranslator.FromOle(Kleur)
            cmdPDF.BackColor = ColorTranslator.FromOle(Kleur)
            cmdEmail.BackColor = ColorTranslator.FromOle(Kleur)
            cmdX.BackColor = ColorTranslator.FromOle(Kleur)
            cmdTerug.BackColor = ColorTranslator.FromOle(Kleur)
            CmdEH.BackColor = ColorTranslator.FromOle(Kleur)

            Fase = 129
            ' Every preview panel, toolbar and status area is set to white so that the preview
            ' matches the white form background.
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
            Fase = 107
            ' The document is built once per load. Because WerkKostBenL and RA only ever grow,
            ' building again without resetting them would add the same totals a second time.
            PrintDoc1()
            Prev.PreviewPane.Focus()
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - FrmWgPrint_Load"
            ErPres()
        End Try
    End Sub

    Private Sub FrmWgPrint_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            SetReportPosition(Me)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - FrmWgPrint_FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub FrmWgPrint_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0
            ErBnaam = ""

            ReportFunctions.SetPreviewControlSize(Prev, Me)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - FrmWgPrint_Resize"
            ErPres()
        End Try
    End Sub

    Private Sub PrintDoc1()
        Try
            ErBnaam = ""
            Fase = 0
            ' All positions below are given as millimetre strings, so the default unit is set
            ' before anything is added.
            CP.DefaultUnit = C1.C1Preview.UnitTypeEnum.Mm
            Fase = 711
            CP.DocumentInfo.Title = "LogiSal "
            CP.DocumentInfo.Subject = "Werkkostenregeling"
            Prev.PreviewPane.PrintOptions.PageScaling = C1.C1Preview.PageScalingEnum.Custom

            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            Fase = 3
            ' Fills Kop with header/footer data, which SetHeaderFooter then applies to CP together
            ' with the layout items from Load.
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)

            ' Each "prev.bottom + Nmm" Y places an object N millimetres below the one added before
            ' it, so the order of the Children.Add calls is the order on the page.
            PrintLegeHoogteMM(10)
            Dim Fld As New C1.C1Preview.RenderText(CP)
            Fld.Y = "prev.bottom + 10mm"
            With Fld
                .Style.Font = New Font(CP.Style.Font.FontFamily, 10)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Werkkostenregeling " & ditJaar.ToString & " Werkgever " & WgNr & "  " & WG(1)
            End With
            CP.Body.Children.Add(Fld)

            PrintLegeHoogteMM(10)
            Dim Fld0 As New C1.C1Preview.RenderText(CP)
            Fld0.Y = "prev.bottom + 10mm"
            With Fld0
                .Style.Font = New Font(CP.Style.Font.FontFamily, 10)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Totaaloverzicht WKR per periode: "
            End With
            CP.Body.Children.Add(Fld0)

            ' Must come before PrintTabelWerkelijkheid, because it sets WerkKostBenL, RA and
            ' AanTeGeven, which that table uses to compute OverSchr.
            PrintTabelTotaalOverzicht()

            PrintTabelWerkelijkheid()

            Dim Fld1 As New C1.C1Preview.RenderText(CP)
            Fld1.Y = "prev.bottom + 10mm"
            With Fld1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 10)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Bedragen per loonkode per periode: "
            End With
            CP.Body.Children.Add(Fld1)

            Dim Fld2 As New C1.C1Preview.RenderText(CP)
            Fld2.Y = "prev.bottom + 0mm"
            With Fld2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .X = "20mm"
                .Style.FontBold = False
                .Text = "(U kunt een specificatie printen via Jaarblok > Loonstaat (meer werkn) > blok 10 door u te kiezen loonkodes."
            End With
            CP.Body.Children.Add(Fld2)

            PrintTabelBedragenPerLoonkode()

            Dim Fld3 As New C1.C1Preview.RenderText(CP)
            Fld3.Y = "prev.bottom + 10mm"
            With Fld3
                .Style.Font = New Font(CP.Style.Font.FontFamily, 10)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Boekingen: "
            End With
            CP.Body.Children.Add(Fld3)

            PrintTabelBoekingen()

            ' Nothing appears in the preview until Generate lays out the render objects that were
            ' added above.
            CP.Generate()   ' RenderObjects inlezen.
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - PrintDoc1"
            ErPres()
        End Try
    End Sub

    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            QuitApplication()
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - CmdX-Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0
            ErBnaam = ""
            Dim HeleMail As New List(Of SelnoDor.objMailGegevens)
            Dim MailGegevens As New SelnoDor.objMailGegevens
            Fase = 10
            ' A fixed file name in the employer's folder, so each mail export overwrites the
            ' previous one.
            Dim sFullPath As String = Pad & WgNr & "\" & "LMail" & WgNr & "wkr" & ".pdf"
            ' The PDF has to be written before the mail record points to it as an attachment.
            CP.Export(sFullPath, True)
            With MailGegevens
                .Email = WG(10)
                .Onderwerp = "Werkkostenregeling"
                .BodyTekst = "Bijgaand uw " & MailGegevens.Onderwerp.ToLower
                .listAttachments.Add(sFullPath)
            End With
            HeleMail.Add(MailGegevens)
            ' The mail data is written before SyteRex starts, and both use the same login name.
            MailGegevens.WriteFile(HeleMail, SelnoDor.objMailGegevens.eOptie.NieuwBericht, gebruiker.loginNaam)
            Fase = 30
            ErBnaam = Pad & "SyteRex.exe"
            ' The external mail program gets the login name as its only argument, which matches
            ' the name used to write the mail file.
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - CmdEmail-Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try
            ErBnaam = ""
            Fase = 0
            Cursor = Cursors.WaitCursor
            ' The button is disabled and Refresh repaints the form so the disabled state and wait
            ' cursor show before the blocking print call. Both are restored only after CP.Print
            ' returns.
            cmdPrint.Enabled = False
            Refresh()
            CP.Print()
            Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - CmdPrint_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmdSetup.Click
        Try
            ErBnaam = ""
            Fase = 0
            Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Refresh()
            ' Opens the print dialog for CP, with the same disable, refresh and restore steps as
            ' the Print button.
            CP.PrintDialog()
            Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - CmdSetup_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0
            ErBnaam = ""
            Bnaam = "Werkkostenregeling " & WgNr & ".PDF"
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = Bnaam
            Fase = 4
            ' Uses the stored PDF folder if it exists on disk, and otherwise the root of C:.
            If IO.Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)   ' PdfDir
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            ' The export only happens when the user confirms. On cancel nothing is written.
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                Fase = 7
                ErBnaam = SaveFileDialog1.FileName
                Fase = 9
                CP.Export(ErBnaam)
            End If
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            ' Hidden rather than closed, because FormClosing ends the whole application.
            Me.Hide()
            FrmWkrHfd.Show()
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - CmdTerug_Click"
            ErPres()
        End Try
    End Sub

    Private Sub PrintLegeHoogteMM(Milm As Integer)
        Try
            Dim Fld As New C1.C1Preview.RenderText(CP)
            ' A spacer: an object holding only a carriage return, placed Milm millimetres below
            ' the previous one, to push later objects down.
            Fld.Y = "prev.bottom + " & Milm.ToString & "mm"
            Fld.X = "20mm"
            Fld.Text = vbCr
            CP.Body.Children.Add(Fld)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

    Sub PrintTabelTotaalOverzicht()
        Try
            Fase = 201
            Dim RT As New C1.C1Preview.RenderTable(CP)
            Fase = 204
            ' Indexes are 0-based, so the table has 15 rows and 5 columns: a header at 0, periods
            ' 1 to 13, and the total at 14. With 12 periods, row 13 stays empty.
            Dim lins As Integer = 14
            Dim kols As Integer = 4
            Fase = 206
            Dim t(lins, kols) As String
            t(0, 0) = "Periode"
            t(0, 1) = "Loonkodes"
            t(0, 2) = "Boekingen"
            t(0, 3) = "Beide"
            t(0, 4) = "Cum"
            Fase = 209
            Dim I As Integer
            Dim Cum As Double = 0
            ' Each period row shows the code amount WkT, the booking amount WkB, their sum and the
            ' running cumulative total.
            For I = 1 To AantalPer
                Fase = 214
                t(I, 0) = I.ToString
                t(I, 1) = FormatNumber(WkT(I), 2, False, False, False, 0)
                t(I, 2) = FormatNumber(WkB(I), 2, False, False, False, 0)
                t(I, 3) = FormatNumber(WkB(I) + WkT(I), 2, False, False, False, 0)
                Fase = 217
                Cum = Cum + WkT(I) + WkB(I)
                ' The Cum column shows the whole-number part of the running total, formatted with
                ' two decimals.
                t(I, 4) = FormatNumber(Int(Cum), 2, False, False, False, 0)
                WerkKostBenL = WerkKostBenL + WkT(I) + WkB(I)
                Fase = 221
                ' The cumulative total is compared with the yearly free allowance plus what
                ' earlier periods already took. Example: allowance 1000, cumulative 1200 in period
                ' 3 gives AanTeGeven(3)=200 and RA=200; cumulative 1500 in period 4 gives
                ' AanTeGeven(4)=300 and RA=500.
                If Int(Cum) > VrijeRuimteJaar + RA Then
                    AanTeGeven(I) = Int(Cum) - VrijeRuimteJaar - RA
                    If AanTeGeven(I) > 0 Then Oude = ""
                    RA += AanTeGeven(I)
                End If
                Fase = 251
            Next
            Fase = 261
            ' The total row takes its figures from TotLoonn and Totboekn, not from the loop sums,
            ' and its Cum cell is left empty.
            I = 14  ' Totaal
            t(I, 0) = "Totaal"
            t(I, 1) = FormatNumber(TotLoonn, 2, False, False, False, 0)
            t(I, 2) = FormatNumber(Totboekn, 2, False, False, False, 0)
            t(I, 3) = FormatNumber(TotLoonn + Totboekn, 2, False, False, False, 0)

            Fase = 300
            With RT
                ' Each table is followed by a page break, so the next section starts on a new
                ' page.
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 1mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                ' voor alle cellen
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "16mm"
                .Cols(1).Width = "20mm"
                .Cols(2).Width = "20mm"
                .Cols(3).Width = "20mm"
                .Cols(4).Width = "20mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                ' Row 0 is marked as the table header, so it is repeated at the top of each page
                ' the table spans.
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Top

                For I = 0 To lins
                    For j = 0 To kols
                        .Cells(I, j).Text = t(I, j)
                    Next
                Next
            End With
            CP.Body.Children.Add(RT)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - PrintTabelTotaalOverzicht"
            ErPres()
        End Try
    End Sub

    Public Sub PrintTabelWerkelijkheid()
        Try
            Fase = 5
            ' OverSchr is a shared result that CmdEH_Click checks and books later, so it is reset
            ' before being computed again here.
            OverSchr = 0
            Dim Cum As Double
            Dim OverSchrBTW As Double
            Dim RT As New C1.C1Preview.RenderTable(CP)
            Fase = 7
            Dim lins As Integer = 7
            Dim kols As Integer = 1
            Dim t(lins, kols) As String
            t(0, 0) = "Omschrijving"
            t(0, 1) = "Bedrag"
            Fase = 9
            Dim Delen As String = ""
            ' Only white-table wages count, unless green-table wages are positive and below one
            ' tenth of the two together. Example: white 90000 and green 5000 gives a limit of
            ' 9500, so green is added; green 20000 gives a limit of 11000, so it is left out.
            Cum = LhlNuWit
            Dim lok As Double = (LhlNuWit + LhlNuGr) / 10
            If LhlNuGr > 0 AndAlso LhlNuGr < lok Then
                Cum += LhlNuGr
                Delen = " en groene"
            End If
            Dim omschr As String = "Werkelijk geboekt loon t/m nu (witte" & Delen & " tabel)"
            Fase = 15
            t(1, 0) = omschr
            t(1, 1) = DoubleToString(Int(Cum))
            t(2, 0) = "Werkelijke vrije ruimte t/m nu (" & DoubleToString(AP(24)) & "% over " & DoubleToString(AP(12)) & " en daarboven " & DoubleToString(AP(22)) & ")"
            t(2, 1) = DoubleToString(VrijeRuimteNu)
            t(3, 0) = "Werkelijke kosten adhv boekingen en loonkodes t/m nu"
            t(3, 1) = DoubleToString(Int(WerkKostBenL))

            Fase = 17

            ' Sums the levies already declared in each of the AantalPer periods. That sum is shown
            ' negated and then subtracted from the amount to declare.
            Getal = 0
            For I = 1 To AantalPer
                Getal += EHReeds(I)
            Next
            Oude = Str(Getal2)
            OverSchrBTW = Getal
            ' The excess of actual costs over the free allowance so far is passed through Afkap
            ' with 0 and clamped at zero. Subtracting what was already declared can still make
            ' OverSchr negative afterwards.
            OverSchr = Afkap(WerkKostBenL - VrijeRuimteNu, 0)
            If OverSchr < 0 Then
                OverSchr = 0
            End If
            Fase = 23

            t(4, 0) = "Totaal aan te geven"
            t(4, 1) = DoubleToString(OverSchr)
            t(5, 0) = "Reeds aangegeven t/m nu"
            t(5, 1) = DoubleToString(Getal * -1)
            ' Example: costs 12000 and allowance 10000 give 2000 to declare. With 500 already
            ' declared, 1500 remains, and the levy row shows Afkap(1200, 0).
            OverSchr -= OverSchrBTW
            t(6, 0) = "Nog aan te geven"
            t(6, 1) = DoubleToString(OverSchr)
            t(7, 0) = "De eindheffing 80% hierover bedraagt"
            t(7, 1) = DoubleToString(Afkap(OverSchr * 0.8, 0))

            Fase = 112
            With RT
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right

                ' voor alle cellen
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "80mm"
                .Cols(1).Width = "20mm"

                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)

                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Top
                For I = 0 To lins
                    For j = 0 To kols
                        .Cells(I, j).Text = t(I, j)
                    Next
                Next
            End With
            CP.Body.Children.Add(RT)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - PrintTabelWerkelijkheid"
            ErPres()
        End Try
    End Sub

    Public Sub PrintTabelBedragenPerLoonkode()
        Try
            Dim RT As New C1.C1Preview.RenderTable(CP)
            Dim Lins As Integer
            Dim Kols As Integer = 13
            Dim K As Integer = 2    ' Lijnen met waarden, beginnend op 2
            Dim J As Integer = 0    ' Kolommen met waarden
            Dim I As Integer = 1    ' teller dekking en loonkodes
            Dim M As Integer
            ' First pass over the 100 wage codes only counts those whose total over 13 periods and
            ' all employees is non-zero, so the array can be sized before it is filled.
            For I = 1 To 100
                Getal = 0
                For J = 1 To 13
                    For M = 1 To EmpLaatste
                        Getal += Wk(M, J, I)
                    Next
                Next
                If Getal <> 0 Then
                    K += 1
                End If
            Next
            ' K started at 2, so the rows are the header, one per non-zero code, a blank row and a
            ' total row. For example, 3 codes give Lins=5, data in rows 1-3, blank row 4 and total
            ' row 5.
            Lins = K
            Dim t(Lins, Kols) As String
            t(0, 0) = "LK"
            t(0, 1) = "1"
            t(0, 2) = "2"
            t(0, 3) = "3"
            t(0, 4) = "4"
            t(0, 5) = "5"
            t(0, 6) = "6"
            t(0, 7) = "7"
            t(0, 8) = "8"
            t(0, 9) = "9"
            t(0, 10) = "10"
            t(0, 11) = "11"
            t(0, 12) = "12"
            t(0, 13) = "13"
            Fase = 156
            ' Second pass repeats the same sums to fill the rows. Only codes that were counted in
            ' the first pass get a row, so K ends at the number of codes.
            K = 0
            For I = 1 To 100
                Getal = 0
                For J = 1 To 13
                    For M = 1 To EmpLaatste
                        Getal += Wk(M, J, I)
                    Next
                Next
                Fase = 172
                If Getal <> 0 Then
                    K += 1
                    ErBnaam = "Rij " & K.ToString
                    t(K, 0) = DoubleToString(I + 100)
                    Fase = 176
                    For J = 1 To 13
                        Getal = 0
                        For M = 1 To EmpLaatste
                            Getal += Wk(M, J, I)
                        Next
                        Fase = 179
                        ' Periods whose sum is zero keep an empty cell instead of showing 0.00.
                        If Getal <> 0 Then
                            t(K, J) = FormatNumber(Getal, 2, False, False, False, 0)
                        End If
                    Next
                End If
            Next
            ' Skips one row to leave a blank line, which puts the totals exactly on the last row,
            ' Lins.
            K += 2  ' lege lijn in tabel
            t(K, 0) = "Tot"
            For I = 1 To 13
                ' The total row uses the per-period totals WkT, not the sums of the rows above.
                t(K, I) = FormatNumber(WkT(I), 2, False, False, False, 0)
            Next
            With RT
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 1mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                ' voor alle cellen
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "8mm"
                ' Column 0 holds the code, and columns 1 to 13 hold one period each.
                For I = 1 To 13
                    .Cols(I).Width = "13mm"
                Next
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Top
                For I = 0 To Lins
                    For J = 0 To Kols
                        .Cells(I, J).Text = t(I, J)
                    Next
                Next
            End With
            CP.Body.Children.Add(RT)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - PrintTabelBedragenPerLoonkode"
            ErPres()
        End Try
    End Sub

    Public Sub PrintTabelBoekingen()
        Dim RT As New C1.C1Preview.RenderTable(CP)
        Try
            ' Booking rows start at index 11 of Boekingen, so BoeT-10 is the number of bookings.
            ' Anything below zero is treated as none.
            Dim Lins As Integer = BoeT - 10
            If Lins < 0 Then
                Lins = 0
            End If
            Dim Kols As Integer = 2
            Dim J As Integer
            Dim I As Integer
            ' Two extra rows make room for the blank line and the total. For example, BoeT=14
            ' gives 4 bookings in rows 1-4, blank row 5 and total row 6; with no bookings the
            ' total lands on row 2 with 0.
            Lins += 2
            Dim t(Lins, Kols) As String
            t(0, 0) = "Datum"
            t(0, 1) = "Bedrag"
            t(0, 2) = "Omschrijving"
            Getal = 0
            I = 0
            ' Date, amount and description are copied as stored. The amounts are also summed for
            ' the total row.
            For J = 11 To BoeT
                I += 1
                t(I, 0) = Boekingen(J, 1)
                t(I, 1) = Boekingen(J, 2)
                ' Val reads the leading number from the text with a period as decimal separator,
                ' whatever the culture, and stops at the first character it cannot use.
                Getal += Val(Boekingen(J, 2))
                t(I, 2) = Boekingen(J, 3)
            Next
            ' Skips a row to leave a blank line before the total.
            I += 2  ' lege lijn
            t(I, 0) = "Totaal"
            t(I, 1) = FormatNumber(Getal, 2, False, False, False, 0)
            With RT
                .BreakAfter = C1.C1Preview.BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 1mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                ' voor alle cellen
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                .Cols(0).Width = "15mm"
                .Cols(1).Width = "15mm"
                .Cols(2).Width = "40mm"
                .Style.GridLines.All = New C1.C1Preview.LineDef("0.5pt", Color.Gray)
                .RowGroups(0, 1).Header = C1.C1Preview.TableHeaderEnum.Top
                For I = 0 To Lins
                    For J = 0 To Kols
                        .Cells(I, J).Text = t(I, J)
                    Next
                Next
            End With
            CP.Body.Children.Add(RT)
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - PrintTabelBoekingen"
            ErPres()
        End Try
    End Sub

    Private Sub CmdEH_Click(sender As Object, e As EventArgs) Handles CmdEH.Click
        Dim ArrayEind(1000, 15) As String   'EindHeffing
        Try
            Fase = 10
            ' OverSchr comes from PrintTabelWerkelijkheid. A negative value is refused with
            ' instructions to remove bookings elsewhere, and a zero value is refused because there
            ' is nothing to post.
            If OverSchr < 0 Then
                Fase = 20
                Oude = "Deze opstelling leidt tot een negatief bedrag."
                Oude &= vbCr

                Oude &= "Dit kan LogiSal niet automatisch corrigeren."
                Oude &= vbCr

                Oude &= "Sluit deze module en ga naar Jaarblok > Eindheffing."
                Oude &= vbCr

                Oude &= "Haal 1 of meer boekingen weg."
                Oude &= vbCr

                Oude &= "Doe daarna deze module opnieuw en boek dan ook."
                Oude &= vbCr


                Oude &= "De loonaangifte zal e.e.a automatisch corrigeren."
                MessKop = "Bedrag is negatief"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            ElseIf OverSchr = 0 Then
                Fase = 40
                MessKop = "Bedrag is NUL"
                MessBody = "Bedrag is NUL. Er is niets te boeken."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Fase = 100
            Oude = "U wilt deze eindheffing van " & Int(OverSchr * 0.8) & " boeken"
            Oude &= vbCr

            Oude &= "Geef hieronder het nummer van de periode op"
            Fase = 110
            MessKop = "Werkkostenregeling naar Eindheffing"
            MessBody = Oude
            Dim MyDialogBox As SelnoDor.InputBox = New SelnoDor.InputBox
            ' The input box offers period 12 as the default and returns the typed value through
            ' InpBoxAntw.
            Dim DR As DialogResult = MyDialogBox.ShowDialog(MessKop, MessBody, "12", InpBoxAntw, False, 0, 0)
            If DR = DialogResult.Cancel Then
                Exit Sub
            End If
            Fase = 120
            Dim lu As Integer = ConvertToInt32(InpBoxAntw)
            ' Only periods 1 to 13 are accepted. Any other value stops the posting before anything
            ' is written.
            If lu < 1 Or lu > 13 Then
                MsgBox("Periode mag zijn van 1 t/m 13. Er is niets geboekt.")
                Exit Sub
            End If
            Fase = 130
            ' EindHeffing
            ' plak achter de afschrijvingen/extrapoleren.
            EHBLaatste = 0
            ' The levy file in the employer's folder. The record below is appended to it, so
            ' earlier postings stay in place.
            Dim bNaam As String = Pad & WgNr & "\" &
                              WgNr & "EINDH.DAT"
            Dim i As Integer
            i = 0
            Fase = 140
            EHB(i, 1) = lu.ToString
            EHB(i, 2) = LaTV(lu - 1, 1)
            ' The period date comes from LaTV row lu-1. If it starts with "00", the last day of
            ' the current year is used instead.
            If LaTV(lu - 1, 1).Substring(0, 2) = "00" Then
                EHB(i, 2) = "31/12/" & ditJaar.ToString
            End If
            EHB(i, 3) = ""
            Dim j As Integer
            Dim s As String
            Dim date2 As DateTime = DateTime.Now
            Dim Format As String = "dd-MM-yyyy"
            Oude = ""
            ' The login name is added to the description only when multiUser has this specific
            ' value.
            If instellingen.multiUser = "199959" Then
                Oude &= gebruiker.loginNaam
            End If
            EHB(i, 4) = "Boeking uit Wkr dd " & date2.ToString(Format) & " " & Oude
            ' The record holds the excess itself, an 80 percent rate in field 12, and in field 13
            ' the levy worked out as 80 percent of the whole-number excess.
            EHB(i, 5) = Str(ConvertToInt32(OverSchr))
            EHB(i, 6) = "2L Werkkostenregeling"
            EHB(i, 7) = ""
            EHB(i, 8) = ""
            EHB(i, 9) = ""  ' Te verrekenen percentage
            EHB(i, 10) = ""
            EHB(i, 11) = ""
            EHB(i, 12) = "80"
            EHB(i, 13) = Str(ConvertToInt32(ConvertToInt32(OverSchr) * 0.8))
            EHB(i, 14) = ""
            EHB(i, 15) = ""
            Fase = 160
            ErBnaam = bNaam
            FN = FreeFile()
            ' The second argument opens the file for appending, so the record is added to the end
            ' rather than replacing the file.
            Using wkrfile As New IO.StreamWriter(ErBnaam, True)
                s = ""
                ' Fields 1 to 14 are each written in double quotes and followed by a comma. Field
                ' 15 is written without a trailing comma, which gives one comma-separated line of
                ' 15 quoted values.
                For j = 1 To 14
                    s &= """" & EHB(i, j) & ""","
                Next
                s &= """" & EHB(i, 15) & """"
                wkrfile.WriteLine(s)
                wkrfile.Flush()
                wkrfile.Close()
            End Using
            Fase = 170
            MsgBox("Eindheffing geboekt. U gaat terug naar Kiezen Werkgever.")
            Fase = 180
            ' After posting, the work-cost forms are closed and the employer selection is shown,
            ' so the report cannot be posted again from the same figures.
            FrmWkrHfd.Close()
            FrmBoek.Close()
            ' Hidden, not closed: closing this form quits the application (FormClosing).
            Me.Hide()
            Fase = 190
            frmWgKies.Show()
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - CmdEH-Click"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrint_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            Fase = 0
            ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - FrmPrint_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrint_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        Try
            Fase = 0
            ErBnaam = ""
            ' The wheel only zooms while Control is held: a negative delta, scrolling toward the
            ' user, zooms out and any other delta zooms in. Without Control the wheel does nothing
            ' here.
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    Prev.PreviewPane.DoZoomOut()
                Else
                    Prev.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "WKR - FrmPrint - FrmPrint_MouseWheel"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close of this form, including the window's close button, ends the application, which
        ' is why the navigation buttons hide it instead.
        QuitApplication()
    End Sub


End Class
