' Posts wage-slip amounts into journal totals and builds the printed journal document from them.
' ErIn and Subsidies add amounts either to the analysis lists or to the Aa totals. The analysis
' lists are the text columns of Analy and the amounts in AnalG, both at row AnalyLaatste. Aa is
' indexed by the number held in SL(1, 5), a ledger line and Per. Fase is updated between steps so
' that ErPres, called from each Catch, can report how far a failing method got. PrintDoc1
' configures the preview document CP and adds the header block from PrintKopTabel. It then adds
' either the analysis or the journal body, reflows, and hands the document to the Prev preview
' control.
Imports System.Threading
Imports C1.C1Preview
Imports C1.C1Report
Imports LogiSal.CustomControls
Imports LogiSal.DataClasses
Imports SelnoDor.GeneralFunctions


Partial Public Class Frm_05PrJourn
    Inherits Form

#Region " Public and Private SUBs"

    ''' <summary>
    ''' Adds column 3 of SL row slT, times Tek, to ledger line eT; a negative eT is clamped to 0.
    ''' </summary>
    Private Sub ErIn(eT As Integer, slT As Integer)
        Try
            If eT < 0 Then
                eT = 0
            End If
            Fase = 5
            ' A zero index is replaced by 1 so that it addresses Aa and the analysis row.
            ' Convert.ToInt32 throws on a non-numeric value, which lands in the Catch.
            If Convert.ToInt32(SL(1, 5)) = 0 Then
                SL(1, 5) = "1"
            End If
            Dim Sub14 As Double
            If Analyse Then
                Fase = 11
                AnalyLaatste = AnalyLaatste + 1
                Analy(1, AnalyLaatste) = IntegerToString(eT)
                Analy(2, AnalyLaatste) = SL(slT, 1)
                Analy(3, AnalyLaatste) = SL(1, 2)
                Analy(4, AnalyLaatste) = SL(1, 5)
                Analy(5, AnalyLaatste) = EmpDex(Tel)
                AnalG(0, AnalyLaatste) = Val(SL(slT, 3)) * Tek
                Fase = 17
                ' Rows named "eindeslip" are labelled "Subs" in the analysis.
                If SL(slT, 1) = "eindeslip" Then
                    Analy(2, AnalyLaatste) = "Subs"
                End If
            Else
                Fase = 131
                ' VB's And evaluates both operands, so BHP(7) is always converted even when
                ' Bestand is False.
                If Convert.ToInt32(BHP(7)) = 1 And Bestand Then
                    ' de debteuren of crediteurerkaart wordt bekeken
                    SL(1, 5) = "1"    ' het is een hoofdadministratie dus 1 OF hij slaat de gegevens op debiteur of crediteur op.
                End If
                ' Only the non-analysis path rounds to cents before applying Tek. For example,
                ' "12.344" with Tek = -1 adds -12.34.
                Aa(Convert.ToInt32(SL(1, 5)), eT, Per) += Math.Round(Val(SL(slT, 3)), 2) * Tek
                Getal = Aa(Convert.ToInt32(SL(1, 5)), eT, Per)
            End If
            ' For WNSWAOBASIS rows, column 14 is added unrounded on top of the main amount, into
            ' the same slot.
            If SL(slT, 5).Contains("WNSWAOBASIS") Then
                Sub14 = Val(SL(slT, 14))      ' kan ook negatief zijn.
                If Analyse Then
                    AnalG(0, AnalyLaatste) += Sub14 * Tek
                Else
                    Aa(Convert.ToInt32(SL(1, 5)), eT, Per) += Sub14 * Tek
                End If
            End If
        Catch ex As System.Exception
            ErModule = "Journaal - FrmPrJourn - SubErIn"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Posts SubBedrag twice, positively on ledger line Grt2(17) and negatively on Grt2(18), so the
    ''' two lines cancel. For example, 50 gives +50 and -50. In Aa the amount is not multiplied by
    ''' Tek, whereas in the analysis it is.
    ''' </summary>
    Public Sub Subsidies(ByVal SubBedrag As Double)
        Try
            Fase = 0
            ErBnaam = ""
            ' A zero amount returns before SubsidiesGeprint is set, so that flag only turns True
            ' for a real posting.
            If SubBedrag = 0 Then
                Exit Sub
            End If
            SubsidiesGeprint = True
            Fase = 3
            If Val(SL(1, 5)) = 0 Then
                SL(1, 5) = "1"
            End If
            Fase = 5
            GT = Grt2(17)
            If Analyse Then
                Fase = 7
                AnalyLaatste = AnalyLaatste + 1
                Analy(1, AnalyLaatste) = IntegerToString(GT)
                Analy(2, AnalyLaatste) = "Subs"
                Analy(3, AnalyLaatste) = SL(1, 2)
                Analy(4, AnalyLaatste) = SL(1, 5)
                Analy(5, AnalyLaatste) = EmpDex(Tel)
                AnalG(0, AnalyLaatste) = SubBedrag * Tek
            Else
                Fase = 13
                Aa(Convert.ToInt32(SL(1, 5)), GT, Per) += SubBedrag
            End If
            Fase = 21
            GT = Grt2(18)
            If Analyse Then
                Fase = 26
                AnalyLaatste = AnalyLaatste + 1
                Analy(1, AnalyLaatste) = IntegerToString(GT)
                Analy(2, AnalyLaatste) = "Subs"
                Analy(3, AnalyLaatste) = SL(1, 2)
                Analy(4, AnalyLaatste) = SL(1, 5)
                Analy(5, AnalyLaatste) = EmpDex(Tel)
                ' In analysis mode the second subsidy line carries the opposite signed amount.
                AnalG(0, AnalyLaatste) = SubBedrag * Tek * -1
            Else
                Fase = 417
                ' ErBnaam holds the index so that an error report shows which value failed to
                ' convert.
                ErBnaam = SL(1, 5)
                Aa(Convert.ToInt32(SL(1, 5)), GT, Per) += SubBedrag * -1
            End If
            Fase = 99
        Catch ex As System.Exception
            ErModule = "Journaal - FrmPrJourn - SubSubsidies"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while CtrlIsIn is True. A negative delta zooms out, and any other delta, zero
    ''' included, zooms in.
    ''' </summary>
    Private Sub FrmPrJourn_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel

        If Not CtrlIsIn Then Exit Sub

        If e.Delta < 0 Then
            Prev.PreviewPane.DoZoomOut()
            Exit Sub
        End If
        Prev.PreviewPane.DoZoomIn()

    End Sub

    Private Sub FrmPrJourn_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ReportFunctions.SetPreviewControlSize(Prev, Me)
    End Sub

    ''' <summary>
    ''' Header and footer are set before the body is filled. PrintKopTabel runs first so that its
    ''' title is the anchor for later "prev.bottom" positions. Reflow comes before the document is
    ''' handed to Prev.
    ''' </summary>
    Private Sub PrintDoc1()

        Try
            ErBnaam = ""
            Fase = 0
            EerstePeriode = True
            CP.DefaultUnit = UnitTypeEnum.Mm
            Fase = 711
            ' Set information on the report.
            CP.DocumentInfo.Title = "Renvofen "
            CP.DocumentInfo.Subject = "Journaal"

            ' Set to fit page width.
            Prev.PreviewPane.PrintOptions.PageScaling = PageScalingEnum.Page_X

            CP.PageLayout.PageSettings.Landscape = False
            CP.PageLayout.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4

            ' vraag het KopVoet op.
            GetHeaderFooterGegevens(Kop, False)

            ReportFunctions.SetHeaderFooter(CP, reportItems, Kop, Nothing)

            PrintKopTabel()

            If Analyse Then
                PrintAnalyse()
            Else
                PrintJournaal()
            End If
            CP.Reflow()
            Prev.Document = CP
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - Sub PrintDoc1"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' RGB builds an OLE colour value, which FromOle turns into pure green. It fills a 100 by 100
    ''' square at the top left of the paint surface.
    ''' </summary>
    Public Sub FromOle_Example(ByVal e As PaintEventArgs)
        Dim myColor As Color = ColorTranslator.FromOle(RGB(0, 255, 0))
        Using myBrush As New SolidBrush(myColor)
            e.Graphics.FillRectangle(myBrush, 0, 0, 100, 100)
        End Using
    End Sub

    ''' <summary>
    ''' Places a 7-point title at 20 mm by 20 mm. An optional employee line and an optional period
    ''' line follow, each 6 mm below the previous item.
    ''' </summary>
    Private Sub PrintKopTabel()

        Try
            ErBnaam = ""
            Fase = 0
            Dim Tit As New RenderText(CP)
            With Tit
                .Y = "20mm"
                .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                .X = "20mm"
                .Style.FontBold = True
                If Analyse Then
                    .Text = "ANALYSE JOURNAAL"
                Else
                    .Text = "JOURNAAL"
                End If
            End With
            CP.Body.Children.Add(Tit)

            If JPPop Then
                Dim label As New RenderText(CP)
                label.Y = "prev.bottom + 6mm"
                With label
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = False
                    .Text = "Alleen:   " & EmpNaam
                End With
                CP.Body.Children.Add(label)
            End If

            If Keuze <> 0 Then
                Dim label As New RenderText(CP)
                label.Y = "prev.bottom + 6mm"
                With label
                    .Style.Font = New Font(CP.Style.Font.FontFamily, 7)
                    .X = "20mm"
                    .Style.FontBold = True
                    ' Switching the thread culture to nl-NL gives Dutch short dates. The setting
                    ' stays on the thread after this method returns.
                    Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("nl-NL")
                    .Text = "Tijdvak van " & DDvan.ToShortDateString & " t/m " & DDtm.ToShortDateString
                End With
                CP.Body.Children.Add(label)
            End If

        Catch ex As System.Exception
            ErModule = "Journaal - FrmPrJourn - PrintKopTabel"
            ErPres()
        End Try

    End Sub

#End Region

End Class
