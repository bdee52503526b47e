' Shows a print preview of the payroll-return figures for the chosen period and lets the user
' print, export to PDF, mail the figures or continue to the next step. On load the form colours
' its buttons and the preview panes. PrintDoc1 then fills the C1 print document CP with a header,
' four text lines and two tables (payment totals, then per-employee figures), and CP.Generate
' renders it into the preview control Prev. The figures come from shared arrays indexed by 1, by
' an employee number from EmpDex (0 for the totals) and by AangifteTijdvak. Each handler sets the
' shared Fase and ErBnaam markers as it works; on an exception it names itself in ErModule and
' calls ErPres.
Option Strict On
Imports C1.C1Pdf
Imports C1.C1Preview
Imports System.IO
Imports vb = Microsoft.VisualBasic
Imports SelnoDor

Public Class FrmPr1

    ''' <summary>
    ''' Holds the layout helpers that Load, PrintDoc1 and Resize share.
    ''' </summary>
    Dim ReportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Stays Nothing until Load fetches the default layout. PrintDoc1 passes it to SetHeaderFooter,
    ''' so it must be filled before the document is built.
    ''' </summary>
    Dim reportItems As SelnoDor.ReportLayOutItems = Nothing
    Private Sub cmdX_Click(sender As Object, e As EventArgs)
        Try
            ' Resets the shared step markers and then closes; closing raises FormClosed, which
            ' stores the window position.
            Fase = 0
            ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - FormClosed"
            ErPres()
        End Try
    End Sub
    Private Sub FrmPr1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Fase = 0 : ErBnaam = ""
            ' Activation restores the normal cursor, which the print or setup handlers switch to a
            ' wait cursor while they run.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - FrmPr1_Activated"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPr1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Stores the window position that Load restores through GetReportPosition. The
            ' settings are written to disk only when the whole application is quitting.
            SetReportPosition(Me)
            If quitingApplication Then instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPr1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' These keys reach the form even when a child control has focus, because Load sets
            ' KeyPreview.
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus as Tab does. Suppressing the key keeps it from also reaching
                ' the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, Helplink)
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' CtrlIsIn stays True until KeyUp sees Control released; MouseWheel reads it to
                ' zoom instead of scroll.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' A page jump is made of 113 single scroll steps of the preview pane; PageUp below
                ' uses the same count upward.
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - Frm_KeyDown"
            ErPres()
        End Try
    End Sub
    Private Sub FrmPr1_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        Try
            Fase = 0 : ErBnaam = ""
            ' Only the Control key changes state here; every key also clears the step markers.
            If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - FrmPr1_KeyUp"
            ErPres()
        End Try
    End Sub
    Private Sub FrmPr1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try

            Dim XPosKnop As Integer
            Dim YPosKnop As Integer
            Dim ButtonColor As Integer

            ErBnaam = ""
            Fase = 0
            ' Lets the KeyDown handler see keys aimed at child controls.
            KeyPreview = True

            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems

            ' Margins are set from reportItems before any content is added by PrintDoc1.
            ReportFunctions.SetReportMargins(CP, reportItems)
            Fase = 123
            ' KnoppenHoofdmenu holds tagged values such as /KNO.../. InStr is 1-based, so adding 3
            ' gives the 0-based Substring index of the first character after the tag. Example: for
            ' "/KNO255/", InStr gives 1, XPosKnop is 4, the next slash is at 8, and the length
            ' 8-4-1=3 extracts "255".
            XPosKnop = InStr(instellingen.KnoppenHoofdmenu, "/KNO", CompareMethod.Binary) + 3
            YPosKnop = InStr(XPosKnop + 1, instellingen.KnoppenHoofdmenu, "/", CompareMethod.Binary)
            ButtonColor = ConvertToInt32(instellingen.KnoppenHoofdmenu.Substring(XPosKnop, YPosKnop - XPosKnop - 1))
            ' When the KNO value equals 123456, the colour is read from the /LOA entry in the same
            ' way.
            If ButtonColor = 123456 Then
                XPosKnop = InStr(instellingen.KnoppenHoofdmenu, "/LOA", CompareMethod.Binary) + 3
                YPosKnop = InStr(XPosKnop + 1, instellingen.KnoppenHoofdmenu, "/", CompareMethod.Binary)
                ButtonColor = ConvertToInt32(instellingen.KnoppenHoofdmenu.Substring(XPosKnop, YPosKnop - XPosKnop - 1))
            End If
            ' The stored integer is an OLE colour; each of the seven buttons gets the same
            ' converted colour.
            cmdPrint.BackColor = ColorTranslator.FromOle(ButtonColor)
            cmdSetup.BackColor = ColorTranslator.FromOle(ButtonColor)
            cmdPDF.BackColor = ColorTranslator.FromOle(ButtonColor)
            cmdEmail.BackColor = ColorTranslator.FromOle(ButtonColor)
            cmdTerug.BackColor = ColorTranslator.FromOle(ButtonColor)
            CmdEinde.BackColor = ColorTranslator.FromOle(ButtonColor)
            btnVolgende.BackColor = ColorTranslator.FromOle(ButtonColor)
            Fase = 129
            ' The form and every panel, tool strip and view of the preview control are painted
            ' white.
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

            Fase = 711
            CP.DocumentInfo.Title = "SelnoDor "
            CP.DocumentInfo.Subject = "Loonaangifte 1"
            ' Printing scales each page to the printer's printable area.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.FitPageImageable
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            Me.Text = "Loonaangifte " & Jaar & " van gekozen tijdvak zonder correcties "
            ' When emailGemaakt is set, the flag is cleared and Load stops here, so this load
            ' builds and generates no content.
            If emailGemaakt Then
                emailGemaakt = False
                Exit Sub
            End If
            ' The page range markers are cleared before a fresh document is built.
            VanPag = 0 : NaarPag = 0
            Fase = 212
            ' Content must be added to CP before Generate lays it out for the preview.
            PrintDoc1()

            CP.Generate() ' Dus geen GenerateAll !


        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - FrmPr1_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Calls SchrijfOpenModuleFix with False and a key built from the login name before the whole
    ''' application quits.
    ''' </summary>
    Private Sub CmdEinde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEinde.Click

        Try
            Fase = 0
            ErBnaam = ""
            SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
            QuitApplication()
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - CmdEinde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmdTerug_Click(sender As Object, e As EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' Returns to the employer selection form, showing it before this form closes.
            Frm0WgKies.Show()

            Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - cmdTerug_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim Onderwerp As String

            Dim lstEmails As New List(Of objMailGegevens)
            Dim mail As New objMailGegevens

            Fase = 10

            ' The PDF goes into the employer's folder under Pad with a fixed name per employer, so
            ' each mail export overwrites the previous one.
            Onderwerp = Pad & WgNr & "\LMail" & WgNr & "CijfersLA.pdf"
            ' The generated document is exported to that path, and the same path is then attached
            ' to the mail.
            CP.Export(Onderwerp, True)

            ' WG(10) is used as the recipient. The body text is "Bijgaand uw " followed by the
            ' lowercased subject.
            mail.Email = WG(10)
            mail.Onderwerp = "Cijfers loonaangifte"
            mail.BodyTekst = "Bijgaand uw " & mail.Onderwerp.ToLower
            mail.listAttachments.Add(Onderwerp)
            mail.CheckBijlages()

            lstEmails.Add(mail)

            ' The mail list is written before SyteRex.exe is started, and the process receives
            ' only the login name as its argument.
            mail.WriteFile(lstEmails, objMailGegevens.eOptie.LoonAangifte, gebruiker.loginNaam)
            ' ErBnaam holds the program path, so an error while starting it names the file.
            Fase = 30 : ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "LA(dn)-frm_Pr1-cmd_Email_Click"
            ErPres()
        End Try

    End Sub
    Private Sub PrintDoc1()
        Try
            ' Builds the body in a fixed order: four text lines, then the totals table, then the
            ' employee table. The totals table ends with a page break, so the employee table
            ' starts on a new page.
            ErBnaam = "" : Fase = 0
            ' Sets millimetres as the default unit for lengths.
            CP.DefaultUnit = UnitTypeEnum.MM
            Fase = 6
            ' Kop is filled by GetHeaderFooterGegevens and then handed to SetHeaderFooter together
            ' with the layout loaded in Load.
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)

            Fase = 7
            ' The first line is placed 30mm from the top of the body. Each later line uses
            ' prev.bottom plus a gap, so it sits just below the sibling added before it.
            Dim rt As New RenderText(CP) With {.Y = "30mm"}
            With rt
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Verzamelde cijfers voor de loonaangifte op basis van geboekte lonen."
            End With
            CP.Body.Children.Add(rt) 'gaat niet met autostacking.

            Dim rt1 As New RenderText(CP) With {.Y = "prev.bottom + 1mm"}
            With rt1
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .X = "20mm"
                .Style.FontBold = False
            End With
            ' In .NET the "/" in this format is replaced by the current culture's date separator.
            Dim datumprint As String = String.Format("{0:dd/MM/yyyy}", Date.Now)
            rt1.Text = "Deze cijfers zijn exclusief eventuele correcties.  Geprint: " & datumprint
            CP.Body.Children.Add(rt1)

            Dim rt2 As New RenderText(CP) With {.Y = "prev.bottom + 3mm"}
            With rt2
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .X = "20mm"
                .Style.FontBold = True
            End With
            ' The employer number, WG(1) and WG(12) from the shared employer array make up this
            ' line.
            rt2.Text = "Werkgever " & WgNr & " " & WG(1) & "  Lbnr: " & WG(12)
            CP.Body.Children.Add(rt2)

            Dim rt3 As New RenderText(CP) With {.Y = "prev.bottom + 3mm"}
            With rt3
                .Style.Font = New Font(CP.Style.Font.FontFamily, 8)
                .X = "20mm"
                .Style.FontBold = True
            End With
            ' Joins the two LaTV entries for AangifteTijdvak with "tm".
            rt3.Text = "Tijdvak :" & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1)
            CP.Body.Children.Add(rt3)

            '--------------------------------------------------------------
            PrintTabelTotaalTeBetalen()
            '---------------------------------------------------------------
            PrintTabelEmps()
            '---------------------------------------------------------------

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - MaakDoc1"
            ErPres()
        End Try
    End Sub

    Private Sub PrintTabelTotaalTeBetalen()
        Try
            ' Builds a two-column table of description and amount: a header row, the total to pay,
            ' and one row for each optional amount that is nonzero.
            Dim r As New C1.C1Preview.RenderTable(CP)
            Dim iClm As Integer

            'bepaal dim van de tabel
            Dim aantalrijen As Integer = 0
            ' Starts with two fixed rows (header and total) and adds one per nonzero optional
            ' amount; the rows written below must match this count. Example: if only EHVUT and
            ' AVZeev are nonzero, this gives 4 rows and lastR 3: header, total, Eindh Vut,
            ' Afdrachtverm Zeevaart.
            aantalrijen = 2
            If EHPublUitk(1, AangifteTijdvak) <> 0 Then aantalrijen = aantalrijen + 1
            If EHVUT(1, AangifteTijdvak) <> 0 Then aantalrijen = aantalrijen + 1
            If EHwerk(1, AangifteTijdvak) <> 0 Then aantalrijen = aantalrijen + 1
            If EHGebrAuto(1, AangifteTijdvak) <> 0 Then aantalrijen = aantalrijen + 1
            If AVZeev(1, AangifteTijdvak) <> 0 Then aantalrijen = aantalrijen + 1
            If VrlAVSO(1, AangifteTijdvak) <> 0 Then aantalrijen = aantalrijen + 1
            Dim lastR As Integer = aantalrijen - 1

            iClm = 1 ' kolommen worden genummerd vanaf 0 t/m .... dus kolommen : Omschrijving, Euro

            Dim i, j As Integer

            ' VB array bounds are upper indices, so s holds rows 0 to lastR and columns 0 to 1.
            Dim s(lastR, iClm) As String


            s(0, 0) = "Omschrijving"
            s(0, 1) = "Euro"      '************************** VELDEN GEVEN ***********
            s(1, 0) = "Totaal te betalen"
            s(1, 1) = FormatNumber(TotTeBet(1, AangifteTijdvak), 0, False, False, False, 0)

            ' Restarts at the total row. Each nonzero amount then takes the next row, in the same
            ' order as the count above, so the last one lands exactly on lastR.
            aantalrijen = 1

            If EHPublUitk(1, AangifteTijdvak) <> 0 Then
                aantalrijen = aantalrijen + 1
                s(aantalrijen, 0) = "Eindh Publ Uitk "
                ' The four Eindh amounts pass through Int first, which rounds down to a whole
                ' number. The two Afdrachtverm amounts go straight to FormatNumber.
                s(aantalrijen, 1) = FormatNumber(Int(EHPublUitk(1, AangifteTijdvak)), 0, False, False, False, 0)
            End If
            If EHVUT(1, AangifteTijdvak) <> 0 Then
                aantalrijen = aantalrijen + 1
                s(aantalrijen, 0) = "Eindh Vut "
                s(aantalrijen, 1) = FormatNumber(Int(EHVUT(1, AangifteTijdvak)), 0, False, False, False, 0)
            End If
            If EHwerk(1, AangifteTijdvak) <> 0 Then
                aantalrijen = aantalrijen + 1
                s(aantalrijen, 0) = "Eindh WerkkstReg "
                s(aantalrijen, 1) = FormatNumber(Int(EHwerk(1, AangifteTijdvak)), 0, False, False, False, 0)
            End If
            If EHGebrAuto(1, AangifteTijdvak) <> 0 Then
                aantalrijen = aantalrijen + 1
                s(aantalrijen, 0) = "Eindh Bestelauto "
                s(aantalrijen, 1) = FormatNumber(Int(EHGebrAuto(1, AangifteTijdvak)), 0, False, False, False, 0)
            End If
            If AVZeev(1, AangifteTijdvak) <> 0 Then
                aantalrijen = aantalrijen + 1
                s(aantalrijen, 0) = "Afdrachtverm Zeevaart"
                s(aantalrijen, 1) = FormatNumber(AVZeev(1, AangifteTijdvak), 0, False, False, False, 0)
            End If
            If VrlAVSO(1, AangifteTijdvak) <> 0 Then
                aantalrijen = aantalrijen + 1
                s(aantalrijen, 0) = "Afdrachtverm Speur en Ontw"
                s(aantalrijen, 1) = FormatNumber(VrlAVSO(1, AangifteTijdvak), 0, False, False, False, 0)
            End If

            With r
                ' Forces a page break after this table.
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                'op lijn zetten
                .Style.TextAlignVert = AlignVertEnum.Center
                ' The header row is shaded unless the 17th character of WG(40) is "1"; Mid counts
                ' from 1.
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Right


                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto
                .Cols(0).Width = "30mm"
                .Cols(1).Width = "30mm"


                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                'Hele mooie eenvoudige manier om de hdrs horiz. te herhalen bij een doorlopende tabel
                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                'Vul Tabel
                For j = 0 To lastR
                    For i = 0 To iClm
                        .Cells(j, i).Text = s(j, i)
                    Next i
                Next j

            End With
            ' This table is added after the text lines, so its prev.bottom offset is measured from
            ' the last line.
            CP.Body.Children.Add(r)
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - Sub PrintTabelTotaalTeBetalen"
            ErPres()
        End Try
    End Sub
    Private Sub PrintTabelEmps()
        '--------------------------------------------------------------------
        Try

            ' Builds an eleven-column table: a header row, a totals row from employee index 0, and
            ' one row for each employee that Pri1 selects.
            Dim r As New C1.C1Preview.RenderTable(CP)
            ' Row 0 is the header, row 1 the totals, row 2 stays empty, and employees start at row
            ' 3. lastR is XEmpsMetCijfers+2, so the array has room for exactly XEmpsMetCijfers
            ' employee rows, and Pri1 must select no more than that. Example: XEmpsMetCijfers 5
            ' gives rows 0 to 7, with employees on rows 3 to 7.
            Dim aantalrijen As Integer = XEmpsMetCijfers + 2
            Dim iClm As Integer = 10    'kolommen worden genummerd vanaf 0 t/m .... dus kolommen: "Wnr", "Heffing", "LbPh", "ZvPlftg", "AwfLg", "SoortAWf", "AOf/Wko", "WAOWhk", "ZvwLgn", "ZvwWrkgvr", "UFO")
            Dim lastR As Integer = aantalrijen
            Dim lastC As Integer = iClm

            'VELDEN GEVEN**********************************************************************
            Dim s(lastR, lastC) As String


            s(0, 0) = "Wnnr"
            s(0, 1) = "Heffln"
            s(0, 2) = "LbPh"
            s(0, 3) = "SvLn"
            s(0, 4) = "Awf"
            s(0, 5) = "Soort"
            s(0, 6) = "Aof/Wko"
            s(0, 7) = "WaoWhk"
            s(0, 8) = "ZvwWg"
            s(0, 9) = "ZvwL"
            s(0, 10) = "Ufo"
            Fase = 130
            ' The totals row reads index 0 of each array and passes 0 as FormatNumber's second
            ' argument; employee rows pass 2.
            s(1, 0) = "Totaal"
            s(1, 1) = FormatNumber(LnLbPh(1, 0, AangifteTijdvak), 0, False, False, False, 0)
            s(1, 2) = FormatNumber(IngLbPh(1, 0, AangifteTijdvak), 0, False, False, False, 0)
            s(1, 3) = FormatNumber(LnSV(1, 0, AangifteTijdvak), 0, False, False, False, 0)
            ' The Awf total adds all four premium kinds, while an employee row shows only one of
            ' them.
            s(1, 4) = FormatNumber(PrAwfLg(1, 0, AangifteTijdvak) + PrAwfHg(1, 0, AangifteTijdvak) + PrAWfHz(1, 0, AangifteTijdvak) + PrAwfUit(1, 0, AangifteTijdvak), 0, False, False, False, 0)
            s(1, 5) = "" 'soort awf 
            ' The Aof/Wko figure adds the three Aof premiums and the Wko surcharge; employee rows
            ' use the same sum.
            Dim Aofwko As Double = 0
            Aofwko = Aofwko + PrAofLg(1, 0, AangifteTijdvak)
            Aofwko = Aofwko + PrAofHg(1, 0, AangifteTijdvak)
            Aofwko = Aofwko + PrAofUit(1, 0, AangifteTijdvak)
            Aofwko = Aofwko + OpslWko(1, 0, AangifteTijdvak)
            s(1, 6) = FormatNumber(Aofwko, 0, False, False, False, 0)
            s(1, 7) = FormatNumber(PrWgaWhk(1, 0, AangifteTijdvak), 0, False, False, False, 0)
            s(1, 8) = FormatNumber(WghZvw(1, 0, AangifteTijdvak), 0, False, False, False, 0) 'zvwWg
            s(1, 9) = FormatNumber(BijdrZvw(1, 0, AangifteTijdvak), 0, False, False, False, 0) 'ZvwL
            s(1, 10) = FormatNumber(PrUFO(1, 0, AangifteTijdvak), 0, False, False, False, 0)
            ' totrij is raised before each write, so the first employee lands on row 3.
            Dim totrij As Integer = 2
            Fase = 140
            Dim EmpInd As Integer
            For EmpInd = 1 To EmpLaatste
                Fase = 146
                ' EmpDex holds employee numbers as strings. Converted, each number indexes Pri1
                ' and every figure array, and it is also shown in the first column. Only employees
                ' for whom Pri1 is True get a row.
                If Pri1(ConvertToInt32(EmpDex(EmpInd))) Then
                    totrij = totrij + 1
                    s(totrij, 0) = EmpDex(EmpInd)
                    s(totrij, 1) = FormatNumber(LnLbPh(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                    Getal = LnLbPh(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak)
                    s(totrij, 2) = FormatNumber(IngLbPh(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                    s(totrij, 3) = FormatNumber(LnSV(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                    'Awf
                    If PrAwfLg(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak) > 0 Then
                        s(totrij, 4) = FormatNumber(PrAwfLg(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                        s(totrij, 5) = "Laag"
                    ElseIf PrAwfHg(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak) > 0 Then
                        s(totrij, 4) = FormatNumber(PrAwfHg(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                        s(totrij, 5) = "Hoog"
                    ElseIf PrAWfHz(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak) > 0 Then
                        s(totrij, 4) = FormatNumber(PrAWfHz(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                        s(totrij, 5) = "Herzien"
                    ElseIf PrAwfUit(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak) > 0 Then
                        s(totrij, 4) = FormatNumber(PrAwfUit(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                        s(totrij, 5) = "Uitkering"
                    End If
                    'Bereken Opslwko
                    Dim Aofwko1 As Double = 0
                    Aofwko1 = Aofwko1 + PrAofLg(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak)
                    Aofwko1 = Aofwko1 + PrAofHg(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak)
                    Aofwko1 = Aofwko1 + PrAofUit(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak)
                    Aofwko1 = Aofwko1 + OpslWko(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak)
                    s(totrij, 6) = FormatNumber(Aofwko1, 2, False, False, False, 0)
                    s(totrij, 7) = FormatNumber(PrWgaWhk(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                    s(totrij, 8) = FormatNumber(WghZvw(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)    'zvwWg
                    s(totrij, 9) = FormatNumber(BijdrZvw(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)   'ZvwL
                    s(totrij, 10) = FormatNumber(PrUFO(1, ConvertToInt32(EmpDex(EmpInd)), AangifteTijdvak), 2, False, False, False, 0)
                End If
            Next EmpInd

            With r
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                'op lijn zetten
                .Style.TextAlignVert = AlignVertEnum.Center
                ' Every cell is right-aligned, including the text columns.
                .Style.TextAlignHorz = AlignHorzEnum.Right
                If Mid(WG(40), 17, 1) <> "1" Then
                    .Rows(0).Style.BackColor = Color.LightGray
                End If

                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.Auto
                .Width = Unit.Auto
                For i = 0 To lastC
                    ' Every column gets 17mm; column 5 (Soort) is then narrowed to 11mm.
                    .Cols(i).Width = "17mm"
                Next i
                .Cols(5).Width = "11mm" 'alléén soort van awf smaller

                .Style.GridLines.All = New LineDef("0.5pt", Color.Gray)
                'Hdrs horiz. te herhalen bij een doorlopende tabel
                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                'Vul Tabel
                For j = 0 To lastR
                    For i = 0 To lastC
                        .Cells(j, i).Text = s(j, i)
                    Next i
                Next j
            End With
            ' This table is added after the totals table, whose page break puts it on a new page.
            CP.Body.Children.Add(r)
            '--------------------------------------------------------------------------
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - Sub PrintTabelEmps"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Try
            Fase = 0
            ' The suggested file name includes XmlAangTijdvak. ErBnaam holds the name so an error
            ' report shows the file.
            ErBnaam = "VoorlopigeLA" & XmlAangTijdvak & ".pdf"
            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "pdf"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            ' The dialog opens in WG(36) when that folder exists, otherwise at C:\.
            If System.IO.Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                Fase = 7
                ErBnaam = SaveFileDialog1.FileName
                Fase = 9
                ' Exports only when the user confirms; Cancel writes nothing.
                CP.Export(ErBnaam)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - CmdPDF_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdSetup_Click(sender As Object, e As EventArgs) Handles cmdSetup.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The button is disabled and the form refreshed so the wait cursor and disabled state
            ' show before the blocking dialog opens. Both are restored afterwards.
            cmdSetup.Enabled = False
            Me.Refresh()
            CP.PrintDialog()
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - CmdSetup_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try

            ErBnaam = "" : Fase = 0
            Me.Cursor = Cursors.WaitCursor
            ' Uses the same disable, refresh and restore pattern around the blocking print call.
            cmdPrint.Enabled = False
            Me.Refresh()
            CP.Print()
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1- CmdPrint_Click"
            ErPres()
        End Try
    End Sub
    Private Sub btnVolgende_Click(sender As Object, e As EventArgs) Handles btnVolgende.Click
        Try
            ' Builds the period code that is compared with XLHs. If the first character of WG(21)
            ' has value 0, the code is AangifteTijdvak+1 padded to two digits; otherwise it is
            ' AangifteTijdvak+1+40. Example: AangifteTijdvak 2 gives "03" or "43".
            If Val(Strings.Left(WG(21), 1)) = 0 Then
                Oude = DoubleToString(AangifteTijdvak + 1)
                If Len(Oude) = 1 Then Oude = "0" & Oude
            Else
                Oude = IntegerToString(AangifteTijdvak + 1 + 40)
            End If
            Dim I As Integer
            'Solve a problem in 4.01.085
            Fase = 3
            ' The check for an earlier submission runs only when JaarCorr is False.
            If Not JaarCorr Then
                For I = 1 To XLHlaatste
                    ConvertToInt32(Mid(XLHs(I), 22, 2))
                    ' Characters 21 and 22 of each XLHs entry hold a period code. Val compares the
                    ' two values numerically, so "03" and "3" match.
                    If Val(Mid(XLHs(I), 21, 2)) = Val(Oude) Then
                        ' On a match, Oude is reused to build the warning text.
                        Oude = "Voor dit tijdvak is reeds een aangifte ingediend." & vbCr
                        Oude = Oude & "U kunt de aangifte WEL (nog een keer) indienen als dat binnen de indientermijn van 1 maand" & vbCr
                        Oude = Oude & "na afloop van het tijdvak gebeurt. Is de indientermijn verlopen dan kunt u dit tijdvak " & vbCr
                        Oude = Oude & "corrigeren door dit tijdvak mee te nemen bij het volgende tijdvak. " & vbCr
                        Oude = Oude & "SelnoDor kijkt bij elke aangifte of er correcties meegenomen dienen te worden op verschenen tijdvakken." & vbCr
                        Oude = Oude & "Dus het meenemen van correcties gaat automatisch." & vbCr
                        Oude = Oude & "Wilt u doorgaan?"
                        MessKop = "Controle op tijdvak"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        ' Answering No closes Frm2Log1, Frm1Tijdvak and this form and shows
                        ' Frm0WgKies. Answering Yes continues the loop.
                        If Antw = System.Windows.Forms.DialogResult.No Then
                            Frm2Log1.Close()
                            Frm1Tijdvak.Close()
                            Frm0WgKies.Show()
                            Me.Close()
                            Exit Sub
                        End If
                    End If
                Next I
            End If
            ' Reached when JaarCorr is True, when no entry matches, or when every match was
            ' answered Yes.
            Frm3Log2.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - btnVolgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPr1_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseWheel
        Try
            ' The wheel zooms only while Control is held. A negative Delta (wheel turned toward
            ' the user) zooms out.
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    Prev.PreviewPane.DoZoomOut()
                Else
                    Prev.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - FrmPr1_MouseWheel"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Set by KeyDown and cleared by KeyUp for the Control key; read by MouseWheel.
    ''' </summary>
    Private CtrlIsIn As Boolean
    Private Sub FrmPr1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Try
            Fase = 0
            ErBnaam = ""

            ' Keeps the preview control sized to the form whenever the form is resized.
            ReportFunctions.SetPreviewControlSize(Prev, Me)

        Catch ex As Exception
            ErModule = "LA(dn) - FrmPr1 - FrmPr1_Resize"
            ErPres()
        End Try
    End Sub

End Class
