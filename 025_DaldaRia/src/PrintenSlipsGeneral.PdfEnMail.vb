' Builds salary-slip or cost-price PDFs with C1 print documents, one per employee or one combined
' file, optionally password-protected, and can record each generated file as a pending mail entry.
' The two entry functions loop over the specifications, create a fresh document per item, fill it
' through CreatePdfSlipFile or CreatePdfKostPrijs, get its file name from MaakNaamPdf and export
' it. Much of the work runs on module-level state (WgNr, WG, SV, Kop, instellingen). The progress
' marker Fase and the file name ErBnaam are kept in module state. When several employers are
' printed, the fill routines reload employer data and layout for each item before any section is
' written.
Imports C1.C1Preview
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports LogiSal.ReportFunctions

Partial Module PrintenSlipsGeneral

    ''' <summary>
    ''' Returns True when every file was written. With allePdfApart False it only exports the
    ''' caller's already-built report as one file. Otherwise it builds a separate PDF per item. It
    ''' returns False as soon as naming fails or any exception occurs; files exported before that
    ''' stay on disk.
    ''' </summary>
    Public Function SaveSalarisSpecificatieAsPdf(onderdeelSlipFiles As Boolean, list As List(Of objSalarisSpecificatie),
                                                 folder As String, report As C1PrintDocument, allePdfApart As Boolean,
                                                 Optional eenWerkNemer As Boolean = False, Optional VoorEss As Boolean = False,
                                                 Optional GeenWW As Boolean = False, Optional AfwWW As String = "") As Boolean
        ' Folder code handed to MaakNaamPdf for each item; it is "3" for ESS, "0" when VBLdoen is
        ' set, otherwise whatever BepaalOpbouwPdfbestand supplies.
        Dim PdfFolder As String = ""
        ' Created once and passed to MaakNaamPdf on every iteration, so whatever it accumulates is
        ' shared across all items of this call.
        Dim pdfExtensions As New List(Of String)
        Dim pdfNaam As String = Nothing

        ' Fase is raised step by step below as a progress marker, and ErBnaam later holds the path
        ' being written; both start cleared for this run.
        GeneralFunctions.Fase = 0
        GeneralFunctions.ErBnaam = ""

        'opbouwen programma
        If allePdfApart = False Then

            'alle slips in een pdf bestand
            If eenWerkNemer Then
                ' list(0) is read outside the Try block, so an empty list raises an exception to
                ' the caller instead of returning False.
                pdfNaam = folder & CreatebestandsNaam(list(0))
            Else
                ' folder is concatenated directly, so it must end with a path separator; folder
                ' "C:\Out\" with employer name "W1" gives "C:\Out\W1SalSpecs.pdf".
                pdfNaam = folder & list(0).werkGeversNaam & "SalSpecs.pdf"
            End If
            ' The combined document is exported as the caller built it; no per-item filtering or
            ' encryption applies in this branch.
            report.Export(pdfNaam)
            SaveSalarisSpecificatieAsPdf = True
            Exit Function
        End If

        'opbouwen onderdeel pdf's
        If VoorEss Then
            PdfFolder = "3"
        ElseIf LogiSalStartGeneral.VBLdoen Then
            PdfFolder = "0"
        Else
            'alle Profiel bestanden op de zelfde wijze bewaren
            If Not BepaalOpbouwPdfbestand(PdfFolder) Then
                SaveSalarisSpecificatieAsPdf = False
                Exit Function
            End If
        End If

        Try
            For Each Item In list
                Dim handtekening As RenderImage = PrintLogoExt()
                Dim reportpdf As New C1PrintDocument
                ' Default layout items are fetched per item, so each document starts from the
                ' defaults.
                Dim reportItems As ReportLayOutItems = reportFunctions.GetReportDefaultItems

                'Controle of we een kostprijs bestand moeten maken bij ess aansluiting
                If VoorEss = True And Item.EssEmpstatus <> 1 Then
                    Continue For
                End If

                ' Set for every item that passes the ESS filter; this method never resets it.
                EenPdfVoorEss = True

                SetGeneralSettingReport(reportpdf, reportItems)


                'printen en opbouwen datafiles
                GeneralFunctions.Fase = 51
                ' The same flag chooses both the content builder and the first argument to
                ' MaakNaamPdf, so slip and cost-price files are named in matching fashion.
                If onderdeelSlipFiles Then


                    GeneralFunctions.Fase = 53

                    CreatePdfSlipFile(reportpdf, reportItems, Item)
                    ' After this call pdfNaam is used as a name relative to folder, and a False
                    ' result aborts the whole run.
                    If MaakNaamPdf(True, Item, PdfFolder, pdfNaam, pdfExtensions) = False Then

                        SaveSalarisSpecificatieAsPdf = False
                        Exit Function
                    End If
                Else

                    GeneralFunctions.Fase = 55
                    CreatePdfKostPrijs(reportpdf, reportItems, Item)
                    If MaakNaamPdf(False, Item, PdfFolder, pdfNaam, pdfExtensions) = False Then

                        SaveSalarisSpecificatieAsPdf = False
                        Exit Function
                    End If
                End If
                GeneralFunctions.Fase = 58
                pdfNaam = folder & pdfNaam
                ' The full path is kept in ErBnaam so an error raised during export can be
                ' reported against this file.
                GeneralFunctions.ErBnaam = pdfNaam


                'encrypeer eventueel het bestand
                GeneralFunctions.Fase = 60
                ' Encrypts when the item has a password or an override is given, except in ESS
                ' mode or when GeenWW is set. With PdfWw "abc" and AfwWW "" the password is "abc";
                ' with AfwWW "x" it is "x" even if PdfWw is empty.
                If (Item.PdfWw <> "" Or AfwWW <> "") And Not VoorEss And GeenWW = False Then


                    'bestand encrypteren
                    GeneralFunctions.Fase = 61
                    'this way specifying PdfExportProvider explicitly
                    Dim pdfExport As Export.PdfExporter = TryCast(Export.ExportProviders.PdfExportProvider.NewExporter(), Export.PdfExporter)
                    GeneralFunctions.Fase = 62
                    pdfExport.Document = reportpdf

                    ' now setting pdf-specific params - password
                    GeneralFunctions.Fase = 63
                    If AfwWW <> "" Then
                        pdfExport.Security.UserPassword = AfwWW
                    Else
                        pdfExport.Security.UserPassword = Item.PdfWw
                    End If
                    ' Only a user password is set: opening needs it, editing content and
                    ' annotations is disallowed, copying stays allowed.
                    pdfExport.Security.AllowEditContent = False
                    pdfExport.Security.AllowEditAnnotations = False
                    pdfExport.Security.AllowCopyContent = True

                    ' don't show options dialog
                    pdfExport.ShowOptions = False

                    ' export report to PDF
                    GeneralFunctions.Fase = 65
                    pdfExport.Export(pdfNaam)

                Else
                    'Profiel niet encrypteren
                    GeneralFunctions.Fase = 70
                    reportpdf.Export(pdfNaam, True)
                End If
                GeneralFunctions.Fase = 99

            Next
        Catch ex As Exception
            ' Any exception ends the loop for all remaining items; the error context is set before
            ' ErPres is called.
            GeneralFunctions.ErModule = "PrintenSlips - PrintenSlipsGeneral - SaveSalarisSpecificatieAsPdf"
            GeneralFunctions.ErPres()
            SaveSalarisSpecificatieAsPdf = False
            Exit Function
        End Try

        SaveSalarisSpecificatieAsPdf = True

    End Function


    ''' <summary>
    ''' Exports one PDF per specification into Pad &amp; WgNr &amp; "\" and collects a mail entry
    ''' for each, then writes all entries to a single mail file. It returns True only after that
    ''' file is written. If naming fails it leaves the function with the default False and no mail
    ''' file. An exception also yields False after ErPres.
    ''' </summary>
    Public Function MailActiesMeerdereWerkNemers(onderdeelSlipFiles As Boolean, salarisSpecificaties As List(Of objSalarisSpecificatie), report As C1PrintDocument) As Boolean
        Dim PdfFolder As String = ""
        Dim pdfExtensions As New List(Of String)
        Dim pdfNaam As String = Nothing
        Try

            If BepaalOpbouwPdfbestand(PdfFolder) = False Then

                MailActiesMeerdereWerkNemers = False
                Exit Function
            End If
            Dim alleMailgegevens As New List(Of objMailGegevens)
            For Each Item In salarisSpecificaties

                Dim reportpdf As New C1PrintDocument
                Dim reportItems As ReportLayOutItems = Nothing

                'printen en opbouwen datafiles
                SetGeneralSettingReport(reportpdf, reportItems)

                If onderdeelSlipFiles Then

                    CreatePdfSlipFile(reportpdf, reportItems, Item)
                    If MaakNaamPdf(True, Item, PdfFolder, pdfNaam, pdfExtensions) = False Then
                        ' Exiting here skips writing the mail file, so none of the entries
                        ' gathered so far are recorded, although their PDFs already exist.
                        Exit Function
                    End If
                Else

                    CreatePdfKostPrijs(reportpdf, reportItems, Item)
                    If MaakNaamPdf(False, Item, PdfFolder, pdfNaam, pdfExtensions) = False Then
                        Exit Function
                    End If
                End If

                'versleuteld
                If onderdeelSlipFiles And Item.PdfWw <> "" Then
                    'bestand encrypteren

                    Dim pdfExport As Export.PdfExporter = TryCast(Export.ExportProviders.PdfExportProvider.NewExporter(), Export.PdfExporter)
                    pdfExport.Document = reportpdf

                    ' now setting pdf-specific params - password
                    pdfExport.Security.UserPassword = Item.PdfWw
                    pdfExport.Security.AllowEditContent = False
                    pdfExport.Security.AllowEditAnnotations = False
                    pdfExport.Security.AllowCopyContent = True
                    pdfExport.ShowOptions = False
                    ' When printVerschillendeWerkGevers is set, CreatePdfSlipFile has just set
                    ' WgNr to this item's employer number, so each file lands in that employer's
                    ' subfolder.
                    pdfExport.Export(Pad & WgNr & "\" & pdfNaam)

                Else
                    reportpdf.Export(Pad & WgNr & "\" & pdfNaam)
                End If

                Dim mailGegevens As New objMailGegevens

                ' Number "12" and surname "Jansen" give "12 Jansen"; Trim drops the leftover space
                ' when either part is empty.
                mailGegevens.WerkNemerNaam = (Item.werkNemerNummer & " " & Item.werkNemerAchterNaam).Trim
                mailGegevens.Email = Item.werkNemerEmail
                ' Must match the export path exactly, which is why the same expression is rebuilt
                ' here.
                mailGegevens.Attachment = Pad & WgNr & "\" & pdfNaam
                mailGegevens.WerkgeverNummer = Item.werkGeverNummer
                ' Entries start as not sent; the mail file records the pending state for later
                ' processing.
                mailGegevens.MailVerzonden = False

                alleMailgegevens.Add(mailGegevens)

            Next

            Dim schrijfMailGegevensNaarBestand As New objMailGegevens
            ' The option written with the file tells which kind of batch it is; the current login
            ' name is passed along with it.
            If onderdeelSlipFiles Then
                schrijfMailGegevensNaarBestand.WriteFile(alleMailgegevens, objMailGegevens.eOptie.MailOnderdeelsPdf, gebruiker.loginNaam)
            Else
                schrijfMailGegevensNaarBestand.WriteFile(alleMailgegevens, objMailGegevens.eOptie.MailPdfAlleWerkNemers, gebruiker.loginNaam)
            End If

            MailActiesMeerdereWerkNemers = True
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - MailActiesMeerdereWerkNemers"
            ErPres()
        End Try

    End Function
    ''' <summary>
    ''' Calls ModuleUitLijst with the module name, then saves the settings. Only when multiUser has
    ''' the one value tested here does it first copy the last-opened and ordering values from
    ''' instellingen into gebruiker.
    ''' </summary>
    Public Sub SluitPrintenSlips()
        Try
            ModuleUitLijst("PrintenSlips")

            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If
            ' Settings are written in both cases, after the optional copy.
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - SluitPrintenSlips"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Fills an empty document for one employee in a fixed order: signature image, header and
    ''' footer, employer reload when several employers are printed, optional employer frame, then
    ''' the content sections. Errors are reported through ErPres and the partly filled document is
    ''' left to the caller.
    ''' </summary>
    Public Sub CreatePdfSlipFile(ByRef reportPdf As C1PrintDocument, reportItems As ReportLayOutItems, item As objSalarisSpecificatie)
        Try
            'report met handtekeningplaats
            Dim handtekening As RenderImage = PrintLogoExt()
            ' PrintLogoExt may return Nothing; the image is only added when present.
            If handtekening IsNot Nothing Then
                reportPdf.Body.Children.Add(handtekening)
            End If

            ' The header text is SV(10) and SV(20), each trimmed and joined without a separator:
            ' "A " and " B" give "AB".
            GeneralFunctions.GetHeaderFooterGegevens(Kop,
                                                     Trim(SV(10)) & Trim(SV(20)),
                                                     "LogiSal® Salarisspecificatie", True)
            reportFunctions.SetHeaderFooter(reportPdf, reportItems, Kop, SV)
            GeneralFunctions.Fase = 15

            If printVerschillendeWerkGevers Then
                ' WgNr is set before LeesReserveringen receives it; it also decides the export
                ' folder in MailActiesMeerdereWerkNemers.
                WgNr = item.werkGeverNummer

                'Aanpassing LeesWerkgeverstam is gewijzigd omdat er beter gekeken moet worden welke onderdelen veranderd kunnen worden. 30062016
                LeesWgStam()
                GeneralFunctions.Fase = 17

                LeesReserveringen(WgNr)

                'bepaal layoutcode
                If WG(17).Length >= 3 Then
                    instellingen.layOutCode = ConvertToInt32(WG(17).Substring(0, 3))
                    If Val(instellingen.layOutCode) < 101 Or Val(instellingen.layOutCode) > 131 Then
                        instellingen.layOutCode = 101
                    End If
                Else
                    instellingen.layOutCode = 101
                End If
                GetLayout(instellingen.layOutCode)
            End If
            GeneralFunctions.Fase = 16

            ' The current layout array is passed to reportFunctions after any reload above, so the
            ' sections below use this employer's layout.
            reportFunctions.SlipFileLayout = SV

            'apart kader werkgever 
            If Val(SV(1)) = 1 Then
                reportFunctions.AddKader(reportPdf, SelnoDor.ReportFunctions.Onderdeel.Werkgever, True, Nothing)
            End If

            ' Sections are appended in this order, and elements positioned with "prev" place
            ' themselves relative to whatever was added just before them.
            GeneralFunctions.Fase = 18
            'basisgegevens
            PrintBasisGegevensSlipFiles(reportPdf, reportItems, item)
            'cumulatieven
            PrintBasisGegevensCumulatievenSlipFiles(reportPdf, reportItems, item)
            'werkgevergegevens
            PrintWerkGeverGegevens(reportPdf, reportItems, item)
            'werknemergegegevens
            PrintWerkNemerGegevens(reportPdf, reportItems, item)
            'slipgegevens
            PrintSlipGegevens(reportPdf, reportItems, item, 1)
            'reserveringen
            PrintReserveringsGegevens(reportPdf, reportItems, item)
            'snipperuren
            PrintSnipperUrenGegevens(reportPdf, reportItems, item)
            'eventuele boodschap van de werkgever
            PrintWgBoodschapOpSlip(reportPdf, reportItems, item)
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - CreatePdfSlipFile"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Pads WG(40) with "0" to at least 35 characters, so fixed-position reads cannot run past its
    ''' end. Character 9 sets Engels and character 6 sets SamenVoegen. For example "1" becomes "1"
    ''' followed by 34 zeros, so both flags are False. The reads of characters 0 and 4 in
    ''' PrintBasisGegevensCumulatievenSlipFiles also rely on this length.
    ''' </summary>
    Public Sub TaalActies()
        Try
            Fase = 0
            ErBnaam = ""
            Do While Len(WG(40)) < 35
                WG(40) = WG(40) & "0"
            Loop

            If WG(40).Substring(9, 1) = "1" Then Engels = True Else Engels = False
            If WG(40).Substring(6, 1) = "1" Then SamenVoegen = True Else SamenVoegen = False

        Catch ex As Exception
            ErModule = "PrintenSlips-PrintenSlipsGeneral-TaalActies"
            ErPres()
        End Try

    End Sub


    ''' <summary>
    ''' Cost-price counterpart of CreatePdfSlipFile: margins and a header without slip layout, then
    ''' the same per-employer reload, with LeesWgAfd called in addition, followed by the basic and
    ''' cost-price sections.
    ''' </summary>
    Private Sub CreatePdfKostPrijs(ByRef reportPdf As C1PrintDocument, reportItems As ReportLayOutItems, item As objSalarisSpecificatie)
        Try

            Fase = 0
            ErBnaam = ""

            ' reportItems is a ByVal parameter, so this reassignment affects only this routine;
            ' the caller's variable keeps its value.
            reportItems = reportFunctions.GetReportDefaultItems
            reportFunctions.SetReportMargins(reportPdf, reportItems)

            GeneralFunctions.GetHeaderFooterGegevens(Kop, False)
            reportFunctions.SetHeaderFooter(reportPdf, reportItems, Kop, Nothing)
            Fase = 612
            If printVerschillendeWerkGevers Then
                WgNr = item.werkGeverNummer
                'Aanpassing LeesWerkgeverstam is gewijzigd omdat er beter gekeken moet worden welke onderdelen veranderd kunnen worden. 30062016
                LeesWgStam()
                LeesReserveringen(WgNr)
                LeesWgAfd()

                'bepaal layoutcode
                If WG(17).Length >= 3 Then
                    instellingen.layOutCode = GeneralFunctions.ConvertToInt32(WG(17).Substring(0, 3))
                    If Val(instellingen.layOutCode) < 101 Or Val(instellingen.layOutCode) > 131 Then
                        instellingen.layOutCode = 101
                    End If
                Else
                    instellingen.layOutCode = 101
                End If
                GetLayout(instellingen.layOutCode)
            End If

            'printen en opbouwen datafiles
            PrintBasisGegevensKostPrijs(reportPdf, reportItems, item)

            PrintKostPrijsGegevens(reportPdf, reportItems, item, 1)

        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - CreatePdfKostPrijs"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Adds two tables: a one-cell title and, directly beneath it, a two-column list of cumulative
    ''' amounts. Every position, size, font and color is read from the SV layout strings. The row
    ''' counter i always holds the index of the last row written.
    ''' </summary>
    Public Sub PrintBasisGegevensCumulatievenSlipFiles(ByRef report As C1PrintDocument, reportItems As ReportLayOutItems, item As objSalarisSpecificatie)

        Dim i = 0
        Try
            Fase = 0
            ErBnaam = ""

            Dim cumulatievenAanwezig As New RenderTable

            ' SV(109) = "1" stacks the title under the previous element; otherwise it is placed at
            ' the absolute millimetre position SV(90), SV(91).
            If SV(109) = "1" Then
                cumulatievenAanwezig.X = "prev.x"
                cumulatievenAanwezig.Y = "prev.bottom+5mm"
            Else
                cumulatievenAanwezig.X = SV(90) & "mm"
                cumulatievenAanwezig.Y = SV(91) & "mm"
            End If
            ' The width is the sum of both column widths: SV(88) "40" and SV(89) "25" give "65mm".
            cumulatievenAanwezig.Width = (Convert.ToSingle(SV(88)) + Convert.ToSingle(SV(89))).ToString & "mm"

            GridInstellingen(cumulatievenAanwezig,
                             SV(98),
                             SV(99),
                             SV(95),
                             False)
            cumulatievenAanwezig.Style.FontName = SV(92)
            cumulatievenAanwezig.Style.FontSize = ConvertToInt32(SV(93))
            cumulatievenAanwezig.Style.FontBold = Convert.ToBoolean(ConvertToInt32(SV(96)))
            cumulatievenAanwezig.Style.FontItalic = Convert.ToBoolean(ConvertToInt32(SV(97)))
            cumulatievenAanwezig.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(94)))

            ' Engels, set in TaalActies, picks the English title.
            cumulatievenAanwezig.Cells(0, 0).Text = If(Engels, "Cumulative amounts", "Cumulatieven")
            report.Body.Children.Add(cumulatievenAanwezig)


            ' Uses "prev" coordinates, so it must be added right after the title table to sit
            ' beneath it.
            Dim Cumulatieven As New RenderTable
            Cumulatieven.X = "prev.x"
            Cumulatieven.Y = "prev.bottom"

            Cumulatieven.Width = (Convert.ToSingle(SV(88)) + Convert.ToSingle(SV(89))).ToString & "mm"

            Cumulatieven.Cols(0).Width = SV(88) & "mm"
            Cumulatieven.Cols(1).Width = SV(89) & "mm"

            GridInstellingen(Cumulatieven,
                             SV(106),
                             SV(107),
                             SV(103),
                             True)
            Cumulatieven.Style.FontName = SV(100)
            Cumulatieven.Style.FontSize = ConvertToInt32(SV(101))
            Cumulatieven.Style.FontBold = Convert.ToBoolean(ConvertToInt32(SV(104)))
            Cumulatieven.Style.FontItalic = Convert.ToBoolean(ConvertToInt32(SV(105)))
            Cumulatieven.Style.TextColor = ColorTranslator.FromOle(ConvertToInt32(SV(102)))

            'Cumulatieven

            Cumulatieven.Cells(i, 0).Text = item.heffingsLoonCumHeader
            Cumulatieven.Cells(i, 1).Text = item.heffingsLoonCum

            i += 1
            Cumulatieven.Cells(i, 0).Text = item.loonHeffingCumHeader
            Cumulatieven.Cells(i, 1).Text = item.loonHeffingCum

            ' Character 4 of WG(40) switches the labour-credit row on; character 0 switches the
            ' sick-days row on, but only when a value is present.
            If WG(40).Substring(4, 1) = "1" Then
                i += 1
                Cumulatieven.Cells(i, 0).Text = item.arbeidsKortingCumHeader
                Cumulatieven.Cells(i, 1).Text = item.arbeidsKortingCum
            End If
            i += 1
            Cumulatieven.Cells(i, 0).Text = item.loonDagenCumHeader
            Cumulatieven.Cells(i, 1).Text = item.loonDagenCum

            If WG(40).Substring(0, 1) = "1" And item.ziekteDagenCum <> Nothing Then
                i += 1
                Cumulatieven.Cells(i, 0).Text = item.ziekteDagenCumHeader
                Cumulatieven.Cells(i, 1).Text = item.ziekteDagenCum
            End If

            If item.erIsZvwLaag Then
                i += 1
                Cumulatieven.Cells(i, 0).Text = item.zvwCumHeader
                Cumulatieven.Cells(i, 1).Text = item.zvwCum
            End If

            'overige cumulatieven
            For Each regel In item.cumulatievenOverig
                i += 1
                Cumulatieven.Cells(i, 0).Text = regel.header
                Cumulatieven.Cells(i, 1).Text = regel.waarde
            Next

            'Opvullen cumulatieven
            If item.CumulatievenAantalRegels < item.basisGegevensAantalRegels And
                SV(108) = "1" Then
                For j As Integer = (i + 2) To item.basisGegevensAantalRegels
                    Cumulatieven.Cells(j, 0).Text = " "
                    Cumulatieven.Cells(j, 1).Text = " "
                Next
            End If

            ' Appended last, so the following section's "prev" positioning refers to this table.
            report.Body.Children.Add(Cumulatieven)
        Catch ex As Exception
            ErModule = "PrintenSlips - PrintenSlipsGeneral - PrintBasisGegevensCumulatievenSlipFiles"
            ErPres()
        End Try
    End Sub

End Module
