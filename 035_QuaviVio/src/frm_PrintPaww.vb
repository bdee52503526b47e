' Builds a PAWW statement for the current employer in a C1 print preview and offers print, PDF,
' e-mail and SEPA payment-file output from it. Load styles the form and applies the report margins
' to the shared document CP. Shown then calls PrintDoc1, which adds a header table, a spacer and a
' figures table to CP and generates it. PrintCijfers totals every employee's SPAWW booking lines
' per period and builds a 60-character payment reference per period. It leaves the last period's
' amount and reference in two fields that the SEPA button passes on. Each handler records progress
' in Fase and reports any exception through ErModule and ErPres.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports System.IO
Imports C1.C1Zip

Public Class frm_PrintPaww
    ''' <summary>
    ''' Kept for the form's lifetime so that Load, Resize and PrintDoc1 all use the same helper for
    ''' preview buttons, sizing, margins and header/footer.
    ''' </summary>
    Dim ReportFunctions As New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Replaced in Load by the default layout items. PrintDoc1 passes the same object to
    ''' SetHeaderFooter, so header and margins come from one set.
    ''' </summary>
    Dim reportItems As New SelnoDor.ReportLayOutItems
    ''' <summary>
    ''' True while the Control key is held down. It is set in KeyDown and cleared in KeyUp, so the
    ''' mouse wheel zooms only in that window and otherwise does nothing here.
    ''' </summary>
    Private CtrlIsIn As Boolean
    ''' <summary>
    ''' Holds the payment reference of the last period row built by PrintCijfers. It stays empty if
    ''' no period has a nonzero declared amount, and btnSepa passes it to MaakSepa as is.
    ''' </summary>
    Private SepaBetaalkenmerk As String = ""
    ''' <summary>
    ''' Holds the premium total of that same last period row, set alongside SepaBetaalkenmerk.
    ''' </summary>
    Private SepaBedrag As String = ""

    Private Sub frm_PrintKasStaat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Saves the window position, which GetReportPosition restores on the next Load.
            SetReportPosition(Me)
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - frm_PrintKasStaat_FormClosing" : ErPres()
        End Try
    End Sub
    Private Sub frm_PrintKasStaat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Return Then
                ' Return is turned into Tab so that Enter moves focus to the next control.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/paww")
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' Suppressing the key press keeps Control from reaching the preview. The flag
                ' alone drives Ctrl+wheel zooming.
                CtrlIsIn = True : e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                Dim VoortgangIdx As Integer
                ' PageDown and PageUp scroll the preview pane by repeating the single scroll step
                ' 113 times, instead of letting the control handle the keys.
                For VoortgangIdx = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                Dim VoortgangIdx As Integer
                For VoortgangIdx = 1 To 113
                    cpp_PrintPreview.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then ' numlock
                cpp_PrintPreview.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then ' numlock
                cpp_PrintPreview.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - frm_PrintKasStaat_KeyDown" : ErPres()
        End Try
    End Sub
    Private Sub frm_PrintKasStaat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - frm_PrintKasStaat_KeyUp" : ErPres()
        End Try
    End Sub
    Private Sub frm_PrintKasStaat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ErBnaam = "" : Fase = 0
            ' Failure to bring the form to the front is ignored on purpose, so the rest of Load
            ' still runs.
            Try
                BringToFront()
            Catch ex As Exception

            End Try
            Cursor = Cursors.WaitCursor
            Fase = 3
            SetToolTips()
            Fase = 5
            ' Layout, position and margins are set here, before Shown calls PrintDoc1, so the
            ' document is generated with these margins.
            ReportFunctions.SetPreviewControlButtons(cpp_PrintPreview)
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)
            Dim VGV As String
            Dim ks1 As Integer
            Dim ks2 As Integer
            Dim Kleur As Integer

            Fase = 123
            ' The button colour is parsed from a slash-separated settings string. InStr is 1-based
            ' and Substring is 0-based, so Substring(ks1) starts right after "/KNO" and runs up to
            ' the next slash. For example, "/KNO255/..." gives ks1 = 4 and ks2 = 8, so it reads 3
            ' characters, "255".
            VGV = instellingen.KnoppenHoofdmenu
            ks1 = (InStr(VGV, ("/KNO"))) + 3
            ks2 = InStr(ks1 + 1, VGV, "/")
            Kleur = ConvertToInt32(VGV.Substring(ks1, (ks2 - ks1 - 1)))
            ' When the /KNO value equals 123456, the colour is read the same way from the /EUR
            ' field instead.
            If Kleur = 123456 Then
                ks1 = (InStr(VGV, ("/EUR"))) + 3
                ks2 = InStr(ks1 + 1, VGV, "/")
                Kleur = ConvertToInt32(VGV.Substring(ks1, (ks2 - ks1 - 1)))
            End If
            ' The integer is read as an OLE colour value, and all seven buttons get the same
            ' colour.
            cmd_Print.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Setup.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_PDF.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Email.BackColor = ColorTranslator.FromOle(Kleur)
            btnSepa.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Terug.BackColor = ColorTranslator.FromOle(Kleur)
            cmd_Einde.BackColor = ColorTranslator.FromOle(Kleur)

            Fase = 129
            ' Every part of the preview control is set to white one by one, since setting the form
            ' colour does not reach its panels and tool strips.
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
            Me.cpp_PrintPreview.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.File.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Page.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Text.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Me.cpp_PrintPreview.BottomToolStripPanel.BackColor = Color.White
            Me.cpp_PrintPreview.ContentPanel.BackColor = Color.White
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - frm_PrintKasStaat_Load" : ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub frm_PrintKasStaat_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Try
            Fase = 0 : ErBnaam = ""
            ' The zoom direction follows the wheel: a negative Delta (scrolling toward the user)
            ' zooms out, anything else zooms in.
            If CtrlIsIn Then
                If e.Delta < 0 Then
                    cpp_PrintPreview.PreviewPane.DoZoomOut()
                Else
                    cpp_PrintPreview.PreviewPane.DoZoomIn()
                End If
            End If
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - frm_PrintKasStaat_MouseWheel" : ErPres()
        End Try
    End Sub
    Private Sub frm_PrintKasStaat_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Keeps the preview control sized to the form on every resize.
            ReportFunctions.SetPreviewControlSize(cpp_PrintPreview, Me)
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - frm_PrintKasStaat_Resize" : ErPres()
        End Try
    End Sub
    Private Sub PrintDoc1()
        Try
            Fase = 0 : ErBnaam = ""
            ' Millimetres are set as the default unit first, so the plain numbers and unit strings
            ' in the tables are laid out on the A4 portrait page.
            CP.DefaultUnit = C1.C1Preview.UnitTypeEnum.Mm
            Fase = 1
            CP.DocumentInfo.Title = "Example "
            CP.DocumentInfo.Subject = "PAWW staat"
            cpp_PrintPreview.PreviewPane.PrintOptions.PageScaling = 1
            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

            Fase = 7
            ' The header data is loaded into the shared Kop variable before SetHeaderFooter uses
            ' it. That Kop is not the local Kop array in PrintKopTabel.
            GetHeaderFooterGegevens(Kop, False)
            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing) ' met kop, dus geen voetregels vullen

            ' The order of adding matters: the header table comes first, then a 10 mm spacer, then
            ' the figures table. The figures table is placed relative to the bottom of the spacer.
            PrintKopTabel()
            PrintLegeHoogteMM(10)
            PrintCijfers()

            ' Generate lays out all the children added above. Print, PDF and e-mail then use this
            ' generated document.
            CP.Generate()
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - frm_PrintKasStaat_Load" : ErPres()
        End Try
    End Sub
    Private Sub PrintKopTabel()
        Try
            ErBnaam = "" : Fase = 0
            ' The table has 7 rows (0 to 6) and 3 columns. Column 1 is a 5 mm spacer between the
            ' labels in column 0 and the values in column 2, and cells left unset stay empty.
            Dim rt As New C1.C1Preview.RenderTable(CP)

            Dim RijMax As Integer
            RijMax = 6
            Dim KolMax As Integer = 2
            Dim RI As Integer
            Dim KI As Integer
            Dim Kop(RijMax, KolMax) As String
            Kop(1, 2) = "PAWW-Staat"
            Fase = 27
            Kop(0, 1) = " "
            Kop(2, 0) = " "
            Kop(3, 0) = "Werkgever"
            ' The employer name is taken from WG(1). It is replaced by WG(35) when that trimmed
            ' value is longer than 2 characters. The shared variable Oude is overwritten here.
            Oude = Trim(WG(1))
            Dim Oude1 As String
            Oude1 = Trim(WG(35))
            If Len(Oude1) > 2 Then
                Oude = Oude1
            End If
            Kop(3, 2) = WgNr & " " & Oude
            Kop(4, 0) = "Loonheffingen nr."
            Kop(4, 2) = WG(12)
            Kop(5, 0) = "Rekeningnummer Stichting PAWW"
            ' The foundation's IBAN and BIC come from shared variables and are joined with two
            ' spaces.
            Kop(5, 2) = IbanSpaww & "  " & BicSpaww
            Kop(6, 0) = "Betaling moet ontvangen zijn "
            Kop(6, 2) = "uiterlijk 1 maand na datum einde tijdvak"

            Fase = 29

            With rt
                .X = "20mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center

                ' column styles
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(2).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                ' paddings
                .CellStyle.Padding.All = "1mm"
                ' row sizing
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                ' column widths
                .Cols(0).Width = "70mm"
                .Cols(1).Width = "5mm"
                .Cols(2).Width = "90mm"

                ' grid lines
                .Style.GridLines.All = New C1.C1Preview.LineDef("0mm", Color.Gray)

                ' Every row gets a 6 mm height. AutoSize row sizing lets a row grow if its text
                ' needs more room.
                For RI = 0 To RijMax
                    .Rows(RI).Height = "6mm"
                Next

                ' fill in table data
                For RI = 0 To RijMax
                    For KI = 0 To KolMax
                        .Cells(RI, KI).Text = Kop(RI, KI)
                    Next KI
                Next RI
            End With

            CP.Body.Children.Add(rt)
        Catch ex As Exception
            ErModule = "Spaww - frm_printPaww - PrintKopTabel" : ErPres()
        End Try
    End Sub
    Private Sub PrintCijfers()
        ' Arrays are indexed by employee number (0 to 9999, taken from the first four characters
        ' of each EmpDex entry) and by period (1 to 99). Row 0 of Premiematrix and Aangifte is
        ' kept for the totals added up later.
        Dim DDnu As Date
        Try
            Dim Premiematrix As Double(,)
            ReDim Premiematrix(9999, 99)
            Dim Aangifte As Double(,)
            ReDim Aangifte(9999, 99)
            Dim WnNvan As Integer(,)
            ReDim WnNvan(9999, 99)
            Dim WNvan As Integer()
            ReDim WNvan(99)
            Dim WnTotaal As Integer()
            ReDim WnTotaal(9999)
            Dim noPremie As Integer = 0
            ' eerst premieloon


            Dim EmpNum As Integer
            Dim TotHit As Integer
            Dim NietLeeg As Boolean
            Dim WerkLus As Integer

            ' Welke medewerkers waren in de periode actief?
            For EmpLus = 1 To EmpLaatste
                ' LeesSlipFile loads the employee's slip file into lsf. A first cell of "LEEG"
                ' means there is nothing to read for this employee.
                EmpNr = EmpDex(EmpLus).Substring(0, 4)
                EmpNum = ConvertToInt32(EmpNr)
                LeesSlipFile(WgNr, EmpNr)
                Fase = lsfLaatste
                If lsf(1, 1) = "LEEG" Then
                    NietLeeg = False
                Else
                    NietLeeg = True : 'We hebben een medewerker
                End If
                If NietLeeg Then
                    TotHit = 0
                    BoeknEind = False
                    ' Bookings are read by number, starting at 1, until LeesBoeking returns a
                    ' first cell of "LEEG". TotHit is the booking index.
                    While Not BoeknEind
                        TotHit = TotHit + 1
                        LeesBoeking(TotHit)
                        If SL(1, 1) = "LEEG" Then
                            BoeknEind = True
                        Else
                            ' Despite its name, Uitsluit = 1 means the booking is included. It
                            ' starts at 0 and is set to 1 only when the booking falls inside the
                            ' chosen range.
                            Dim Uitsluit As Integer = 0
                            Fase = 243
                            ' In period mode a booking counts when its period number in SL(1,2)
                            ' lies between Pvan and Ptm inclusive. For example, with Pvan = 3 and
                            ' Ptm = 5, period 4 is included and period 6 is not.
                            If Keuze = 0 Then 'tijdvak(num)
                                Fase = 245
                                If Convert.ToInt32(SL(1, 2)) < Pvan Then
                                ElseIf Convert.ToInt32(SL(1, 2)) > Ptm Then
                                Else
                                    Uitsluit = 1
                                End If
                            Else        ' (alfa) / op datums
                                ' Any nonzero Keuze filters on the date in SL(1,3). The booking is
                                ' included unless that date fails to parse, is earlier than DDvan
                                ' or is later than DDtm, compared in minutes.
                                Fase = 247
                                Uitsluit = 1
                                If ConvertToDate(SL(1, 3), DDnu) Then 'datum3 = datum aangif of storn
                                    ' DateDiff("n", DDnu, DDvan) is positive when DDvan is later
                                    ' than the booking date. For example, with DDvan on 1 March, a
                                    ' booking dated 28 February gives a positive difference and is
                                    ' dropped.
                                    Getal = DateDiff("n", DDnu, DDvan)  ' minuten
                                    If Getal > 0 Then ' Vanafdatum nog niet bereikt
                                        Uitsluit = 0
                                    End If
                                    Getal = DateDiff("n", DDtm, DDnu) ' minuten
                                    If Getal > 0 Then ' Totdatum overschreden
                                        Uitsluit = 0
                                    End If
                                Else
                                    Uitsluit = 0
                                End If
                            End If
                            Fase = 251
                            If Uitsluit = 1 Then
                                If Keuze = 1 Then   ' op datums
                                    '' Totalen
                                    Fase = 253
                                    ' Booking lines are read from index 20 up to the line just
                                    ' before the one whose first cell is "EINDESLIP". Starting at
                                    ' 19 and testing WerkLus + 1 before the increment gives that
                                    ' range. Only lines whose column 15 reads SPAWW, in any case,
                                    ' add to the totals.
                                    WerkLus = 19
                                    Do While SL(WerkLus + 1, 1) <> "EINDESLIP"
                                        WerkLus += 1
                                        If SL(WerkLus, 15).ToUpper = "SPAWW" Then
                                            ' In date mode (Keuze 1), every line goes into the
                                            ' single period column TVperiode. WnTotaal counts the
                                            ' SPAWW lines per employee across the whole range.
                                            Premiematrix(EmpNum, TVperiode) += Val(SL(WerkLus, 3)) * -1 ' premieloon
                                            Aangifte(EmpNum, TVperiode) += Val(SL(WerkLus, 11)) ' aangifte
                                            WnTotaal(EmpNum) += 1
                                        End If
                                    Loop
                                Else
                                    '' Totalen
                                    Fase = 257
                                    Dim Plaats As Integer
                                    ' In the other modes, the slip's own period number picks the
                                    ' column. WnNvan counts lines per employee per period. A
                                    ' period above 99 would fall outside the array and end up in
                                    ' the Catch.
                                    Plaats = ConvertToInt32(SL(1, 2))
                                    WerkLus = 19
                                    Do While SL(WerkLus + 1, 1) <> "EINDESLIP"
                                        WerkLus += 1
                                        If SL(WerkLus, 15).ToUpper = "SPAWW" Then
                                            Premiematrix(EmpNum, Plaats) += Val(SL(WerkLus, 3)) * -1 ' premieloon
                                            Aangifte(EmpNum, Plaats) += Val(SL(WerkLus, 11)) ' aangifte
                                            WnNvan(EmpNum, Plaats) += 1
                                        End If
                                    Loop
                                End If
                            End If
                        End If
                    End While
                End If
            Next
            Fase = 261
            ' In date mode the employee count is the number of employees with at least one SPAWW
            ' line. It is stored only under TVperiode.
            If Keuze = 1 Then   ' op datums
                noPremie = 0
                For EmpLus = 0 To 9999
                    If WnTotaal(EmpLus) <> 0 Then
                        noPremie += 1
                    End If
                Next
                WNvan(TVperiode) = noPremie
            End If

            Fase = 263
            ' In period mode each period's count is the number of employees with at least one line
            ' in it. For example, two lines for employee 12 and one for employee 40 in period 3
            ' give WNvan(3) = 2.
            If Keuze = 0 Then ' tijdvak
                For EmpLus = 0 To 9999 ' premie & Aangifte
                    For TijdLus = 1 To 99
                        If WnNvan(EmpLus, TijdLus) <> 0 Then
                            WNvan(TijdLus) += 1
                        End If
                    Next
                Next
            End If
            Fase = 300
            ' The summing starts at employee 1, so row 0 ends up holding each period's total over
            ' all employees.
            For TijdLus = 1 To 99 ' premie & Aangifte
                For EmpLus = 1 To 9999
                    Premiematrix(0, TijdLus) += Premiematrix(EmpLus, TijdLus)
                    Aangifte(0, TijdLus) += Aangifte(EmpLus, TijdLus)
                Next
            Next
            Fase = 310
            Dim NaarKolom As Integer = 0
            ' Only periods with a nonzero total declared amount get a row in the table. NaarKolom
            ' counts them.
            For TijdLus = 1 To 99
                If Aangifte(0, TijdLus) <> 0 Then
                    NaarKolom += 1
                End If
            Next
            Fase = 320
            Dim RT As New C1.C1Preview.RenderTable(CP)

            Dim RijMax As Integer
            ' Row 0 is the header, and rows 1 to NaarKolom hold the periods. The +1 adds one more
            ' row, which stays empty because rtData has no text for it.
            RijMax = NaarKolom + 1
            Const KolMax As Integer = 5
            Fase = 330
            Dim StapMax As Integer = 99
            ' rtData has at least 100 rows, so indexing up to RijMax never goes past the end.
            If RijMax > StapMax Then
                StapMax = RijMax
            End If
            Dim rtData(StapMax, KolMax) As String
            Dim RT_NL As Integer = 0
            Dim TijdKey As Integer
            For TijdKey = 1 To 99
                If Aangifte(0, TijdKey) <> 0 Then
                    RT_NL += 1
                    rtData(RT_NL, 0) = TijdKey.ToString
                    rtData(RT_NL, 1) = DoubleToDecs(Aangifte(0, TijdKey), 0)
                    rtData(RT_NL, 2) = Premiematrix(0, TijdKey).ToString
                    rtData(RT_NL, 3) = WNvan(TijdKey).ToString
                    ' These two fields are overwritten for each period row, so after the loop they
                    ' hold the values of the highest period with a nonzero declared amount.
                    SepaBedrag = DoubleToString(Premiematrix(0, TijdKey))
                    Dim Betaalkenmerk As String = ""
                    Fase = 340
                    ' The reference starts with the payroll tax number with its dots removed. It
                    ' is left-padded with zeros to 12 characters, or cut to the first 12. For
                    ' example, "12.34.56" becomes "000000123456".
                    For X = 1 To WG(12).Length
                        If WG(12).Substring(X - 1, 1) <> "." Then
                            Betaalkenmerk &= WG(12).Substring(X - 1, 1)
                        End If
                    Next
                    Fase = 345
                    While Betaalkenmerk.Length < 12
                        Betaalkenmerk = "0" & Betaalkenmerk
                    End While
                    If Betaalkenmerk.Length > 12 Then
                        Betaalkenmerk = Betaalkenmerk.Substring(0, 12)
                    End If
                    Fase = 350
                    ' Next comes the employee count as 8 digits. In date mode the overall count
                    ' noPremie is used. A count longer than 8 digits is not cut, which throws the
                    ' total length off.
                    Dim Wnhlp As String = WNvan(TijdKey).ToString
                    If Keuze = 1 Then
                        Wnhlp = noPremie.ToString
                    End If
                    Do While Wnhlp.Length < 8
                        Wnhlp = "0" & Wnhlp
                    Loop
                    Betaalkenmerk &= Wnhlp

                    Fase = 360
                    ' Then the declared amount, rounded to 0 decimals, left-padded to 20
                    ' characters. For example, 1500 gives "00000000000000001500".
                    Dim NumPremie As String = DoubleToString(AfrondXDec(Aangifte(0, TijdKey), 0))
                    Do While NumPremie.Length < 20
                        NumPremie = "0" & NumPremie
                    Loop
                    Betaalkenmerk &= NumPremie

                    Fase = 370
                    ' Then the period number, padded to 10 digits: period 7 gives "0000000007".
                    ' With the 10-character suffix this makes 12 + 8 + 20 + 10 + 10 = 60
                    ' characters.
                    Dim LopendNr As String = TijdKey.ToString
                    Do While LopendNr.Length < 10
                        LopendNr = "0" & LopendNr
                    Loop
                    Betaalkenmerk &= LopendNr

                    Fase = 371
                    Betaalkenmerk &= "0000000SAL"

                    ' A reference that is not 60 characters long only triggers a warning. It is
                    ' still stored and used.
                    If Betaalkenmerk.Length <> 60 Then
                        MessageBox.Show("Betaalkenmerk is qua lengte ongelijk aan 60. ")
                    End If
                    rtData(RT_NL, 4) = Betaalkenmerk
                    SepaBetaalkenmerk = Betaalkenmerk

                    Fase = 399
                End If
            Next
            Fase = 400
            rtData(0, 0) = "Per"
            rtData(0, 1) = "Premieloon"
            rtData(0, 2) = "Aangifte bedrag"
            rtData(0, 3) = "Wn"
            rtData(0, 4) = "Betaalkenmerk"

            Fase = 402
            With RT
                ' Line breaking after the table lets a following object start below it. The Y
                ' expression places the table 2 mm under the spacer text.
                .BreakAfter = C1.C1Preview.BreakEnum.Line
                .X = "10mm"
                .Y = "prev.bottom + 2mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 9)
                .Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                .Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                ' column styles
                .Cols(0).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                .Cols(4).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                ' paddings
                .CellStyle.Padding.All = "1mm"
                ' row sizing
                .RowSizingMode = C1.C1Preview.TableSizingModeEnum.AutoSize
                .Width = C1.C1Preview.Unit.Auto
                ' column widths
                .Cols(0).Width = "10mm"
                .Cols(1).Width = "20mm"
                .Cols(2).Width = "20mm"
                .Cols(3).Width = "10mm"
                .Cols(4).Width = "120mm"
                ' grid lines
                .Style.GridLines.All = New C1.C1Preview.LineDef("0mm", Color.Gray)
                ' Data rows get 6 mm and the header row 12 mm, top-aligned, so the column titles
                ' sit at the top of the taller cell.
                For MI = 1 To RijMax
                    .Rows(MI).Height = "6mm"
                Next
                .Rows(0).Height = "12mm"
                .Rows(0).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Top

                ' fill in table data
                For RI = 0 To RijMax
                    For KI = 0 To KolMax
                        .Cells(RI, KI).Text = rtData(RI, KI)
                    Next KI
                Next RI
            End With
            CP.Body.Children.Add(RT)
        Catch ex As Exception
            ErModule = "Spaww - frm_printPaww - PrintCijfers" : ErPres()
        End Try
    End Sub
    Private Sub PrintLegeHoogteMM(ByVal Milm As Integer)
        Try

            ' The spacer is a text object holding only a carriage return, placed Milm millimetres
            ' below the previous object. For example, 10 gives "prev.bottom + 10mm". The next
            ' object's "prev.bottom" then refers to this spacer.
            Dim rt As New C1.C1Preview.RenderText(CP)
            With rt
                .Y = CType("prev.bottom + " & Milm.ToString & "mm", C1.C1Preview.Unit)
                .X = "20mm"
                .Text = vbCr
            End With
            CP.Body.Children.Add(rt)
        Catch ex As Exception
            ErModule = "Spaww - frm_printPaww - PrintLegeHoogteMM" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.WaitCursor
            ' The button is disabled and the form repainted before the print call, so the disabled
            ' state and wait cursor show while printing runs.
            cmd_Print.Enabled = False
            Me.Refresh()
            CP.Print()
            Cursor = Cursors.Default
            cmd_Print.Enabled = True
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - cmd_Print_Click" : ErPres()
            cmd_Print.Enabled = True
        End Try
    End Sub
    Private Sub cmd_Terug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - cmdTerug_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Email_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Email.Click
        Try
            Fase = 0 : ErBnaam = ""
            Dim MailBestanden As New List(Of objMailGegevens)
            Dim MG As New objMailGegevens
            Fase = 10
            ' The PDF is exported to a fixed per-employer path under Pad. It replaces any earlier
            ' file of that name.
            Dim Attachment As String = Pad & WgNr & "\LMail" & WgNr & "Betalen.pdf"
            CP.Export(Attachment, True)
            ' One mail record is built with the employer address from WG(10), the subject, a body
            ' line and the PDF as its attachment. WriteFile receives the record list, the
            ' AltijdWeer option and the login name.
            MG.Email = WG(10)
            MG.Onderwerp = "PAWW staat"
            MG.BodyTekst = "Bijgaand uw " & MG.Onderwerp
            MG.listAttachments.Add(Attachment)
            MailBestanden.Add(MG)
            MG.WriteFile(MailBestanden, objMailGegevens.eOptie.AltijdWeer, gebruiker.loginNaam)
            Fase = 30
            ' ErBnaam holds the program path, so it is known when Process.Start fails. The program
            ' is started with the login name as its argument.
            ErBnaam = Pad & "SyteRex.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam)
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - cmd_Email_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PDF.Click
        Dim Bestandsnaam As String = ""
        Try
            Fase = 0 : ErBnaam = ""
            ' The suggested name is the employer number followed by "PAWWstaat.pdf".
            sfd_SaveAsPdf.FileName = WgNr & "PAWWstaat" & ".pdf"
            sfd_SaveAsPdf.Filter = "PDF bestanden (*.PDF)|*.pdf"
            sfd_SaveAsPdf.FilterIndex = 1
            ' The dialog opens in the employer folder from WG(36) when it exists, and otherwise at
            ' C:\.
            If Directory.Exists(WG(36)) Then
                sfd_SaveAsPdf.InitialDirectory = WG(36)
            Else
                sfd_SaveAsPdf.InitialDirectory = "C:\"
            End If
            ' Cancelling the dialog leaves without exporting anything.
            If sfd_SaveAsPdf.ShowDialog = DialogResult.OK Then
                Bestandsnaam = sfd_SaveAsPdf.FileName
            Else
                Exit Sub
            End If
            Fase = 30
            CP.Export(Bestandsnaam, True)
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - cmd_PDF_Click" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Setup.Click
        Try
            Fase = 0 : ErBnaam = ""
            Cursor = Cursors.WaitCursor
            cmd_Setup.Enabled = False
            ' PrintDialog lets the user choose the printer and the number of copies before
            ' printing. The button is off while the dialog is open.
            CP.PrintDialog()
            Cursor = Cursors.Default
            cmd_Setup.Enabled = True
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - cmd_Setup_Click" : ErPres()
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            ' The flag is set before the employer selection form and this form are closed, so it
            ' is already true while they close.
            quitingApplication = True
            frm_WerkgeverKies.Close()
            Me.Close()
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - cmd_Einde_Click" : ErPres()
        End Try
    End Sub
    Private Sub SetToolTips()
        ' A new ToolTip component is created on each call. It is only called once, from Load.
        Dim SpawwToolTipInfo As New ToolTip()
        Try
            Fase = 0 : ErBnaam = ""
            ' The tooltip names the configured printer only when a printer name is set and is not
            ' "0".
            If instellingen.printerNaam <> Nothing And instellingen.printerNaam <> "0" Then
                SpawwToolTipInfo.SetToolTip(Me.cmd_Print, "Print naar " & instellingen.printerNaam)
            Else
                SpawwToolTipInfo.SetToolTip(Me.cmd_Print, "Print")
            End If
            SpawwToolTipInfo.SetToolTip(Me.cmd_Setup, "Printerkeuze en aantal")
            SpawwToolTipInfo.SetToolTip(Me.cmd_PDF, "Maak pdf-bestand")
            SpawwToolTipInfo.SetToolTip(Me.cmd_Email, "E-mail deze print als pdf-bijlage")
            SpawwToolTipInfo.SetToolTip(Me.btnSepa, "Maak een sepa bestand voor de betaling")
            SpawwToolTipInfo.SetToolTip(Me.cmd_Terug, "Terug")
            SpawwToolTipInfo.SetToolTip(Me.cmd_Einde, "Einde")
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - SetToolTips" : ErPres()
        End Try
    End Sub
    Private Sub frm_PrintPaww_RightToLeftChanged(sender As Object, e As EventArgs) Handles Me.RightToLeftChanged

    End Sub
    Private Sub frm_PrintPaww_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The document is built on Shown rather than Load, so the styled form is on screen and
        ' margins and header items are already set when PrintDoc1 runs.
        PrintDoc1()
    End Sub

    Private Sub btnSepa_Click(sender As Object, e As EventArgs) Handles btnSepa.Click
        Try
            ' The employer IBAN from WG(11) goes through AddCharToString and is then trimmed.
            ' CheckIban must accept it before any dialog is shown.
            Dim IbanWerkgever As String = AddCharToString(WG(11), " ", 34, SelnoDor.GeneralFunctions.StartPosition.LeftChar, 0).Trim
            If Not CheckIban(IbanWerkgever, True) Then
                MessageBox.Show("Het IBAN van de werkgever is niet geldig. U kunt geen Sepa-bestand maken.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Only a single chosen period is allowed. The amount and reference kept from
            ' PrintCijfers belong to one period row.
            If Pvan <> Ptm Then
                MessageBox.Show("U kunt alleen een Sepa-bestand maken als u 1 periode heeft gekozen.", applicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim StortDatum As String
            StortDatum = System.DateTime.Now.ToString("dd-MM-yyyy")
            Dim JuisteDatum As Boolean = False
            ' The prompt repeats until a valid date is entered. An empty answer from the input
            ' box, which is also what Cancel returns, leaves at once. In the error box, OK asks
            ' again and Cancel leaves.
            Do
                MessBody = "Geef betaaldatum (DD-MM-JJJJ) "
                MessKop = "Sepa"
                InpBoxDefault = StortDatum
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop, InpBoxDefault)
                If InpBoxAntw Is "" Then
                    Exit Sub
                Else
                    If IsDate(InpBoxAntw) Then
                        JuisteDatum = True
                        ' IsDate alone accepts short forms such as "5-3-2025". Only 10 characters are
                        ' taken, kept as DD-MM-JJJJ below, as the file name and MaakSepa read it.
                        If InpBoxAntw.Length <> 10 Then
                            JuisteDatum = False
                        End If
                    Else
                        JuisteDatum = False
                    End If
                    If JuisteDatum = False Then
                        MessBody = "Datum (notatie) fout"
                        MessKop = "Fout"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                        If Antw = DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End If
                End If
            Loop Until JuisteDatum
            ' CDate reads the accepted text with the current culture. The date is stored again as
            ' dd-MM-yyyy, the form the file name and MaakSepa are given.
            StortDatum = CDate(InpBoxAntw).ToString("dd-MM-yyyy")
            Dim SepaBestandNaamOk As Boolean = False
            Dim SepaBestandsNaam As String = ""
            ' The save dialog starts in the employer folder WG(36), with an XML filter.
            SaveFileDialog1.InitialDirectory = WG(36)
            SaveFileDialog1.Title = "Sepa bestand"
            SaveFileDialog1.Filter = "XML bestanden (*.XML)|*.XML"
            SaveFileDialog1.FilterIndex = 1
            ' The date is kept as DD-MM-JJJJ (10 characters), so characters 1–2 and 4–5 are the
            ' day and month. For example, "05-03-2025" gives "SEPA" & WgNr & "PAWW0503.XML".
            SaveFileDialog1.FileName = "SEPA" & WgNr & "PAWW" & StortDatum.Substring(0, 2) & StortDatum.Substring(3, 2) & ".XML"
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                SepaBestandNaamOk = True
                SepaBestandsNaam = SaveFileDialog1.FileName
                ErBnaam = SepaBestandsNaam
            Else
                Cursor = Cursors.Default
                Exit Sub
            End If
            If SepaBestandNaamOk Then
                ' MaakSepa gets the file name, the kept amount, the payment date and the
                ' 60-character reference. Nothing further happens if it returns False.
                If MaakSepa(SepaBestandsNaam, SepaBedrag, StortDatum, SepaBetaalkenmerk) Then
                    Fase = 10
                    Dim vraagwachtwoord As Boolean = False
                    Dim wachtwoord As String = WG(39)
                    ' WG(40) is padded to at least 40 characters so that position 40 can always be
                    ' read. A "1" there means "do not ask", and then the stored password WG(39) is
                    ' used if it is not blank.
                    If WG(40).Length < 40 Then WG(40) &= Space(40)
                    If WG(40).Substring(39, 1) = "1" Then
                        If WG(39).Trim = "" Then
                            vraagwachtwoord = False
                        Else
                            vraagwachtwoord = True
                        End If
                    Else
                        ' Otherwise the password dialog opens, pre-filled with the stored
                        ' password.
                        Dim PdfWachtwoord As New frm_PdfWachtwoord

                        Fase = 12
                        PdfWachtwoord.lblVraag.Text = "Wilt u het bestand zippen en versleutelen met een wachtwoord?"
                        PdfWachtwoord.txtWw.Text = WG(39).Trim

                        PdfWachtwoord.ShowDialog()
                        Dim hlpOptie As New Boolean
                        hlpOptie = False
                        Dim teBewarenOptie As String = "0"
                        ' The "do not ask again" choice is written into position 40 of WG(40). The
                        ' employer record is saved once if the password changed with save ticked,
                        ' or else if only this choice changed.
                        If PdfWachtwoord.ChkNietVragen.Checked Then teBewarenOptie = "1"
                        If WG(40).Substring(39, 1) <> teBewarenOptie Then
                            WG(40) = VervangDeelString(WG(40), 40, teBewarenOptie)
                            hlpOptie = True
                        End If
                        If PdfWachtwoord.txtWw.Text.Trim <> WG(39).Trim And PdfWachtwoord.chkOpslaan.Checked Then
                            WG(39) = PdfWachtwoord.txtWw.Text.Trim
                            SchrijfWgStam()
                        ElseIf hlpOptie = True Then
                            SchrijfWgStam()
                        End If
                        ' Only a nonblank password from the dialog leads to zipping. Leaving it
                        ' blank skips the ZIP step.
                        If PdfWachtwoord.txtWw.Text.Trim <> "" Then
                            Fase = 16
                            vraagwachtwoord = True
                            wachtwoord = PdfWachtwoord.txtWw.Text.Trim
                        End If
                        PdfWachtwoord.Dispose()
                    End If
                    If vraagwachtwoord And wachtwoord.Trim <> "" Then
                        Fase = 500
                        Pause(1)
                        Fase = 501

                        Fase = 540
                        Dim Z1 As New C1.C1Zip.C1ZipFile()

                        Fase = 550
                        ' The ZIP goes in the same folder as the XML, with the extension replaced.
                        ' For example, "C:\Data\SEPA12PAWW0503.XML" gives
                        ' "C:\Data\SEPA12PAWW0503.zip". This local Pad hides the shared Pad inside
                        ' this block.
                        Dim laatste As Integer = SepaBestandsNaam.LastIndexOf("\")
                        Dim laatste2 As Integer = SepaBestandsNaam.LastIndexOf(".")
                        Dim Pad As String = SepaBestandsNaam.Substring(0, laatste + 1)
                        Dim Naam As String = SepaBestandsNaam.Substring(laatste + 1, laatste2 - (laatste + 1))
                        Dim ZipBestand As String = Pad & Naam & ".zip"
                        ErBnaam = ZipBestand
                        Z1.Create(ZipBestand)
                        Fase = 552
                        ' The password is set before the XML is added, so the entry is stored with
                        ' it. The XML file itself stays on disk unencrypted next to the ZIP.
                        Z1.Password = wachtwoord
                        Fase = 554
                        Z1.Entries.Add(SepaBestandsNaam)
                        MessageBox.Show("Er zijn 2 bestanden opgeslagen: XML (zonder wachtwoord) en ZIP (met wachtwoord).", "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' Without zipping, only the XML file name is reported.
                        MessageBox.Show("Het Sepa bestand is gemaakt. " & SepaBestandsNaam, "Sepa", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            ErModule = "Spaww - frm_PrintPaww - btnSepa-click" : ErPres()
        End Try
    End Sub
End Class
