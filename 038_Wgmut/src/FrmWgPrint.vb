' Builds a printable record card for one employer and shows it in a preview, using the print
' document CP and the preview control Prev. Data comes from the shared arrays WG, WNams and
' ResStam. On Load the form restores its position, sets margins and page settings, colours its
' buttons from the main-menu settings string, and then calls PrintDoc1. PrintDoc1 adds body
' objects to CP in order and generates the pages, and because each object is placed relative to
' the one before, the call order inside PrintDoc1 fixes the layout. The buttons then print, open
' the print dialog, save a PDF, or export a PDF and hand it to an external mail program, all from
' the one generated document. Closing stores the window position and, when the application is
' quitting, writes the user settings.
Imports C1.Win.C1Preview
Imports System.Drawing.Printing
Imports System.IO
Imports C1.C1Preview
Imports C1.C1Pdf
Imports SelnoDor.GeneralFunctions


''' <summary>
''' Relies on shared state it does not declare. CP is the document built and output here, and Prev
''' is the preview control whose panes and toolbars are styled. WG, WNams and ResStam supply the
''' data, and Fase, ErBnaam and ErModule carry error context when a Catch calls ErPres.
''' </summary>
Public Class FrmWgPrint

    ''' <summary>
    ''' One helper instance serves the whole form: preview buttons, control sizing, margins, and the
    ''' header and footer.
    ''' </summary>
    Dim ReportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' The instance created here is replaced in Load by GetReportDefaultItems. The same object is
    ''' passed to SetHeaderFooter in PrintDoc1, which works because Load assigns it before it calls
    ''' PrintDoc1.
    ''' </summary>
    Dim reportItems As New SelnoDor.ReportLayOutItems

    ''' <summary>
    ''' True between a Ctrl key-down and its key-up. The mouse-wheel handler is the only reader and
    ''' uses it to decide whether the wheel zooms.
    ''' </summary>
    Private CtrlIsIn As Boolean

    ''' <summary>
    ''' Maps keys to preview actions: Enter moves focus, F1/F2 open help, Ctrl arms wheel zoom,
    ''' PageUp/PageDown scroll, and keypad plus/minus zoom.
    ''' </summary>
    Private Sub FrmWgPrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each handler clears Fase and ErBnaam on entry and sets Fase as it passes steps. When
            ' an exception reaches a Catch, these shared values, together with ErModule, hold the
            ' last step reached before ErPres is called.
            Fase = 0
            ErBnaam = ""
            'Als op CTRL ++ of -- druk het pagina zoomen
            If e.KeyCode = Keys.Enter Then
                ' Enter is turned into a Tab keystroke so it moves focus to the next control.
                ' SuppressKeyPress stops the Enter itself from reaching the focused control.
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://help.example/kennisbank/werkgever")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' CtrlIsIn stays set until FrmWgPrint_KeyUp sees Ctrl released. Meanwhile
                ' FrmWgPrint_MouseWheel turns wheel motion into zoom.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                Dim i As Integer
                ' Paging is done as a fixed count of single scroll steps in the preview pane. The
                ' key is suppressed so the focused control does not also act on it.
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next

                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                Dim i As Integer
                For i = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Keypad plus and minus zoom the preview. Unlike the keys above they are not
                ' suppressed, so the focused control still receives them.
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
    ''' Prepares the preview before any content exists: buttons, position, margins, page settings
    ''' and colours. Only then is the document laid out by PrintDoc1.
    ''' </summary>
    Private Sub FrmWgPrint_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0

            ReportFunctions.SetPreviewControlButtons(Prev)

            ' GetReportPosition here pairs with SetReportPosition in FrmWgPrint_FormClosed.
            SelnoDor.GeneralFunctions.GetReportPosition(Me)

            ' Margins are applied to CP from reportItems before any object is added. reportItems
            ' stays in the field for the header and footer built in PrintDoc1.
            reportItems = ReportFunctions.GetReportDefaultItems
            ReportFunctions.SetReportMargins(CP, reportItems)

            Fase = 711
            CP.DocumentInfo.Title = "LogiSal "
            CP.DocumentInfo.Subject = "Werkgever"

            Prev.PreviewPane.PrintOptions.PageScaling = CType(1, PageScalingEnum)

            ' Portrait A4. The widest tables built later use 179 mm of columns starting at an X of
            ' 20 mm.
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            Fase = 3

            Fase = 123
            Dim BeginPos As Integer
            Dim EindePos As Integer
            Dim Works As String
            Dim i As Integer
            ' Reads a colour number from the settings string by mixing 1-based InStr with 0-based
            ' Substring. Example: for "/KNO255/…", InStr gives 1, so BeginPos is 4, which as a
            ' 0-based index is the first digit. The next "/" is found at 1-based 8, and
            ' Substring(4, 8 - 4 - 1) yields "255".
            Works = instellingen.KnoppenHoofdmenu
            BeginPos = InStr(Works, "/KNO") + 3
            EindePos = InStr(BeginPos + 1, Works, "/")
            i = ConvertToInt32(Works.Substring(BeginPos, EindePos - BeginPos - 1))
            ' A value of 123456 makes the code read the colour from the /WGE entry instead, parsed
            ' the same way.
            If i = 123456 Then
                BeginPos = InStr(Works, "/WGE") + 3
                EindePos = InStr(BeginPos + 1, Works, "/")
                i = ConvertToInt32(Works.Substring(BeginPos, EindePos - BeginPos - 1))
            End If

            ' FromOle treats the integer as an OLE colour (low byte red, then green, then blue).
            ' All six buttons get the same colour.
            cmdPrint.BackColor = ColorTranslator.FromOle(i)
            cmdSetup.BackColor = ColorTranslator.FromOle(i)
            cmdPDF.BackColor = ColorTranslator.FromOle(i)
            cmdEmail.BackColor = ColorTranslator.FromOle(i)
            cmdTerug.BackColor = ColorTranslator.FromOle(i)
            cmdX.BackColor = ColorTranslator.FromOle(i)

            Fase = 129
            ' The form and every panel, tool strip and view of the preview control are set to
            ' white, replacing their default colours.
            Me.BackColor = System.Drawing.Color.White
            Me.Prev.LeftToolStripPanel.BackColor = Color.White
            Me.Prev.PreviewNavigationPanel.BackColor = Color.White
            Me.Prev.PreviewOutlineView.BackColor = Color.White
            Me.Prev.PreviewPane.BackColor = Color.White
            Me.Prev.PreviewStatusText.BackColor = Color.White
            Me.Prev.PreviewStatusBar.BackColor = Color.White
            Me.Prev.PreviewTextSearchPanel.BackColor = Color.White
            Me.Prev.PreviewThumbnailView.BackColor = Color.White
            Me.Prev.RightToolStripPanel.BackColor = Color.White
            Me.Prev.TopToolStripPanel.BackColor = Color.White
            Me.Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Me.Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Me.Prev.BottomToolStripPanel.BackColor = Color.White
            Me.Prev.ContentPanel.BackColor = Color.White

            Fase = 31
            ' PrintDoc1 runs last because it lays out and generates the document using the
            ' margins, page settings and reportItems set above.
            PrintDoc1()
            ' Focus goes to the preview pane so scrolling and zoom keys act at once. A failure
            ' here is swallowed so it is not reported as a failed load.
            Try
                Prev.PreviewPane.Focus()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - FrmLoad"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Always saves the window position. Only when quitingApplication is set, as cmdX_Click does,
    ''' does it also write the user's settings file before the program ends.
    ''' </summary>
    Private Sub FrmWgPrint_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Fase = 0
            ErBnaam = ""
            SelnoDor.GeneralFunctions.SetReportPosition(Me)

            If quitingApplication Then
                ' Only for the multi-user value "199959" are the last-opened employer and
                ' employee, and their sort orders, copied from instellingen into gebruiker.
                ' WriteFile is called in both cases.
                If instellingen.multiUser = "199959" Then
                    gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                    gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                    gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                    gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                End If
                instellingen.WriteFile(gebruiker)
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - FrmClosed"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each resize refits Prev to the form through SetPreviewControlSize.
    ''' </summary>
    Private Sub FrmWgPrint_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize

        ReportFunctions.SetPreviewControlSize(Prev, Me)

    End Sub


    ''' <summary>
    ''' Assembles the whole document in CP: the header and footer, then the record-card heading and
    ''' table. Next come the reservation overview with one detail table per active reservation, then
    ''' three tables for pension-like, employee-insurance and social-fund deductions, each under a
    ''' bold heading. Every object after the first takes its Y from prev.bottom, so objects stack in
    ''' the order they are added and reordering the calls moves them on the page.
    ''' </summary>
    Private Sub PrintDoc1()
        Try

            ErBnaam = ""
            Fase = 0

            CP.DefaultUnit = CType(3, UnitTypeEnum)

            ' Kop goes through GetHeaderFooterGegevens before it is handed, with reportItems, to
            ' SetHeaderFooter for the page header and footer.
            GetHeaderFooterGegevens(Kop, False)

            Oude = Kop(1)

            Oude = Kop(2)

            Oude = Kop(3)

            Oude = Kop(4)

            Oude = Kop(5)

            Oude = Kop(6)

            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)


            Dim RTstamkaart As New RenderText(CP)
            With RTstamkaart
                ' The first heading has a fixed Y of 25 mm instead of a prev.bottom offset, and
                ' every later object is positioned from it onward.
                .Y = "25mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 10)
                End With
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Stamkaart: " + WgNr
            End With
            CP.Body.Children.Add(RTstamkaart)

            ' A 10 mm spacer below the heading. PrintTabelStamKaart then adds its own 7 mm on top
            ' of that through prev.bottom.
            PrintLegeHoogteMM(10)

            PrintTabelStamKaart()

            Dim RTreserveringen As New RenderText(CP)
            With RTreserveringen
                .Y = "prev.bottom + 10mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 10)
                End With
                .X = "20mm"
                .Style.FontBold = True
                ' The heading text ends with the contents of WG(26).
                .Text = "Boodschap op slip: " + WG(26)
            End With
            CP.Body.Children.Add(RTreserveringen)

            ' The overview lists all nine reservations, but a detail table follows only where
            ' ResStam(k, 1) is exactly "J". The test is case-sensitive, so "j" or " J" gets no
            ' detail table even though the overview still shows it.
            PrintTabelReserveringActief()

            Dim i As Integer
            For i = 1 To 9
                If ResStam(i, 1) = "J" Then PrintTabelResvPStuk(i)
            Next

            ' A spacer between the last reservation table and the next heading, placed with the
            ' same prev.bottom rule as everything else.
            PrintLegeHoogteMM(10)

            Dim RTPensioen As New RenderText(CP)
            With RTPensioen
                .Y = "prev.bottom + 10mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 10)
                End With
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Inhoudingen Pensioenachtigen: "
            End With
            CP.Body.Children.Add(RTPensioen)

            PrintTabelPensioenachtigen()
            PrintLegeHoogteMM(10)

            Dim RTWerknVerz As New RenderText(CP)
            With RTWerknVerz
                .Y = "prev.bottom + 10mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 10)
                End With
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Inhoudingen Werknemersverzekeringen: "
            End With
            CP.Body.Children.Add(RTWerknVerz)
            PrintTabelWerknVerz()

            PrintLegeHoogteMM(10)

            Dim RTSocF As New RenderText(CP)
            With RTSocF
                .Y = "prev.bottom + 10mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 10)
                End With
                .X = "20mm"
                .Style.FontBold = True
                .Text = "Inhoudingen Sociale Fondsen: "
            End With
            CP.Body.Children.Add(RTSocF)
            PrintTabelSocF()

            ' Generate lays out every body object added above into pages, so it has to follow the
            ' last Children.Add. The print and export buttons all work on this generated document.
            CP.Generate()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintDoc1"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Ends the program. The selection and edit forms are closed by name first.
    ''' </summary>
    Private Sub cmdX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try
            Fase = 0
            ErBnaam = ""

            ' The flag is set before Me.Close because FrmWgPrint_FormClosed reads it to decide
            ' whether to write the settings file.
            quitingApplication = True
            CloseForm("frmWgMut")
            CloseForm("frmWgKies")
            Me.Close()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - CmdX-Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Exports the generated document as a PDF in the employer's folder and writes a mail request
    ''' listing that file. It then starts an external program from Pad, passing the login name as
    ''' the argument.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Try
            ' The inner Catch reports any failure in the steps. The outer Catch only sees an
            ' exception raised while that inner handler itself runs.
            Try
                Fase = 0
                ErBnaam = ""

                Dim strBestand As String
                Dim listMailGegevens As New List(Of SelnoDor.objMailGegevens)
                Dim mailGegevens As New SelnoDor.objMailGegevens

                Fase = 10
                ' Example: with Pad "D:\Data\" and WgNr "123", the file becomes
                ' D:\Data\123\LMail123Stamkaart.PDF. Pad is joined without adding a separator, so
                ' the result depends on Pad ending in a backslash.
                strBestand = Pad + WgNr + "\LMail" + WgNr + "Stamkaart.PDF"

                CP.Export(strBestand, True)

                mailGegevens.Email = "loonaangifte@salaris.example"
                mailGegevens.Onderwerp = "Stamkaart werkgever"
                mailGegevens.BodyTekst = "Bijgaand uw " + mailGegevens.Onderwerp
                mailGegevens.listAttachments.Add(strBestand)
                listMailGegevens.Add(mailGegevens)

                ' The mail data is written before SyteRex.exe starts, so it is on disk when that
                ' process is launched with the login name.
                mailGegevens.WriteFile(listMailGegevens, SelnoDor.objMailGegevens.eOptie.StamkaartWg, gebruiker.loginNaam)

                'Bericht invoegen
                Fase = 30
                ' ErBnaam holds the program path, so it is in the error state if Process.Start
                ' throws.
                ErBnaam = Pad + "SyteRex.exe"
                System.Diagnostics.Process.Start(ErBnaam, gebruiker.loginNaam)
            Catch ex As Exception
                ErModule = "Wg dn - frmWgPrint - cmd_Email_Click"
                ErPres()
            End Try

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - CmdEmail-Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Prints CP with its current settings. The wait cursor and disabled button keep a second print
    ''' from being started. Refresh repaints the form first, because Print runs on the UI thread
    ''' until it returns.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            ErBnaam = ""
            Fase = 0


            Me.Cursor = Cursors.WaitCursor
            cmdPrint.Enabled = False
            Me.Refresh()

            CP.Print()

            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - CmdPrint_Click"
            ' The cursor and button are restored before reporting; otherwise they would stay in
            ' the busy state after a failure.
            Me.Cursor = Cursors.Default
            cmdPrint.Enabled = True
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Same busy-state handling as cmdPrint_Click, but it opens the print dialog for CP instead of
    ''' printing directly.
    ''' </summary>
    Private Sub cmdSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetup.Click
        Try

            ErBnaam = ""
            Fase = 0


            Me.Cursor = Cursors.WaitCursor
            cmdSetup.Enabled = False
            Me.Refresh()

            CP.PrintDialog()

            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - CmdSetup_Click"
            Me.Cursor = Cursors.Default
            cmdSetup.Enabled = True
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Saves CP to a PDF file chosen by the user. The suggested name is "Stamkaart" plus WgNr, e.g.
    ''' Stamkaart123.PDF for WgNr "123".
    ''' </summary>
    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Try

            ErBnaam = ""
            Fase = 0

            Fase = 0
            Bnaam = "Stamkaart" + WgNr + ".PDF"

            Fase = 3
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "PDF"
            SaveFileDialog1.Filter = "(*.pdf)|*.pdf"
            SaveFileDialog1.FileName = Bnaam

            Fase = 4
            ' Directory.Exists returns False for an empty or missing path, so an unset WG(36)
            ' falls back to the root of drive C.
            If IO.Directory.Exists(WG(36)) Then
                SaveFileDialog1.InitialDirectory = WG(36)
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If

            Fase = 5
            ' Nothing is written when the dialog is cancelled.
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                Fase = 7
                ErBnaam = SaveFileDialog1.FileName

                Fase = 9
                CP.Export(ErBnaam)

            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - CmdPDF_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Closes only this form. quitingApplication is left as it is, so FrmWgPrint_FormClosed stores
    ''' the position but writes settings only if the flag was already set.
    ''' </summary>
    Private Sub cmdTerug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTerug.Click
        Try
            Fase = 0
            ErBnaam = ""

            Me.Close()

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - CmdTerug_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Adds an invisible spacer: a text object holding only a carriage return, placed Milm
    ''' millimetres below the previous object, so the next object's prev.bottom is measured from it.
    ''' With Milm = 10 the Y expression is "prev.bottom + 10mm".
    ''' </summary>
    Private Sub PrintLegeHoogteMM(Milm As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            Dim rtsAfstand As New RenderText(CP)
            With rtsAfstand
                .Y = "prev.bottom + " + Milm.ToString + "mm"
                .X = "20mm"
                .Text = vbCr
            End With
            CP.Body.Children.Add(rtsAfstand)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintLegeHoogteMM"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a two-column grid of labels and values for the employer's general settings and adds it
    ''' as one table. Values come from WG by index, with labels from WNams or literals. Several rows
    ''' decode single-character flags in WG(43) and WG(40) into Ja/Nee or a named option. Row order
    ''' follows the j increments, so inserting a row shifts every row below it.
    ''' </summary>
    Private Sub PrintTabelStamKaart()
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 3

            Dim tblStamkaart As New RenderTable(CP)

            Fase = 5
            Dim i, j, b, k, kol As Integer
            ' i = 38 and kol = 1 give a 39 by 2 array, since VB bounds are inclusive. The steps
            ' below fill rows 0 to 37, and the loop at the end copies all 39 rows.
            i = 38
            kol = 1

            Fase = 7
            Dim TabelInhoud(i, kol) As String

            TabelInhoud(0, 0) = "Werkgever"
            TabelInhoud(0, 1) = WG(1)
            TabelInhoud(1, 0) = "Zoeknaam"
            TabelInhoud(1, 1) = WG(32)
            TabelInhoud(2, 0) = "Officiele naam"
            TabelInhoud(2, 1) = WG(35)
            ' j holds the last filled row and each block increments it before writing. After the
            ' three fixed rows, WG(2) to WG(5) land in rows 3 to 6 and WG(7) to WG(13) in rows 7
            ' to 13.
            j = 2
            For k = 2 To 5
                j = j + 1
                TabelInhoud(j, 0) = WNams(k)
                TabelInhoud(j, 1) = Trim(WG(k))
            Next

            Fase = 11
            For k = 7 To 13
                j = j + 1
                TabelInhoud(j, 0) = WNams(k)
                TabelInhoud(j, 1) = Trim(WG(k))
            Next

            Fase = 18
            ' b doubles as the WG index for single-field rows. WG(18), WG(33), WG(37) and WG(30)
            ' land in rows 14 to 17, each labelled from WNams at the same index.
            b = 18
            j = j + 1
            TabelInhoud(j, 0) = WNams(b)
            TabelInhoud(j, 1) = Trim(WG(b))


            Fase = 33
            b = 33
            j = j + 1
            TabelInhoud(j, 0) = WNams(b)
            TabelInhoud(j, 1) = Trim(WG(b))

            Fase = 37
            b = 37
            j = j + 1
            TabelInhoud(j, 0) = WNams(b)
            TabelInhoud(j, 1) = Trim(WG(b))

            Fase = 30
            b = 30
            j = j + 1
            TabelInhoud(j, 0) = WNams(b)
            TabelInhoud(j, 1) = Trim(WG(b))

            Fase = 25
            b = 25
            j = j + 1
            TabelInhoud(j, 0) = "Cao code"
            TabelInhoud(j, 1) = Trim(WG(b))


            Fase = 21
            b = 21
            j = j + 1
            Oude = ""
            ' Only the first character of WG(21) is tested. "0" to "3" pick the period label;
            ' anything else, including an empty field, leaves the value blank because Oude was
            ' cleared just before.
            Select Case Strings.Left(WG(21), 1)
                Case "0"
                    Oude = "Maand"
                Case "1"
                    Oude = "4 weken"
                Case "2"
                    Oude = "Half jaar"
                Case "3"
                    Oude = "Jaar"
            End Select
            TabelInhoud(j, 0) = "Loonaangifte per "
            TabelInhoud(j, 1) = Oude


            Fase = 435
            b = 43
            j = j + 1
            TabelInhoud(j, 0) = "Geen melding maak kopie"
            ' WG(43) is a string of flag characters read by position. Positions 1, 2, 3, 5, 6 and
            ' 8 are yes/no flags where only "1" gives Ja, and positions 4 and 7 choose a
            ' calculation method. Mid returns an empty string for a position past the end, so a
            ' short WG(43) shows Nee.
            If Mid(WG(43), 5, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 436
            b = 43
            j = j + 1
            TabelInhoud(j, 0) = "Autom.datum adhv PeriodeNr"
            If Mid(WG(43), 6, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 431
            b = 43
            j = j + 1
            TabelInhoud(j, 0) = "Melding Jarig"
            If Mid(WG(43), 1, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 432
            b = 43
            j = j + 1
            TabelInhoud(j, 0) = "Melding Dienstjaren"
            If Mid(WG(43), 2, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 433
            b = 43
            j = j + 1
            TabelInhoud(j, 0) = "Melding Eind Contract"
            If Mid(WG(43), 3, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 38
            b = 38
            j = j + 1
            TabelInhoud(j, 0) = "Oud: Voordeelregel"

            Fase = 438
            b = 43
            j = j + 1
            TabelInhoud(j, 0) = "Negatieve loonheffing toestaan"
            If Mid(WG(43), 8, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude


            Fase = 434
            b = 21
            j = j + 1
            Oude = ""
            ' Case Else covers every other character, including a missing one, so the last label
            ' is what a blank flag shows. The hourly method below reads position 7 with the same
            ' mapping.
            Select Case Mid(WG(43), 4, 1)
                Case "1"
                    Oude = "Werkelijke dagen/jaar"
                Case "2"
                    Oude = "260 dagen/jaar"
                Case "3"
                    Oude = "Werkelijke dagen/maand"
                Case Else
                    Oude = "261 dagen/jaar (gemiddeld)"
            End Select
            TabelInhoud(j, 0) = "Systeem berekening loon per dag "
            TabelInhoud(j, 1) = Oude

            Fase = 434
            b = 21
            j = j + 1
            Oude = ""
            Select Case Mid(WG(43), 7, 1)
                Case "1"
                    Oude = "Werkelijke dagen/jaar"
                Case "2"
                    Oude = "260 dagen/jaar"
                Case "3"
                    Oude = "Werkelijke dagen/maand"
                Case Else
                    Oude = "261 dagen/jaar (gemiddeld)"
            End Select
            TabelInhoud(j, 0) = "Systeem berekening loon per uur "
            TabelInhoud(j, 1) = Oude

            Fase = 17
            b = 17
            j = j + 1
            TabelInhoud(j, 0) = "Lay out nummer"
            TabelInhoud(j, 1) = Trim(WG(b))

            Fase = 38
            b = 38
            j = j + 1
            TabelInhoud(j, 0) = "Oud Voordeelregel"

            Fase = 15
            b = 15
            j = j + 1
            TabelInhoud(j, 0) = "Minimumloon printen op slip"
            ' Val reads the leading number, so "1", "01" and "1.0" all give Ja, while "10" or
            ' plain text gives Nee.
            If Val(WG(b)) = 1 Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude


            Fase = 401
            b = 15
            j = j + 1
            TabelInhoud(j, 0) = "Ziektedagen printen op slip"
            ' WG(40) is read like WG(43): positions 1 to 5 and 9 are yes/no flags for what prints
            ' on the slip, and only "1" means Ja.
            If Strings.Left(WG(40), 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 15
            b = 15
            j = j + 1
            TabelInhoud(j, 0) = "Ontslagdatum printen op slip"
            If Mid(WG(40), 2, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If

            TabelInhoud(j, 1) = Oude

            Fase = 403
            j = j + 1
            TabelInhoud(j, 0) = "Beroep printen op slip"
            If Mid(WG(40), 3, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 404
            j = j + 1
            TabelInhoud(j, 0) = "Afdeling printen op slip"
            If Mid(WG(40), 4, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 405
            j = j + 1
            TabelInhoud(j, 0) = "Arbeidskorting printen op slip"
            If Mid(WG(40), 5, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 409
            j = j + 1
            TabelInhoud(j, 0) = "Arbeidsduur printen op slip"
            If Mid(WG(40), 9, 1) = "1" Then
                Oude = "Ja"
            Else
                Oude = "Nee"
            End If
            TabelInhoud(j, 1) = Oude

            Fase = 345
            With tblStamkaart
                ' BreakAfter forces a page break after the table, so the object added next starts
                ' on a new page. The same setting on every table puts each following heading at
                ' the top of a page.
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 9)
                    .TextAlignVert = AlignVertEnum.Center
                End With
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Right
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Left
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSizeContent
                .Width = Unit.Auto

                ' Fixed widths of 50 and 80 mm. Labels are right-aligned so they sit against the
                ' left-aligned values.
                .Cols(0).Width = "50mm"
                .Cols(1).Width = "80mm"

                With .Style.GridLines
                    .All = New LineDef("0.5pt", System.Drawing.Color.Gray)
                End With

                ' The first row is marked as a page header, so if the table runs onto another page
                ' that row repeats at the top. The other tables use the same setting.
                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                ' b and k are reused as loop counters here. i still holds 38, so all 39 rows are
                ' copied, and unfilled array entries give empty cells.
                For b = 0 To i
                    For k = 0 To kol
                        .Cells(b, k).Text = TabelInhoud(b, k)
                    Next
                Next
            End With

            CP.Body.Children.Add(tblStamkaart)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintTabelStamKaart"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a two-row overview. The top row numbers reservations 1 to 9, and the row below shows
    ''' ResStam(k, 1) for each, the same field PrintDoc1 tests for "J".
    ''' </summary>
    Private Sub PrintTabelReserveringActief()
        Try
            Fase = 0
            ErBnaam = ""

            Dim tblReserveringen As New RenderTable(CP)

            Dim i, k, j, b As Integer
            ' i = 1 and j = 9 make a 2 by 10 array: column 0 holds the row titles and columns 1 to
            ' 9 the reservations.
            i = 1
            j = 9

            'Inhoud
            Dim TabelInhoud(i, j) As String

            'Titel Boven
            TabelInhoud(0, 0) = "Reserveringen"
            TabelInhoud(1, 0) = "Actief"
            For k = 1 To 9
                TabelInhoud(0, k) = k.ToString
                TabelInhoud(1, k) = ResStam(k, 1)
            Next


            With tblReserveringen
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 10)
                    .TextAlignVert = AlignVertEnum.Center
                    .TextAlignHorz = AlignHorzEnum.Right
                End With
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSizeContent
                .Width = Unit.Auto

                ' A 30 mm title column plus nine 15 mm columns give 165 mm in total.
                .Cols(0).Width = "30mm"
                For k = 1 To 9
                    .Cols(k).Width = "15mm"
                Next

                With .Style.GridLines
                    .All = New LineDef("0.5pt", System.Drawing.Color.Gray)
                End With

                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                For b = 0 To i
                    For k = 0 To j
                        .Cells(b, k).Text = TabelInhoud(b, k)
                    Next
                Next
            End With

            CP.Body.Children.Add(tblReserveringen)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintTabelReserveringen"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds the detail table for reservation NrResv (1 to 9 as called from PrintDoc1). It has
    ''' fifteen label/value rows read from ResStam(NrResv, n) at fixed field numbers; some values
    ''' are trimmed and others are shown as stored.
    ''' </summary>
    Private Sub PrintTabelResvPStuk(NrResv As Integer)
        Try
            Fase = 0
            ErBnaam = ""

            Dim tblAdres As New RenderTable(CP)
            Fase = 4

            Dim i, j, k As Integer
            i = 14
            j = 1

            'Inhoud
            Fase = 6
            Dim TabelInhoud(i, j) As String

            'Titel Boven
            TabelInhoud(0, 0) = "Naam"
            ' Field numbers are not in row order: the name is field 2, the bank account field 24,
            ' and the other rows pick fields between 5 and 22.
            TabelInhoud(0, 1) = ResStam(NrResv, 2)

            TabelInhoud(1, 0) = "Bankrek"
            TabelInhoud(1, 1) = Trim(ResStam(NrResv, 24))

            TabelInhoud(2, 0) = "Voor rekening van"
            Oude = "Niemand (geen kp)"
            ' UCase makes "w" and "W" count as Werkgever and "e" and "E" as Werknemer. Anything else,
            ' including an empty field, shows Niemand, as the reservation screen does.
            If UCase(ResStam(NrResv, 13)) = "W" Then
                Oude = "Werkgever"
            ElseIf UCase(ResStam(NrResv, 13)) = "E" Then
                Oude = "Werknemer"
            End If
            TabelInhoud(2, 1) = Oude
            TabelInhoud(3, 0) = "Opbouw over grondslag"
            TabelInhoud(3, 1) = Trim(ResStam(NrResv, 9))
            TabelInhoud(4, 0) = "Loonkode inhouding"
            TabelInhoud(4, 1) = Trim(ResStam(NrResv, 14))
            TabelInhoud(5, 0) = "Loonkode vrijval/uitkering"
            TabelInhoud(5, 1) = ResStam(NrResv, 15)

            TabelInhoud(6, 0) = "Journaal debet"
            ' Each journal row shows the account number, two spaces, and the text ModWg.grt
            ' returns for that number after ConvertToInt32. For example, field 16 holding "4000"
            ' shows "4000  " followed by that text.
            TabelInhoud(6, 1) = ResStam(NrResv, 16) + "  " +
                                           ModWg.grt(ConvertToInt32(ResStam(NrResv, 16)))
            TabelInhoud(7, 0) = "Journaal credit"
            TabelInhoud(7, 1) = ResStam(NrResv, 17) + "  " +
                                 ModWg.grt(ConvertToInt32(ResStam(NrResv, 17)))

            TabelInhoud(8, 0) = "Printen op salarisspecificatie"
            TabelInhoud(8, 1) = ResStam(NrResv, 5)
            TabelInhoud(9, 0) = "Als vrijval dan stand naar 0"
            TabelInhoud(9, 1) = ResStam(NrResv, 6)
            TabelInhoud(10, 0) = "Vakantiebon 99%"
            TabelInhoud(10, 1) = ResStam(NrResv, 7)
            TabelInhoud(11, 0) = "Ook over bijzonder loon"
            TabelInhoud(11, 1) = ResStam(NrResv, 22)
            TabelInhoud(12, 0) = "Percentage of aantal"
            TabelInhoud(12, 1) = ResStam(NrResv, 10)
            TabelInhoud(13, 0) = "Minimumbedrag per jaar"
            TabelInhoud(13, 1) = ResStam(NrResv, 12)
            TabelInhoud(14, 0) = "Maximumbedrag per jaar"
            TabelInhoud(14, 1) = ResStam(NrResv, 18)

            With tblAdres
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 10)
                    .TextAlignVert = AlignVertEnum.Center
                    .TextAlignHorz = AlignHorzEnum.Right
                End With
                ' The table style right-aligns everything, then column 1 is switched to left so
                ' values sit against their labels.
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Right
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSizeContent
                .Width = Unit.Auto

                .Cols(0).Width = "50mm"
                .Cols(1).Width = "80mm"

                With .Style.GridLines
                    .All = New LineDef("0.5pt", System.Drawing.Color.Gray)
                End With

                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                ' Rows 0 to 14 and columns 0 to 1 match the array bounds; i and j are reused here
                ' as loop counters.
                For i = 0 To 14
                    For j = 0 To 1
                        .Cells(i, j).Text = TabelInhoud(i, j)
                    Next
                Next
            End With

            CP.Body.Children.Add(tblAdres)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintTabelResvPStuk"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds an 11-column table for ten pension-like deduction blocks. Column 0 holds the labels
    ''' WNams(50) to WNams(103), and each block of 30 WG fields (WG(50), WG(80) up to WG(320)) fills
    ''' one column at (b - 20) / 30, so b = 50 gives column 1 and b = 320 column 10. Rows 0 to 17
    ''' come from the block's first 18 fields, and rows 18 to 37 spread two fields out one character
    ''' per row. Rows 38 to 43 take six more fields, and rows 44 to 53 cut slices from two more.
    ''' </summary>
    Public Sub PrintTabelPensioenachtigen()

        Try
            Fase = 0
            ErBnaam = ""

            Dim tblWaarde As New RenderTable(CP)

            Fase = 3
            Dim i, j, b, k, rijen As Integer
            ' rijen = 54 and j = 10 give a 55 by 11 array; the 54 labels fill rows 0 to 53.
            rijen = 54
            j = 10

            Fase = 5
            Dim TabelInhoud(rijen, j) As String

            i = -1
            For k = 50 To 103
                i = i + 1
                TabelInhoud(i, 0) = WNams(k)
            Next

            Fase = 7
            For b = 50 To 320 Step 30
                i = -1

                For k = 1 To 3
                    i = i + 1
                    ' k + b - 1 maps field k of the block to WG(b + k - 1). For b = 80, rows 0 to
                    ' 2 read WG(80), WG(81) and WG(82).
                    TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Trim(WG(k + b - 1))
                Next

                Fase = 9
                i = i + 1
                k = 4
                Oude = Trim(WG(k + b - 1))
                ' Characters 3 to 12 are kept and leading zeros stripped, and a result with
                ' nothing left shows "0". Example: "AB0001250000" becomes "0001250000", then
                ' "1250000".
                Oude = Mid(Oude, 3, 10)
                While Strings.Left(Oude, 1) = "0"
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                End While
                If Oude = "" Then Oude = "0"
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Oude


                Fase = 11
                i = i + 1
                k = 5
                Oude = Trim(WG(k + b - 1))

                Oude = Mid(Oude, 3, 10)
                While Strings.Left(Oude, 1) = "0"
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                End While
                ' Unlike the row above, trailing zeros are also stripped, so "AB0001250000" shows
                ' "125" here and "AB0000000000" shows "0".
                While Strings.Right(Oude, 1) = "0"
                    Oude = Strings.Left(Oude, Len(Oude) - 1)
                End While
                If Oude = "" Then Oude = "0"
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Oude

                Fase = 13
                For k = 6 To 16
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Trim(WG(k + b - 1))
                Next

                Fase = 15
                k = 17
                i = i + 1
                ' Shows two characters when the field starts with "U", otherwise only the first:
                ' "UB…" gives "UB", "A1…" gives "A".
                Oude = Strings.Left(WG(k + b - 1), 2)
                If Strings.Left(Oude, 1) <> "U" Then Oude = Strings.Left(Oude, 1)
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Oude

                Fase = 17
                For k = 18 To 18
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Trim(WG(k + b - 1))
                Next
            Next

            Fase = 21
            ' WG(b + 18) is split into its first ten characters, one per row from 18 to 27. Mid
            ' gives an empty cell for positions past the end of the string.
            For b = 50 To 320 Step 30
                Oude = WG(b + 18)
                i = 17
                For k = 1 To 10
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(Oude, k, 1)
                Next
            Next
            Fase = 27
            ' The same one-character split for WG(b + 19) fills rows 28 to 37.
            For b = 50 To 320 Step 30
                Oude = WG(b + 19)
                i = 27
                For k = 1 To 10
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(Oude, k, 1)
                Next
            Next

            Fase = 31
            ' Rows 38 to 43 take WG(b + 20) to WG(b + 25) untrimmed. After the loops i is left at
            ' 43, where the slice rows continue.
            For b = 50 To 320 Step 30
                i = 37
                For k = 20 To 25
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = WG(k + b)
                Next
            Next

            Fase = 41
            ' Rows 44 to 48 each cut one slice from WG(b + 26): characters 1 to 5, then
            ' 7-character pieces starting at 9, 19, 32 and 45. Rows 49 to 53 cut the same slices
            ' from WG(b + 27).
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Strings.Left(WG(26 + b), 5)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(26 + b), 9, 7)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(26 + b), 19, 7)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(26 + b), 32, 7)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(26 + b), 45, 7)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Strings.Left(WG(27 + b), 5)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(27 + b), 9, 7)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(27 + b), 19, 7)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(27 + b), 32, 7)
            Next
            i = i + 1
            For b = 50 To 320 Step 30
                TabelInhoud(i, ConvertToInt32((b - 20) / 30)) = Mid(WG(27 + b), 45, 7)
            Next

            Fase = 101
            With tblWaarde
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                With .Style
                    ' A 7-point font with a 29 mm label column and ten 15 mm value columns keeps
                    ' the table at 179 mm wide.
                    .Font = New Font(CP.Style.Font.FontFamily, 7)
                    .TextAlignVert = AlignVertEnum.Center
                    .TextAlignHorz = AlignHorzEnum.Left
                End With
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSizeContent
                .Width = Unit.Auto

                .Cols(0).Width = "29mm"
                For k = 1 To 10
                    .Cols(k).Width = "15mm"
                Next

                With .Style.GridLines
                    .All = New LineDef("0.5pt", System.Drawing.Color.Gray)
                End With

                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                ' Copies rows 0 to rijen and columns 0 to j, the whole array, into the table
                ' cells.
                For i = 0 To rijen
                    For k = 0 To j
                        .Cells(i, k).Text = TabelInhoud(i, k)
                    Next
                Next
            End With

            CP.Body.Children.Add(tblWaarde)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintTabelPensioenachtigen"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds the employee-insurance table with the same shape and row layout as
    ''' PrintTabelPensioenachtigen, from the ten blocks WG(350) to WG(620), using column (b - 320) /
    ''' 30 for 1 to 10. Rows 3 and 4 differ: they are computed from the code in WG(b + 2) rather
    ''' than read from fields of their own, and six of rows 5 to 17 stay blank.
    ''' </summary>
    Public Sub PrintTabelWerknVerz()

        Try
            Fase = 0
            ErBnaam = ""

            Dim tblWaarde As New RenderTable(CP)

            Fase = 3
            Dim i, j, b, k, rijen As Integer
            Dim s As String
            rijen = 54
            j = 10

            Fase = 5
            Dim TabelInhoud(rijen, j) As String

            i = -1
            For k = 50 To 103
                i = i + 1
                TabelInhoud(i, 0) = WNams(k)
            Next

            Fase = 7
            For b = 350 To 620 Step 30
                Fase = 9
                i = -1

                For k = 1 To 3
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Trim(WG(k + b - 1))
                Next

                Fase = 9
                i = i + 1
                k = 4
                Fase = 91
                ' k + b - 2 with k = 4 reads WG(b + 2), the same field as row 2. Only the code
                ' "WNSWE*" gives a value, AP(82) / 260 passed to AfrondXDec with 2 decimals; every
                ' other code shows "0.00". Example: AP(82) = 5200 gives 20 before rounding.
                Oude = Trim(WG(k + b - 2))
                s = "0.00"
                If Oude = "WNSWE*" Then
                    Fase = 92
                    s = AfrondXDec(AP(82) / 260, 2).ToString
                Else
                    s = "0.00"
                End If

                Fase = 94
                ' ErBnaam records the row and block start, e.g. "3-- 350", so the error state
                ' shows which column was being filled.
                ErBnaam = i.ToString + "-- " + b.ToString
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = s


                Fase = 11
                i = i + 1
                k = 5
                ' k + b - 3 with k = 5 again reads WG(b + 2). WNSWE*, WNSWAOBASIS* and WNSWHK* use
                ' AP(80) / 260, the two WNSZVW codes use AP(81) / 260, and any other code leaves
                ' the cell empty rather than "0.00".
                Oude = Trim(WG(k + b - 3))
                If Oude = "WNSWE*" Then
                    s = AfrondXDec(AP(80) / 260, 2).ToString
                ElseIf Oude = "WNSWAOBASIS*" Then
                    s = AfrondXDec(AP(80) / 260, 2).ToString
                ElseIf Oude = "WNSWHK*" Then
                    s = AfrondXDec(AP(80) / 260, 2).ToString

                ElseIf Oude = "WNSZVW*" Then
                    s = AfrondXDec(AP(81) / 260, 2).ToString

                ElseIf Oude = "WNSZVWV*" Then
                    s = AfrondXDec(AP(81) / 260, 2).ToString
                Else
                    s = ""
                End If
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = s

                Fase = 13
                For k = 6 To 18
                    i = i + 1
                    ' Rows 5 to 17 take WG(b + k - 1), except k = 8, 12, 13, 15, 16 and 17, whose
                    ' rows 7, 11, 12, 14, 15 and 16 stay blank. There is no zero stripping or
                    ' U-prefix rule here, unlike the pension table.
                    If k = 8 Or k = 12 Or k = 13 Or k = 15 Or k = 16 Or k = 17 Then
                        TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = ""
                    Else
                        TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Trim(WG(k + b - 1))
                    End If
                Next
            Next

            ' From here on the steps match PrintTabelPensioenachtigen row for row; only the column
            ' formula differs.
            Fase = 21
            For b = 350 To 620 Step 30
                Oude = WG(b + 18)
                i = 17
                For k = 1 To 10
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(Oude, k, 1)
                Next
            Next
            Fase = 27
            For b = 350 To 620 Step 30
                Oude = WG(b + 19)
                i = 27
                For k = 1 To 10
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(Oude, k, 1)
                Next
            Next

            Fase = 31
            For b = 350 To 620 Step 30
                i = 37
                For k = 20 To 25
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = WG(k + b)
                Next
            Next

            Fase = 41
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Strings.Left(WG(26 + b), 5)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(26 + b), 9, 7)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(26 + b), 19, 7)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(26 + b), 32, 7)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(26 + b), 45, 7)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Strings.Left(WG(27 + b), 5)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(27 + b), 9, 7)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(27 + b), 19, 7)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(27 + b), 32, 7)
            Next
            i = i + 1
            For b = 350 To 620 Step 30
                TabelInhoud(i, ConvertToInt32((b - 320) / 30)) = Mid(WG(27 + b), 45, 7)
            Next

            Fase = 101
            With tblWaarde
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 7)
                    .TextAlignVert = AlignVertEnum.Center
                    .TextAlignHorz = AlignHorzEnum.Left
                End With
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSizeContent
                .Width = Unit.Auto

                .Cols(0).Width = "29mm"
                For k = 1 To 10
                    .Cols(k).Width = "15mm"
                Next

                With .Style.GridLines
                    .All = New LineDef("0.5pt", System.Drawing.Color.Gray)
                End With

                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                For i = 0 To rijen
                    For k = 0 To j
                        .Cells(i, k).Text = TabelInhoud(i, k)
                    Next
                Next
            End With

            CP.Body.Children.Add(tblWaarde)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintTabelWerknVerz"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Builds the social-fund table exactly as PrintTabelPensioenachtigen does, including zero
    ''' stripping in rows 3 and 4 and the U-prefix rule in row 16. It reads the ten blocks WG(650)
    ''' to WG(920), using column (b - 620) / 30 for 1 to 10.
    ''' </summary>
    Public Sub PrintTabelSocF()

        Try
            Fase = 0
            ErBnaam = ""

            Dim tblWaarde As New RenderTable(CP)

            Fase = 3
            Dim i, j, b, k, rijen As Integer
            rijen = 54
            j = 10

            Fase = 5
            Dim TabelInhoud(rijen, j) As String

            i = -1
            For k = 50 To 103
                i = i + 1
                TabelInhoud(i, 0) = WNams(k)
            Next

            Fase = 7
            ' Example: b = 710 is the third block, so its column is (710 - 620) / 30 = 3, and rows
            ' 0 to 2 read WG(710) to WG(712).
            For b = 650 To 920 Step 30
                i = -1

                For k = 1 To 3
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Trim(WG(k + b - 1))
                Next

                Fase = 9
                i = i + 1
                k = 4
                Oude = Trim(WG(k + b - 1))
                Oude = Mid(Oude, 3, 10)
                While Strings.Left(Oude, 1) = "0"
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                End While
                If Oude = "" Then Oude = "0"
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Oude


                Fase = 11
                i = i + 1
                k = 5
                Oude = Trim(WG(k + b - 1))

                Oude = Mid(Oude, 3, 10)
                While Strings.Left(Oude, 1) = "0"
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                End While
                While Strings.Right(Oude, 1) = "0"
                    Oude = Strings.Left(Oude, Len(Oude) - 1)
                End While
                If Oude = "" Then Oude = "0"
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Oude

                Fase = 13
                For k = 6 To 16
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Trim(WG(k + b - 1))
                Next

                Fase = 15
                k = 17
                i = i + 1
                Oude = Strings.Left(WG(k + b - 1), 2)
                If Strings.Left(Oude, 1) <> "U" Then Oude = Strings.Left(Oude, 1)
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Oude

                Fase = 17
                For k = 18 To 18
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Trim(WG(k + b - 1))
                Next
            Next

            Fase = 21
            For b = 650 To 920 Step 30
                Oude = WG(b + 18)
                i = 17
                For k = 1 To 10
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(Oude, k, 1)
                Next
            Next
            Fase = 27
            For b = 650 To 920 Step 30
                Oude = WG(b + 19)
                i = 27
                For k = 1 To 10
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(Oude, k, 1)
                Next
            Next

            Fase = 31
            For b = 650 To 920 Step 30
                i = 37
                For k = 20 To 25
                    i = i + 1
                    TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = WG(k + b)
                Next
            Next

            Fase = 41
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Strings.Left(WG(26 + b), 5)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(26 + b), 9, 7)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(26 + b), 19, 7)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(26 + b), 32, 7)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(26 + b), 45, 7)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Strings.Left(WG(27 + b), 5)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(27 + b), 9, 7)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(27 + b), 19, 7)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(27 + b), 32, 7)
            Next
            i = i + 1
            For b = 650 To 920 Step 30
                TabelInhoud(i, ConvertToInt32((b - 620) / 30)) = Mid(WG(27 + b), 45, 7)
            Next

            Fase = 101
            With tblWaarde
                .BreakAfter = BreakEnum.Page
                .X = "20mm"
                .Y = "prev.bottom + 7mm"
                With .Style
                    .Font = New Font(CP.Style.Font.FontFamily, 7)
                    .TextAlignVert = AlignVertEnum.Center
                    .TextAlignHorz = AlignHorzEnum.Left
                End With
                .CellStyle.Padding.All = "1mm"
                .RowSizingMode = TableSizingModeEnum.AutoSizeContent
                .Width = Unit.Auto

                .Cols(0).Width = "29mm"
                For k = 1 To 10
                    .Cols(k).Width = "15mm"
                Next

                With .Style.GridLines
                    .All = New LineDef("0.5pt", System.Drawing.Color.Gray)
                End With

                .RowGroups(0, 1).Header = TableHeaderEnum.Page
                For i = 0 To rijen
                    For k = 0 To j
                        .Cells(i, k).Text = TabelInhoud(i, k)
                    Next
                Next
            End With

            CP.Body.Children.Add(tblWaarde)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgPrint - PrintTabelSocF"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Releasing Ctrl clears CtrlIsIn, which ends wheel zoom in FrmWgPrint_MouseWheel.
    ''' </summary>
    Private Sub FrmWgPrint_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.ControlKey Then CtrlIsIn = False
    End Sub


    ''' <summary>
    ''' While Ctrl is held, a negative Delta (wheel turned toward the user) zooms out, and any other
    ''' Delta, including zero, zooms in. Without Ctrl the wheel is not acted on here.
    ''' </summary>
    Private Sub FrmWgPrint_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If CtrlIsIn Then
            If e.Delta < 0 Then
                Prev.PreviewPane.DoZoomOut()

            Else
                Prev.PreviewPane.DoZoomIn()
            End If
        End If
    End Sub


End Class
