' Shared state and helpers for the annual statement module: public fields hold the employee
' selection, the statement data, the totals arrays and the logo settings that the module's
' routines read and write. Starter loads per-user screen settings, the help file path and the slip
' layouts. SluitJaaropgaaf later copies those settings back and writes them, so the two bracket a
' session. SetGeneralSettingReport prepares an A4 portrait document with default layout items,
' margins and header/footer. PrintLogo then adds a logo image to that document's body, placed from
' WG(17) or else from SV(180) to SV(184), with GetBreedteImage measuring a width in millimetres
' when none is given.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.ReportLayOutItems
Imports LogiSal.ReportFunctions
Imports LogiSalDataClasses

Module JaarOpgaafGeneral
    Public alleWerkNemers As Boolean = False
    Public alleenZonderEmail As Boolean = False
    Public NulOverslaan As Boolean = False
    Public WgdSocl As Double
    Public myHelpProvider As New HelpProvider
    Public listWerkNemers As New List(Of SelnoDor.objListWerkNemer)
    Public jaarOpgaveGegevens As New objJaarOpgave
    Public listJaarOpgaveGegevens As New List(Of objJaarOpgave)
    'voor het aanmaken van de jaaropgave
    Public cumulatieven(300, 60) As Double
    ''' <summary>
    ''' totalen has 61 slots, indexed 0 to 60, matching the second dimension of cumulatieven, which
    ''' holds 301 by 61 values.
    ''' </summary>
    Public totalen(60) As Double
    Public zfw As Double
    Public artiestKvr As Double
    Public autoZaak As Double
    Public autoZaakWerknemerBijdrage As Double
    Public LogoDoen As String
    Public LogoLeft As String
    Public LogoTop As String
    Public LogoBreed As String
    Public LogoNaam As String
    Public VlgsModel As Boolean

    Public Sub Starter()
        Try
            Fase = 0
            ErBnaam = ""

            ' Initialiseer scherminstellingen
            If instellingen.multiUser = "199959" Then
                ' Only when the multi-user setting has this value are the remembered
                ' employer/employee choices, button layout and start screen taken from the user
                ' record; otherwise instellingen keeps its own values.
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

            Fase = 848
            ' The help file is looked up in the Pad folder.
            myHelpProvider.HelpNamespace = Pad + "lshelp13.chm"

            LeesLayoutSlips()

        Catch myEx As Exception
            ErModule = "Jaaropgaaf - JaarOpgaafGeneral - Starter"
            ErPres()
        End Try
    End Sub

    Public Sub SluitJaaropgaaf()
        Try
            Fase = 0
            ErBnaam = ""

            'verwijder Module uit de Moduleslijst

            ModuleUitLijst("JaarOpgaaf")
            'vul schermgeg opslaan 
            If instellingen.multiUser = "199959" Then
                ' Five settings are copied back for the user; KnoppenHoofdmenu is loaded in
                ' Starter but not copied back here.
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If

            ' The settings file is written with gebruiker in every case, not only in the
            ' multi-user branch.
            instellingen.WriteFile(gebruiker)
        Catch myEx As Exception
            ErModule = "Jaaropgaaf - JaarOpgaafGeneral - SluitJaaropgaaf"
            ErPres()
        End Try
    End Sub

    Public Sub PrintLogo(ByRef report As C1.C1Preview.C1PrintDocument, reportItems As SelnoDor.ReportLayOutItems, item As LS_JaarOpgaaf.objJaarOpgave)
        Try
            Fase = 0
            ErBnaam = ""
            Dim myImage As C1.C1Preview.RenderImage
            Fase = 3
            ' LogoDoen starts at "0", so no WG(17) logo is printed unless its flag reads "1".
            LogoDoen = "0"

            ' Only a WG(17) value longer than 18 characters is parsed; a shorter one leaves
            ' LogoDoen at "0" and falls through to the SV settings below.
            If WG(17).Length > 18 Then
                If WG(17).IndexOf(";") = -1 Then
                    Fase = 207
                    ' Without semicolons the layout is fixed-width: character 3 is the flag, 4-8
                    ' the left offset, 9-13 the top offset and from 14 on the file name, e.g.
                    ' "xxx10001500020logo.bmp" gives flag "1", left "00015", top "00020", file
                    ' "logo.bmp"; the width is then measured from the image.
                    LogoDoen = WG(17).Substring(3, 1)
                    LogoLeft = WG(17).Substring(4, 5)
                    LogoTop = WG(17).Substring(9, 5)
                    LogoNaam = Pad & WgNr & "\" & WG(17).Substring(14).Trim
                    LogoBreed = GetBreedteImage(LogoNaam)
                Else
                    Fase = 312
                    ' With semicolons the fields are, in order: a value kept in Oude, the flag,
                    ' left, top, width in mm and the file name; fewer than six fields throw and
                    ' end in the handler.
                    Dim myWgLogoGegevens() As String = WG(17).Split(";"c)
                    Oude = myWgLogoGegevens(0)
                    LogoDoen = myWgLogoGegevens(1)
                    LogoLeft = myWgLogoGegevens(2)
                    LogoTop = myWgLogoGegevens(3)
                    LogoBreed = myWgLogoGegevens(4)
                    LogoNaam = Pad & WgNr & "\" & myWgLogoGegevens(5)
                End If
                If LogoNaam = Nothing Then LogoDoen = "0"
            End If

            Fase = 103
            myImage = New C1.C1Preview.RenderImage
            Fase = 105
            ' A WG(17) logo takes precedence; the SV settings apply only when WG(17) is too short
            ' or its flag is not "1". A WG(17) logo whose file is missing prints nothing and does
            ' not fall back.
            If WG(17).Length > 18 And LogoDoen = "1" Then
                Fase = 128
                If LogoDoen = "1" Then
                    If IO.File.Exists(LogoNaam) Then
                        ErBnaam = "Logonaam " & LogoNaam
                        myImage.Image = Image.FromFile(LogoNaam.Replace("\", "/"))
                        myImage.X = CStr(ConvertToInt32(LogoLeft)) & "mm"
                        myImage.Y = CStr(ConvertToInt32(LogoTop)) & "mm"
                        myImage.Width = LogoBreed & "mm"
                        report.Body.Children.Add(myImage)
                    End If
                End If
            Else
                Fase = 126
                ' SV(180) switches the fallback logo on, SV(183) is its file under Pad, SV(182)
                ' the X and SV(181) the Y offset in mm, and SV(184) the width.
                If SV(180) = "1" Then 'Logo printen
                    If IO.File.Exists(Pad & SV(183)) Then
                        ErBnaam = "Logonaam " & SV(183)
                        myImage.Image = Image.FromFile((Pad & SV(183)).Replace("\", "/"))
                        myImage.X = SV(182).Trim & "mm"
                        myImage.Y = SV(181).Trim & "mm"
                        ' A width of 0, including text Val reads as 0, means the width is measured
                        ' from the image instead.
                        If Val(SV(184)) = 0 Then
                            LogoBreed = GetBreedteImage(Pad & SV(183))
                            myImage.Width = LogoBreed & "mm"
                        Else
                            myImage.Width = SV(184).Trim & "mm"
                        End If
                        report.Body.Children.Add(myImage)
                    End If
                End If
            End If
        Catch exc As Exception
            ErModule = "Jaaropgaaf - General - PrintLogo"
            ErPres()
        End Try
    End Sub

    Public Function GetBreedteImage(logoNaam As String) As String
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 1
            Dim fileName As String = logoNaam
            ErBnaam = logoNaam
            ' A missing file gives "0", so the caller gets a zero width rather than an error.
            If Not IO.File.Exists(fileName) Then Return "0"
            Fase = 2
            ' The pixel width times 0.2646 is rounded and returned as text used as millimetres,
            ' e.g. 400 px gives 105.84, returned as "106".
            GetBreedteImage = Math.Round(Image.FromFile(fileName.Replace("\", "/")).Width * 0.2646).ToString

        Catch myEx As Exception
            ErModule = "Jaaropgaaf - General - GetBreedteImage"
            ErPres()
            Return "0"
        End Try
    End Function

    Public Sub SetGeneralSettingReport(ByVal reportFunctions As SelnoDor.ReportFunctions, ByRef report As C1.C1Preview.C1PrintDocument, ByRef reportItems As SelnoDor.ReportLayOutItems)

        report.DocumentInfo.Title = "LogiSal Jaaropgaaf"
        report.DocumentInfo.Subject = "Jaaropgaaf  "

        report.PageLayout.PageSettings.Landscape = False
        report.PageLayout.PageSettings.PaperKind = Printing.PaperKind.A4

        ' reportItems is ByRef and replaced by the defaults here, so the margins and header/footer
        ' below, and the caller, all use the new items.
        reportItems = reportFunctions.GetReportDefaultItems

        reportFunctions.SetReportMargins(report, reportItems)

        ' Kop is passed with the trimmed SV(10) and SV(20) joined together, before SetHeaderFooter
        ' reads it on the next line.
        GetHeaderFooterGegevens(Kop, Trim(SV(10)) + Trim(SV(20)), "LogiSal® Jaaropgaaf", True)
        reportFunctions.SetHeaderFooter(report, reportItems, Kop, SV)

    End Sub

End Module
