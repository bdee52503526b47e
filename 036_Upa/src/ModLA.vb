' Holds the shared state of the UPA part as public module fields, together with a start-up routine
' and small text, number and date helpers that read and write those fields rather than passing
' values around. StartDezeModule reads the settings files, calls BepaalUitvoerder to fix the
' Uitvoerder fields, and then uses UitvoerderFondscode to collect the matching product codes.
' AlleVarLeeg puts the run state back to empty text, zero and False before new work. LeesXML loads
' a file line by line into Ber and sets BerLaatste; ZoekInX then searches those lines and leaves
' the bounds of an element's text in P1 and P2. Many routines catch their own exceptions, set
' ErModule and call ErPres, so a failure is reported there instead of reaching the caller, and
' Fase is raised step by step to mark how far a routine got.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Module ModLA
    ''' <summary>
    ''' The four SW_ values are the Win32 ShowWindow show-command numbers for a hidden, normal,
    ''' maximized and minimized window.
    ''' </summary>
    Public Const SW_HIDE As Integer = 0
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_MINIMIZE As Integer = 6
    Public Const SW_MAXIMIZE As Integer = 3
    Public SchermOorspr As String
    Public MailBnaam(2) As String
    Public AllTheWay As Boolean
    Public TC As String
    Public Z As Integer
    Public DEZE As Integer
    Public Koppeling As Integer                  '0=Los 1 = Logibank
    Public Helpadres As String
    Public WgNaam As String
    Public OpenBestNaam As String
    Public Pvan As Integer
    Public Ptm As Integer
    Public DDvan As Date
    Public DDtm As Date
    Public DatumVan As String
    Public DatumTm As String
    Public Jaar As String
    Public Keuze As Integer
    Public Tel As Integer
    Public getal1 As Double
    Public Gt As Integer
    Public Grt2(25) As Integer
    Public Twee(10) As Double
    Public Drie(15) As Double
    Public Tek As Integer
    Public Pr(50, 6) As String
    Public SlLaatste As Integer
    Public Regels As Integer
    Public Cum(15) As Double
    Public ESja As Boolean                     'Ja als dit Email bericht wordt gebruikt
    Public EHper As Integer                     'Extra herhaling van laatste pagina. Voor overlap tussen pagina's bij C1report
    Public VanPag As Integer
    Public NaarPag As Integer
    Public EMstatus As String
    Public XMLmaken As Boolean
    Public XMLBapi As Boolean
    Public Officieel As Boolean
    Public XmlCP1 As String
    Public XmlCP2 As String
    Public TijdvakcodeDezeAangifte As String
    Public TotVerm As Double
    Public TotTwee As Double
    Public MA As Double
    Public SubTotl As Double
    Public XMLopslag As String
    ''' <summary>
    ''' Indexeer fills this from index 1 with matching file names and stores the count in
    ''' XLHlaatste. When more names match than it holds, it grows by ReDim Preserve, so the 101st
    ''' name makes the upper bound 200. AlleVarLeeg clears indexes 1 to 100 and no others.
    ''' </summary>
    Public XLHs(100) As String
    Public XLHlaatste As Integer
    Public XOpslagVolgNr As String
    Public UpaVolgnr(100) As Integer
    Public UpaVolgInXml As String

    Public TV(20, 1) As String      'Van en tm. tijdvak
    Public Inz(8) As String              'Xml vereist verzoek/inzendingMelding tav toev, wijz, antw etc
    Public XmlTijdstip As String
    Public DatAanvTv As String
    Public DatEindTv As String
    Public EmpT As Integer                'aantal in internen zoekopdracht is aantal al gevonden
    Public xContPers As String
    Public xTelnr As String
    Public TotGen As Double
    Public WgfSrTeller As Integer
    Public AangifteTijdvak As Integer       'Gekozen eerste tijdvak
    Public tijdvakNo As Integer             'Wordt in schrijfxml gebruikt. Welk tijdvak is bezig te verwerken
    Public employeeNo As Integer            'idem werknemer
    Public XmlMessId As String
    Public XEmpsMetCijfers As Integer ' het aantal werknemers die in XML verwerkt zijn
    'Alles voor correcte leestijd Xml LeesXML
    Public Oude2 As String
    Public X As String
    Public XKenmerk As String
    Public XJaarCorrKenmerk As String
    Public xEmail As String
    Public xUpaRelatie As String
    Public xUpaLeverancier As String
    Public LaTV(13, 1) As String
    Public wgAansluitnummer As String
    Public TempNr As Integer
    Public AangifteZien As String
    Public SpecAvTeller As Integer
    Public Status As String
    ''' <summary>
    ''' ZoekInX writes a "not found" message here when a search fails. A later successful search
    ''' does not clear it, so an older message can remain.
    ''' </summary>
    Public LTe As String    'Laags terug gevonden waarde
    Public JeZitInCorr As Boolean 'Als in correctie, dan true
    Public VanHist As Boolean
    Public Pft As Integer
    Public PrFouten(100) As String
    Public ReserveSRcode As String
    Public FataalFout As Boolean
    Public DataFout As Boolean
    Public Xom As String    'Leesxml zoekt verwijderingen in de xml. Die kunnen op 3 delen van xml stammen
    Public JaarCorr As Boolean  'Leesxml ontwijkt jaarbetaling hst 
    Public ErIsEenVerz As Boolean 'Is op 1 plaats bij Inlezen en hier in Vars
    Public UpdBlok As Boolean
    Public NULversie As Boolean ' xxx.xxx. 2021 Als Tv1 is 1 en jaar el 2020 dan true
    Public DoelPad As String    ' Pad naar bestanden bij verzenden. Normaal =  pad. DH-Db pad
    Public AantalRijen As Integer
    Public LAK As Integer       'LaatsteArrayKnm om 3 of 6 of 9 te kiezen in Sub PrFoutAdd
    Public SlipsInTijdvak As Boolean
    Public LftInMnd As Integer
    Public L1Fataal As Boolean ' Gaat leesxml door na L2 fout 228
    'Vars om leesxml te laten piepen zonder te mogen schrijven (submitten
    Public SofIV(5000) As String
    Public SofIVlaatste As Integer
    Public Xnr As Integer
    Public LzcLaatste As Integer
    ''' <summary>
    ''' After a successful ZoekInX, P1 is the position just after the first "&gt;" in the found line
    ''' and P2 is the position of the next "&lt;".
    ''' </summary>
    Public P1 As Integer
    Public P2 As Integer
    Public Z1 As Integer
    Public Z2 As Integer
    Public Z3 As Integer
    Public Z4 As Integer
    Public Z5 As Integer
    Public J1 As Integer
    Public J2 As Integer
    Public PerX As Integer
    Public EmpX As Integer
    Public EmpY As Integer
    Public EmpZ As Integer
    Public TeKorrigerenTV(13) As Integer
    Public CorrSaldo(13) As Double
    Public TA1 As Integer
    Public TA2 As Integer
    Public Co1 As Integer
    Public Co2 As Integer
    Public CorrX As Integer
    Public Ct As Integer
    Public ZoekSofi As String
    Public HistTelCorr As Boolean
    Public EmpIsVerz As Boolean
    Public Tweedekeer As Boolean
    Public VerschilTell As Boolean
    Public ETIngLbPh As Double
    Public ETBijdrZvw As Double
    Public ETWghZvw As Double
    Public WgIngLbPh As Double
    Public WgBijdrZvw As Double
    Public WgWghZvw As Double
    Public TellingFout As Boolean
    Public LaXmlGemaakt As Boolean 'Verschilt van XMLmaken.
    Public SjowLevNiet As Boolean
    Public BetKenmerk As String
    Public J As String
    Public Byzertje As Boolean
    Public EmpsDone(9999) As Boolean 'Hiermee bijhouden werknemers gezocht zijn bij lees XML 5016
    Public Pri1(9999) As Boolean
    Public PKCarBack As Boolean
    Public PKCarForw As Boolean
    Public AowInMnts As Integer
    Public LasTV As Integer     'Laatste geselecteerde tijdvak nr
    Public LasTler As Integer   'Laatste aangekruiste (geselecteerde) Tijdvak-List-Index
    Public DezeEmpIsUitDienst As Boolean
    Public ScriLa As Integer
    Public VanLaad As Boolean
    Public BuT As Integer
    Public BuY As Integer
    Public OptBulkKeuze As Integer
    Public KalderKeuze As Integer
    Public PCodelaatste As Integer
    ''' <summary>
    ''' StartDezeModule fills this from index 1 with distinct product codes for the chosen
    ''' Uitvoerder, and PCodelaatste holds the count. A 201st code raises an exception, which goes
    ''' to the error handler.
    ''' </summary>
    Public ProductCode(200) As String
    Public PA(150, 6, 1, 12) As Double
    Public PaGeteld(150, 1, 12) As Boolean
    Public ddPa(150, 1, 1, 12) As String
    Public HistDdPvvAanvang(150, 9999) As String
    Public Weekloners As Boolean
    Public PcodeA As String
    Public HInw(200, 2) As String
    Public HInwteller As Integer
    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public StartAlGedaan As Boolean
    Public PAvoorUPA As Boolean
    Public Soortvraag As Boolean ' true is ja nee vraag, false is gewoon melding
    Public InpBoxDefault As String ' inputbox heeft een default
    Public InpBoxAntw As String ' inputbox heeft een default
    Public UpaVersion As String '2019.1 staat voor 2019 1e versie.Veld kan nummers bevatten maar geen punten of andere tekens
    Public TestleveringUpa As Boolean ' Instelling wordt in Upa4 nadien gezet
    ''' <summary>
    ''' LeesBeroepCodes fills this from row 1 with the three comma-separated fields of each line, in
    ''' columns 0 to 2.
    ''' </summary>
    Public BBc(2000, 2) As String
    Public BBcLaatste As Integer    ' Laatst gevonden Code in Mod Upa4
    Public RegLn(1, 12) As Double   'Array voor weerspiegeling vorig tijdvak4
    Public VastOvereengekLoon(9999, 13) As Double 'Argument voor andere soort loonaangifte4
    Public UpaHeader1 As String             ' Verplicht in verzendXml
    Public UpaHeader2 As String             ' Verplicht in verzendXml
    Public Versie As String
    Public Tv4w As Boolean
    ''' <summary>
    ''' BepaalUitvoerder sets these five text fields together. UitvoerderFondscode is the upper-case
    ''' prefix that StartDezeModule compares with product codes.
    ''' </summary>
    Public UitvoerderKorteNaam As String
    Public UitvoerderKenmerk As String
    Public UitvoerderFondscode As String
    ''' <summary>
    ''' Within this module the UpaVoor flags are set to True and never set back to False, so a flag
    ''' set on an earlier call stays set.
    ''' </summary>
    Public UpaVoorPGB As Boolean
    Public InzendenViaLis As Boolean
    Public UpaVoorAGH As Boolean
    Public UpaVoorZW As Boolean
    Public UpaVoorAZL As Boolean
    Public UpaVoorTKP As Boolean
    Public UpaVoorCEN As Boolean
    Public UpaVoorSAG As Boolean
    Public UpaVoorCAP As Boolean
    Public UpaVoorPMT As Boolean
    Public FormKop As String
    Public HelpLink As String
    Public RijnBinnenv As Boolean
    Public OudeOvernieuwViaCorrectie As Boolean
    Public OudeOvernieuwViaAanvulling As Boolean
    Public SectorGrafi As Boolean
    Public TotTeBet(1, 12) As Double
    ''' <summary>
    ''' These arrays share the shape (0..1, 0..9999, 0..12). AlleVarLeeg resets a set of them in a
    ''' single triple loop, so a new array of this shape that needs a reset has to be added to that
    ''' loop.
    ''' </summary>
    Public LnLbPh(1, 9999, 12) As Double
    Public LnSV(1, 9999, 12) As Double
    Public LnTabBB(1, 9999, 12) As Double
    Public GpGrsl(1, 9999, 12) As Double
    Public VakBsl(1, 9999, 12) As Double
    Public OpgRchtVakbsl(1, 9999, 12) As Double
    Public OpnAvwb(1, 9999, 12) As Double
    Public OpbAvwb(1, 9999, 12) As Double
    Public ORT(1, 9999, 12) As Double
    Public VerstrAanv(1, 9999, 12) As Double
    Public LnInGld(1, 9999, 12) As Double
    Public WrdLn(1, 9999, 12) As Double
    Public LnOwrk(1, 9999, 12) As Double
    Public LnUBruto(1, 9999, 12) As Double
    Public IngLbPh(1, 9999, 12) As Double
    Public GrPMA(1, 9999, 12) As Double
    Public BijdrZvw(1, 9999, 12) As Double
    Public GrBijdrZvw(1, 9999, 12) As Double
    Public PrGebrAut(1, 9999, 12) As Double
    Public WrknBijdrAut(1, 9999, 12) As Double
    Public WghZvw(1, 9999, 12) As Double
    Public LvLpReg(1, 9999, 12) As Double
    Public LvLpRegToeg(1, 9999, 12) As Double
    Public Reisk(1, 9999, 12) As Double
    Public AantSV(1, 9999, 12) As Double
    Public AantVerlU(1, 9999, 12) As Double
    Public UrenVerlof(9999, 12, 4) As Double
    Public DivCod(1, 9999, 12) As String
    Public SofiDex(9999) As String
    Public VermoedFout As Boolean = False
    Public datumInDienst(9999, 13) As String
    Public datumUitDienst(9999, 13) As String
    Public GebdatAgg(9999, 12) As String
    Public GebdatEmp(9999) As String
    Public DIDAgg(9999, 12) As String
    Public DIDEmp(9999) As String
    Public DUDAgg(9999, 12) As String
    Public DUDEmp(9999) As String
    Public EmpAgg(9999, 13) As Boolean
    Public GG(100) As String
    Public XR2(10) As String
    Public XR3(15) As String
    ''' <summary>
    ''' BepaalTijdvakken fills M, vla and HJ from index 1. Index 0 is not used.
    ''' </summary>
    Public M(12) As String
    Public vla(13) As String
    Public HJ(2) As String
    Public SV(30) As String
    Public Scri(500) As String
    Public ScriptKop(5) As String
    Public Vw(13) As String
    Public AantUNormWk(9999, 13) As Double
    Public PtPerc(9999, 13) As Double
    Public Uurl(9999, 13) As String
    Public ArbDuur(9999, 13) As Double
    Public UrenInclOU(9999, 12) As Double
    Public UrenExclOU(9999, 12) As Double
    Public GewerkteUren(9999, 12) As Double
    Public DeeltijdSl153(9999, 12) As String
    Public UurloonSl181(9999, 12) As String
    Public Aower(9999, 12) As Boolean
    Public DitIsDetailhandel As Boolean = False
    ''' <summary>
    ''' LeesWgVoorUpa loads this from WG(33) with leading zeros removed, and SchrijfWgVoorUpa writes
    ''' it back to WG(33).
    ''' </summary>
    Public RelatienummerInWg As String = ""

    ''' <summary>
    ''' Start-up for the module: it reads the licence data, the day table, the cao data and the
    ''' funds, decides the Uitvoerder, and then builds the product-code list. Fase is raised after
    ''' each step, so its value when an exception reaches ErPres shows which step was running.
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            Fase = 3
            LeesLicentieGegevens()
            Fase = 5
            ErBnaam = "LeesDagenFix" : LeesDagenFix()       'Formaat dagenfix is VV/MM/2020
            Fase = 6
            Jaar = AP(33).ToString
            ' This is AP(3) times twelve plus AP(4). For example, the values 10 and 2 give 10 * 12
            ' + 2 = 122.
            AowInMnts = ConvertToInt32(AP(3) * 12 + AP(4))
            Fase = 8
            LeesCaoFix()
            Fase = 9
            LeesFondsen2006(False, "")        'Voor vrije levering ingrepen fonds
            ' BepaalUitvoerder must run before the loop below, because the loop compares against
            ' UitvoerderFondscode and BepaalUitvoerder is what sets it.
            BepaalUitvoerder()
            Fase = 10
            Fase = 11
            ' The list is rebuilt from an empty count. ProductCode entries above the new count
            ' keep their old text but are no longer counted.
            PCodelaatste = 0
            PAvoorUPA = False
            For Lz As Integer = 1 To LvpLaatste
                ' Codes shorter than six characters are skipped. Every fund code that
                ' BepaalUitvoerder sets is six characters long, so this check also keeps the
                ' Substring below inside the string.
                If Len(Lvp6(Lz, 4)) < 6 Then Continue For
                If Strings.InStr(Lvp6(Lz, 4), "*") Then Continue For
                ' Fout is reused here as a duplicate flag, where 1 means the code is already
                ' listed. The comparison is case sensitive, so two codes that differ only in case
                ' are both kept if they pass the prefix test.
                Fout = 0
                For N As Integer = 1 To PCodelaatste
                    If ProductCode(N) = Lvp6(Lz, 4) Then Fout = 1
                Next
                If Fout = 0 Then
                    ' Only the prefix is upper-cased for the comparison. With fund code "UPATKP",
                    ' "upatkp01" is kept and stored as written, while "UPAPGB01" is left out.
                    If Lvp6(Lz, 4).Substring(0, UitvoerderFondscode.Length).ToUpper = UitvoerderFondscode Then
                        PCodelaatste += 1 : ProductCode(PCodelaatste) = Lvp6(Lz, 4)
                    End If
                End If
            Next Lz
            Fase = 15
            ' For this multi-user setting value, the user's own opening, ordering, menu and
            ' start-screen preferences replace the stored ones.
            If instellingen.multiUser = "199959" Then      'Standaard waarden voor multi gebruiker
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If

        Catch ex As Exception
            ErModule = "UPA - ModLA - StartDezeModule"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Decides whether choice 9 appears in the prompt. It returns True from book year 2024 on; for
    ''' earlier years it returns True for one named office and False for all others. If boekJaar is
    ''' not a whole number, Convert.ToInt32 throws; there is no Try here, so the exception lands in
    ''' the handler of BepaalUitvoerder.
    ''' </summary>
    Private Function ShowUpaPmt() As Boolean

        If Convert.ToInt32(instellingen.boekJaar) >= 2024 Then
            Return True ' Upa PMT per 2024
        ElseIf instellingen.naamKantoor <> "RENVOFEN" Then
            Return False
        Else
            Return True ' Upa PMT per 2024
        End If
    End Function
    ''' <summary>
    ''' Picks the Uitvoerder from instellingen.keuzeMenu, or from the user's answer when the menu
    ''' code has no branch. It then fills the short name, identifier, fund code, form title and help
    ''' link for that choice.
    ''' </summary>
    Public Sub BepaalUitvoerder()               'Wordt dimensioneringen vanuit assm-ZWP gestart in ModLa  en Mod Upa4
        Try
            ' The rewrite from 75 to 79 is made in the settings themselves, so later readers of
            ' keuzeMenu see 79, and this call takes the AGH branch.
            If instellingen.keuzeMenu = "75" Then instellingen.keuzeMenu = "79" 'Toelaten zowel PGB en AGH in deze structuur indien beide
            If instellingen.keuzeMenu = "71" Then     'ZW - Zorg Welzijn
                UpaVoorZW = True
            ElseIf instellingen.keuzeMenu = "78" Then   'PGB
                UpaVoorPGB = True
            ElseIf instellingen.keuzeMenu = "79" Then      'Appel AGH
                UpaVoorAGH = True
            ElseIf instellingen.keuzeMenu = "80" Then      'AZL
                UpaVoorAZL = True
            ElseIf instellingen.keuzeMenu = "83" Then      'TKP
                UpaVoorTKP = True
            ElseIf instellingen.keuzeMenu = "84" Then       'CEN
                UpaVoorCEN = True
            ElseIf instellingen.keuzeMenu = "85" Then       'SAG
                UpaVoorSAG = True
            ElseIf instellingen.keuzeMenu = "86" Then       'CAP
                UpaVoorCAP = True
            ElseIf instellingen.keuzeMenu = "87" Then       'PMT
                UpaVoorPMT = True
            Else
                ' An unknown menu code leads to a prompt. InputBox returns an empty string when
                ' the user cancels, and that empty answer, like any answer without a branch of its
                ' own, selects TKP.
                MessBody = "Geen koppeling gevonden. Geef aan voor welke instantie: " & Environment.NewLine
                MessBody = MessBody & "1 = ZW  2 = PGB  3 = AGH  4 = AZL 5 = TKP  6 = CEN  7 = SAG  8 = CAP"
                If ShowUpaPmt() Then MessBody = MessBody & "  9 = PMT"

                MessKop = "LogiSal UPA"
                InpBoxDefault = "5"
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop)
                If InpBoxAntw = "3" Then
                    UpaVoorAGH = True   ' Appel
                ElseIf InpBoxAntw = "2" Then ' PGB
                    UpaVoorPGB = True
                ElseIf InpBoxAntw = "4" Then
                    UpaVoorAZL = True
                ElseIf InpBoxAntw = "5" Then
                    UpaVoorTKP = True     ' TKP
                ElseIf InpBoxAntw = "6" Then
                    UpaVoorCEN = True     ' Centric
                ElseIf InpBoxAntw = "7" Then
                    UpaVoorSAG = True     ' SAG
                ElseIf InpBoxAntw = "8" Then
                    UpaVoorCAP = True     ' CAP
                ElseIf InpBoxAntw = "9" Then
                    UpaVoorPMT = True     ' PMT
                Else
                    UpaVoorTKP = True     ' TKP
                End If
            End If
            ' When more than one flag is True, the order of this chain decides the result: ZW,
            ' PGB, AGH, AZL, TKP, CAP, CEN, SAG, PMT. In this chain CAP is tested before CEN and
            ' SAG, which differs from the menu-code chain above.
            If UpaVoorZW = True Then
                UitvoerderKorteNaam = "PZW"
                UitvoerderKenmerk = "PZW"
                UitvoerderFondscode = "UPAPZW"
                FormKop = "UPA voor Zorg Welzijn"
                HelpLink = "https://support.renvofen.nl/kennisbank/zorg-welzijn"
            ElseIf UpaVoorPGB = True Then
                UitvoerderKorteNaam = "PGB"
                UitvoerderKenmerk = "PGB"
                UitvoerderFondscode = "UPAPGB"
                FormKop = "UPA voor PGB"
                HelpLink = "https://support.renvofen.nl/kennisbank/pgb-pensioenaangifte"
            ElseIf UpaVoorAGH = True Then
                UitvoerderKorteNaam = "Appel"
                UitvoerderKenmerk = "AGH"
                UitvoerderFondscode = "UPAAGH"
                FormKop = "UPA voor Appel"
                HelpLink = "https://support.renvofen.nl/kennisbank/agh-logisal"
            ElseIf UpaVoorAZL = True Then
                UitvoerderKorteNaam = "AZL"
                UitvoerderKenmerk = "AZL"
                UitvoerderFondscode = "UPAAZL"
                FormKop = "UPA voor AZL"
                HelpLink = "https://support.renvofen.nl/kennisbank/azl-logisal"
            ElseIf UpaVoorTKP = True Then
                UitvoerderKorteNaam = "TKP"
                UitvoerderKenmerk = "TKP"
                UitvoerderFondscode = "UPATKP"
                FormKop = "UPA voor TKP"
                HelpLink = "https://support.renvofen.nl/kennisbank/tkp-logisal"
            ElseIf UpaVoorCAP = True Then
                UitvoerderKorteNaam = "CAP"
                UitvoerderKenmerk = "CAP"
                UitvoerderFondscode = "UPACAP"
                FormKop = "UPA voor CAP"
                HelpLink = "https://support.renvofen.nl/kennisbank/cap-logisal"
            ElseIf UpaVoorCEN = True Then
                UitvoerderKorteNaam = "CEN"
                UitvoerderKenmerk = "CEN"
                UitvoerderFondscode = "UPACEN"
                FormKop = "UPA voor CENTRIC"
                HelpLink = "https://support.renvofen.nl/kennisbank/centric-logisal"
            ElseIf UpaVoorSAG = True Then
                UitvoerderKorteNaam = "SAG"
                UitvoerderKenmerk = "SAG"
                UitvoerderFondscode = "UPASAG"
                FormKop = "UPA voor SAG"
                HelpLink = "https://support.renvofen.nl/kennisbank/centric-logisal"
            ElseIf UpaVoorPMT = True Then
                UitvoerderKorteNaam = "PMT"
                UitvoerderKenmerk = "PMT"
                UitvoerderFondscode = "UPAPMT"
                FormKop = "UPA voor PMT"
                HelpLink = "https://support.renvofen.nl/kennisbank/pmt-logisal"
            End If
        Catch ex As Exception
            ErModule = "Upa - ModLA - BepaalUitvoerder"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Scans the shared string X one character at a time. At the first character whose Asc value
    ''' lies outside the allowed ranges, it shows the position and the code in a warning box and
    ''' stops. The allowed values are 9 and the ranges 32–126, 128–157, 160–167, 192–214, 216–221,
    ''' 224–246 and 248–253, so a character with code 215 or 247, or a line feed (10), stops the
    ''' scan. X itself is not changed.
    ''' </summary>
    Public Sub CheckIso8859()                           'Alles in <> hoeft niet gecheckt . Gedetailleerd FC OOK
        Try
            If Len(X) = 0 Then Exit Sub
            Dim TL As Integer
            Dim PC As String
            Dim WR As Integer
            Dim FC As Integer = X.Length
            For TL = 1 To FC
                PC = Mid$(X, TL, 1)
                WR = Asc(PC)                            'Ascii waarde
                If Asc(PC) >= 32 And Asc(PC) <= 126 Then Continue For 'Gewone karakters 
                If Asc(PC) >= 128 And Asc(PC) <= 157 Then Continue For
                If Asc(PC) >= 160 And Asc(PC) <= 167 Then Continue For
                If Asc(PC) >= 192 And Asc(PC) <= 214 Then Continue For
                If Asc(PC) >= 216 And Asc(PC) <= 221 Then Continue For
                If Asc(PC) >= 224 And Asc(PC) <= 246 Then Continue For
                If Asc(PC) >= 248 And Asc(PC) <= 253 Then Continue For
                If Asc(PC) = 9 Then Continue For        'Zat een tab? Niet meer ontduiken dotabs
                ' TL is the 1-based position in X, the same counting that Mid$ uses. The shared
                ' Oude is reused to hold the message text.
                Oude = "Teken nr. " & IntegerToString(TL) & " :" & PC & " - Ascii " & IntegerToString(WR) & "  in XML bestand is fout: " & X
                MessKop = "Waarschuw Renvofen"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit For
            Next
        Catch ex As Exception
            ErModule = "UPA - ModLA - CheckIso8859"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Removes every dot from tx and pads the result with zeros on the left to twelve characters.
    ''' For example, "123.45.678" becomes "12345678" and then "000012345678". A longer result is not
    ''' cut, an empty input gives twelve zeros, and on an exception the input comes back unchanged.
    ''' </summary>
    Public Function LBnrZonderPunten(tx As String) As String           ' tx is lbnr
        Try
            Dim U As String = ""
            Dim S As Integer = 0
            For S = 1 To Len(tx)
                If Mid$(tx, S, 1) = "." Then
                Else
                    U = U & Mid$(tx, S, 1)
                End If
            Next
            Do While (Len(U) < 12)
                U = "0" & U
            Loop
            Return U
        Catch ex As Exception
            ErModule = "UPA - ModLA - LBnrZonderPunten"
            ErPres()
            Return tx
        End Try
    End Function
    ''' <summary>
    ''' Removes the dots the same way but adds no padding: "12.345.6" gives "123456", and an empty
    ''' string stays empty.
    ''' </summary>
    Public Function PuntenWeg(ff2 As String) As String
        Try
            Dim Ff As String = ""
            For V As Integer = 1 To Len(ff2)
                If Mid$(ff2, V, 1) = "." Then Continue For
                Ff = Ff & Mid$(ff2, V, 1)
            Next V
            Return Ff
        Catch ex As Exception
            ErModule = "UPA - ModLA - PuntenWeg"
            ErPres()
            Return ff2
        End Try
    End Function
    ''' <summary>
    ''' Runs a weighted modulo-11 check on the number and reports a failure by setting the shared
    ''' Fout to 1. Fout is never set to 0 here, so a 1 left from before the call is kept. Sofi is
    ''' passed ByVal, so the rebuilt text below stays local to this routine.
    ''' </summary>
    Public Sub sofiCheck(Sofi As String)                         'Weghalen zonder send is foutief.
        Try
            Dim n As Integer
            Dim Sn, Delen6 As Double
            Fase = 2
            ' Rebuilds the number from its first four characters, characters 5 and 6, and its last
            ' three. For a nine-character input this gives the same string back.
            Sofi = Strings.Left(Sofi, 4) & Mid$(Sofi, 5, 2) & Right(Sofi, 3)
            ' Digits 1 to 8 are weighted 9 down to 2, and Val gives 0 for a non-digit. For
            ' "111222333" the sum is 9+8+7+12+10+8+9+6 = 69.
            For n = 1 To 8
                Sn = Sn + Val(Mid$(Sofi, n, 1)) * (10 - n)
            Next
            Fase = 4
            ' Delen6 is the sum modulo 11. For the example, 69 - 6*11 = 3, which equals the last
            ' digit 3, so the number passes. A remainder of 10 cannot match a single digit, so it
            ' always fails.
            Delen6 = AfrondXDec(Sn - (Int(Sn / 11) * 11), 2)
            If Delen6 > 9 Then Fout = 1
            If Delen6 <> Val(Right(Sofi, 1)) Then Fout = 1
            ' A number that starts with 000 fails whatever its checksum is.
            If Strings.Left(Sofi, 3) = "000" Then Fout = 1
        Catch ex As Exception
            ErModule = "UPA - ModLA - Sub SofiCheck"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Removes underscores and keeps every other character: "123_45_678" becomes "12345678".
    ''' </summary>
    Public Function SofiLeeg(FF2 As String) As String
        Dim Ff As String = ""
        Try
            For V As Integer = 1 To Len(FF2)
                If Mid$(FF2, V, 1) = "_" Then Continue For
                Ff = Ff & Mid$(FF2, V, 1)
            Next V
            Return Ff
        Catch ex As Exception
            ErModule = "UPA - ModLA - Sofileeg"
            ErPres()
            Return FF2
        End Try
    End Function
    ''' <summary>
    ''' Collects the matching file names from the folder Pad &amp; WgNr into XLHs and sorts them in
    ''' ascending order. It then reads a number from the first name to set Tv4w. When no name
    ''' matches, XLHlaatste is 0 and Tv4w keeps its old value.
    ''' </summary>
    Public Sub Indexeer()                       'Standaard tmp-ber-krijg na zoekopdracht wordt xlh-index opgevuld
        Try
            Fase = 6
            Dim N As Integer
            Dim i As Integer
            Dim i2 As Integer
            Dim Lf As Integer                   'Positie van P
            Dim Lp As Integer
            N = 0
            XLHlaatste = 0
            ' Dir with a folder path starts a listing, and each Dir() call without arguments
            ' returns the next name. The listing ends when Dir returns an empty string.
            Dim KrijgIndex As String = Dir(Pad & WgNr & "\", FileAttribute.Normal).ToUpper
            Do While KrijgIndex <> ""
                If KrijgIndex <> "." And KrijgIndex <> ".." Then
                    ' The name must start with UPA and end with _UPA.XLH. Only the first name from
                    ' Dir is upper-cased. XLHs is enlarged when more names match than it can hold.
                    If KrijgIndex.Substring(0, 3) = "UPA" And Microsoft.VisualBasic.Right(KrijgIndex.ToUpper, 8) = "_UPA.XLH" Then
                        N = N + 1 : If N > UBound(XLHs) Then ReDim Preserve XLHs(N + 99)
                        XLHs(N) = KrijgIndex
                    End If
                End If
                KrijgIndex = Dir()
            Loop
            Fase = 9
            XLHlaatste = N
            Fase = 140
            If XLHlaatste > 0 Then
                If XLHlaatste > 1 Then
                    Fase = 120
                    ' An exchange sort: for each position i, any later name that compares smaller
                    ' is swapped into i, so XLHs(1) ends up holding the smallest name.
                    For i = 1 To XLHlaatste - 1
                        For N = i To XLHlaatste
                            If XLHs(N) < XLHs(i) Then
                                Oude = XLHs(i) : XLHs(i) = XLHs(N) : XLHs(N) = Oude
                            End If
                        Next
                    Next
                End If
                Fase = 150
                ' The search starts at the position of "TKP", or at 20 when the name has none. For
                ' "UPATKP05T_UPA.XLH", TKP starts at 4, the next P from position 5 is at 6, the
                ' next T from position 6 is at 9, and Substring(6, 2) gives "05", so Lp = 5.
                i = InStr(XLHs(1), "TKP")
                If i < 1 Then i = 20
                Lf = InStr(i + 1, XLHs(1), "P")
                i2 = InStr(i + 2, XLHs(1), "T")
                Lp = ConvertToInt32(XLHs(1).Substring(Lf, i2 - Lf - 1))
                ' Tv4w is True for a number from 14 to 59, so the example value 5 gives False.
                If Lp > 13 And Lp < 60 Then
                    Tv4w = True
                Else
                    Tv4w = False
                End If
            End If
            Fase = 199
        Catch ex As Exception
            ErModule = "UPA - ModLA - Indexeer"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Returns Ruw without its double-quote characters (Asc 34). It also sets Fase to 0 and then 41
    ''' and clears ErBnaam, so values a caller set there are overwritten; LeesXML calls this once
    ''' per line. A Nothing input fails on Length, and the Catch returns it unchanged.
    ''' </summary>
    Public Function AanhalingstekensWeg(Ruw As String) As String
        Try
            Fase = 0
            ErBnaam = ""
            Dim Mooi As String = ""
            Fase = 41
            For NN As Integer = 0 To Ruw.Length - 1
                If Asc(Ruw(NN)) = 34 Then Continue For
                Mooi = Mooi & Ruw(NN)
            Next NN
            Return Mooi
        Catch
            Return Ruw
        End Try
    End Function
    ''' <summary>
    ''' Fills Kop(1) to Kop(6) with blanks, or with the demo text when DemoVersie is True. It then
    ''' overwrites Kop(2), Kop(4) and Kop(6) with the office name, a fixed title and the current
    ''' date and time, so in demo mode the demo text remains in Kop(1), Kop(3) and Kop(5) only.
    ''' </summary>
    Public Sub DoeKopVoet() 'Afwerking kop en voet bij elk rapport
        Try
            Dim I As Integer
            For I = 1 To 6 : Kop(I) = " " : Next
            If DemoVersie = True Then
                For I = 1 To 6 : Kop(I) = "DEMONSTRATIE" : Next
            End If
            Kop(4) = "LogiSal® Salaris" : Lpos = 4
            Kop(2) = instellingen.naamKantoor
            Kpos = 2 : Kop(6) = Date.Now.ToString
        Catch ex As Exception
            ErModule = "UPA - DoeKopVoet" : ErPres()
        End Try
    End Sub
    Public Sub LeesBeroepCodes()
        '#Versie 19.1
        Dim n As Integer = 0
        Try
            Fase = 5556
            ' ErBnaam holds the full path, so an error report names the file. If the file is
            ' missing or has more than 2000 lines, the handler runs and BBcLaatste keeps its old
            ' value, because the assignment after the loop is never reached.
            ErBnaam = Pad & "upaberoepcodes.fix"
            Using sr As New IO.StreamReader(ErBnaam)
                While sr.EndOfStream = False
                    Dim BBcs As String() = sr.ReadLine.Replace("""", "").Split(","c)
                    ' Each line must have at least three comma-separated fields, otherwise the
                    ' error handler runs. BBcLaatste leaves out the last line, the end marker
                    ' (as "0,einde,0" in bouwberoepcodes.fix).
                    n = n + 1 : BBc(n, 0) = BBcs(0) : BBc(n, 1) = BBcs(1) : BBc(n, 2) = BBcs(2)
                End While
            End Using : BBcLaatste = n - 1
        Catch
            ErModule = "GeneralFunctions - LeesBeroepCodes"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Turns a Double into text with a point as the decimal sign and two decimals. Extra decimals
    ''' are cut, not rounded. If formatting fails, the plain ToString of the value comes back.
    ''' </summary>
    Public Function Mooigetal(ByVal invoer As Double) As String
        Try
            Dim Getal As String = invoer.ToString
            ' Double.ToString switches to exponent notation for very large or very small values.
            ' This branch rebuilds the text from Fix(invoer * 100), which is the value in
            ' hundredths cut toward zero. For 0.00005, that is Fix(0.005) = 0, which gives "0.00".
            If InStr(Getal, "E") > 0 Then ' Voorkom E+17 bij sort (datagridview.sort)
                Dim Negatief As Boolean = False
                If Fix(invoer * 100) < 0 Then Negatief = True
                ' A tiny value such as 1E-05 gives Fix(0.001) = 0 here, so the result is 0.00.
                Dim tx As String = DoubleToString(Math.Abs(Fix(invoer * 100)))
                ' From the hundredths: three or more digits give the first three digits, a point
                ' and the next two. Two digits give "0." followed by both, and one digit gives
                ' "0.0" followed by that digit. The sign is added back from Negatief.
                If Val(tx) >= 100 Then
                    tx = Strings.Left(tx & "     ", 3) & "." & Mid((tx & "     "), 4, 2)
                    Mooigetal = tx : If Negatief = True Then Mooigetal = "-" & Mooigetal
                    Exit Function
                End If
                If Val(tx) >= 10 Then
                    tx = Strings.Left(tx & "  ", 2)
                    Mooigetal = "0." & tx : If Negatief = True Then Mooigetal = "-" & Mooigetal
                    Exit Function
                Else
                    tx = Strings.Left(tx & " ", 1)
                    Mooigetal = "0.0" & tx : If Negatief = True Then Mooigetal = "-" & Mooigetal
                    Exit Function
                End If
            End If

            ' For normal notation, leading and trailing spaces are trimmed, and a comma decimal
            ' sign from the current culture is replaced by a point.
            Dim tx2 As String = Getal
            Do While Strings.Left(tx2, 1) = " " : tx2 = Right(tx2, Len(tx2) - 1) : Loop
            Do While Right(tx2, 1) = " " : tx2 = Strings.Left(tx2, Len(tx2) - 1) : Loop
            Dim p As Integer = InStr(tx2, ",") 'Vervang decimaal teken
            If p > 0 Then tx2 = Strings.Left(tx2, p - 1) & "." & Right(tx2, Len(tx2) - p) 'Voor sommige telefoon instellingen
            p = InStr(tx2, ".")
            ' One decimal gets a zero added and more than two are cut off: 2.5 gives "2.50",
            ' 3.14159 gives "3.14", 2.999 gives "2.99", and 7 gives "7.00".
            If p > 0 Then    'Zorg dat getal tenminste mooi uitziet met .00 erachter
                If p = Len(tx2) - 1 Then
                    tx2 = tx2 & "0"
                End If
                Dim dec As Integer = Len(tx2) - p
                If dec > 2 Then
                    tx2 = Strings.Left(tx2, Len(tx2) - (dec - 2))
                End If
            Else
                tx2 = tx2 & ".00"
            End If
            Return tx2
        Catch ex As Exception
            Return invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed whole-number text that ConvertToInt32 produces. If that conversion
    ''' throws, the plain ToString of the Double comes back instead.
    ''' </summary>
    Public Function MooiIntGetal(ByVal invoer As Double) As String
        Try
            Return Trim(ConvertToInt32(invoer).ToString)
        Catch ex As Exception
            Return invoer.ToString
        End Try
    End Function
    ''' <summary>
    ''' Keeps only the digits (Asc 48 to 57), stops after the tenth, and pads with zeros on the left
    ''' to ten characters. For example, "06-1234 5678" gives "0612345678" and "12-345" gives
    ''' "0000012345". Digits after the tenth are dropped.
    ''' </summary>
    Public Function TelNrTien(TelIn As String) As String
        Try
            Dim TelUit As String = ""
            Dim TelTus As String = Trim(TelIn)
            Dim I As Integer
            For I = 1 To Len(TelTus)
                If Asc(Mid$(TelTus, I, 1)) >= 48 And Asc(Mid$(TelTus, I, 1)) <= 57 Then
                    TelUit = TelUit & Mid$(TelTus, I, 1)
                    If Len(TelUit) >= 10 Then Exit For
                End If
            Next
            Do While Len(TelUit) < 10
                TelUit = "0" & TelUit
            Loop
            Return TelUit
        Catch ex As Exception
            Return TelIn
        End Try
    End Function
    ''' <summary>
    ''' Fills the month names, the two half-year ranges in HJ, the full-year range in J, and
    ''' thirteen period labels in vla from the DagenFix table.
    ''' </summary>
    Public Sub BepaalTijdvakken()
        Try
            Fase = 10
            Fase = 17
            M(1) = "Januari" : M(2) = "Februari" : M(3) = "Maart" : M(4) = "April" : M(5) = "Mei" : M(6) = "Juni"
            M(7) = "Juli" : M(8) = "Augustus" : M(9) = "September" : M(10) = "Oktober" : M(11) = "November" : M(12) = "December"
            HJ(1) = "0101 tm 3006" : HJ(2) = "0107 tm 3112" : J = "0101 tm 3112"
            ' Dagnr is raised by 2 before it is used, so period T reads DagenFix(8 + 2T) and
            ' DagenFix(9 + 2T). Period 1 uses entries 10 and 11, and period 13 uses entries 34 and
            ' 35.
            Dim Dagnr As Integer = 8
            For T As Integer = 1 To 13
                Dagnr = Dagnr + 2
                vla(T) = DoubleToString(T) & " = " & DagenFix(Dagnr) & " tm " & DagenFix(Dagnr + 1)
            Next
        Catch ex As Exception
            ErModule = "UPA - ModLA - BepaalTijdvakken" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the shared run state, including file names, the employer number, period data, XML
    ''' fields and the per-employee arrays, to empty text, zero or False before new work starts.
    ''' Several loops start at index 1, so index 0 of arrays such as GG, SofIV and XLHs keeps its
    ''' old value.
    ''' </summary>
    Public Sub AlleVarLeeg()
        Try
            Dim H, H1, H2 As Integer
            For H = 1 To 100
                GG(H) = ""
            Next
            LAK = 0
            Xnr = 0
            P1 = 0
            P2 = 0
            Z1 = 0
            Z2 = 0
            Z3 = 0
            Z4 = 0
            Z5 = 0
            PerX = 0
            EmpX = 0
            TA1 = 0
            TA2 = 0
            Co1 = 0
            Co2 = 0
            CorrX = 0
            Ct = 0
            ETIngLbPh = 0
            ETBijdrZvw = 0
            ETWghZvw = 0
            WgIngLbPh = 0
            WgBijdrZvw = 0
            WgWghZvw = 0
            TellingFout = False
            LaXmlGemaakt = False
            SjowLevNiet = False
            Tweedekeer = False
            VerschilTell = False
            BetKenmerk = ""
            EmpIsVerz = False
            LAK = 0
            Xnr = 0
            LzcLaatste = 0
            P1 = 0
            P2 = 0
            Z1 = 0
            Z2 = 0
            Z3 = 0
            Z4 = 0
            J1 = 0
            J2 = 0
            PerX = 0
            EmpX = 0
            EmpY = 0
            EmpZ = 0
            TA1 = 0
            TA2 = 0
            Co1 = 0
            Co2 = 0
            CorrX = 0
            Ct = 0
            ZoekSofi = ""
            HistTelCorr = False
            XmlMessId = ""
            For H = 1 To 10
                XR2(H) = ""
            Next
            For H = 1 To 15
                XR3(H) = ""
            Next
            AantalRijen = 0
            LAK = 0
            SlipsInTijdvak = False
            Oude2 = ""
            Leeftijd = 0
            LftInMnd = 0
            L1Fataal = False
            For H = 1 To 5000
                SofIV(H) = ""
            Next
            SofIVlaatste = 0
            TC = ""
            FN = 0
            DEZE = 0
            Koppeling = 0
            Oude = ""
            WgNr = ""
            For H = 1 To 950
                WG(H) = ""
            Next
            Bnaam = ""
            WgNaam = ""
            Keuze = 0
            For H1 = 1 To 10000
                EmpDex(H1) = ""
            Next
            EmpLaatste = 0
            For H = 1 To 150
                For H1 = 1 To 5
                    SL(H, H1) = ""
                Next
            Next
            Tel = 0
            For H = 1 To 25
                Grt2(H) = 0
            Next
            Getal = 0 : getal1 = 0 : Gt = 0 : Tek = 0
            Fase = 0 : ErBnaam = "" : ErModule = ""
            StarterAlGedaan = False
            For H = 1 To 10
                Twee(H) = 0
            Next
            For H = 1 To 15
                Drie(H) = 0
            Next
            For H = 1 To 50
                For H1 = 1 To 6
                    Pr(H, H1) = ""
                Next
            Next
            SlLaatste = 0 : Regels = 0
            For H = 1 To 15
                Cum(H) = 0
            Next
            EHper = 0
            emailTo = "" : emailOnderwerp = ""
            VanPag = 0 : NaarPag = 0 : EMstatus = "" : XMLmaken = False : XMLBapi = False : Officieel = False
            XmlCP1 = "" : XmlCP2 = ""
            TotVerm = 0 : TotTwee = 0 : MA = 0 : SubTotl = 0
            XMLopslag = ""
            For H = 1 To 100
                XLHs(H) = ""
            Next
            XLHlaatste = 0
            XOpslagVolgNr = ""
            For H = 1 To 20
                For H1 = 0 To 1
                    TV(H, H1) = ""
                Next
            Next
            For H = 1 To 8
                Inz(H) = ""
            Next
            Fout = 0
            XmlTijdstip = ""
            emailGemaakt = False
            DatAanvTv = "" : DatEindTv = ""
            EmpT = 0
            For H = 1 To 211
                Emp(H) = ""
            Next
            CBO = 0
            For H = 1 To 9
                For H1 = 0 To 30
                    ResStam(H, H1) = ""
                Next
            Next
            For H = 1 To 8
                For H1 = 0 To 100
                    LK(H, H1) = ""
                Next
            Next
            For H = 0 To 1
                For H1 = 0 To 12
                    TotTeBet(H, H1) = 0
                Next
            Next
            TotGen = 0
            For H = 1 To 13
                For H1 = 0 To 1
                    LaTV(H, H1) = ""
                Next
            Next
            Pvan = 0 : Ptm = 0 : DDvan = Nothing : DDtm = Nothing
            DatumVan = "" : DatumTm = ""
            WgfSrTeller = 0
            AangifteTijdvak = 0
            tijdvakNo = 0 : employeeNo = 0
            XmlMessId = ""
            ' This triple loop clears 25 arrays of 2 × 10000 × 13 = 260,000 cells each, about 6.5
            ' million assignments in all. DivCod is reset to the text "0" rather than to an empty
            ' string.
            For H = 0 To 1
                For H1 = 0 To 9999
                    For H2 = 0 To 12
                        LnLbPh(H, H1, H2) = 0
                        LnSV(H, H1, H2) = 0
                        LnTabBB(H, H1, H2) = 0
                        VakBsl(H, H1, H2) = 0
                        OpgRchtVakbsl(H, H1, H2) = 0
                        OpnAvwb(H, H1, H2) = 0
                        ORT(H, H1, H2) = 0
                        VerstrAanv(H, H1, H2) = 0
                        OpbAvwb(H, H1, H2) = 0
                        LnInGld(H, H1, H2) = 0
                        WrdLn(H, H1, H2) = 0
                        LnOwrk(H, H1, H2) = 0
                        LnUBruto(H, H1, H2) = 0
                        IngLbPh(H, H1, H2) = 0
                        GrPMA(H, H1, H2) = 0
                        BijdrZvw(H, H1, H2) = 0
                        PrGebrAut(H, H1, H2) = 0
                        WrknBijdrAut(H, H1, H2) = 0
                        WghZvw(H, H1, H2) = 0
                        LvLpReg(H, H1, H2) = 0
                        LvLpRegToeg(H, H1, H2) = 0
                        Reisk(H, H1, H2) = 0
                        AantSV(H, H1, H2) = 0
                        AantVerlU(H, H1, H2) = 0
                        DivCod(H, H1, H2) = "0"
                    Next
                Next
            Next
            For H = 1 To 9999
                For H1 = 0 To 12
                    For H2 = 0 To 4
                        UrenVerlof(H, H1, H2) = 0
                    Next
                Next
            Next
            XEmpsMetCijfers = 0
            Oude2 = "" : X = "" : XKenmerk = "" : XJaarCorrKenmerk = "" : xEmail = "" : xUpaRelatie = ""
            For H = 1 To 9999
                SofiDex(H) = ""
                EmpsDone(H) = False
                Pri1(H) = False
            Next
            For H = 0 To 13
                TeKorrigerenTV(H) = 0 : CorrSaldo(H) = 0
            Next
            TempNr = 0
            AangifteZien = ""
            SpecAvTeller = 0
            Status = ""
            LTe = ""
            JeZitInCorr = False
            VanHist = False
            For H = 1 To 100
                PrFouten(H) = ""
            Next
            Pft = 0
            ReserveSRcode = ""
            FataalFout = False
            VermoedFout = False
            DataFout = False
            Xom = ""
            JaarCorr = False
            ErIsEenVerz = False
            For H = 1 To 1000000
                Ber(H) = ""
            Next
            BerLaatste = 0
            For H = 0 To 9999
                For H1 = 0 To 13
                    datumInDienst(H, H1) = ""
                    datumUitDienst(H, H1) = ""
                Next
            Next
            UpdBlok = False
            DoelPad = ""
            PKCarForw = False : PKCarBack = False
            ' Uurl is reset to the text "0", the same way as DivCod above, while the other two
            ' arrays here are reset to the number 0.
            For H = 0 To 9999
                For H1 = 0 To 13
                    AantUNormWk(H, H1) = 0
                    ArbDuur(H, H1) = 0
                    Uurl(H, H1) = "0"
                Next
            Next
            Dim i, i2 As Integer
            For i = 0 To 9999
                For i2 = 0 To 12
                    UrenInclOU(i, i2) = 0 : UrenExclOU(i, i2) = 0 : GewerkteUren(i, i2) = 0
                    Aower(i, i2) = False
                Next
            Next

            Dim k As Integer
            For i = 0 To 150
                For k = 0 To 5
                    For Wn As Integer = 0 To EmpLaatste
                        For Tvk As Integer = 0 To 12
                            PA(i, k, Wn, Tvk) = 0 'Tv-BJ = 6 wordt opgevuld in LeesPaPa Binair omgezette vakantieuren/tv bij overname oude wn
                        Next Tvk
                    Next Wn
                Next k
            Next i

            For i = 0 To 150
                For k = 0 To 1
                    For Wn As Integer = 0 To EmpLaatste
                        For Tvk As Integer = 0 To 12
                            ddPa(i, k, Wn, Tvk) = ""
                        Next
                    Next
                Next k
            Next i

        Catch ex As Exception
            ErModule = "UPA - ModLA - AlleVarLeeg" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the text file XmlBnaam into Ber from index 1, one line per entry, with double quotes
    ''' removed and, unless Tabshouden is True, leading tabs and spaces too. BerLaatste gets the
    ''' line count. With Klein set, reading stops after 23 lines. Entries above the new BerLaatste
    ''' keep text from an earlier file unless AlleVarLeeg has cleared them.
    ''' </summary>
    Public Sub LeesXML(XmlBnaam As String, Optional Klein As Boolean = False, Optional Tabshouden As Boolean = False)
        Try
            Fase = 301 : ErBnaam = XmlBnaam
            Dim SrXL As Integer
            Fase = 302
            Using sr As New IO.StreamReader(ErBnaam)
                While sr.EndOfStream = False
                    SrXL = SrXL + 1
                    If Tabshouden = False Then
                        Ber(SrXL) = TabsWeg(AanhalingstekensWeg(sr.ReadLine))
                    Else
                        Ber(SrXL) = AanhalingstekensWeg(sr.ReadLine)
                    End If
                    If Klein = True And SrXL = 23 Then Fase = 307 : Exit While
                End While
            End Using
            Fase = 411
            ' If reading throws, this line is skipped, so BerLaatste keeps its old value while Ber
            ' may already hold some of the new lines.
            BerLaatste = SrXL
        Catch ex As Exception
            ErModule = "UPA - ModLA - LeesXML"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes leading tabs and spaces only; inner and trailing ones stay. A line made only of tabs
    ''' and spaces becomes an empty string.
    ''' </summary>
    Public Function TabsWeg(xmlInvoer As String) As String
        Try
            Dim xmlUit As String = xmlInvoer
            Do While Strings.Left(xmlUit, 1) = vbTab Or Strings.Left(xmlUit, 1) = " "
                xmlUit = Right(xmlUit, xmlUit.Length - 1)
            Loop
            Return xmlUit
        Catch ex As Exception
            ErModule = "UPA - ModLA - Function TabsWeg"
            ErPres()
            Return xmlInvoer
        End Try
    End Function

    ''' <summary>
    ''' DateDiff in months counts the month boundaries crossed and ignores the day. One month is
    ''' added when both dates fall on the same day of the month. For someone born on the 15th and
    ''' compared on the 15th three months later, the result is 3 + 1 = 4; compared on the 14th of
    ''' that month, it is 3. On an exception, Nothing gives 0.
    ''' </summary>
    Public Function AgeInMnd(DoB As Date, CompDat As Date) As Integer
        Try
            Dim AntMnts As Double = DateDiff(DateInterval.Month, DoB, CompDat)
            If DoB.Day = CompDat.Day Then AntMnts = AntMnts + 1 ' bij 1 mei geboren en op 1 jan, dan + 1 want het is de eerste maand.
            Return ConvertToInt32(AntMnts)
        Catch ex As Exception
            ErModule = "UPA - ModLA - Function TabsWeg" : ErPres() : Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first Ber line from Vanaf to Tot that contains Veld, or 0 when no
    ''' line matches or Vanaf is greater than Tot. Because Ber is filled from index 1, 0 cannot be a
    ''' real match. For the line "&lt;Code&gt;AB1&lt;/Code&gt;", P1 = 7 and P2 = 10, so Mid(line,
    ''' P1, P2 - P1) is "AB1". On a miss, P1 and P2 keep their earlier values.
    ''' </summary>
    Public Function ZoekInX(Veld As String, Vanaf As Integer, Tot As Integer) As Integer
        Try
            Dim i As Integer
            Dim Vnd As Integer = 0
            ZoekInX = 0
            For i = Vanaf To Tot
                If InStr(Ber(i), Veld) > 0 Then
                    Vnd = i : Exit For
                End If
            Next
            If Vnd = 0 Then
                LTe = "L2 Niet gevonden: " & Veld & " Vanaf " & IntegerToString(Vanaf) & " Tot " & IntegerToString(Tot)
            Else
                P1 = InStr(Ber(Vnd), ">") + 1
                P2 = InStr(P1, Ber(Vnd), "<")
            End If
            ZoekInX = Vnd
        Catch
            ZoekInX = 0
        End Try
    End Function

    ''' <summary>
    ''' Loads the employer record with LeesWgStam, then takes the relation number from WG(33) and
    ''' sets RijnBinnenv from WG(52).
    ''' </summary>
    Public Sub LeesWgVoorUpa()
        Try
            LeesWgStam()
            '#Versie 21.4 2021 Controle vereist op srCode/Wg  
            Dim SrCode As String
            Dim wgAansluitnr As String
            Fase = 70
            For i As Integer = 78 To 948 Step 30
                If WG(i).Length < 12 Then Continue For
                If WG(i).Substring(0, 7) = "SRCODE=" Then
                    SrCode = WG(i).Substring(7, 3)
                    Exit For
                End If
            Next
            Fase = 75
            For i As Integer = 50 To 900 Step 50
                If WG(i + 2).Length <= 5 Then Continue For
                If WG(i + 2).Substring(0, 6) = "UPAPZW" Then
                    wgAansluitnr = WG(i + 8)
                    Exit For
                End If
            Next

            ' Leading zeros are removed only when some other character remains. For example,
            ' "000123" becomes "123", while "0000" or an all-blank value stays as it is. Without
            ' this guard the loop would run out of characters and Substring would throw.
            RelatienummerInWg = WG(33)
            If RelatienummerInWg.Replace("0", "").Trim <> "" Then
                Do While RelatienummerInWg.Substring(0, 1) = "0"
                    RelatienummerInWg = RelatienummerInWg.Substring(1)
                Loop
            End If
            ' RijnBinnenv is first set to False, so it ends up True only when WG(52), in upper
            ' case, equals the fixed code.
            RijnBinnenv = False
            If UCase(WG(52)) = "UPAAZL-U0048-1084" Then
                RijnBinnenv = True
            End If
        Catch ex As Exception
            ErModule = "UPA - ModLA - LeesWgVoorUpa" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Puts RelatienummerInWg into WG(33) before SchrijfWgStam saves the record, so the stored
    ''' value has no leading zeros. LeesWgVoorUpa has to run first; otherwise WG(33) is overwritten
    ''' with whatever the field currently holds.
    ''' </summary>
    Public Sub SchrijfWgVoorUpa()
        Try
            WG(33) = RelatienummerInWg
            SchrijfWgStam()
        Catch ex As Exception
            ErModule = "UPA - ModLA - SchrijfWgVoorUpa" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a four-character string from the 36 characters A–Z and 0–9, using random bytes from
    ''' RNGCryptoServiceProvider.
    ''' </summary>
    Public Function GeneratePassword() As String
        Dim letters As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim numbers As String = "0123456789"
        Dim chats As String = letters & numbers
        Dim Tekst As New Text.StringBuilder
        Dim buf(0) As Byte
        ' Bytes at or above grens are drawn again so that each character is equally likely. 256
        ' Mod 36 = 4, so grens = 252 = 7 × 36, and the bytes 0–251 map seven times onto each of
        ' the 36 characters.
        Dim grens As Integer = 256 - (256 Mod chats.Length)
        Using rand As New Security.Cryptography.RNGCryptoServiceProvider
            For i As Integer = 1 To 4 ' 2023_12_01
                Do
                    rand.GetBytes(buf)
                Loop While buf(0) >= grens
                Dim RandNum As Integer = buf(0) Mod chats.Length
                Tekst.Append(chats.Substring(RandNum, 1))
            Next
        End Using
        Return Tekst.ToString
    End Function
    ''' <summary>
    ''' Builds the local date and time as yyyy-MM-ddTHH:mm:ss. Each two-digit part comes from adding
    ''' 100 and keeping the right two characters, so month 3 gives 103 and then "03". On an
    ''' exception, an empty string comes back.
    ''' </summary>
    Public Function DatumTijdVoorXml() As String
        Dim XmlMeldingEldatTijd As String = ""
        Try
            Dim XmlMeldingEldatTijd2 As String
            Dim hulp1 As Integer

            XmlMeldingEldatTijd2 = Year(Now).ToString & "-"
            hulp1 = Month(Now) + 100
            XmlMeldingEldatTijd2 = XmlMeldingEldatTijd2 & Microsoft.VisualBasic.Right(IntegerToString(hulp1), 2) & "-"
            hulp1 = Now.Day + 100
            XmlMeldingEldatTijd2 = XmlMeldingEldatTijd2 & Microsoft.VisualBasic.Right(IntegerToString(hulp1), 2) & "T"
            Fase = 9
            hulp1 = TimeOfDay.Hour + 100
            XmlMeldingEldatTijd2 = XmlMeldingEldatTijd2 & Microsoft.VisualBasic.Right(IntegerToString(hulp1), 2) & ":"
            hulp1 = TimeOfDay.Minute + 100
            XmlMeldingEldatTijd2 = XmlMeldingEldatTijd2 & Microsoft.VisualBasic.Right(IntegerToString(hulp1), 2) & ":"
            hulp1 = TimeOfDay.Second + 100
            XmlMeldingEldatTijd = XmlMeldingEldatTijd2 & Microsoft.VisualBasic.Right(IntegerToString(hulp1), 2)
        Catch ex As Exception
            ErModule = "UPA - ModLA - Sub DatumTijdInXml" : ErPres()
        End Try
        Return XmlMeldingEldatTijd
    End Function
    ''' <summary>
    ''' Turns the first two characters of Invoer into a two-digit code and returns it when it is one
    ''' of the fifteen listed values, otherwise "FF". Input shorter than two characters returns
    ''' "00". After conversion, a single digit is padded back to two, so a value that converts to 4
    ''' is checked as "04". A Nothing input fails on Length and, after the handler, returns an empty
    ''' string.
    ''' </summary>
    Public Function AardArbeidsverhouding(Invoer As String) As String
        Dim xOutgeval As String = ""
        Try
            Dim X1 As String = ""
            If Invoer.Length < 2 Then
                Return "00"
            Else
                X1 = ConvertToInt32(Invoer.Substring(0, 2)).ToString
                If X1.Length = 1 Then X1 = "0" & X1
            End If
            If X1 = "00" Or X1 = "01" Or X1 = "04" Or X1 = "06" Or X1 = "07" Or X1 = "11" Or
               X1 = "18" Or X1 = "21" Or X1 = "22" Or X1 = "23" Or X1 = "24" Or X1 = "79" Or
               X1 = "81" Or X1 = "82" Or X1 = "83" Then 'config tabel nodig in het algemeen als lijst
                xOutgeval = X1
            Else
                xOutgeval = "FF" 'Toegevoegde waarde niet toegestaan
            End If
        Catch ex As Exception
            ErModule = "UPA - Functie - AardArbeidsverhouding" : ErPres()
        End Try
        Return xOutgeval
    End Function
    ''' <summary>
    ''' Reorders day-month-year text by position into the last four characters, then characters 4
    ''' and 5, then the first two, joined by hyphens. "DD-MM-YYYY" becomes "YYYY-MM-DD" whatever
    ''' separators the input uses, and the result is not checked as a valid date.
    ''' </summary>
    Public Function ConvDdNaarXml(Invoer As String) As String
        Dim xOutgeval As String = ""
        Try
            xOutgeval = Microsoft.VisualBasic.Right(Invoer, 4) & "-" & Mid$(Invoer, 4, 2) & "-" & Strings.Left(Invoer, 2)

        Catch ex As Exception
            ErModule = "ModUPA - Functie -  ConvDdNaarXml" : ErPres()
        End Try
        Return xOutgeval
    End Function

End Module
