' Builds a printable annual statement for one employee or for each employee in a list. The
' statement can then be printed, exported to PDF, passed to an external mail program, or uploaded
' per employee to an employee app. Load lays the statements out into the shared C1 print document
' through PrintActions, with a page break before every statement after the first, and then binds
' that document to the preview. The per-employee PDF and mail paths later cut that same document
' by page number, so statement i of listJaarOpgaves has to sit on page i. The upload path lays out
' each statement into its own fresh document instead.
Imports SelnoDor.GeneralFunctions
Imports System.IO

Public Class frm_Print
    ''' <summary>
    ''' The one preview document. Load fills it once, and it is then the source for printing, every
    ''' PDF export and every mail attachment. UploadJrOpgaven declares a local document of the same
    ''' name and never touches this one.
    ''' </summary>
    Dim report As New C1.C1Preview.C1PrintDocument
    ''' <summary>
    ''' One helper instance is used for every layout, table and preview-control call, so any state
    ''' it keeps is shared by all statements and by the upload documents.
    ''' </summary>
    Dim reportFunctions As New SelnoDor.ReportFunctions()
    ''' <summary>
    ''' The statement used when JaarOpgaafGeneral.AlleWerkNemers is False. The single-file export
    ''' takes its file name from this statement's employer and employee numbers and its password
    ''' from werkNemerWachtwoord.
    ''' </summary>
    Dim jaarOpgave As objJaarOpgave
    ''' <summary>
    ''' Statements used when AlleWerkNemers is True. Their order is the page order of the document,
    ''' which the per-employee exports and mails count on. The upload click may add jaarOpgave to
    ''' this list when it is empty.
    ''' </summary>
    Dim listJaarOpgaves As New List(Of objJaarOpgave)
    ''' <summary>
    ''' This is True until the first statement of a document is laid out. Both layout methods share
    ''' it, and the upload sets it to True again before each fresh document, so a page break comes
    ''' only before later statements in the same document.
    ''' </summary>
    Dim firstTime As Boolean = True
    ''' <summary>
    ''' Print options read by both layout methods: the historical in-service row and the expense,
    ''' travel and company-car rows. It is assigned through SetPrintOpties and has to be set before
    ''' Load runs, because Load lays out the document at once.
    ''' </summary>
    Dim printOpties As frm_KiesWerknemer.objPrintOpties
    ''' <summary>
    ''' All steps run in one Try and in order. An exception in the colour parsing or the settings
    ''' work therefore skips PrintActions and leaves the preview without a document.
    ''' </summary>
    Private Sub frm_Print_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Test mode needs both the matching Windows user name and IsDeveloper. It also shows the
        ' upload button when IsNorratecCustomer is False.
        Dim isTestNorratec As Boolean = (System.Environment.UserName = "TestDev") AndAlso IsDeveloper()
        ' The button shown here can still be grayed out and disabled further down by the employer
        ' setting check.
        If IsNorratecCustomer() Or isTestNorratec Then
            Dim toolTip1 As New ToolTip()
            toolTip1.SetToolTip(btnSendNorratec, "Upload naar Logisal Medewerker App")
        Else
            btnSendNorratec.Visible = False
        End If

        Try
            Fase = 0 : ErBnaam = ""

            Me.Cursor = Cursors.WaitCursor


            Fase = 123
            Dim eersteKnop As Integer
            Dim volgendeKnop As Integer
            Dim toonKleur As Integer
            ' InStr is 1-based while Substring is 0-based, so adding 3 to the 1-based position of
            ' the marker lands on the first character after it. For a settings string "/KNO255/",
            ' InStr gives 1 and eersteKnop is 4. The next "/" is at 1-based position 8, so
            ' Substring(4, 8 - 4 - 1) returns "255".
            eersteKnop = InStr(instellingen.KnoppenHoofdmenu, "/KNO", CompareMethod.Binary) + 3
            volgendeKnop = InStr(eersteKnop + 1, instellingen.KnoppenHoofdmenu, "/", CompareMethod.Binary)
            toonKleur = ConvertToInt32(instellingen.KnoppenHoofdmenu.Substring(eersteKnop, volgendeKnop - eersteKnop - 1))
            ' Only when the parsed value equals 123456 is the same parse repeated on the "/JOU"
            ' marker. The value found there then replaces it.
            If toonKleur = 123456 Then
                ' Dit is de default kleur 123456
                eersteKnop = InStr(instellingen.KnoppenHoofdmenu, "/JOU", CompareMethod.Binary) + 3
                volgendeKnop = InStr(eersteKnop + 1, instellingen.KnoppenHoofdmenu, "/", CompareMethod.Binary)
                toonKleur = ConvertToInt32(instellingen.KnoppenHoofdmenu.Substring(eersteKnop, volgendeKnop - eersteKnop - 1))
            End If

            ' Kleur van knoppen veranderen conform kleur hoofdmenu.
            cmd_Print.BackColor = System.Drawing.ColorTranslator.FromOle(toonKleur)
            ' All seven buttons get the same OLE colour so they match the main menu. The upload
            ' button may be recoloured gray afterwards.
            cmd_Setup.BackColor = System.Drawing.ColorTranslator.FromOle(toonKleur)
            cmd_PDF.BackColor = System.Drawing.ColorTranslator.FromOle(toonKleur)
            btnSendNorratec.BackColor = System.Drawing.ColorTranslator.FromOle(toonKleur)
            cmd_Email.BackColor = System.Drawing.ColorTranslator.FromOle(toonKleur)
            cmd_Terug.BackColor = System.Drawing.ColorTranslator.FromOle(toonKleur)
            cmd_Einde.BackColor = System.Drawing.ColorTranslator.FromOle(toonKleur)

            Fase = 129
            ' The form and every panel and toolbar of the preview control are set to white so the
            ' whole window has one background.
            Me.BackColor = Color.White
            Me.cpp_PrintPreview.LeftToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewNavigationPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewOutlineView.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewPane.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewStatusText.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewStatusBar.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewTextSearchPanel.BackColor = Color.White
            Me.cpp_PrintPreview.PreviewThumbnailView.BackColor = Color.White
            Me.cpp_PrintPreview.RightToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.TopToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor =
                System.Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor =
                System.Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor =
                System.Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor =
                System.Drawing.Color.White
            Me.cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor =
                System.Drawing.Color.White
            Me.cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.ContentPanel.BackColor = Color.White

            SetToolTips()

            Me.Text = applicationTitle & " Print jaaropgave."
            Fase = 200
            Fase = 209
            ' Appends "0" until instellingen.opties is at least 8 characters long, so positions up
            ' to the eighth exist. For example, "101" becomes "10100000", while longer strings
            ' stay unchanged.
            Do Until instellingen.opties.Length >= 8
                instellingen.opties &= "0"
            Loop

            ' A WG(44) of Nothing counts as empty. The button stays visible for customers but is
            ' grayed out and disabled unless this employer setting contains "norratec" in any case.
            If If(WG(44), "").ToLower.Contains("norratec") = False Then
                btnSendNorratec.BackColor = Color.Gray
                btnSendNorratec.Enabled = False
            End If

            Fase = 211
            ' Restores the saved window position before the document is built. FormClosing stores
            ' it again through SetReportPosition.
            SelnoDor.GeneralFunctions.GetReportPosition(Me)

            reportFunctions.SetPreviewControlButtons(cpp_PrintPreview)

            ' PrintActions fills report first, and only then is report assigned to the preview
            ' control, so the preview opens on the finished document.
            PrintActions()

            cpp_PrintPreview.Document = report


            cpp_PrintPreview.PreviewPane.Focus()


            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Every handler here follows the same error pattern. Fase marks the step reached and
            ' ErBnaam the file in use; both are reset at the start of the handler. ErModule names
            ' the place, and ErPres reports it.
            ErModule = "Jaaropgaaf - frm_Print - frm_Print_Load" 'ModuleNaam invullen
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Setter only; stores the options read by both layout methods. It has to be assigned before
    ''' the form loads.
    ''' </summary>
    Public WriteOnly Property SetPrintOpties As frm_KiesWerknemer.objPrintOpties
        Set(ByVal value As frm_KiesWerknemer.objPrintOpties)
            printOpties = value
        End Set
    End Property

    ''' <summary>
    ''' Setter only; the single statement for the one-employee path. It is needed before Load
    ''' whenever AlleWerkNemers is False.
    ''' </summary>
    Public WriteOnly Property JaarOpgaveForPrint As objJaarOpgave
        Set(ByVal value As objJaarOpgave)
            jaarOpgave = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces the whole list instance. Set it before Load when AlleWerkNemers is True, since the
    ''' layout walks this list in order.
    ''' </summary>
    Public WriteOnly Property ListJaarOpgaveForPrint As List(Of objJaarOpgave)
        Set(ByVal value As List(Of objJaarOpgave))
            listJaarOpgaves = value
        End Set
    End Property


    ''' <summary>
    ''' Einde sets the shared quitingApplication flag before closing. FormClosing then ends the
    ''' whole application instead of showing frm_KiesWerknemer again.
    ''' </summary>
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            SelnoDor.GeneralFunctions.quitingApplication = True
            Me.Close()
        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - cmdX_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Terug also sets the quit flag and closes the selection and password forms. It then starts
    ''' jaaropgaaf.exe from Pad with the login name as argument, so the user goes back through a
    ''' fresh process. ErBnaam holds the executable path, so a failing start is reported with that
    ''' name.
    ''' </summary>
    Private Sub cmd_Terug_Click(sender As Object, e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            SelnoDor.GeneralFunctions.quitingApplication = True
            frm_KiesWerknemer.Close()
            frm_PdfWachtwoord.Close()

            ' Naar jaaropgaaf
            ErBnaam = Pad & "jaaropgaaf.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)


            Me.Close()
        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - cmd_Terug_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window position, then branches on the flag. If Einde or Terug set
    ''' quitingApplication, it calls SluitJaaropgaaf and QuitApplication. Any other close makes
    ''' frm_KiesWerknemer visible again.
    ''' </summary>
    Private Sub frm_Print_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            SelnoDor.GeneralFunctions.SetReportPosition(Me)
            If SelnoDor.GeneralFunctions.quitingApplication Then
                SluitJaaropgaaf()
                QuitApplication()
            Else
                frm_KiesWerknemer.Visible = True
            End If
        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - frm_Print_FormClosing"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Enter is turned into Tab so it moves focus. Ctrl is tracked in CtrlIsIn for the wheel zoom,
    ''' and KeyUp clears it. PageDown and PageUp scroll in 113 small steps, about 5 cm by the inline
    ''' note. The numeric keypad plus and minus keys zoom in and out.
    ''' </summary>
    Private Sub frm_Print_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the same help page.
                Help.ShowHelp(Me, "https://support.example/kennisbank/jaaropgaven-werknemers")
            ElseIf e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = True
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageDown Then
                For i As Integer = 1 To 113 ' beetje 5 cm
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For i As Integer = 1 To 113 ' beetje 5 cm
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.Handled = True
            ElseIf e.KeyCode = Keys.Add Then
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                cpp_PrintPreview.PreviewPane.DoZoomOut()

            End If
        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - frm_Print_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Print_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - frm_Print_KeyUp"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the general report settings to report and to a new reportItems, which every
    ''' statement in this pass then shares. It then lays out either every listed statement or just
    ''' jaarOpgave, following JaarOpgaafGeneral.AlleWerkNemers.
    ''' </summary>
    Private Sub PrintActions()

        Try

            Dim reportItems As New SelnoDor.ReportLayOutItems


            JaarOpgaafGeneral.SetGeneralSettingReport(reportFunctions, report, reportItems)

            If JaarOpgaafGeneral.AlleWerkNemers Then
                PrintAlleJaarOpgaves(reportItems)
            Else
                PrintEenJaarOpgave(reportItems, jaarOpgave)
            End If

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - PrintActions"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' True while the Control key is held, as tracked by KeyDown and KeyUp. The mouse wheel zooms
    ''' only while it is True.
    ''' </summary>
    Dim CtrlIsIn As Boolean
    ''' <summary>
    ''' With Ctrl held, a negative Delta (wheel down) zooms out. Any other Delta, including zero,
    ''' zooms in.
    ''' </summary>
    Private Sub frm_Print_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
        Try
            Fase = 0 : ErBnaam = ""
            If CtrlIsIn Then

                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If

            End If
        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - frm_Print_MouseWheel"
            ErPres()

        End Try
    End Sub

    Private Sub frm_Print_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            Fase = 0 : ErBnaam = ""
            ' Fits the preview control to the new form size on every resize.
            reportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - frm_Print_Resize"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Lays out the statements in list order. Each one after the first starts with a page break, so
    ''' statement n lands on page n, which the page-range exports rely on. PrintEenJaarOpgave
    ''' catches its own exceptions, so one failing statement does not stop the loop.
    ''' </summary>
    Private Sub PrintAlleJaarOpgaves(reportItems As SelnoDor.ReportLayOutItems)
        Try
            Fase = 0 : ErBnaam = ""

            For Each item As objJaarOpgave In listJaarOpgaves

                PrintEenJaarOpgave(reportItems, item)

            Next


        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - PrintAlleJaarOpgaves"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Counter shared by both layout methods and never reset, so every table added while this form
    ''' lives gets a unique name. With the full model, the first statement uses JaarOpgave1 and
    ''' Tariefgroep2 and the second uses JaarOpgave3 and Tariefgroep4. With VlgsModel only the
    ''' JaarOpgave tables are numbered: 1, 2, 3.
    ''' </summary>
    Dim tableTeller As Integer
    ''' <summary>
    ''' Appends one statement to the preview document in a fixed order: page break unless first,
    ''' logo, title, recipient block, employer block, employee block, amounts table and, unless
    ''' VlgsModel, the tax-credit table. VlgsModel leaves out the addresses, the employer details
    ''' beyond the name and the employee details beyond the BSN. PrintEenJaarOpgaveNorratec repeats
    ''' these steps into another document, so any layout change here has to be made there as well.
    ''' </summary>
    Private Sub PrintEenJaarOpgave(reportItems As SelnoDor.ReportLayOutItems, item As objJaarOpgave)

        Try
            Fase = 0 : ErBnaam = ""


            ' firstTime is read before the title and cleared after it, so within one document only
            ' the first statement starts without a page break.
            If firstTime = False Then
                ' Nieuwe pagina voor elke werknemer behalve de eerste
                reportFunctions.AddPageBreak(report, False)
            End If


            JaarOpgaafGeneral.PrintLogo(report, reportItems, item)

            ' Titel Jaaropgave
            reportItems.positionLeft = 90
            reportItems.positionTop = 30
            reportItems.fontBold = True
            ' The title uses the first four characters of instellingen.versieNummer, so that value
            ' needs at least four characters.
            reportFunctions.AddText(report, reportItems, "Jaaropgaaf " & instellingen.versieNummer.Substring(0, 4))
            reportItems.fontBold = False

            firstTime = False

            ' When SV(60) is "1", a frame is drawn around the whole address window, and the
            ' recipient block then ends with three blank lines instead of two.
            If SV(60) = "1" Then
                ' Lijn getekend tam venster.
                reportFunctions.AddKader(report, SelnoDor.ReportFunctions.Onderdeel.GeheelVenster, True)
                ' Kader teken en Postop / lijn versturen tam de daaronder staande code
            End If

            ' The recipient block starts at the left and top positions read from SV(50) and
            ' SV(51). After the name, positionToPreviousControl is set so the following lines flow
            ' under it.
            reportItems.positionLeft = ConvertToInt32(SV(50))
            reportItems.positionTop = ConvertToInt32(SV(51))

            reportFunctions.AddText(report, reportItems, item.werkNemerVolledigeNaam)
            reportItems.positionToPreviousControl = True
            If JaarOpgaafGeneral.VlgsModel = False Then
                reportFunctions.AddText(report, reportItems, item.werkNemerAdres)
                reportFunctions.AddText(report, reportItems, item.werkNemerPostcodePlaats)
            Else
                reportFunctions.AddLegeRegel(report, reportItems, 2)
            End If

            If SV(60) = "1" Then
                ' Lijn getekend tam venster.
                reportFunctions.AddLegeRegel(report, reportItems, 3)
            Else
                reportFunctions.AddLegeRegel(report, reportItems, 2)
            End If

            ' Labels are placed at left 40 and values at left 100. positionOnSameLine is set
            ' before each value so it is placed beside its label.
            reportItems.positionLeft = 40
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Werkgever")
            reportItems.fontBold = False
            reportItems.positionToPreviousControl = True
            reportFunctions.AddText(report, reportItems, "Naam")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 100
            reportFunctions.AddText(report, reportItems, item.werkGeverNaam)

            If JaarOpgaafGeneral.VlgsModel = False Then
                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Adres")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkGeverAdres)

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Plaats")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkGeverPostcodePlaats)

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "LB nummer")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkGeverLBNummer)
            End If
            reportFunctions.AddLegeRegel(report, reportItems, 1)

            reportItems.positionLeft = 40
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Werknemer")
            reportItems.fontBold = False
            reportFunctions.AddText(report, reportItems, "BSN")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 100
            reportFunctions.AddText(report, reportItems, item.werkNemerBsn)

            If JaarOpgaafGeneral.VlgsModel = False Then

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Geboortedatum")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerGeboorteDatum)
                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "In dienst")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerIndienst)


                ' The historical in-service row appears only when that print option is chosen.
                If printOpties.datumInDienstHistorisch Then
                    reportItems.positionLeft = 40
                    reportFunctions.AddText(report, reportItems, "In dienst historisch")
                    reportItems.positionOnSameLine = True
                    reportItems.positionLeft = 100
                    reportFunctions.AddText(report, reportItems, item.werkNemerInDienstHistorisch)

                End If

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Uit dienst")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerUitdienst)


                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Loonnummer")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerLoonNummer)
                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Tabelkleur")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerTabelKleur)

            End If

            reportFunctions.AddLegeRegel(report, reportItems, 2)

            Dim tableName As String
            ' The table name is built from the shared counter so this statement's table can be
            ' filled by name right after it is added.
            tableTeller += 1
            tableName = "JaarOpgave" & tableTeller
            reportItems.tableName = tableName
            reportItems.positionLeft = 40
            ' Two 60 mm columns, with labels aligned left and amounts aligned right.
            reportItems.tableColumnWidths = {"60mm", "60mm"}
            reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right}

            reportFunctions.AddTable(report, reportItems)

            ' A flat list of alternating label and value, starting with seven pairs (14 items),
            ' handed to FillTableRangeJaarOpgaves as one array. FormatNumber with zero decimals
            ' rounds the amounts to whole numbers in the text.
            Dim lijst As String() = {"Loon voor de loonheffing",
                                     FormatNumber(item.loonVoorloonHeffing, 0),
                                     "Ingehouden loonheffing",
                                     FormatNumber(item.ingehoudenLoonHeffing, 0),
                                     "Arbeidskorting",
                                     FormatNumber(item.arbeidsKorting, 0),
                                     "Levensloopverlofkorting",
                                     FormatNumber(item.levensLoopVerlofKorting, 0),
                                     "Loon voor Zvw",
                                     FormatNumber(item.loonVoorZvw, 0),
                                     "Zvw-premie",
                                     FormatNumber(item.premieZvw, 0),
                                     "Werkgeversdeel soc. lasten",
                                     FormatNumber(item.socialeLastenWgDeel, 0)}

            If printOpties.onkosten Then
                ' VB array bounds are inclusive, so ReDim Preserve to upper bound Length + 1 grows
                ' the array by two. With 14 items, the new bound is 15 and the length 16, and the
                ' new pair goes into indexes 14 and 15.
                ReDim Preserve lijst(lijst.Length + 1)
                lijst(lijst.Length - 2) = "Algemene onkostenvergoeding"
                lijst(lijst.Length - 1) = FormatNumber(item.algemeneOnkostenvergoeding, 0)
            End If
            If printOpties.reisKosten Then
                ReDim Preserve lijst(lijst.Length + 1)
                lijst(lijst.Length - 2) = "Reiskostenvergoeding"
                lijst(lijst.Length - 1) = FormatNumber(item.reisKostenVergoeding, 0)
            End If
            If printOpties.autoVanDeZaak Then
                ' Upper bound Length + 3 adds four slots for two pairs. From 18 items (both
                ' options above on), the array grows to 22 and the car rows fill indexes 18 to 21.
                ReDim Preserve lijst(lijst.Length + 3)
                lijst(lijst.Length - 4) = "Auto van de zaak"
                lijst(lijst.Length - 3) = FormatNumber(item.autoZaak, 0)

                lijst(lijst.Length - 2) = "Eigen bijdrage auto"
                lijst(lijst.Length - 1) = FormatNumber(item.autoEigenBijdrage, 0)
            End If
            reportFunctions.FillTableRangeJaarOpgaves(report, tableName, lijst)


            If JaarOpgaafGeneral.VlgsModel = False Then

                tableTeller += 1
                tableName = "Tariefgroep" & tableTeller

                ' The settings changed for this table stay on the shared reportItems: positioning,
                ' line spacing, headers, grid lines, back colour and alignment. The next
                ' statement's amounts table starts from them, except for the name, left position,
                ' widths and alignment, which are set again there.
                reportItems.tableName = tableName
                reportItems.positionToPreviousControl = True
                reportItems.lineSpacing = 5
                reportItems.alignToTop = False
                reportItems.tableHeaderFontBold = False
                reportItems.tableGridLines = False
                reportItems.backColor = Color.White
                reportItems.tableColumnWidths = {"60mm", "60mm"}
                reportItems.tableColumnHeaders = {"Loonheffingskorting", "Vanaf"} 'ophalen voor en zonder eerste Kopregel
                reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Left}
                reportFunctions.AddTable(report, reportItems)
                ' Row 0 holds the headers, so data starts at row 1, and the first row is always
                ' filled. Rows 2 and 3 are filled only when their JaNee value is neither Nothing
                ' nor empty, since VB string comparison treats Nothing and "" as equal.
                reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting1JaNee, 1, 0)
                reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting1Vanaf, 1, 1)
                If Not (item.loonHeffingskorting2JaNee = Nothing) Then
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting2JaNee, 2, 0)
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting2Vanaf, 2, 1)
                End If
                If Not (item.loonHeffingskorting3JaNee = Nothing) Then
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting3JaNee, 3, 0)
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting3Vanaf, 3, 1)
                End If

            End If

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - PrintEenJaarOpgave"
            ErPres()
        End Try


    End Sub


    ''' <summary>
    ''' Builds the same statement as PrintEenJaarOpgave, step for step. It writes into the document
    ''' passed as report, which hides the field of that name, so the preview document is left as it
    ''' is. It shares firstTime, tableTeller and printOpties with the preview layout, so table names
    ''' keep counting on from the preview's.
    ''' </summary>
    Private Sub PrintEenJaarOpgaveNorratec(reportItems As SelnoDor.ReportLayOutItems, item As objJaarOpgave, report As C1.C1Preview.C1PrintDocument)

        Try
            Fase = 0 : ErBnaam = ""


            If firstTime = False Then
                ' Nieuwe pagina voor elke werknemer behalve de eerste
                reportFunctions.AddPageBreak(report, False)
            End If


            JaarOpgaafGeneral.PrintLogo(report, reportItems, item)

            ' Titel Jaaropgaave
            reportItems.positionLeft = 90
            reportItems.positionTop = 30
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Jaaropgaaf " & instellingen.versieNummer.Substring(0, 4))
            reportItems.fontBold = False

            firstTime = False

            If SV(60) = "1" Then
                ' Lijn getekend tam venster.
                reportFunctions.AddKader(report, SelnoDor.ReportFunctions.Onderdeel.GeheelVenster, True)
                ' Kader teken en Postop / lijn versturen tam de daaronder staande code
            End If

            reportItems.positionLeft = ConvertToInt32(SV(50))
            reportItems.positionTop = ConvertToInt32(SV(51))

            reportFunctions.AddText(report, reportItems, item.werkNemerVolledigeNaam)
            reportItems.positionToPreviousControl = True
            If JaarOpgaafGeneral.VlgsModel = False Then
                reportFunctions.AddText(report, reportItems, item.werkNemerAdres)
                reportFunctions.AddText(report, reportItems, item.werkNemerPostcodePlaats)
            Else
                reportFunctions.AddLegeRegel(report, reportItems, 2)
            End If

            If SV(60) = "1" Then
                ' Lijn getekend tam venster.
                reportFunctions.AddLegeRegel(report, reportItems, 3)
            Else
                reportFunctions.AddLegeRegel(report, reportItems, 2)
            End If

            reportItems.positionLeft = 40
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Werkgever")
            reportItems.fontBold = False
            reportItems.positionToPreviousControl = True
            reportFunctions.AddText(report, reportItems, "Naam")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 100
            reportFunctions.AddText(report, reportItems, item.werkGeverNaam)

            If JaarOpgaafGeneral.VlgsModel = False Then
                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Adres")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkGeverAdres)

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Plaats")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkGeverPostcodePlaats)

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "LB nummer")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkGeverLBNummer)
            End If
            reportFunctions.AddLegeRegel(report, reportItems, 1)

            reportItems.positionLeft = 40
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Werknemer")
            reportItems.fontBold = False
            reportFunctions.AddText(report, reportItems, "BSN")
            reportItems.positionOnSameLine = True
            reportItems.positionLeft = 100
            reportFunctions.AddText(report, reportItems, item.werkNemerBsn)

            If JaarOpgaafGeneral.VlgsModel = False Then

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Geboortedatum")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerGeboorteDatum)
                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "In dienst")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerIndienst)

                If printOpties.datumInDienstHistorisch Then
                    reportItems.positionLeft = 40
                    reportFunctions.AddText(report, reportItems, "In dienst historisch")
                    reportItems.positionOnSameLine = True
                    reportItems.positionLeft = 100
                    reportFunctions.AddText(report, reportItems, item.werkNemerInDienstHistorisch)

                End If

                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Uit dienst")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerUitdienst)


                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Loonnummer")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerLoonNummer)
                reportItems.positionLeft = 40
                reportFunctions.AddText(report, reportItems, "Tabelkleur")
                reportItems.positionOnSameLine = True
                reportItems.positionLeft = 100
                reportFunctions.AddText(report, reportItems, item.werkNemerTabelKleur)

            End If

            reportFunctions.AddLegeRegel(report, reportItems, 2)


            Dim tableName As String
            ' Because tableTeller is shared, an upload document's table names continue the
            ' sequence. For example, after two full-model preview statements the first upload
            ' table is JaarOpgave5.
            tableTeller += 1
            tableName = "JaarOpgave" & tableTeller
            reportItems.tableName = tableName
            reportItems.positionLeft = 40
            reportItems.tableColumnWidths = {"60mm", "60mm"}
            reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Left, C1.C1Preview.AlignHorzEnum.Right}
            reportFunctions.AddTable(report, reportItems)

            Dim lijst As String() = {"Loon voor de loonheffing",
                                     FormatNumber(item.loonVoorloonHeffing, 0),
                                     "Ingehouden loonheffing",
                                     FormatNumber(item.ingehoudenLoonHeffing, 0),
                                     "Arbeidskorting",
                                     FormatNumber(item.arbeidsKorting, 0),
                                     "Levensloopverlofkorting",
                                     FormatNumber(item.levensLoopVerlofKorting, 0),
                                     "Loon voor Zvw",
                                     FormatNumber(item.loonVoorZvw, 0),
                                     "Zvw-premie",
                                     FormatNumber(item.premieZvw, 0),
                                     "Werkgeversdeel soc. lasten",
                                     FormatNumber(item.socialeLastenWgDeel, 0)}

            If printOpties.onkosten Then
                ReDim Preserve lijst(lijst.Length + 1)
                lijst(lijst.Length - 2) = "Algemene onkostenvergoeding"
                lijst(lijst.Length - 1) = FormatNumber(item.algemeneOnkostenvergoeding, 0)
            End If
            If printOpties.reisKosten Then
                ReDim Preserve lijst(lijst.Length + 1)
                lijst(lijst.Length - 2) = "Reiskostenvergoeding"
                lijst(lijst.Length - 1) = FormatNumber(item.reisKostenVergoeding, 0)
            End If
            If printOpties.autoVanDeZaak Then
                ReDim Preserve lijst(lijst.Length + 3)
                lijst(lijst.Length - 4) = "Auto van de zaak"
                lijst(lijst.Length - 3) = FormatNumber(item.autoZaak, 0)

                lijst(lijst.Length - 2) = "Eigen bijdrage auto"
                lijst(lijst.Length - 1) = FormatNumber(item.autoEigenBijdrage, 0)
            End If

            ' Each upload document holds one statement, so nothing here depends on page numbers,
            ' unlike the page-range exports.
            reportFunctions.FillTableRangeJaarOpgaves(report, tableName, lijst)


            If JaarOpgaafGeneral.VlgsModel = False Then

                tableTeller += 1
                tableName = "Tariefgroep" & tableTeller

                reportItems.tableName = tableName
                reportItems.positionToPreviousControl = True
                reportItems.lineSpacing = 5
                reportItems.alignToTop = False
                reportItems.tableHeaderFontBold = False
                reportItems.tableGridLines = False
                reportItems.backColor = Color.White
                reportItems.tableColumnWidths = {"60mm", "60mm"}
                reportItems.tableColumnHeaders = {"Loonheffingskorting", "Vanaf"} 'ophalen voor en zonder eerste Kopregel
                reportItems.alignment = {C1.C1Preview.AlignHorzEnum.Right, C1.C1Preview.AlignHorzEnum.Left}
                reportFunctions.AddTable(report, reportItems)
                reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting1JaNee, 1, 0)
                reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting1Vanaf, 1, 1)
                If Not (item.loonHeffingskorting2JaNee = Nothing) Then
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting2JaNee, 2, 0)
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting2Vanaf, 2, 1)
                End If
                If Not (item.loonHeffingskorting3JaNee = Nothing) Then
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting3JaNee, 3, 0)
                    reportFunctions.FillTableCell(report, tableName, item.loonHeffingskorting3Vanaf, 3, 1)
                End If

            End If

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - PrintEenJaarOpgave"
            ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' The button is disabled while Print runs so a second click cannot start another job. Both the
    ''' normal path and the error path restore the button and the cursor.
    ''' </summary>
    Private Sub cmd_Print_Click(sender As Object, e As EventArgs) Handles cmd_Print.Click
        Try

            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Print.Enabled = False

            report.Print()


            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - cmd_Print_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Print.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' PrintDialog lets the user pick a printer and number of copies before printing. It uses the
    ''' same disable-and-restore pattern as the print button.
    ''' </summary>
    Private Sub cmd_Setup_Click(sender As Object, e As EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False

            report.PrintDialog()


            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - cmd_Setup_Click"
            ErPres()
            Me.Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same AlleWerkNemers flag as the layout: the multi-choice export for a list, the
    ''' single-file export for one statement.
    ''' </summary>
    Private Sub cmd_PDF_Click(sender As Object, e As EventArgs) Handles cmd_PDF.Click
        Try
            Fase = 0 : ErBnaam = ""
            If JaarOpgaafGeneral.AlleWerkNemers Then
                exportAlleJaarOpgaves()

            Else
                exportNaarEenPDF()
            End If


        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - cmd_PDF_Click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Exports the whole document to one file named from employer and employee numbers; employer 12
    ''' and employee 34 give "Jopg-W12E34.pdf". The dialog opens in the WG(36) folder when it exists
    ''' and in Pad otherwise. Cancel ends without writing.
    ''' </summary>
    Private Sub exportNaarEenPDF()
        Try
            Fase = 0 : ErBnaam = ""

            Dim FileName As String = "Jopg-W" & jaarOpgave.werkGeverNummer & "E" & jaarOpgave.werkNemerNummer & ".pdf"
            ErBnaam = FileName
            sfd_SaveAsPdf.FileName = FileName
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1


            If Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = Pad
            End If

            If (sfd_SaveAsPdf.ShowDialog() = DialogResult.OK) Then
                FileName = sfd_SaveAsPdf.FileName

            Else
                Exit Sub
            End If

            Fase = 30
            ' A non-empty employee password produces a protected PDF through a PdfExporter. It
            ' sets the user password, blocks editing of content and annotations, allows copying
            ' and suppresses the options dialog. A Nothing password compares equal to "" in VB and
            ' takes the unprotected branch.
            If (jaarOpgave.werkNemerWachtwoord <> "") Then

                Dim pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)

                pdf.Document = report
                pdf.Security.UserPassword = jaarOpgave.werkNemerWachtwoord

                pdf.Security.AllowEditContent = False
                pdf.Security.AllowEditAnnotations = False
                pdf.Security.AllowCopyContent = True
                pdf.ShowOptions = False
                pdf.Export(FileName)

            Else
                report.Export(FileName, True)
            End If

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - exportEenJaarOpgave"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Asks for one of five export modes and, for the per-employee modes, a naming scheme and a
    ''' folder, then writes the files. Each input loop repeats until the trimmed answer is one of
    ''' the listed digits. Cancel on any dialog leaves without writing.
    ''' </summary>
    Private Sub exportAlleJaarOpgaves()

        Dim MyInput As New SelnoDor.InputBox()
        Dim Optie As String
        Dim PdfBestandsnaamOptie As String

        Try
            Fase = 0 : ErBnaam = ""

            Dim Message As String = ""
            Optie = ""
            Dim cap As String = "LogiSal PDF Jaaropgaaf"
            Dim mes As String = ""


            Fase = 5

            Fase = 6 'Extra optie  Pdf-folder kiezen
            Message = "Maak uw keuze:" & System.Environment.NewLine _
                     & "1 = Per wn met wachtwoord werknemer (mits ingevuld)" & System.Environment.NewLine _
                     & "2 = Per wn met wachtwoord werkgever (mits ingevuld)" & System.Environment.NewLine _
                     & "3 = Per wn zonder wachtwoord" & System.Environment.NewLine _
                     & "4 = Eén pdf met wachtwoord werkgever " & System.Environment.NewLine _
                     & "5 = Eén pdf zonder wachtwoord "

            Do

                If (MyInput.ShowDialog("Opslaan als PDF", Message, "1", Optie, False, 0, 0) = System.Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If
                Optie = Optie.Trim
            Loop Until Optie = "1" Or Optie = "2" Or Optie = "3" Or Optie = "4" Or Optie = "5"

            Fase = 8

            ' Modes 5 and 4 write the whole document as one file. Modes 1 to 3 write one file per
            ' statement.
            If Optie = "5" Then
                AlleJopgNaarPDFzonderWW()
                mes = "Jaaropgaven opgeslagen in één PDF zonder wachtwoord. "
            ElseIf Optie = "4" Then
                AlleJopgNaarPDFmetWW()
            Else
                Fase = 17
                PdfBestandsnaamOptie = "" 'default waarden: Werknemernummer

                ' Only digits may be typed for the naming choice.
                MyInput.OnlyNumbers = True   '  checkbox only numbers allowed for input       
                Message = "Bepaal de naam van de bestanden  " & System.Environment.NewLine _
                          & "(* 2 x dezelfde wordt overschreven)" & System.Environment.NewLine & System.Environment.NewLine _
                          & "1 = Nummer" & System.Environment.NewLine _
                          & "2 = Naam (*)" & System.Environment.NewLine _
                          & "3 = Bsn (*)" & System.Environment.NewLine _
                          & "4 = Nummer + Naam" & System.Environment.NewLine _
                          & "5 = Nummer + Bsn" & System.Environment.NewLine
                Do

                    If (MyInput.ShowDialog("PDF bestandsnaam jaaropgaaf", Message, "1", PdfBestandsnaamOptie, False, 0, 0) = System.Windows.Forms.DialogResult.Cancel) Then
                        Exit Sub
                    End If
                    PdfBestandsnaamOptie = PdfBestandsnaamOptie.Trim
                Loop Until PdfBestandsnaamOptie = "1" Or PdfBestandsnaamOptie = "2" Or PdfBestandsnaamOptie = "3" Or PdfBestandsnaamOptie = "4" Or PdfBestandsnaamOptie = "5"


                ' Page counter. Statement i in listJaarOpgaves is exported as page i alone through
                ' OutputRange(i, i), so both the list order and the one-page-per-statement layout
                ' have to hold. With three statements, pages 1, 2 and 3 become three files.
                Dim i As Integer = 1  ' = pagina teller bij maken pdf-file.
                Dim Folder As String

                fbd_FolderPdf.SelectedPath = WG(36)

                Fase = 205
                If (fbd_FolderPdf.ShowDialog() = System.Windows.Forms.DialogResult.Cancel) Then
                    Exit Sub
                End If
                ' A backslash is added so the file names from MaakBestandsNaam can be appended
                ' directly.
                Folder = fbd_FolderPdf.SelectedPath & "\"
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Mode 3 writes each page with no password at all.
                If Optie = "3" Then
                    'pdf naar Folder per werknemer zonder wachtwoord                    
                    For Each wn In listJaarOpgaves
                        Fase = 220
                        Dim RangeAllMail As New C1.C1Preview.OutputRange(i, i)
                        Dim bestand As String = Folder & MaakBestandsNaam(PdfBestandsnaamOptie, wn)
                        ErBnaam = bestand
                        report.Export(bestand, RangeAllMail, False)
                        i += 1
                    Next
                    mes = "Jaaropgaven opgeslagen naar PDF per werknemer apart zonder wachtwoord."
                ElseIf Optie = "2" Then
                    'Jaaropgave naar Folder per werknemer apart met wachtwoord werkgever (mits ingevuld)

                    For Each wn In listJaarOpgaves
                        Fase = 220
                        Dim RangeAllMail As New C1.C1Preview.OutputRange(i, i)
                        Dim bestand As String = Folder & MaakBestandsNaam(PdfBestandsnaamOptie, wn)
                        ErBnaam = bestand
                        ' Mode 2 protects every file with the trimmed employer password from
                        ' WG(39) when it is not blank; otherwise the page is exported unprotected.
                        ' The PdfExporter is limited to the same single page through its Range.
                        If WG(39).Trim <> "" Then
                            ' er bestaat een wachtwoord voor de werkgever
                            Fase = 220
                            Dim pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                            Dim RangePdfWgWw As New C1.C1Preview.OutputRange(i, i)
                            pdf.Document = report
                            pdf.Security.UserPassword = WG(39).Trim
                            pdf.Security.AllowEditContent = False
                            pdf.Security.AllowEditAnnotations = False
                            pdf.Security.AllowCopyContent = True
                            pdf.ShowOptions = False
                            pdf.Range = RangePdfWgWw
                            pdf.Export(bestand)
                        Else
                            Fase = 230
                            report.Export(bestand, RangeAllMail, False)
                        End If
                        i += 1
                    Next

                    mes = "Jaaropgaven opgeslagen naar PDF per werknemer apart met wachtwoord van de werkgever (mits ingevuld)."
                Else
                    'Jaaropgaaf naar Folder per werknemer apart met wachtwoord werknemer (mits ingevuld)

                    For Each wn In listJaarOpgaves
                        Fase = 220
                        Dim RangePdfWn As New C1.C1Preview.OutputRange(i, i)
                        Dim bestand As String = Folder & MaakBestandsNaam(PdfBestandsnaamOptie, wn)
                        ErBnaam = bestand
                        ' Mode 1 protects each file with that statement's own password when it has
                        ' one. Statements with an empty password are exported unprotected.
                        If wn.werkNemerWachtwoord <> "" Then

                            Fase = 220

                            Dim pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                            Dim RangePdfWgWw As New C1.C1Preview.OutputRange(i, i)
                            pdf.Document = report
                            pdf.Security.UserPassword = wn.werkNemerWachtwoord
                            pdf.Security.AllowEditContent = False
                            pdf.Security.AllowEditAnnotations = False
                            pdf.Security.AllowCopyContent = True
                            pdf.ShowOptions = False
                            pdf.Range = RangePdfWgWw
                            pdf.Export(bestand)
                        Else
                            Fase = 230
                            report.Export(bestand, RangePdfWn, False)
                        End If
                        i += 1
                    Next
                    mes = "Jaaropgaven opgeslagen naar PDF per werknemer apart met wachtwoord van de werknemer (mits ingevuld)."

                End If
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ' Shows the summary text chosen for the mode, after the cursor is restored.
                If Optie <> "4" Then
                    MessageBox.Show(mes, cap, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                Fase = 200
            End If

            Fase = 99

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - exportAlleJaarOpgaves"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole document to one PDF, protected with the employer password when one is
    ''' available. When the 40th character of WG(40) is "1", the stored WG(39) is used without
    ''' asking, and only if it is not blank. Otherwise frm_PdfWachtwoord opens with the stored
    ''' password for editing.
    ''' </summary>
    Private Sub AlleJopgNaarPDFmetWW()
        Try
            Fase = 100
            'naar een met wachtwoord beveiligde 1 pdf-bestand

            sfd_SaveAsPdf.Title = "Geef naam Pdf-bestand"
            ' The suggested name joins "Jopg", boekJaar, WgNr and the trimmed WG(1) with dashes.
            ' The user may change it in the dialog.
            Dim Filename As String = "Jopg" & instellingen.boekJaar & "-" & WgNr & "-" & WG(1).Trim & ".pdf"
            ErBnaam = Filename
            sfd_SaveAsPdf.FileName = ErBnaam
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1

            If Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "c:\"
            End If

            If (sfd_SaveAsPdf.ShowDialog() = DialogResult.OK) Then
                Filename = sfd_SaveAsPdf.FileName
                ErBnaam = Filename
            Else
                Exit Sub
            End If
            Fase = 2025

            Dim WwGebruiken As Boolean = False 'Uitgangspunt
            Dim WwZetten = WG(39) ' uitgangspunt

            ' WG(40) is padded with 40 spaces when shorter than 40, so Substring(39, 1), its 40th
            ' character, exists. A 12-character value becomes 52 characters.
            If WG(40).Length < 40 Then
                WG(40) &= Space(40)
            End If

            If WG(40).Substring(39, 1) = "1" Then ' wachtwoord is in WG(39) opgeslagen
                If WG(39).Trim = "" Then
                    WwGebruiken = False
                Else
                    WwGebruiken = True
                End If

            Else
                Fase = 2030
                Dim frmWachtWoord As New frm_PdfWachtwoord
                Fase = 12
                frmWachtWoord.txtWw.Text = WG(39).Trim ' toon het guessed wachtwoord
                frmWachtWoord.ShowDialog()


                ' Eerst de set var bepalen
                Fase = 2040
                Dim setVar As Boolean = False ' uitgangspunt, geen verandering
                Dim setVarNieuw = "0"

                ' The "do not ask again" check box becomes the new flag, "1" or "0". It is written
                ' to position 40 of WG(40) through VervangDeelString only when it differs from the
                ' current flag.
                If frmWachtWoord.ChkNietVragen.Checked = True Then
                    setVarNieuw = "1"
                End If
                ' Settings aanpassen
                If WG(40).Substring(39, 1) <> setVarNieuw Then
                    WG(40) = VervangDeelString(WG(40), 40, setVarNieuw)
                    setVar = True

                End If

                ' SchrijfWgStam runs at most once. It runs when the typed password differs from
                ' the stored one and chkOpslaan is ticked, with WG(39) updated first; otherwise it
                ' runs when the flag changed.
                If frmWachtWoord.txtWw.Text.Trim <> WG(39).Trim And frmWachtWoord.chkOpslaan.Checked = True Then
                    WG(39) = frmWachtWoord.txtWw.Text.Trim
                    SchrijfWgStam()
                ElseIf setVar = True Then
                    SchrijfWgStam() ' ww veranderd (maar niet aangepast) of setvar is veranderd
                End If
                ' A non-blank typed password is used for this export even when it was not saved. A
                ' blank one leaves WwGebruiken False and the file unprotected.
                If frmWachtWoord.txtWw.Text.Trim <> "" Then
                    Fase = 16
                    WwGebruiken = True
                    WwZetten = frmWachtWoord.txtWw.Text.Trim
                End If
                frmWachtWoord.Dispose()

            End If

            If WwGebruiken = True Then

                Fase = 18
                Dim pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)

                pdf.Document = report
                pdf.Security.UserPassword = WwZetten
                pdf.Security.AllowEditContent = False
                pdf.Security.AllowEditAnnotations = False

                pdf.Security.AllowCopyContent = True
                pdf.ShowOptions = False
                pdf.Export(Filename)

                MessageBox.Show("Jaaropgaven opgeslagen in PDF met wachtwoord." & Environment.NewLine & Filename, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Without a password from either route, the file is exported unprotected and the
                ' message says so.
                report.Export(Filename)
                MessageBox.Show("Jaaropgaven opgeslagen in PDF zonder wachtwoord." & Environment.NewLine & Filename, applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - AlleJopgNaarPDFmetWW"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the whole document to one PDF without a password. The name is suggested as in
    ''' AlleJopgNaarPDFmetWW, and the dialog starts in WG(36) or else c:\. No message is shown
    ''' afterwards.
    ''' </summary>
    Private Sub AlleJopgNaarPDFzonderWW()
        Try
            Fase = 100
            'naar 1 pdf-bestand

            sfd_SaveAsPdf.Title = "Geef naam Pdf-bestand"
            Dim Filename As String = "Jopg" & instellingen.boekJaar & "-" & WgNr & "-" & WG(1).Trim & ".pdf"
            ErBnaam = Filename
            sfd_SaveAsPdf.FileName = ErBnaam
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1

            If Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "c:\"
            End If

            If (sfd_SaveAsPdf.ShowDialog() = DialogResult.OK) Then
                Filename = sfd_SaveAsPdf.FileName
                ErBnaam = Filename
            Else
                Exit Sub
            End If

            report.Export(Filename)

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - AlleJopgNaarPDFzonderWW"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mail entry point. For one statement, the prompt offers the employee address Emp(26), the
    ''' employer address WG(10) or any address that passes CheckEmail, and repeats until one of
    ''' these is given. For a list, "1" mails every employee separately. "2" or a typed address
    ''' sends the whole document as one attachment with plural wording.
    ''' </summary>
    Private Sub cmd_Email_Click(sender As Object, e As EventArgs) Handles cmd_Email.Click
        Dim Message As String

        Dim MyInput As New SelnoDor.InputBox()
        Dim Antw As String = ""

        Try

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            If Not JaarOpgaafGeneral.AlleWerkNemers Then
                ' Een werknemer mailen
                Do Until Antw = "1" Or Antw = "2" Or CheckEmail(Antw, False)
                    Message = "Jaaropgave mailen naar:" & System.Environment.NewLine _
                      & "1 = Werknemer " & Emp(26).Trim & System.Environment.NewLine _
                      & "2 = Werkgever " & WG(10).Trim & System.Environment.NewLine & System.Environment.NewLine _
                      & "Kies 1 of 2 of voer een e-mailadres in."
                    If (MyInput.ShowDialog(applicationTitle, Message, "1", Antw, False, 0, 0) = System.Windows.Forms.DialogResult.Cancel) Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If

                Loop
                ' VanWg stays False here, so the file name and subject use the single-employee
                ' form.
                mailActiesEenWerkNemer(Antw, False)
            Else
                If JaarOpgaafGeneral.AlleWerkNemers Then

                    Message = "Jaaropgave(s) mailen naar:" & System.Environment.NewLine _
                    & "1 = Werknemer (per stuk)" & System.Environment.NewLine _
                    & "2 = Werkgever " & WG(10).Trim & System.Environment.NewLine & System.Environment.NewLine _
                    & "Kies 1 of 2 of voer een e-mailadres in."
                Else
                    Message = "Jaaropgave(s) mailen naar:" & System.Environment.NewLine _
                    & "1 = Werknemer " & Emp(26).Trim & System.Environment.NewLine _
                    & "2 = Werkgever " & WG(10).Trim & System.Environment.NewLine & System.Environment.NewLine _
                    & "Kies 1 of 2 of voer een e-mailadres in."
                End If

                Do Until Antw = "1" Or Antw = "2" Or CheckEmail(Antw, False)
                    ' The list prompt proposes "2" as its default answer, where the single prompt
                    ' proposes "1".
                    If (MyInput.ShowDialog(applicationTitle, Message, "2", Antw, False, 0, 0) = System.Windows.Forms.DialogResult.Cancel) Then
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If

                Loop
                If Antw = "1" Then
                    ' mailing naar de alle werknemers
                    MailActiesAlleWerknemers(Antw)
                Else
                    ' hier mailen naar een email adres
                    mailActiesEenWerkNemer(Antw, True)
                End If

            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default


        Catch ex As Exception
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ErModule = "Jaaropgaaf - frm_Print - cmd_Email_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the file name for one statement from naming option 1 to 5 and also leaves it in the
    ''' shared ErBnaam, so an error report shows it. ErBnaam is cleared first, so any other option
    ''' returns an empty string. Options 2 and 3 contain no employee number, so two employees with
    ''' the same name or BSN get the same file, and the later one overwrites the earlier, as the
    ''' prompt warns.
    ''' </summary>
    Private Function MaakBestandsNaam(optie As String, werkNemer As objJaarOpgave) As String
        Try
            Fase = 0 : ErBnaam = ""

            Dim naam1, naam2 As String

            Select Case optie
                Case "1"
                    ErBnaam = "Jopg" & instellingen.boekJaar & "-W" & WgNr & "E" & werkNemer.werkNemerNummer & ".pdf"
                Case "2"

                    ' Surname, a dash, then initials and prefix, with every dot removed. Surname
                    ' X, initials "A.B." and no prefix give "X-AB", so the file is "Jopg" plus
                    ' boekJaar plus "-X-AB.pdf".
                    naam1 = (werkNemer.werkNemerAchterNaam & "-" & werkNemer.werkNemerVoorLetters & werkNemer.werkNemerTussenVoegsel).Replace(".", "")

                    ErBnaam = "Jopg" & instellingen.boekJaar & "-" & naam1 & ".pdf"
                Case "3"
                    ' Dots are stripped from the BSN before it becomes part of the name.
                    naam2 = werkNemer.werkNemerBsn.Replace(".", "")
                    ErBnaam = "Jopg" & instellingen.boekJaar & "-" & naam2 & ".pdf"
                Case "4"
                    naam1 = (werkNemer.werkNemerAchterNaam & "-" & werkNemer.werkNemerVoorLetters & werkNemer.werkNemerTussenVoegsel).Replace(".", "")
                    ErBnaam = "Jopg" & instellingen.boekJaar & "-" & werkNemer.werkNemerNummer & "-" & naam1 & ".pdf"
                Case "5"
                    naam2 = werkNemer.werkNemerBsn.Replace(".", "")
                    ErBnaam = "Jopg" & instellingen.boekJaar & "-" & werkNemer.werkNemerNummer & "-" & naam2 & ".pdf"
            End Select

            MaakBestandsNaam = ErBnaam


        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - MaakBestandsNaam"
            ErPres()
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Exports the whole document to one PDF under Pad, writes one mail record for it and starts
    ''' the external mail program with the login name. response "2" mails the employer address with
    ''' the employer password, stored or asked as in AlleJopgNaarPDFmetWW. "1" mails Emp(26) with
    ''' the password from Emp(38). Anything else is taken as an address and sent without a password.
    ''' </summary>
    Private Sub mailActiesEenWerkNemer(response As String, Optional VanWg As Boolean = False)

        Try
            Fase = 0 : SelnoDor.GeneralFunctions.ErBnaam = ""

            Dim MailList As New List(Of SelnoDor.objMailGegevens)
            Dim s As New SelnoDor.objMailGegevens

            Dim EmpTaal As String
            EmpTaal = (Emp(1).Trim & "-" & Emp(2).Trim)
            If VanWg Then
                EmpTaal = "Werknemers"
            End If


            Fase = 30
            Dim Wachtwoord As String = ""
            ' This local ErBnaam hides the shared one, so the code sets
            ' SelnoDor.GeneralFunctions.ErBnaam explicitly whenever the error context has to
            ' change.
            Dim ErBnaam As String
            ' The name part starts with a backslash because it is appended to Pad & WgNr. It ends
            ' with ditJaar and either the employee's Emp(1)-Emp(2) or, for VanWg, "Werknemers".
            Dim LBestand As String = "\Jopg" & ditJaar.ToString & "-" & EmpTaal


            If response = "2" Then
                s.Email = WG(10).Trim
                If WG(40).Length < 40 Then
                    WG(40) &= Space(40)
                End If

                If WG(40).Substring(39, 1) = "1" Then ' wachtwoord is in WG(39) opgeslagen

                    If WG(39).Trim <> "" Then
                        Wachtwoord = WG(39).Trim
                    End If

                Else
                    Fase = 2030
                    Dim frmWachtWoord As New frm_PdfWachtwoord
                    Fase = 12
                    frmWachtWoord.txtWw.Text = WG(39).Trim ' toon het guessed wachtwoord
                    frmWachtWoord.ShowDialog()


                    ' Eerst de set var bepalen
                    Fase = 2040
                    Dim setVar As Boolean = False ' uitgangspunt, geen verandering
                    Dim setVarNieuw = "0"

                    If frmWachtWoord.ChkNietVragen.Checked = True Then
                        setVarNieuw = "1"
                    End If
                    ' Settings aanpassen
                    If WG(40).Substring(39, 1) <> setVarNieuw Then
                        WG(40) = VervangDeelString(WG(40), 40, setVarNieuw)
                        setVar = True

                    End If

                    If frmWachtWoord.txtWw.Text.Trim <> WG(39).Trim And frmWachtWoord.chkOpslaan.Checked = True Then
                        WG(39) = frmWachtWoord.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf setVar = True Then
                        SchrijfWgStam() ' ww veranderd (maar niet aangepast) of setvar is veranderd
                    End If
                    If frmWachtWoord.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        Wachtwoord = frmWachtWoord.txtWw.Text.Trim ' wachtwoord bewaren

                    End If
                    frmWachtWoord.Dispose()

                End If

            ElseIf response = "1" Then
                s.Email = Emp(26).Trim
                Wachtwoord = Emp(38)
            Else
                s.Email = response
            End If

            ' The name part is cut to 45 characters, then one trailing dot is removed. A part
            ' ending in "B." ends in "B" before ".pdf" is added, so no double dot appears.
            If (LBestand.Length > 45) Then
                LBestand = LBestand.Substring(0, 45)
            End If

            If LBestand.Substring(LBestand.Length - 1, 1) = "." Then
                LBestand = LBestand.Substring(0, LBestand.Length - 1)
            End If

            ErBnaam = Pad & WgNr & LBestand & ".pdf"
            SelnoDor.GeneralFunctions.ErBnaam = ErBnaam

            If Wachtwoord.Trim <> "" Then
                ' Met wachtwoord naar PDF.
                Dim pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)

                pdf.Document = report
                pdf.Security.UserPassword = Wachtwoord

                pdf.Security.AllowEditContent = False
                pdf.Security.AllowEditAnnotations = False
                pdf.Security.AllowCopyContent = True
                pdf.ShowOptions = False
                pdf.Export(ErBnaam)
            Else
                report.Export(ErBnaam, True)
            End If

            s.Onderwerp = "Jaaropgave " & instellingen.boekJaar

            If VanWg Then
                s.Onderwerp = "Jaaropgaven " & instellingen.boekJaar
            End If
            ' The subject is "Jaaropgave " or "Jaaropgaven " plus boekJaar, and the body repeats
            ' it in lower case after "Bijgaand uw ".
            s.BodyTekst = "Bijgaand uw " & s.Onderwerp.ToLower

            s.listAttachments.Add(ErBnaam)
            MailList.Add(s)

            ' A single mail is written as EnkeleMail, while the per-employee list uses
            ' SerieJaarOpgaves.
            s.WriteFile(MailList, SelnoDor.objMailGegevens.eOptie.EnkeleMail, gebruiker.loginNaam)
            Fase = 40
            ' The record file is written before the mail program is started, so it exists when the
            ' program begins.
            SelnoDor.GeneralFunctions.ErBnaam = Pad & "SyteRex.exe"
            Process.Start(SelnoDor.GeneralFunctions.ErBnaam, gebruiker.loginNaam)

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - mailActiesEenWerkNemer"
            ErPres()
        End Try

    End Sub
    ''' <summary>
    ''' Mails the whole list. Response "2" writes the whole document as one PDF for the employer,
    ''' protected as in AlleJopgNaarPDFmetWW, with a single mail record. Any other response exports
    ''' each statement's page to its own file, with the employee's password if set. It then writes
    ''' one record per statement as a series and starts the mail program with the extra argument "
    ''' SerieJo".
    ''' </summary>
    Private Sub MailActiesAlleWerknemers(response As String)
        Dim FileName As String
        Dim BestandsnaamOptie As String

        Dim MyInput As New SelnoDor.InputBox()

        Try
            Fase = 0 : ErBnaam = ""


            Dim Folder As String
            ' Files go to WG(36) when that folder exists, and otherwise to a folder named after
            ' WgNr under Pad.
            If Directory.Exists(WG(36).Trim) Then
                Folder = WG(36).Trim
            Else
                Folder = Pad & WgNr & "\"
            End If


            ' naar werkgever (1 pdf-bestand beveiligd met WG-ww)
            If response = "2" Then
                Fase = 30
                FileName = Folder & "Jopg" & instellingen.boekJaar & "-" & WgNr & "-" & WG(1).Trim & ".pdf"
                'naar 1 pdf-bestand

                Fase = 2025

                Dim WwGebruiken As Boolean = False 'Uitgangspunt
                Dim WwZetten = WG(39) ' uitgangspunt

                If WG(40).Length < 40 Then
                    WG(40) &= Space(40)
                End If

                If WG(40).Substring(39, 1) = "1" Then ' wachtwoord is in WG(39) opgeslagen
                    If WG(39).Trim = "" Then
                        WwGebruiken = False
                    Else
                        WwGebruiken = True
                    End If

                Else
                    Fase = 2030
                    Dim frmWachtWoord As New frm_PdfWachtwoord
                    Fase = 12
                    frmWachtWoord.txtWw.Text = WG(39).Trim ' toon het guessed wachtwoord
                    frmWachtWoord.ShowDialog()


                    ' Eerst de set var bepalen
                    Fase = 2040
                    Dim setVar As Boolean = False ' uitgangspunt, geen verandering
                    Dim setVarNieuw = "0"

                    If frmWachtWoord.ChkNietVragen.Checked = True Then
                        setVarNieuw = "1"
                    End If
                    ' Settings aanpassen
                    If WG(40).Substring(39, 1) <> setVarNieuw Then
                        WG(40) = VervangDeelString(WG(40), 40, setVarNieuw)
                        setVar = True

                    End If

                    If frmWachtWoord.txtWw.Text.Trim <> WG(39).Trim And frmWachtWoord.chkOpslaan.Checked = True Then
                        WG(39) = frmWachtWoord.txtWw.Text.Trim
                        SchrijfWgStam()
                    ElseIf setVar = True Then
                        SchrijfWgStam() ' ww veranderd (maar niet aangepast) of setvar is veranderd
                    End If
                    If frmWachtWoord.txtWw.Text.Trim <> "" Then
                        Fase = 16
                        WwGebruiken = True
                        WwZetten = frmWachtWoord.txtWw.Text.Trim
                    End If
                    frmWachtWoord.Dispose()

                End If

                If WwGebruiken = True Then

                    Fase = 18
                    Dim pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                    pdf.Document = report
                    pdf.Security.UserPassword = WwZetten


                    pdf.Security.AllowEditContent = False
                    pdf.Security.AllowEditAnnotations = False

                    pdf.Security.AllowCopyContent = True
                    pdf.ShowOptions = False
                    pdf.Export(FileName)
                Else
                    report.Export(FileName, True)

                End If

                Dim EenvandeMails As New List(Of SelnoDor.objMailGegevens)


                Dim MailGegevens As New SelnoDor.objMailGegevens

                ' The employer mail goes to WG(10) as stored, with the fixed subject
                ' "Jaaropgaves".
                MailGegevens.Email = WG(10)
                MailGegevens.Onderwerp = "Jaaropgaves"
                MailGegevens.BodyTekst = "Bijgaand uw " & MailGegevens.Onderwerp.ToLower

                MailGegevens.listAttachments.Add(FileName)


                EenvandeMails.Add(MailGegevens)


                MailGegevens.WriteFile(EenvandeMails, SelnoDor.objMailGegevens.eOptie.EnkeleMail, gebruiker.loginNaam)
                Fase = 40
                ErBnaam = Pad & "SyteRex.exe"
                Process.Start(ErBnaam, gebruiker.loginNaam)

            Else 'response 1

                ' test of tmp-file bestaat
                Dim SyteRexTmp As String = ""
                ' The temp file checked depends on instellingen.multiUser. With the compared value
                ' the file name includes the login name; otherwise one shared file in Pad is used.
                If instellingen.multiUser = "199959" Then
                    'er is een gebruikersnaam bekend. Tmp files per user opslaan, bestaand uit de naam.
                    SyteRexTmp = "SyteRexJo" & gebruiker.loginNaam & ".tmp"
                Else
                    SyteRexTmp = Pad & "SyteRexJo.tmp" 'In de root opslaan
                End If

                ErBnaam = SyteRexTmp
                Dim emailLijst As String = ""
                Fase = 17
                'default waarden: Werknemernummer
                BestandsnaamOptie = ""

                MyInput.OnlyNumbers = True   '  checkbox only numbers allowed for input
                Dim Message As String = "Bepaal de naam van de bestanden  " & System.Environment.NewLine _
                                       & "(* 2 x dezelfde wordt overschreven)" & System.Environment.NewLine & System.Environment.NewLine _
                                       & "1 = Nummer" & System.Environment.NewLine _
                                       & "2 = Naam (*)" & System.Environment.NewLine _
                                       & "3 = Bsn (*)" & System.Environment.NewLine _
                                       & "4 = Nummer + Naam" & System.Environment.NewLine _
                                       & "5 = Nummer + Bsn" & System.Environment.NewLine
                Do
                    ' The answer has to be exactly one of "1" to "5", or the loop asks again.
                    If (MyInput.ShowDialog(applicationTitle, Message, "1", BestandsnaamOptie) = System.Windows.Forms.DialogResult.Cancel) Then
                        Exit Sub
                    End If
                Loop Until BestandsnaamOptie = "1" Or BestandsnaamOptie = "2" Or BestandsnaamOptie = "3" Or BestandsnaamOptie = "4" Or BestandsnaamOptie = "5"

                ErBnaam = SyteRexTmp

                ' An existing temp file means an earlier mail list is present. Its first line is
                ' shown in the question as the employer it belongs to, and No stops before any PDF
                ' is written.
                If File.Exists(SyteRexTmp) Then

                    Using file = New StreamReader(SyteRexTmp)
                        emailLijst = file.ReadLine
                    End Using

                    If MessageBox.Show("Er bestaat al een mail-lijst-bestand van werkgever " & emailLijst & ". Deze wordt overschreven. Wilt u doorgaan?", applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                        Exit Sub
                    End If
                End If

                ' In the multi-user setup, a second confirmation is asked before any file is
                ' written.
                If instellingen.multiUser = "199959" Then
                    If MessageBox.Show("Let op, u werkt met de Multi User versie." & System.Environment.NewLine &
                                       "Zorg ervoor dat er geen andere gebruikers bezig zijn met het mailen van jaaropgaves." & System.Environment.NewLine &
                                       "Wilt u doorgaan?", applicationTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                        Exit Sub
                    End If
                End If


                ' Eerst pdf's maken.


                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Same page counter rule as the per-employee export: statement i is page i.
                Dim i As Integer = 1  ' = pagina teller bij maken pdf-file.

                Dim mailgroot As New List(Of SelnoDor.objMailGegevens)

                For Each jopg In listJaarOpgaves
                    Dim RangeAllMail As New C1.C1Preview.OutputRange(i, i)


                    Dim Bestand As String = Folder & MaakBestandsNaam(BestandsnaamOptie, jopg)
                    ErBnaam = Bestand

                    If (jopg.werkNemerWachtwoord <> "") Then
                        ' Extra PDF export met wachtwoord
                        Dim pdf = TryCast(C1.C1Preview.Export.ExportProviders.PdfExportProvider.NewExporter(), C1.C1Preview.Export.PdfExporter)
                        Dim RangePdfWn As New C1.C1Preview.OutputRange(i, i)
                        pdf.Document = report
                        pdf.Security.UserPassword = jopg.werkNemerWachtwoord
                        pdf.Security.AllowEditContent = False
                        pdf.Security.AllowEditAnnotations = False
                        pdf.Security.AllowCopyContent = True
                        pdf.ShowOptions = False
                        pdf.Range = RangePdfWn
                        pdf.Export(Bestand)
                    Else

                        report.Export(Bestand, RangeAllMail, False)
                    End If

                    ' Each record starts as not sent and carries the trimmed number and surname,
                    ' the file path and the employee's mail address from the statement.
                    Dim mail As New SelnoDor.objMailGegevens
                    mail.MailVerzonden = False
                    mail.WerkNemerNaam = (jopg.werkNemerNummer & " " & jopg.werkNemerAchterNaam).Trim
                    mail.Attachment = Bestand
                    mail.Email = jopg.werkNemerEmail

                    mailgroot.Add(mail)
                    i += 1

                Next

                Dim s As New SelnoDor.objMailGegevens
                ' All records are written in one WriteFile call marked as a series, before the
                ' mail program starts.
                s.WriteFile(mailgroot, SelnoDor.objMailGegevens.eOptie.SerieJaarOpgaves, gebruiker.loginNaam)



                Me.Cursor = System.Windows.Forms.Cursors.Default


                Fase = 40
                ErBnaam = Pad & "SyteRex.exe"
                Process.Start(ErBnaam, gebruiker.loginNaam & " SerieJo")
            End If

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - MailActiesAlleWerknemers"
            ErPres()
        End Try

    End Sub


    Private Sub SetToolTips()

        Dim toolTip1 As New ToolTip()
        Try
            Fase = 0 : ErBnaam = ""
            ' The print tooltip names the configured printer unless instellingen.printerNaam is
            ' Nothing, empty (equal to Nothing in VB string comparison) or "0".
            If Not (instellingen.printerNaam = Nothing Or instellingen.printerNaam = "0") Then
                toolTip1.SetToolTip(cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                toolTip1.SetToolTip(cmd_Print, "Print")
            End If
            toolTip1.SetToolTip(cmd_Setup, "Printerkeuze en aantal")
            toolTip1.SetToolTip(cmd_PDF, "Maak pdf-bestand")
            toolTip1.SetToolTip(cmd_Email, "E-mail deze print als pdf-bijlage")
            toolTip1.SetToolTip(cmd_Terug, "Terug")
            toolTip1.SetToolTip(cmd_Einde, "Einde")

        Catch ex As Exception
            ErModule = "Jaaropgaaf - frm_Print - SetToolTips"
            ErPres()
        End Try
    End Sub

#Region "Norratec"
    ''' <summary>
    ''' Prepares an upload without sending anything. When the list is empty, the single statement is
    ''' added to it. Items are then sorted, filtered by send method and checked by
    ''' LogAndGetValidatedItems, and those that pass are kept in
    ''' frm_NorratecLog.NorratecJaaropgaven. The log then tells the user to click [Volgende], and
    ''' UploadJrOpgaven sends the kept list.
    ''' </summary>
    Private Sub btnSendNorratec_Click(sender As Object, e As EventArgs) Handles btnSendNorratec.Click

        ' Adding jaarOpgave changes listJaarOpgaves itself, so after a single-statement click the
        ' list holds that statement.
        If listJaarOpgaves.Any = False And jaarOpgave IsNot Nothing Then
            listJaarOpgaves.Add(jaarOpgave)
        End If

        If listJaarOpgaves.Any = False Then
            MessageBox.Show("Geen jaaropgaves gevonden. Er valt niks te uploaden.")
            Return
        End If

        ' Create string based on singular or plural: singular: document, plural: documents
        Dim strDocs As String = If(listJaarOpgaves.Count = 1, "jaaropgaaf", "jaaropgaven")
        frm_NorratecLog.Show()
        frm_NorratecLog.AddToLog("")
        frm_NorratecLog.AddToLog($"{listJaarOpgaves.Count} {strDocs} valideren...")
        Dim strFout As String = ""

        ' Eerst valideren!
        frm_NorratecLog.NorratecJaaropgaven.Clear()
        ' Sorted so the log follows employer, employee, period and serial. Only items whose
        ' SendSlipMethod contains "norratec", in any case, go on to validation; the rest are logged and
        ' skipped.
        For Each jLoon In listJaarOpgaves.OrderBy(Function(x) x.werkGeverNummer).ThenBy(Function(x) x.werkNemerNummer).ThenBy(Function(x) x.DocPeriod).ThenBy(Function(x) x.SlipSerial)
            ' Items whose lower-cased SendSlipMethod lacks the marker are logged as skipped, and
            ' the step controls are set with True for each of them.
            If jLoon.SendSlipMethod.ToLower.Contains("norratec") Then
                frm_NorratecLog.NorratecJaaropgaven.Add(jLoon)
            Else
                strFout = $"[FOUT] Werkgever: {jLoon.werkGeverNummer}, werknemer: {jLoon.werkNemerNummer}, Periode: {jLoon.DocPeriod}: Medewerker App staat uit. Jaaropgave wordt overgeslagen."
                frm_NorratecLog.AddToLog("")
                frm_NorratecLog.AddToLog(strFout)
                frm_NorratecLog.SetStepControls(True)
            End If
        Next

        ' The checked list replaces the collected one in the log form.
        frm_NorratecLog.NorratecJaaropgaven = LogAndGetValidatedItems(frm_NorratecLog.NorratecJaaropgaven)

        ' With nothing left, the log says so, the step controls are set with True, and the method
        ' ends here.
        If frm_NorratecLog.NorratecJaaropgaven.Any = False Then
            strFout = $"Er zijn geen jaaropgaven die geüpload kunnen worden."
            frm_NorratecLog.AddToLog("")
            frm_NorratecLog.AddToLog(strFout)
            frm_NorratecLog.SetStepControls(True)
            Return
        End If

        ' Create string based on singular or plural: singular: document, plural: documents
        strDocs = If(listJaarOpgaves.Count = 1, "jaaropgaaf", "jaaropgaven")
        Dim strDocs2 As String = If(frm_NorratecLog.NorratecJaaropgaven.Count = 1, "jaaropgaaf", "jaaropgaven")

        frm_NorratecLog.AddToLog("")
        ' The first count covers all listed statements, including skipped and rejected ones. The
        ' second covers only those kept for upload.
        frm_NorratecLog.AddToLog($"Validatie van {listJaarOpgaves.Count} {strDocs} klaar.")
        frm_NorratecLog.AddToLog("")
        frm_NorratecLog.AddToLog($"Klaar om {frm_NorratecLog.NorratecJaaropgaven.Count} {strDocs2} te uploaden.")
        frm_NorratecLog.AddToLog("Klik op [Volgende]")
        frm_NorratecLog.AddToLog("")

        frm_NorratecLog.SetStepControls(False)

    End Sub

    ''' <summary>
    ''' Three checks run in order: an empty EmpEmail; then a blank BSN or one equal to either
    ''' literal pattern; then a blank employer number or one equal to its literal pattern. Each
    ''' check logs every failing item and then keeps only those that pass, so an item failing two
    ''' checks is logged only for the first. Each message also goes into Me.Text, so the form
    ''' caption ends up showing the last one.
    ''' </summary>
    Private Function LogAndGetValidatedItems(norratecJrOpgaven As List(Of objJaarOpgave)) As List(Of objJaarOpgave)
        If norratecJrOpgaven.Where(Function(x) x.EmpEmail = "").Any Then
            Dim item As objJaarOpgave
            For Each item In norratecJrOpgaven.Where(Function(x) x.EmpEmail = "")
                Me.Text = $"Werknemer {item.werkNemerNummer} heeft geen e-mailadres. Daarom kan de jaaropgave niet geüpload worden."
                frm_NorratecLog.AddToLog(Me.Text)
            Next
            ' Verwijder alle kapotte items
            norratecJrOpgaven = norratecJrOpgaven.Where(Function(x) x.EmpEmail <> "").ToList
        End If

        ' BsnNr.Trim needs BsnNr to be non-Nothing, and the employer check below needs the same of
        ' EmployerLoonhefNr.
        If norratecJrOpgaven.Where(Function(x) x.BsnNr.Trim = "" Or x.BsnNr = "0000.00.000" Or x.BsnNr = "    .  .").Any Then
            Dim item As objJaarOpgave
            For Each item In norratecJrOpgaven.Where(Function(x) x.BsnNr.Trim = "" Or x.BsnNr = "0000.00.000" Or x.BsnNr = "    .  .")
                Me.Text = $"Werknemer {item.werkNemerNummer} heeft geen BSN. Daarom kan de jaaropgave niet geüpload worden."
                frm_NorratecLog.AddToLog(Me.Text)
            Next
            ' Verwijder alle kapotte items
            norratecJrOpgaven = norratecJrOpgaven.Where(Function(x) x.BsnNr.Trim <> "" And x.BsnNr <> "0000.00.000" And x.BsnNr <> "    .  .").ToList
        End If

        If norratecJrOpgaven.Where(Function(x) x.EmployerLoonhefNr.Trim = "" Or x.EmployerLoonhefNr = "0000.00.000.L.00").Any Then
            Dim item As objJaarOpgave
            For Each item In norratecJrOpgaven.Where(Function(x) x.EmployerLoonhefNr.Trim = "" Or x.EmployerLoonhefNr = "0000.00.000.L.00")
                Me.Text = $"Werkgever {item.werkGeverNummer} heeft geen Loonheffingsnummer. Daarom kan de jaaropgave niet geüpload worden."
                frm_NorratecLog.AddToLog(Me.Text)
            Next
            ' Verwijder alle kapotte items
            norratecJrOpgaven = norratecJrOpgaven.Where(Function(x) x.EmployerLoonhefNr.Trim <> "" And x.EmployerLoonhefNr <> "0000.00.000.L.00").ToList
        End If

        Return norratecJrOpgaven

    End Function

    ''' <summary>
    ''' Asks for confirmation with the count. For each kept statement, it then builds a fresh
    ''' document with the general settings, lays the statement out with PrintEenJaarOpgaveNorratec
    ''' and passes item and document to NorratecModule.UploadNorratec. A failed response logs its
    ''' server messages, and a success logs an [OK] line. It relies on the list filled by the upload
    ''' click.
    ''' </summary>
    Public Sub UploadJrOpgaven()

        If GetNorratecConfirmDialogResult(frm_NorratecLog.NorratecJaaropgaven.Count) = DialogResult.OK Then
            Dim response As New NorratecResponse

            Dim isTestNorratec As Boolean = (System.Environment.UserName = "TestDev") AndAlso IsDeveloper()

            ' als isNorratecError = True dan is er iets fout gegaan
            Dim isNorratecError As Boolean = False
            Dim log As String

            frm_NorratecLog.AddToLog($"Uploaden...")
            ' The Try encloses the whole loop, so an exception stops the remaining uploads.
            ' Developers get the exception rethrown; others get the standard error report.
            Try
                For Each item In frm_NorratecLog.NorratecJaaropgaven

                    ' In test mode, the item's email and BSN are overwritten with fixed test
                    ' values before upload, and the changes remain on the item objects.
                    If isTestNorratec Then
                        item.EmpEmail = "test.gebruiker@mail.example"
                    End If

                    If isTestNorratec Then
                        item.BsnNr = "101010101"
                    End If

                    ' Create new ReportDocument
                    Dim report As New C1.C1Preview.C1PrintDocument
                    ' ReportItems ophalen
                    Dim reportitems As New SelnoDor.ReportLayOutItems
                    ' Each statement gets its own document and reportItems, so no layout state
                    ' passes between uploads apart from firstTime, tableTeller and printOpties.
                    JaarOpgaafGeneral.SetGeneralSettingReport(reportFunctions, report, reportitems)

                    firstTime = True
                    PrintEenJaarOpgaveNorratec(reportitems, item, report)

                    response = NorratecModule.UploadNorratec(item, report)
                    If response.IsSuccess = False Then
                        NorratecResponseToLog(response, item)
                        isNorratecError = True
                    Else
                        log = $"[OK] Werkgever: {item.werkGeverNummer}, werknemer: {item.werkNemerNummer}, email: {item.EmpEmail}"
                        frm_NorratecLog.AddToLog(log)
                    End If

                Next
            Catch ex As Exception
                isNorratecError = True
                If IsDeveloper() Then
                    Throw ex
                Else
                    ErModule = "PrintenSlips - frm_PrintSlipFile - CheckIfMeerdereWerknemers"
                    ErPres()
                End If
            End Try

            ' The final summary goes to both the caption and the log, and the step controls are
            ' set with True in either case.
            If isNorratecError Then
                Me.Text = "Let op. Niet alles is goed gegaan!"
                frm_NorratecLog.AddToLog("")
                frm_NorratecLog.AddToLog(Me.Text)


            Else
                Me.Text = "Alle loonstroken zijn succesvol geüpload."
                frm_NorratecLog.AddToLog("")
                frm_NorratecLog.AddToLog(Me.Text)
            End If
            frm_NorratecLog.SetStepControls(True)
        End If

    End Sub

    ''' <summary>
    ''' Returns OK or Cancel from an OK/Cancel box whose text and title use the singular for a count
    ''' of 1 and the plural otherwise. OK is the default button.
    ''' </summary>
    Private Function GetNorratecConfirmDialogResult(documentsCount As Integer) As DialogResult
        ' Create string based on singular or plural: singular: document, plural: documents
        Dim strDocs As String = If(documentsCount = 1, "jaaropgaaf", "jaaropgaven")
        Dim msg As String = $"U staat op het punt om {documentsCount} {strDocs} te uploaden naar de Logisal Medewerker App." & vbCrLf & vbCrLf &
                            "Wilt u doorgaan?"
        Dim title As String = $"Uploaden {strDocs} naar Logisal Medewerker App"

        Return MessageBox.Show(msg, title, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Function

    ''' <summary>
    ''' Logs every non-Nothing message list in the response, one property after another in a fixed
    ''' order. A property that is Nothing adds nothing.
    ''' </summary>
    Private Sub NorratecResponseToLog(norratecResponse As NorratecResponse, jrOpgaaf As objJaarOpgave)

        If norratecResponse.EmpEmail IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpEmail, jrOpgaaf)
        End If

        If norratecResponse.EmpFirstName IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpFirstName, jrOpgaaf)
        End If

        If norratecResponse.EmpLastName IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpLastName, jrOpgaaf)
        End If

        If norratecResponse.EmpBirthDate IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpBirthDate, jrOpgaaf)
        End If

        If norratecResponse.EmpHashedBsnNr IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpHashedBsnNr, jrOpgaaf)
        End If

        If norratecResponse.EmployerName IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmployerName, jrOpgaaf)
        End If

        If norratecResponse.EmployerLoonhefNr IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmployerLoonhefNr, jrOpgaaf)
        End If

        If norratecResponse.SelnodorKlantNr IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.SelnodorKlantNr, jrOpgaaf)
        End If

        If norratecResponse.DocPeriod IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.DocPeriod, jrOpgaaf)
        End If

        If norratecResponse.EmpEmployedSince IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.EmpEmployedSince, jrOpgaaf)
        End If

        If norratecResponse.DocDate IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.DocDate, jrOpgaaf)
        End If

        If norratecResponse.IsJaaropgave IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.IsJaaropgave, jrOpgaaf)
        End If

        If norratecResponse.SlipSerial IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.SlipSerial, jrOpgaaf)
        End If

        If norratecResponse.FileCounter IsNot Nothing Then
            NorratecResponseListToLog(norratecResponse.FileCounter, jrOpgaaf)
        End If

    End Sub

    ''' <summary>
    ''' Writes one [SERVER FOUT] line per message, tagged with the employer number, employee number
    ''' and email from the statement. An empty list writes nothing.
    ''' </summary>
    Private Sub NorratecResponseListToLog(norratecResponseItemList As List(Of String), jrOpgaaf As objJaarOpgave)
        Dim log As String = ""
        Dim wgNr As String = jrOpgaaf.werkGeverNummer
        Dim wnNr As String = jrOpgaaf.werkNemerNummer
        Dim email As String = jrOpgaaf.EmpEmail

        For Each fout As String In norratecResponseItemList
            log = $"[SERVER FOUT] wg: {wgNr}, wn: {wnNr}, email: {email}, fout: {fout}"
            frm_NorratecLog.AddToLog(log)
        Next
    End Sub

#End Region


End Class
