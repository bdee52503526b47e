Imports System.Runtime.CompilerServices
Imports C1.C1Preview
Imports C1.C1Preview.Export
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Partial Module PrintenSlipsGeneral

    ''' <summary>
    ''' Writes the heading block of one specification: an optional title, then employer, employee
    ''' and period lines in bold, then two empty lines. fontBold is set again before each line, so
    ''' earlier settings on reportItems do not decide the style.
    ''' </summary>
    Public Sub PrintBasisGegevensKostPrijs(ByRef report As C1PrintDocument,
                                            reportItems As ReportLayOutItems,
                                           item As objSalarisSpecificatie)
        Try
            Fase = 0
            ErBnaam = ""
            Dim profmessage As String
            ' When multiUser has this value, the title setting comes from the logged-in user;
            ' otherwise the installation-wide setting is used.
            If instellingen.multiUser = "199959" Then
                profmessage = gebruiker.slipIdPrinten
            Else
                profmessage = instellingen.SlipIDPrinten
            End If

            ' An unset or empty setting skips the title entirely, so the block then starts with
            ' the employer line.
            If profmessage <> Nothing Then
                'PROFORMAB
                reportItems.fontBold = True
                ' Only the length of the setting picks the heading: 8 or more characters gives the
                ' proforma heading, and anything shorter gives the cost price heading. Both stamp
                ' the current date and time of printing.
                If profmessage.Length >= 8 Then
                    reportFunctions.AddText(report, reportItems, "PROFORMA BEREKENING SALARIS     geprint: " & Now.ToShortDateString & " " & Now.ToShortTimeString)
                Else
                    reportFunctions.AddText(report, reportItems, "KOSTPRIJS OPSTELLING SALARIS     geprint: " & Now.ToShortDateString & " " & Now.ToShortTimeString)
                End If

                reportItems.positionToPreviousControl = True
                reportFunctions.AddLegeRegel(report, reportItems, 2)
            End If

            'User info werkGever en werkNemer
            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Werkgever: " & item.werkGeverNummer & " " & item.werkGeversNaam)

            reportItems.fontBold = True
            reportFunctions.AddText(report, reportItems, "Werknemer: " & item.werkNemerNummer & " " & item.werkNemerNaam)

            reportItems.fontBold = True
            ' The period line combines the period number date, the period date and the number of
            ' wage days from the specification.
            reportFunctions.AddText(report, reportItems, "Periode: " & item.periodeNummerDatum & " Periodedatum: " & item.periodeDatum & " Loondagen: " & item.aantalLoonDagen)
            reportFunctions.AddLegeRegel(report, reportItems, 2)

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintBasisGegevensKostPrijs"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The cost price lines of one specification as a table below the basic data; tableTeller
    ''' gives each specification in one document its own table name.
    ''' </summary>
    Public Sub PrintKostPrijsGegevens(ByRef report As C1PrintDocument,
                                      reportItems As ReportLayOutItems,
                                      item As objSalarisSpecificatie,
                                      tableTeller As Integer)
        Try
            Fase = 0
            ErBnaam = ""
            reportItems.tableName = "TabelKostPrijs" & tableTeller
            ' Five columns, 165 mm wide in total. The header and alignment arrays below follow the
            ' same column order: label, description, base, percentage or count, amount.
            reportItems.tableColumnWidths = {"25mm", "65mm", "25mm", "25mm", "25mm"}
            ' Engels switches the header texts to English; the cell contents are written as they
            ' are in either case.
            reportItems.tableColumnHeaders = {"", If(Engels, "Description", "Omschrijving"), If(Engels, "Base", "Grondslag"),
                                              If(Engels, "% or Nr", "% of aantal"), If(Engels, "Amount", "Bedrag")}
            reportItems.alignment = {AlignHorzEnum.Left, AlignHorzEnum.Left, AlignHorzEnum.Right, AlignHorzEnum.Right, AlignHorzEnum.Right}
            reportItems.tableHeaderFontBold = True
            reportItems.fontBold = False
            reportItems.positionToPreviousControl = True
            reportFunctions.AddTable(report, reportItems)

            ' Data rows start at 1, one row per cost price line, in the order of
            ' item.kostPrijsGegevens.
            Dim row As Integer = 1
            For Each regel As objKostPrijsGegevens In item.kostPrijsGegevens
                reportFunctions.FillTableCell(report, reportItems.tableName, regel.label, row, 0, True)
                reportFunctions.FillTableCell(report, reportItems.tableName, regel.kpomschr, row, 1)
                reportFunctions.FillTableCell(report, reportItems.tableName, regel.grondSlag, row, 2)
                reportFunctions.FillTableCell(report, reportItems.tableName, regel.percentageAantal, row, 3)
                reportFunctions.FillTableCell(report, reportItems.tableName, regel.bedrag, row, 4)
                row += 1
            Next
            ' MMteller grows by 5 for each value of row, which counts from its start value of 1.
            ' For example, three cost price lines leave row at 4 and add 20.
            MMteller += row * 5
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintKostPrijsGegevens"
            ErPres()
        End Try
    End Sub


    Public Function GetNewPdfFileName(iskostprijsSpecificatie As Boolean) As String
        GetNewPdfFileName = ""
        Dim Per As String
        Try
            Fase = 0
            ErBnaam = ""

            ' Position 11 of WG(40) picks the naming scheme. A value of 1 uses the BSN from Emp(9)
            ' with dots removed, 2 uses name parts, and anything else uses the employer and
            ' employee numbers. Each scheme ends with the period from SL(1, 2).
            If AddCharToString(WG(40), " ", 11, StartPosition.Left, 0).Substring(10, 1) = "1" Then
                Per = Emp(9).Replace(".", "").Trim & "P" & SL(1, 2) & ".pdf"
            ElseIf AddCharToString(WG(40), " ", 11, StartPosition.Left, 0).Substring(10, 1) = "2" Then
                Dim emp2 As String
                ' Emp(2) is brought to a length of 50 and then cut at fixed places: characters 0
                ' to 8 form one part and character 10 onward the next. Character 9 is not used.
                emp2 = AddCharToString(Emp(2), " ", 50, StartPosition.Left, 0)
                Per = Emp(1).Trim & "-" & emp2.Substring(0, 9).Trim & "-" & emp2.Substring(10).Trim & "-" & "P" & SL(1, 2) & ".pdf"
            Else
                Per = "W" & WgNr & "E" & EmpNr & "P" & SL(1, 2) & ".pdf"
            End If

            ' The "KP_" prefix is added only when the flag is False; a True flag returns the name
            ' unchanged.
            If Not iskostprijsSpecificatie Then
                Per = "KP_" & Per
            End If
            GetNewPdfFileName = Per
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintSubsidieGegevensKostPrijs"
            ErPres()
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Beide in een pdf
    ''' </summary>
    Public Sub CreatePdfAndEmeelFile(isKostprijsSpecificatie As Boolean,
                                     c1PrintDocument As C1PrintDocument,
                                     werkNemer1OfGever2 As String,
                                     Optional copyToEmployer As Boolean = False)
        Dim mailGegevens As New objMailGegevens
        ' Content may be copied but not edited or annotated in every export that goes through this
        ' exporter. These settings are made before the Try, outside its catch.
        Dim exporter = TryCast(ExportProviders.PdfExportProvider.NewExporter, PdfExporter)
        exporter.Document = c1PrintDocument
        exporter.ShowOptions = False
        exporter.Security.AllowEditContent = False
        exporter.Security.AllowEditAnnotations = False
        exporter.Security.AllowCopyContent = True
        ' The logo, when one is returned, is appended to the document body before any export runs.
        Dim renderedImage = PrintLogoExt()
        If renderedImage IsNot Nothing Then c1PrintDocument.Body.Children.Add(renderedImage)
        Try

            Dim bestaneNaam As String
            ' The file name, subject and body text depend on two things: the specification kind
            ' and whether this is the employer's combined copy.
            If isKostprijsSpecificatie Then
                If copyToEmployer Then
                    bestaneNaam = WgNr & "_Salarisspecificaties.pdf"
                    ' With a chosen period, the period goes before the extension. For example,
                    ' employer 12 and period 3 give "12_SalarisspecificatiesPeriode3.pdf".
                    If periodeKeuze > 0 Then
                        bestaneNaam = bestaneNaam.Substring(0, bestaneNaam.Length - 4) & "Periode" & periodeKeuze & ".pdf"
                    End If
                    mailGegevens.Onderwerp = bestaneNaam
                    mailGegevens.BodyTekst = "Bijgaand uw bestand met salarisspecificaties: " & bestaneNaam
                Else

                    bestaneNaam = GetNewPdfFileName(isKostprijsSpecificatie)
                    mailGegevens.Onderwerp = "Salarisspecificatie " & bestaneNaam

                    mailGegevens.BodyTekst = "Bijgaand uw bestand met salarisspecificaties: " & bestaneNaam
                End If
            Else
                If copyToEmployer Then
                    bestaneNaam = WgNr & "_Kostprijsspecificatie(s).pdf"
                    mailGegevens.Onderwerp = bestaneNaam
                    mailGegevens.BodyTekst = "Bijgaand uw bestand met kostprijsspecificaties: " & bestaneNaam
                Else

                    bestaneNaam = GetNewPdfFileName(isKostprijsSpecificatie)
                    mailGegevens.Onderwerp = "kostprijsspecificatie " & bestaneNaam
                    mailGegevens.BodyTekst = "Bijgaand uw bestand met kostprijsspecificaties: " & bestaneNaam
                End If

            End If

            ' The stored employee password in Emp(38) is used without asking only for a direct
            ' copy to the employee of this kind. Because And does not short-circuit, Emp(38) is
            ' read even when an earlier check is False.
            If isKostprijsSpecificatie And Not copyToEmployer And werkNemer1OfGever2 = "1" And Emp(38).Trim() <> "" Then
                exporter.Security.UserPassword = Emp(38)
                exporter.Export(Pad & WgNr & "\" & bestaneNaam)
            Else
                If copyToEmployer Then
                    ' WG(40) is padded so that position 40 can be read. A "1" there makes the
                    ' export use the saved password in WG(39) without showing the dialog.
                    If WG(40).Length < 40 Then WG(40) &= Space(40)
                    Dim ww As String = WG(39)
                    If WG(40).Substring(39, 1) <> "1" Then
                        ww = AskAndSavePassword()
                    End If

                    exporter.Security.UserPassword = ww
                    exporter.Export(Pad & WgNr & "\" & bestaneNaam)
                Else
                    ' An empty entry exports through the document's own Export without a password,
                    ' and any other entry protects the file.
                    Dim ww As String = Interaction.InputBox("Geef wachtwoord of leeg", "Wachtwoord").Trim()
                    If ww = "" Then
                        c1PrintDocument.Export(Pad & WgNr & "\" & bestaneNaam, True)
                    Else
                        exporter.Security.UserPassword = ww
                        exporter.Export(Pad & WgNr & "\" & bestaneNaam)
                    End If

                End If
            End If


            ' Fase records progress, so an error report shows how far the routine got: 50 after
            ' the export and 99 at the end.
            Fase = 50
            ' The attachment path is built the same way as the export path above, so it points to
            ' the file just written.
            mailGegevens.listAttachments.Add(Pad & WgNr & "\" & bestaneNaam)

            ' The argument is either a code or an address. "1" takes the employee address Emp(26),
            ' "2" takes the employer address WG(10), and any other value is used as the address
            ' itself.
            If werkNemer1OfGever2 = "1" Then
                mailGegevens.Email = Emp(26).Trim()
            ElseIf werkNemer1OfGever2 = "2" Then
                mailGegevens.Email = WG(10).Trim()
            Else
                mailGegevens.Email = werkNemer1OfGever2
            End If

            Dim l As New List(Of objMailGegevens)
            l.Add(mailGegevens)

            mailGegevens.WriteFile(l, objMailGegevens.eOptie.InPdf, gebruiker.loginNaam)
            Fase = 99
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - MailActiesEenPdf"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Expects text of the form key=value and returns the trimmed value. Nothing, blank text, no
    ''' "=" or more than one "=", or an empty value all give "EmailWithPdf". For example, " x =
    ''' Print " returns "Print".
    ''' </summary>
    Private Function GetSlipMethod(wg44 As String) As String
        Dim defaultReturn = "EmailWithPdf"
        If If(wg44, "").Trim = "" Then Return defaultReturn
        Dim parts = wg44.Split("="c)
        If UBound(parts) <> 1 Then Return defaultReturn
        Dim slipMethod = parts(1).Trim()
        If slipMethod.Length = 0 Then Return defaultReturn
        Return slipMethod

    End Function

    ''' <summary>
    ''' Shows the password dialog filled with the saved password and returns the trimmed entry. It
    ''' does not check how the dialog was closed. The employer file is written once, and only when
    ''' the ask flag or the stored password changed.
    ''' </summary>
    Private Function AskAndSavePassword() As String
        Using t = New frm_PdfWachtwoord()
        t.txtWw.Text = WG(39).Trim()
        t.ShowDialog()
        t.txtWw.Text = t.txtWw.Text.Trim()

        Dim iwg40 As String = If(t.ChkNietVragen.Checked, "1", "0")
        Dim writeFile As Boolean = False
        ' Reads position 40 of WG(40), so WG(40) must already be at least 40 characters long.
        ' CreatePdfAndEmeelFile pads it before calling this method.
        If WG(40).Substring(39, 1) <> iwg40 Then
            WG(40) = VervangDeelString(WG(40), 40, iwg40)
            writeFile = True
        End If
        ' A changed password is stored in WG(39) only when the save box is checked; otherwise it
        ' applies to this export alone.
        If t.txtWw.Text <> WG(39) And t.chkOpslaan.Checked Then
            WG(39) = t.txtWw.Text
            writeFile = True
        End If

        If writeFile Then SchrijfWgStam()

        Return t.txtWw.Text
        End Using
    End Function

    ''' <summary>
    ''' Sets A4 portrait and the document info, then replaces thisReportItems with the defaults and
    ''' applies the margins. Because thisReportItems is ByRef, any settings the caller made on it
    ''' beforehand are lost.
    ''' </summary>
    Public Sub SetGeneralSettingReport(ByRef thisReport As C1PrintDocument, ByRef thisReportItems As ReportLayOutItems)
        Try
            thisReport.DocumentInfo.Title = "LogiSal "
            thisReport.DocumentInfo.Subject = "Prints  "
            thisReport.PageLayout.PageSettings.Landscape = False
            thisReport.PageLayout.PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
            thisReportItems = reportFunctions.GetReportDefaultItems()
            reportFunctions.SetReportMargins(thisReport, thisReportItems)

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintSlipFile - SetGeneralSettingReport"
            ErPres()
        End Try
    End Sub

    Private Sub KostPrijsBijzondereInhoudingenForReport(ByRef printTeller As Integer, slipTeller As Integer, ByRef inhNr As Integer)
        Try
            Fase = 0
            ErBnaam = ""
        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintSlipFile - KostPrijsBijzondereInhoudingenForReport"
            ErPres()
        End Try
    End Sub

    Private Sub KostPrijsWerkgeversDelenBijzonderForReport(ByRef printTeller As Integer, slipTeller As Integer, ByRef inhNr As Integer)
        Try
            Fase = 0
            ErBnaam = ""

        Catch ex As Exception
            ErModule = "PrintenSlips - frm_PrintSlipFile - KostPrijsWerkgeversDelenBijzonderForReport"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the employer record and then the data that later slip code uses, in this order:
    ''' layout, language, wage codes, reservations and departments.
    ''' </summary>
    Public Sub GetAlgemeneGegevens()
        Try
            Fase = 312
            Oude = WgNr
            LeesWgStam()

            Dim layOutCode As Int32
            ' The layout code comes from the user setting, the installation setting, or the first
            ' three digits of WG(17). With an installation setting of one character, 100 is
            ' subtracted from those digits; with no setting, the digits are used as they are.
            If instellingen.multiUser = "199959" And gebruiker.slipIdPrinten <> Nothing Then
                layOutCode = gebruiker.layOutCode
            Else
                If instellingen.SlipIDPrinten <> Nothing Then
                    If instellingen.SlipIDPrinten.Trim.Length > 1 Then
                        layOutCode = instellingen.layOutCode
                    Else
                        If WG(17).Length >= 3 Then layOutCode = ConvertToInt32(WG(17).Substring(0, 3)) - 100
                    End If
                Else
                    If WG(17).Length >= 3 Then layOutCode = ConvertToInt32(WG(17).Substring(0, 3))
                End If
            End If

            ' Any code outside 101 to 130 falls back to 101, including 0 when WG(17) is too short.
            ' For example, WG(17) starting with "205" gives 105 with a one-character setting, but
            ' with no setting it gives 205 and then 101.
            If layOutCode < 101 Or layOutCode > 130 Then layOutCode = 101
            GetLayout(layOutCode)
            TaalActies()
            Fase = 20
            LeesLoonKode(WgNr)
            Fase = 30
            LeesReserveringen(WgNr)
            Fase = 40
            LeesWgAfd()
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenslipsGeneral -  GetAlgemeneGegevens"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the bookings of the current employee's slip file in turn and adds one DS entry per
    ''' booking, holding the file name and SL(1, 4). DSteller is not reset here, so calls for
    ''' several employees add to the same list.
    ''' </summary>
    Public Sub KiesSlip()
        Dim BoekN As Integer
        Try
            Fase = 0
            ErBnaam = ""
            BoeknEind = False
            LeesSlipFile(WgNr, EmpNr)
            Do Until BoeknEind
                BoekN = BoekN + 1
                LeesBoeking(BoekN)
                ' The "LEEG" booking marks the end and is not added to DS.
                If SL(1, 1) = "LEEG" Then BoeknEind = True : Exit Do
                DSteller = DSteller + 1
                DS(DSteller, 1) = WgNr & "EM" & EmpNr & ".dat"
                DS(DSteller, 2) = SL(1, 4)
            Loop

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenslipsGeneral - KiesSlip"
            ErPres()
        End Try
    End Sub

    Public Sub KiesSlipPer()
        Dim BoekN As Integer
        Dim Selected As Boolean = False
        Try
            Fase = 0
            ErBnaam = ""
            BoeknEind = False
            LeesSlipFile(WgNr, EmpNr)
            Do Until BoeknEind
                Selected = False
                BoekN = BoekN + 1
                LeesBoeking(BoekN)
                If SL(1, 1) = "LEEG" Then
                    BoeknEind = True
                Else
                    ' A booking is kept only for the chosen period and, when SpecsVanAfd is
                    ' non-zero, only for that department.
                    If ConvertToInt32(SL(1, 2)) = periodeKeuze Then Selected = True
                    If SpecsVanAfd <> 0 Then
                        If ConvertToInt32(SL(1, 5)) <> SpecsVanAfd Then Selected = False
                    End If

                    ' The employee record is read only when one of the two filters needs it.
                    If AlleenZonderEmail Or AlleenZonderESS Then LeesEmpStam()

                    If AlleenZonderEmail Then
                        ' An address counts as present when it contains both "@" and "." After
                        ' this check, the without-email filter keeps only employees whose address
                        ' fails it.
                        If Emp(26).Trim.Length <> 0 AndAlso (Emp(26).IndexOf("@") <> -1 And Emp(26).IndexOf(".") <> -1) Then
                            Selected = False
                        End If
                    End If

                    'dit kan veranderen bij communicatie via ESS
                    If AlleenZonderESS Then
                        ' With the without-ESS filter active, a Less value of 1 drops the booking.
                        If sociaalInformatie.Less = 1 Then Selected = False
                    End If

                    If Selected Then
                        DSteller = DSteller + 1
                        DS(DSteller, 1) = WgNr & "EM" & EmpNr & ".dat"
                        DS(DSteller, 2) = SL(1, 4)
                    End If
                End If
            Loop

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - KiesSlipPer"
            ErPres()
        End Try
    End Sub

End Module
