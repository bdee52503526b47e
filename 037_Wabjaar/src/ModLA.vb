' Holds the shared state and helper routines for a yearly wage-declaration run. Many public fields
' and fixed-size arrays are read and written directly by the routines here and elsewhere, and most
' of them are indexed by a sequence number, a period or a line number. StartDezeModule loads
' licence data, fix files and Jaar from AP. AlleVarLeeg clears the state before a new run, and
' VulTijdvakken turns WG(21) into period tables. LeesXML loads a file into Ber line by line so
' that ZoekInX can find a tag and leave its text bounds in P1 and P2. The rest converts strings:
' it strips dots, quotes, underscores and leading whitespace, pads numbers, applies the
' eleven-test to a SOFI number and builds a 16-digit payment reference with a mod-11 check digit.
' Most routines catch their own exceptions; the larger ones set ErModule and call ErPres, while
' the small string helpers return their input unchanged.
Imports SelnoDor
Imports SelnoDor.GeneralFunctions
Imports System.IO

Module ModLA
    ''' <summary>
    ''' Show-state codes in the numbering used by the Windows ShowWindow call: 0 hides, 1 shows
    ''' normally, 3 maximizes and 6 minimizes.
    ''' </summary>
    Public Const SW_HIDE = 0
    Public Const SW_NORMAL = 1
    Public Const SW_MAXIMIZE = 3
    Public Const SW_MINIMIZE = 6
    Public SchermOorspr As String
    Public Z, DEZE, Koppeling As Integer
    Public WgNaam As String
    Public OpenBestNaam As String
    Public Pvan, Ptm, Keuze, Tel As Integer 'PeriodeVanTot, Keuze, aantal EH op grootboekrek.
    Public getal1 As Double
    Public Gt, Tek As Integer       'Grootboeketiket

    Public Grt2(25) As Integer              'Rayonaar totalen opslag aanvang jaar. Geïndexeerd op volgnummer van het totaal.
    Public EHB(1000, 15) As String       'Loongegevens    1. Naam  2. Datum  3. Omschrijving 4.Teller 5.Uren 6.Periode 7 Grootboek
    Public SB(1000, 5) As String          'Subtotalen
    Public Pr(50, 6) As String                'Print fouten potjes
    ''' <summary>
    ''' SBlaatste and EHBlaatste hold the last filled row of SB and EHB. AlleVarLeeg sets both to 0
    ''' on every call, but it blanks the array rows themselves only when VanHist is False.
    ''' </summary>
    Public SBlaatste As Integer
    Public EHBlaatste As Integer
    Public SlLaatste As Integer
    Public Regels As Integer    'Aantal regels in opdracht omschrijving, keuring, bankboek of op totaal.
    Public ESja As Boolean

    Public DDvan, DDtm As Date
    Public DatumVan, DatumTm As String
    Public Jaar As String
    ''' <summary>
    ''' VulTijdvakken fills rows 0-13, each with two 5-character slices of WG(21) followed by "/"
    ''' and Jaar. AlleVarLeeg blanks rows 1-13 only when LaSerie is False, so row 0 survives every
    ''' reset.
    ''' </summary>
    Public LaTV(13, 1) As String     'Wanneer lopende loonaangifte, in XmlAangifteTijdvak staat de laatste lonaangifte. In LaTV zitten de 12 tijdvakverzoeken
    'en de start en eindatums van het lopende tijdvak. 

    Public Cum(15) As Double
    Public EHper As Integer
    Public VanPag, NaarPag As Integer
    Public EMstatus As String
    Public XMLmaken, XMLBapi, Officieel As Boolean
    Public XmlCP1 As String 'Identificeert loonaangiftepakket aangifte.
    Public XmlCP2 As String
    Public XmlAangTijdvak As String       'Zit in Ber  Verzendtijdvak waarop wij nu aangeven
    Public TijdvakNaam As String
    Public XmlAangTijdvakCorr As String   'De inhoud van dit veld wordt bepaald door het veld ..../ns0:Corr/ns0:Corr.
    Public TotVerm As Double
    Public TotTwee As Double
    Public MA As Double
    Public SubTotl As Double
    Public XMLopslag As String
    ''' <summary>
    ''' 1-based list filled by Indexeer, with slot 0 left unused and XLHlaatste as the count;
    ''' Indexeer can ReDim it beyond 100 entries.
    ''' </summary>
    Public XLHs(100) As String
    Public XLHlaatste As Integer

    Public XOpslagVolgNr As String   'Volgnummer aan te maken bestemmingsdemappen
    Public TV(20, 1) As String
    Public Inz(8) As String
    Public XmlTijdstip As String
    Public VutHeffing As Double
    Public DatAanvTv, DatEindTv As String
    Public EmpT As Integer
    Public TijdVakNr As Integer
    Public TotTeBet(1, 12) As Double       'Totalen van teoes en aanvullingen
    Public GTV As Integer
    Public TotGen As Double
    Public AangifteTijdvak As Integer   'Het tijdvak volgens de WG file wordt ingelezen uit regels 22 en 26
    Public TN, EN As Integer
    Public XEmpsMetCijfers As Integer
    Public Oude2 As String
    Public X As String
    Public XKenmerk As String
    Public XJaarCorrKenmerk As String
    Public xContPers As String
    Public XKantoornaam As String
    Public xTelnr As String
    Public TempNr As Integer
    Public AangifteZien As String
    Public SpecAvTeller As Integer
    Public Status As String
    Public LTe As String
    Public IntrekP(13, 2000), IntrekS(13, 2000), IntrekN(13, 2000) As String
    Public IntrekTeller(13) As Integer
    Public JeZitInCorr As Boolean
    Public VanHist As Boolean
    ''' <summary>
    ''' Mprf is initialised to 500, the upper bound of PrFouten; AlleVarLeeg resets Pft to 0.
    ''' </summary>
    Public PrFouten(500) As String, Mprf As Integer = 500
    Public Pft As Integer
    Public ReserveSRcode As String
    Public FataalFout As Boolean
    Public VermoedFout As Boolean
    Public Xom As String
    Public JaarCorr As Boolean
    Public CumulatiefLA As Boolean
    Public SRcodeWG As String    'Veld wordt op Nl ISO formaat geplaatst: bijv. "6969696-L16-00" met de bedoeling om het volledig met het SRCODE
    '   uit de avg-file te vergelijken
    Public ErIsEenVerz As Boolean
    Public JopBel As Boolean
    Public JopWgs(500) As String
    Public JopWgLaatste, JopT As Integer
    Public Tot(9000, 10) As String

    Public UpdBlok As Boolean
    Public NULversie As Boolean
    Public DoelPad As String

    Public AantalRijen As Integer
    Public LAK As Integer
    Public SlipsInTijdvak As Boolean
    Public L1Fataal As Boolean

    Public Xnr As Integer
    Public LzcLaatste As Integer
    Public P1, P2, Z1, Z2, Z3, Z4 As Integer
    Public J1, J2, PerX, EmpX, EmpY, EmpZ, TA1, TA2, Co1, Co2, CorrX, Ct As Integer
    Public ZoekSofi As String
    Public HistTelCorr As Boolean

    Public EmpIsVerz As Boolean

    Public Tweedekeer As Boolean
    Public VerschilTell As Boolean

    'Jaarcorrectie specials:
    Public Z5 As Integer
    Public WgBijdrZvw, WgWghZvw As Double
    Public TellingFout As Boolean
    Public LaXmlGemaakt As Boolean
    Public SjowLevNiet As Boolean

    Public BetKenmerk As String

    Public JaarWasJ As String
    Public Byzertje, LaSerie As Boolean
    Public LasTV, LasTler As Integer
    Public DezeEmpIsUitDienst As Boolean

    Public VanLaad As Boolean
    Public BuT, BuY As Integer
    Public OptBulkKeuze As Integer
    Public MessKop, MessBody As String
    Public Antw As DialogResult
    Public InpBoxDefault, InpBoxAntw As String
    Public StartAltijdAlGedaan As Boolean
    Public KalderKeuze As Integer
    Public TATotGen, TAcorr As Double
    Public LaPaKeuze As String
    Public FoutLA(500, 2) As String
    Public FoutLaLaatste As Integer
    Public Helplink As String = "https://support.salarisleverancier.example/kennisbank/awf-en-wab"

    Public wgLst(5) As String
    Public Bsn(9000, 20) As String
    Public IbanBeldienstNorm As String
    Public IbanBeldienstGrek As String
    Public BicBeldienstNorm As String
    Public BicBeldienstGrek As String
    Public L1906WwwGetoond As Boolean
    Public InclContrAwf As Boolean
    Public wgT As Integer

    Public bsnL As Integer
    Public AangifteLengte As String

    Public BsnT(9000, 366), BsnN(9000, 366) As Double

    Public CUfactor As Double
    Public UrenGrens As Double
    Public AtvKaldagen As Integer
    Public Kaldagen(9999, 14) As Integer
    Public PrAWfV(1, 9999, 12) As Double ' Eerste index 0=Norm. 13-daagsraster 1=Greken Veertien-daagsel. 
    Public AantVerlU(1, 9999, 12) As Double ' Tweede index =Volgnummer werknemer 3e=volgnummer ATV
    Public AantUitzU(1, 9999, 12) As Double
    Public CtrctUrenPWkLg(1, 9999, 12) As Double
    Public CtrctUrenPWkAll(1, 9999, 12) As Double
    Public Weging(9999) As Double
    Public MasLstAangiften(500) As String
    Public SofiL As Integer
    Public totL As Integer
    Public MLAlaatste As Integer
    Public JaarKlaar As Boolean

    Public ATotTeBet(12), ATotGen(12), Acorr(12) As Double

    Public CorrSaldo(13) As Double

    ''' <summary>
    ''' AlleVarLeeg clears EmpsDone, Pri1 and EmpAgg for indices 1-9999 only when VanHist is False,
    ''' so a run flagged as coming from history keeps them.
    ''' </summary>
    Public EmpsDone(9999) As Boolean
    Public EmpAgg(9999, 13) As Boolean
    Public BetaaldPP(14, 14) As Double
    Public GebdatAgg(9999, 12) As String
    Public GebdatEmp(9999) As String
    Public DIDAgg(9999, 12) As String
    Public DIDEmp(9999) As String
    Public DUDAgg(9999, 12) As String
    Public DUDEmp(9999) As String
    Public Pri1(9999) As Boolean
    'Arrays voor verzamelde loon en LA's in heel dit jaar.
    Public GrAWfV(1, 9999, 12), PrAWfFl(1, 9999, 12), GrAWfFl(1, 9999, 12) As Double
    Public PrAWfHz(1, 9999, 12), GrAWfHz(1, 9999, 12) As Double
    Public DivCod(1, 9999, 12) As String 'Oorspronkelijk Afdeling
    Public TotCtrUgew(9999) As Double
    Public TotVerlU(9999) As Double
    Public Sofi2(9000) As String

    ''' <summary>
    ''' On every call AlleVarLeeg blanks SofiDex, NaamDex, NumIvDex, GebDatDex, DatAanvDex,
    ''' DatEindDex and CdAardDex and zeroes Weging, for every index from 0 to 9999.
    ''' </summary>
    Public SofiDex(9999) As String
    Public NaamDex(9999) As String
    Public NumIvDex(9999) As String
    Public GebDatDex(9999) As String
    Public DidDex(9999) As String
    Public WgBetDex(9999) As String
    Public DatAanvDex(9999) As String
    Public DatEindDex(9999) As String
    Public CdAardDex(9999) As String

    ''' <summary>
    ''' VulTijdvakken puts month names in tijdVak(1-12), leaving index 0 unused, and display labels
    ''' built from WG(21) in vla(0-12).
    ''' </summary>
    Public tijdVak(13) As String
    Public HJ(2) As String
    Public SV(30) As String
    Public vla(13) As String
    Public MailBnaam(2) As String

    ''' <summary>
    ''' Each of these two arrays spans 10000 × 367 × 15 Doubles. AlleVarLeeg zeroes them element by
    ''' element on every call, starting at index 1 in the first two dimensions, which makes this the
    ''' largest loop in that reset.
    ''' </summary>
    Public GCtel(9999, 366, 14) As Double
    Public GCNoe(9999, 366, 14) As Double

    ''' <summary>
    ''' Runs in this order: licence data, the fixed bank details, the LeesDagenFix data, the demo
    ''' flag, VutHeffing and Jaar from AP, and finally cao.fix through LeesCaoFix. An exception at
    ''' any step skips every later step and is reported through ErPres.
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            LeesLicentieGegevens()
            IbanBeldienstNorm = "NL86INGB0002445588"
            IbanBeldienstGrek = "NL78INGB0000444040"
            BicBeldienstNorm = "INGBNL2A"
            BicBeldienstGrek = "INGBNL2A"


            ErBnaam = "LeesDagenFix"
            LeesDagenFix()
            ' DemoVersie becomes True for one fixed licence key, or when the office name contains
            ' DEMONSTRATIE in any letter case; nothing here sets it back to False.
            If instellingen.sleutel = "1393-8364-2012-8789-8179" Or InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE") > 0 Then
                DemoVersie = True
            End If

            ' AlleVarLeeg sets VutHeffing to 0, so a call to AlleVarLeeg after this routine
            ' discards the value taken from AP(15).
            VutHeffing = AP(15)


            ' Jaar is kept as text. Betaalkenmerk uses its last character and VulTijdvakken
            ' appends it to every LaTV entry, so it must be set before either of them runs.
            Jaar = AP(33).ToString
            LeesCaoFix()

        Catch ex As Exception
            ErModule = "WabJaar - ModLA - StartDezeModule"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every dot, then left-pads with zeros to at least 12 characters; longer results are
    ''' not shortened. Example: "123.456.789" becomes "123456789" and then "000123456789". On an
    ''' exception the input is returned unchanged.
    ''' </summary>
    Public Function LBnrZonderPunten(ByVal tx As String) As String
        Try
            Dim Antw As String = ""
            For TxX As Integer = 1 To Len(tx)
                If Mid(tx, TxX, 1) <> "." Then Antw = Antw & Mid(tx, TxX, 1)
            Next
            While Len(Antw) < 12 : Antw = "0" + Antw : End While
            Return Antw
        Catch : Return tx
        End Try
    End Function

    ''' <summary>
    ''' Removes dots the same way as LBnrZonderPunten but adds no padding, so "1.234.56" gives
    ''' "123456".
    ''' </summary>
    Public Function PuntenWeg(ByVal ff2 As String) As String
        Try
            Dim WTx As String = ""
            For WTi As Integer = 1 To Len(ff2)
                If Mid(ff2, WTi, 1) <> "." Then WTx = WTx + Mid(ff2, WTi, 1)
            Next
            Return WTx
        Catch : Return ff2
        End Try
    End Function


    ''' <summary>
    ''' Applies the eleven-test and reports failure only by setting the shared Fout to 1. It never
    ''' resets Fout to 0, so the caller must clear Fout before the call and read it afterwards.
    ''' </summary>
    Public Sub sofiCheck(ByVal Sofi As String) 'De SOFI-nummer mag niet alleen uit nullen bestaan.
        Try
            If Sofi.Trim = "" Then Fout = 1 : Exit Sub
            Fase = 2
            ' Rebuilds the text from characters 1-4, characters 5-6 and the last three. For a
            ' 9-character number this yields the same 9 characters: digits 1-8 feed the sum and
            ' the 9th is the check digit.
            Sofi = Left(Sofi, 4) & Mid(Sofi, 5, 2) & Right(Sofi, 3)
            Dim Tot2 As Double
            ' Digits 1-8 are weighted 9 down to 2. Example 111222333: 9+8+7+12+10+8+9+6 = 69, and
            ' 69 mod 11 = 3, which equals the last digit, so Fout is not set.
            For Sofi1 As Integer = 1 To 8
                Tot2 = Tot2 + (Val(Mid(Sofi, Sofi1, 1)) * (10 - Sofi1))
            Next
            Fase = 4
            ' Tot2 mod 11 is computed through Int division. A remainder of 10 can never match a
            ' single last digit and is rejected separately on the next line.
            Dim C11 As Double = AfrondXDec((Tot2 - Int(Tot2 / 11) * 11), 2)
            If C11 > 9 Then Fout = 1
            If C11 <> Val(Right(Sofi, 1)) Then Fout = 1
            If Left(Sofi, 3) = "000" Then Fout = 1 ' Sofi-nummers beginnend met "000" werden door de Belastingdienst toegestaan. Nu niet meer.
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - Sub SofiCheck"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every underscore and keeps all other characters, so "1234_56___" becomes "123456".
    ''' </summary>
    Public Function SofiLeeg(ByVal FF2 As String) As String
        Try
            Dim WTx As String = ""
            For WTi As Integer = 1 To Len(FF2)
                If Mid(FF2, WTi, 1) <> "_" Then WTx = WTx + Mid(FF2, WTi, 1)
            Next
            Return WTx
        Catch : Return FF2
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the shared BetKenmerk in place into a 16-digit payment reference, grouped as four
    ''' blocks of four. BetKenmerk must contain an "L" followed by at least two characters;
    ''' otherwise it is left untouched. The period code comes from XmlAangTijdvak when that is two
    ''' characters long, and otherwise from the two characters of AangifteZien that start 16 from
    ''' its end. An unknown period code clears BetKenmerk to "". The shared Oude is used as scratch
    ''' and is overwritten.
    ''' </summary>
    Public Sub Betaalkenmerk()
        Try
            Dim BnmWt, depIn As Double
            Dim BetSt As String
            Dim BnmV As String
            Dim Veld As Integer = InStr(BetKenmerk, "L")
            If Veld > 0 Then
                If Len(BetKenmerk) >= Veld + 2 Then
                    BnmWt = 0
                    ' Weighted sum: characters 1-8 with weights 10,5,8,4,2,1,6,3; a fixed 42; the
                    ' last digit of Jaar times 9; the two characters after the L times 10 and 5;
                    ' and the two-digit period code times 8 and 4. Example with "123456789L01", a
                    ' Jaar ending in 4 and period "03": 142 + 42 + 36 + 5 + 12 = 237.
                    BnmWt = Val(Left(BetKenmerk, 1)) * 10
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, 2, 1)) * 5)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, 3, 1)) * 8)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, 4, 1)) * 4)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, 5, 1)) * 2)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, 6, 1)) * 1)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, 7, 1)) * 6)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, 8, 1)) * 3)
                    BnmWt = BnmWt + 42
                    BnmWt = BnmWt + (Val(Right(Jaar, 1)) * 9)
                    BetSt = Mid(BetKenmerk, Veld + 1, 2)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, Veld + 1, 1)) * 10)
                    BnmWt = BnmWt + (Val(Mid(BetKenmerk, Veld + 2, 1)) * 5)
                    If Len(XmlAangTijdvak) = 2 Then
                        Oude = XmlAangTijdvak
                    Else
                        Oude = Right(AangifteZien, 16)
                        Oude = Left(Oude, 2)
                    End If
                    ' Maps the period code: 1-12, 40, 31 and 32 are kept as text; 90, 91 and 92
                    ' become 40, 31 and 32; and 41-53 get 30 added, so 41 gives 71. Anything else
                    ' clears BetKenmerk and leaves the routine.
                    If Val(Oude) > 0 And Val(Oude) < 13 Then
                        BnmV = Oude
                    ElseIf Val(Oude) = 40 Or Val(Oude) = 31 Or Val(Oude) = 32 Then
                        BnmV = Oude
                    ElseIf Val(Oude) = 90 Then
                        BnmV = "40"
                    ElseIf Val(Oude) = 91 Then
                        BnmV = "31"
                    ElseIf Val(Oude) = 92 Then
                        BnmV = "32"
                    ElseIf Val(Oude) > 40 And Val(Oude) <= 53 Then
                        Veld = ConvertToInt32(Val(Oude) + 30)
                        BnmV = Veld
                    Else : BetKenmerk = "" : Exit Sub
                    End If
                    ' The code must be exactly two characters long, so a month written as "3"
                    ' instead of "03" clears BetKenmerk.
                    If Len(BnmV) = 2 Then
                        BnmWt = BnmWt + (Val(Left(BnmV, 1)) * 8)
                        BnmWt = BnmWt + (Val(Right(BnmV, 1)) * 4)
                    Else : BetKenmerk = "" : Exit Sub
                    End If
                    ' The check digit is 11 minus the sum mod 11, with 10 mapped to 1 and 11
                    ' mapped to 0. In the example, 237 mod 11 = 6, which gives 5.
                    depIn = BnmWt - (Int(BnmWt / 11) * 11)
                    depIn = 11 - depIn
                    If depIn = 10 Then depIn = 1
                    If depIn = 11 Then depIn = 0
                    Oude = depIn
                    If Len(Oude) <> 1 Then BetKenmerk = "" : Exit Sub
                    ' Joins the check digit, characters 1-8, a literal 6, the last digit of Jaar,
                    ' the two characters after the L, the period code and a trailing 0:
                    ' 1+8+1+1+2+2+1 = 16 characters. The example gives "5123456786401030", shown
                    ' as "5123 4567 8640 1030"; character 9 of the input is not used.
                    Oude = Oude + Left(BetKenmerk, 8)
                    Oude = Oude + ("6")
                    Oude = Oude + (Right(Jaar, 1))
                    Oude = Oude + (BetSt)
                    Oude = Oude + (BnmV)
                    Oude = Oude + ("0")

                    BetKenmerk = Oude
                    If Len(BetKenmerk) = 16 Then BetKenmerk = Left(BetKenmerk, 4) & " " & Mid(BetKenmerk, 5, 4) & " " & Mid(BetKenmerk, 9, 4) & " " & Right(BetKenmerk, 4)
                Else
                End If
            Else 'Veld = 0
            End If
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - Betaalkenmerk"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Computes the same reference as Betaalkenmerk, but returns it instead of changing shared
    ''' state and returns "" on every failure. The base is characters 5-16 of ffBnm, the period code
    ''' is characters 21-22, and the year digit is the fourth character of ditJaar. Input shorter
    ''' than 22 characters makes Substring throw; that is reported through ErPres and also yields
    ''' "".
    ''' </summary>
    Public Function BetaalkenmerkNieuw(ByVal ffBnm As String) As String
        Dim Okret As String = ""
        Try
            Dim BnmWt, depIn As Double
            Dim BetSt As String
            Dim BnmV As String
            Dim veld As Integer
            Dim IsFout As Boolean = False
            ' sStr is always exactly 12 characters long, so the L must sit at position 10 or
            ' earlier to leave two characters after it.
            Dim sStr As String = ffBnm.Substring(4, 12)
            Dim BnmV2 = ffBnm.Substring(20, 2)
            veld = InStr(sStr, "L")

            If veld > 0 Then
                If Len(sStr) >= veld + 2 Then
                    BnmWt = 0
                    BnmWt = Val(Left(sStr, 1)) * 10
                    BnmWt = BnmWt + (Val(Mid(sStr, 2, 1)) * 5)
                    BnmWt = BnmWt + (Val(Mid(sStr, 3, 1)) * 8)
                    BnmWt = BnmWt + (Val(Mid(sStr, 4, 1)) * 4)
                    BnmWt = BnmWt + (Val(Mid(sStr, 5, 1)) * 2)
                    BnmWt = BnmWt + (Val(Mid(sStr, 6, 1)) * 1)
                    BnmWt = BnmWt + (Val(Mid(sStr, 7, 1)) * 6)
                    BnmWt = BnmWt + (Val(Mid(sStr, 8, 1)) * 3)
                    BnmWt = BnmWt + 42
                    BnmWt = BnmWt + (Val(ditJaar.ToString.Substring(3, 1)) * 9)
                    ' veld is the 1-based position returned by InStr, so the 0-based
                    ' Substring(veld, 2) starts right after the L, the same as Mid(sStr, veld + 1,
                    ' 2).
                    BetSt = sStr.Substring(veld, 2)
                    BnmWt = BnmWt + (Val(Mid(sStr, veld + 1, 1)) * 10)
                    BnmWt = BnmWt + (Val(Mid(sStr, veld + 2, 1)) * 5)
                    ' Uses the same period-code mapping as Betaalkenmerk. IsFout takes the place
                    ' of the early Exit Sub, so execution always reaches the final Return of
                    ' Okret.
                    If Val(BnmV2) > 0 And Val(BnmV2) < 13 Then
                        BnmV = BnmV2
                    ElseIf Val(BnmV2) = 40 Or Val(BnmV2) = 31 Or Val(BnmV2) = 32 Then
                        BnmV = BnmV2
                    ElseIf Val(BnmV2) = 90 Then
                        BnmV = "40"
                    ElseIf Val(BnmV2) = 91 Then
                        BnmV = "31"
                    ElseIf Val(BnmV2) = 92 Then
                        BnmV = "32"
                    ElseIf Val(BnmV2) > 40 And Val(BnmV2) <= 53 Then
                        veld = ConvertToInt32(Val(BnmV2) + 30)
                        BnmV = veld
                    Else : Okret = ""
                        IsFout = True
                    End If
                    If Not IsFout Then
                        If Len(BnmV) = 2 Then
                            BnmWt = BnmWt + (Val(Left(BnmV, 1)) * 8)
                            BnmWt = BnmWt + (Val(Right(BnmV, 1)) * 4)
                        Else : Okret = ""
                            IsFout = True
                        End If
                        If Not IsFout Then
                            depIn = BnmWt - (Int(BnmWt / 11) * 11)
                            depIn = 11 - depIn
                            If depIn = 10 Then depIn = 1
                            If depIn = 11 Then depIn = 0
                            ' After the two remaps depIn lies between 0 and 9, so its text form is
                            ' one character.
                            Dim BNieuw As String = depIn
                            If Len(BNieuw) <> 1 Then Okret = "" : IsFout = True
                            If Not IsFout Then
                                BNieuw = BNieuw + sStr.Substring(0, 8)
                                BNieuw = BNieuw + ("6")
                                BNieuw = BNieuw + (ditJaar.ToString.Substring(3, 1))
                                BNieuw = BNieuw + (BetSt)
                                BNieuw = BNieuw + (BnmV)
                                BNieuw = BNieuw + ("0")
                                If Len(BNieuw) = 16 Then BNieuw = Left(BNieuw, 4) & " " & Mid(BNieuw, 5, 4) & " " & Mid(BNieuw, 9, 4) & " " & Right(BNieuw, 4)
                                Okret = BNieuw
                            End If
                        End If
                    End If
                Else
                End If
            Else 'Veld = 0
            End If
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - Function BetaalkenmerkNieuw"
            ErPres()
        End Try
        Return Okret
    End Function

    ''' <summary>
    ''' Collects the XLH files in the employer folder whose names are longer than 30 characters and
    ''' carry "LA" at positions 17-18. XLHs is enlarged when more names match than it can hold.
    ''' </summary>
    Public Sub Indexeer()
        Try
            Dim BestandsNaam As String
            Dim wg1a As Integer
            Dim Lda, xi As Integer
            wg1a = 0 : XLHlaatste = 0
            ' Dir called with a folder path returns the first name, and each later Dir() returns
            ' the next one until it returns "". No other Dir call may run inside this loop.
            BestandsNaam = Dir(Pad & WgNr & "\", FileAttribute.Normal)
            While BestandsNaam <> ""
                If BestandsNaam <> "." And BestandsNaam <> ".." Then
                    ' A name qualifies only if it ends in XLH in any letter case, is longer than
                    ' 30 characters and has LA at characters 17-18. Matches are stored from index
                    ' 1.
                    If UCase(Right(BestandsNaam, 3)) = "XLH" AndAlso Len(BestandsNaam) > 30 AndAlso Mid(BestandsNaam, 17, 2) = "LA" Then
                        wg1a = wg1a + 1
                        If wg1a > UBound(XLHs) Then ReDim Preserve XLHs(wg1a + 99)
                        XLHs(wg1a) = BestandsNaam
                    End If
                End If
                BestandsNaam = Dir()
            End While
            XLHlaatste = wg1a
            Fase = 120
            'Sort de primaire telgegevens chronologisch.
            For Lda = 1 To XLHlaatste - 1
                For xi = Lda To XLHlaatste
                    If Mid(XLHs(xi), 23, 4) < Mid(XLHs(Lda), 23, 4) Then
                        Oude = XLHs(Lda)
                        XLHs(Lda) = XLHs(xi)
                        XLHs(xi) = Oude
                    End If
                Next
            Next
            Oude = ""
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - Indexeer"
            ErPres()
        End Try
    End Sub
    Public Function Mooigetal(ByVal invoer As Double) As String 'Zorgt ervoor dat altijd 2 decimalen volgen. , en . overbodige spaties verwijderd worden.
        Try
            Dim ORet As String
            ' ToString follows the current culture, so the decimal separator may be a comma, and
            ' very small or very large values may come out in exponent form; both cases are
            ' handled below.
            ORet = invoer.ToString
            Dim ivr As String
            Dim i1, i2 As Integer
            ' Values that ToString writes in exponent form are rebuilt from Fix(value*100), so no
            ' "E" reaches the output.
            If InStr(ORet, "E") > 0 Then
                Dim Neg As Boolean = False
                ' Fix truncates to whole hundredths before the sign is tested, so any value with
                ' magnitude below 0.01 counts as 0 and gets no minus sign.
                If Fix(invoer * 100) < 0 Then Neg = True
                ivr = DoubleToString(Math.Abs((Fix(invoer * 100))))
                ' The layout depends on the count of hundredths. At 100 or more it is the first
                ' three digits, a dot and the next two; at 10-99 it is "0." plus two digits; below
                ' 10 it is "0.0" plus one digit.
                If Val(ivr) >= 100 Then
                    ivr = Left(ivr & "     ", 3) + "." + Mid(ivr & "     ", 4, 2)
                    ORet = ivr
                    If Neg Then ORet = "-" & ORet
                    Return ORet
                ElseIf Val(ivr) >= 10 Then
                    ivr = Left(ivr & "  ", 2)
                    ORet = "0." + ivr
                    If Neg Then ORet = "-" & ORet
                    Return ORet
                Else
                    ivr = Left(ivr & " ", 1)
                    ORet = "0.0" & ivr
                    If Neg Then ORet = "-" & ORet
                    Return ORet
                End If

            End If

            'Weghalen spaties
            ivr = ORet
            While Left(ivr, 1) = " "
                ivr = Right(ivr, Len(ivr) - 1)
            End While
            While Right(ivr, 1) = " "
                ivr = Left(ivr, Len(ivr) - 1)
            End While

            'Velden begrensen tot max. 2 decimalen
            i1 = InStr(ivr, ",")
            ' Only the first comma becomes a dot, which covers ToString under a culture that uses
            ' a decimal comma.
            If i1 > 0 Then ivr = Left(ivr, i1 - 1) + "." + Right(ivr, Len(ivr) - i1)
            i1 = InStr(ivr, ".")
            If i1 > 0 Then
                ' One decimal gets a trailing zero, more than two decimals are cut off without
                ' rounding, and a value with no separator gets ".00". Examples: 12.3 gives
                ' "12.30", 1234.5678 gives "1234.56" and 7 gives "7.00".
                If i1 = Len(ivr) - 1 Then ivr = ivr + ("0")
                i2 = Len(ivr) - i1
                If i2 > 2 Then ivr = Left(ivr, Len(ivr) - (i2 - 2))
            Else : ivr = ivr + (".00")
            End If
            Return ivr
        Catch : Return invoer.ToString
        End Try
    End Function
    ''' <summary>
    ''' Formats the value through ConvertToInt32 and trims the result. If that conversion throws,
    ''' the plain ToString of the Double is returned instead.
    ''' </summary>
    Public Function MooiIntGetal(ByVal invoer As Double) As String
        Try
            Return Trim(ConvertToInt32(invoer).ToString)
        Catch : Return invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Keeps only ASCII digits (codes 48-57), stops at the tenth one and left-pads with zeros to
    ''' exactly 10 characters. Example: "+31 (0)20-123 4567" gives "3102012345" and "12345" gives
    ''' "0000012345". The local Tel hides the module-level integer Tel.
    ''' </summary>
    Public Function TelNrTien(ByVal TelIn As String) As String
        Try
            Dim Tel As String
            Dim TelUit As String = ""
            Tel = Trim(TelIn)
            For i As Integer = 1 To Len(Tel)
                If Asc(Mid(Tel, i, 1)) >= 48 And Asc(Mid(Tel, i, 1)) <= 57 Then
                    TelUit = TelUit + Mid(Tel, i, 1)
                    If Len(TelUit) >= 10 Then GoTo UitLus
                End If
            Next

UitLus:     'Als het nummer te kort is voeg er dan wat 00 aan toe.
            While Len(TelUit) < 10
                TelUit = "0" & TelUit
            End While
            Return TelUit
        Catch : Return TelIn
        End Try
    End Function

    ''' <summary>
    ''' Builds the period tables from WG(21), read as consecutive 10-character blocks starting at
    ''' character 2; characters 1-5 of each block are the start and characters 6-10 the end. Block n
    ''' begins at 2 + 10n, so block 0 covers characters 2-11 and block 1 covers 12-21. When WG(21)
    ''' is too short, Mid returns a shorter or empty slice instead of failing.
    ''' </summary>
    Public Sub VulTijdvakken()
        Try
            Fase = 10

            For Ws1 As Integer = 0 To 13 Step 1
                ' The 14 LaTV rows need WG(21) to be at least 141 characters long. Each entry gets
                ' "/" and Jaar appended.
                LaTV(Ws1, 0) = Mid(WG(21), 2 + (Ws1 * 10), 5) + ("/") + Jaar
                LaTV(Ws1, 1) = Mid(WG(21), 2 + 5 + (Ws1 * 10), 5) + ("/") + Jaar
            Next

            Fase = 17

            tijdVak(1) = "Januari"
            tijdVak(2) = "Februari"
            tijdVak(3) = "Maart"
            tijdVak(4) = "April"
            tijdVak(5) = "Mei"
            tijdVak(6) = "Juni"
            tijdVak(7) = "Juli"
            tijdVak(8) = "Augustus"
            tijdVak(9) = "September"
            tijdVak(10) = "Oktober"
            tijdVak(11) = "November"
            tijdVak(12) = "December"

            Dim WTlr As Integer
            ' vla uses only blocks 0-12 and numbers them from 1, giving "1 = " followed by the
            ' start slice, " tm " and the end slice. Because + binds tighter than &, WTlr + 1 is
            ' added before the concatenation.
            For WTlr = 0 To 12 Step 1
                vla(WTlr) = WTlr + 1 & " = " & Mid(WG(21), 2 + (WTlr * 10), 5) & " tm " + Mid(WG(21), 2 + 5 + (WTlr * 10), 5)
            Next

            ' HJ holds the two half-year ranges and JaarWasJ the whole year, all written as ddmm
            ' text.
            HJ(1) = "0101 tm 3006" : HJ(2) = "0107 tm 3112"
            JaarWasJ = "0101 tm 3112"
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - VulTijdvakken"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the shared state before a new run. Most fields are cleared on every call, but two
    ''' flags protect parts of it. When LaSerie is True, LaTV and the selected period range survive.
    ''' When VanHist is True, the employer-level data survives: the file list, WG, EmpDex, SL, Grt2,
    ''' EHB, SB, ResStam, LK and the per-employee flags.
    ''' </summary>
    Public Sub AlleVarLeeg()
        Try
            ErBnaam = "" : Fase = 0
            Dim TEL1, Tel2, Tel3, Tel4 As Integer
            For TelDex As Integer = 0 To 9999 Step 1
                SofiDex(TelDex) = ""
                NaamDex(TelDex) = ""
                NumIvDex(TelDex) = ""
                GebDatDex(TelDex) = ""
                DatAanvDex(TelDex) = ""
                DatEindDex(TelDex) = ""
                CdAardDex(TelDex) = ""

                Weging(TelDex) = 0
            Next
            Fase = 1

            Fase = 5
            LAK = 0
            Xnr = 0
            P1 = 0 : P2 = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0 : Z4 = 0 : Z5 = 0
            PerX = 0 : EmpX = 0 : TA1 = 0 : TA2 = 0 : Co1 = 0 : Co2 = 0 : CorrX = 0 : Ct = 0
            Fase = 7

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
            P1 = 0 : P2 = 0
            Z1 = 0 : Z2 = 0 : Z3 = 0 : Z4 = 0
            J1 = 0 : J2 = 0
            EmpY = 0
            EmpZ = 0
            TA1 = 0 : TA2 = 0
            Co1 = 0 : Co2 = 0
            CorrX = 0
            Ct = 0
            ZoekSofi = ""
            HistTelCorr = False
            Fase = 11
            AantalRijen = 0 : LAK = 0
            SlipsInTijdvak = False
            Oude2 = ""
            Leeftijd = 0

            L1Fataal = False
            Fase = 15
            TC = "" : FN = 0 : TEL1 = 0 : Tel2 = 0
            Oude = "" : DEZE = 0 : Koppeling = 0
            Fase = 17
            Bnaam = "" : WgNaam = ""

            Keuze = 0
            Fase = 27
            Getal = 0 : getal1 = 0 : Gt = 0 : Tek = 0
            Fase = 0
            ErBnaam = ""
            ErModule = ""
            StarterAlGedaan = False
            SBlaatste = 0
            EHBlaatste = 0

            Fase = 33
            Fase = 37
            For TEL1 = 1 To 50 Step 1
                For Tel2 = 1 To 6 Step 1
                    Pr(TEL1, Tel2) = ""
                Next
            Next
            SlLaatste = 0
            Regels = 0

            Fase = 41
            For TEL1 = 1 To 15
                Cum(TEL1) = 0
            Next
            EHper = 0
            emailTo = "" : emailOnderwerp = ""
            VanPag = 0 : NaarPag = 0
            EMstatus = "" : XMLmaken = False : XMLBapi = False : Officieel = False
            XmlCP1 = "" : XmlCP2 = ""
            XmlAangTijdvak = "" : XmlAangTijdvakCorr = ""
            TotVerm = 0 : TotTwee = 0 : MA = 0 : SubTotl = 0
            XMLopslag = ""
            Fase = 45
            XOpslagVolgNr = ""
            For TEL1 = 1 To 20
                For Tel2 = 0 To 1
                    TV(TEL1, Tel2) = ""
                Next
            Next
            For TEL1 = 1 To 8
                Inz(TEL1) = ""
            Next
            Fout = 0
            XmlTijdstip = "" : VutHeffing = 0
            emailGemaakt = False
            DatAanvTv = "" : DatEindTv = ""
            EmpT = 0
            Fase = 51
            For TEL1 = 1 To 211
                Emp(TEL1) = ""
            Next
            TijdVakNr = 0
            CBO = 0
            Fase = 61
            For TEL1 = 0 To 1
                For Tel2 = 0 To 12
                    TotTeBet(TEL1, Tel2) = 0
                Next
            Next
            TotGen = 0
            Fase = 65
            If Not LaSerie Then
                For TEL1 = 1 To 13
                    For Tel2 = 0 To 1
                        LaTV(TEL1, Tel2) = ""
                    Next
                Next
                GTV = 0
                Pvan = 0
                Ptm = 0
                ' Assigning Nothing to a Date gives it the default value, the minimum Date.
                DDvan = Nothing
                DDtm = Nothing
                DatumVan = "" : DatumTm = ""
            End If
            AangifteTijdvak = 0
            TN = 0
            EN = 0

            Fase = 100
            ' Zeroes the per-period figures for both values of the first index, every index from 0
            ' to 9999 and periods 0-12.
            For TEL1 = 0 To 1
                For Tel2 = 0 To 9999
                    For Tel3 = 0 To 12
                        DivCod(TEL1, Tel2, Tel3) = ""
                        PrAWfV(TEL1, Tel2, Tel3) = 0
                        PrAWfFl(TEL1, Tel2, Tel3) = 0
                        PrAWfHz(TEL1, Tel2, Tel3) = 0
                        GrAWfV(TEL1, Tel2, Tel3) = 0
                        GrAWfFl(TEL1, Tel2, Tel3) = 0
                        GrAWfHz(TEL1, Tel2, Tel3) = 0
                        AantVerlU(TEL1, Tel2, Tel3) = 0
                        CtrctUrenPWkLg(TEL1, Tel2, Tel3) = 0
                        CtrctUrenPWkAll(TEL1, Tel2, Tel3) = 0
                        AantUitzU(TEL1, Tel2, Tel3) = 0
                    Next
                Next
            Next

            Fase = 200
            Fase = 300
            XEmpsMetCijfers = 0
            Oude2 = "" : X = "" : XKenmerk = "" : XJaarCorrKenmerk = ""
            xContPers = "" : XKantoornaam = "" : xTelnr = ""
            Fase = 313
            TempNr = 0
            AangifteZien = ""
            Fase = 321
            SpecAvTeller = 0
            Status = "" : LTe = ""
            Fase = 327
            For TEL1 = 0 To 13
                For Tel2 = 1 To 100
                    IntrekP(TEL1, Tel2) = ""
                    IntrekS(TEL1, Tel2) = ""
                    IntrekN(TEL1, Tel2) = ""
                Next
                IntrekTeller(TEL1) = 0
            Next
            JeZitInCorr = False
            Fase = 331
            For TEL1 = 1 To 20
                PrFouten(TEL1) = ""
            Next
            Pft = 0
            ReserveSRcode = ""
            FataalFout = False
            VermoedFout = False
            Xom = ""
            JaarCorr = False
            SRcodeWG = ""
            ErIsEenVerz = False
            JopBel = False
            Fase = 333
            For TEL1 = 1 To 500
                JopWgs(TEL1) = ""
            Next
            JopWgLaatste = 0
            JopT = 0
            Fase = 335
            ' Clears Ber entries 1 to 1000000 and resets BerLaatste, removing what LeesXML stored.
            For Tel4 = 1 To 1000000
                Ber(Tel4) = ""
            Next
            BerLaatste = 0

            For GcT1 As Integer = 1 To 9999
                For GcT2 As Integer = 1 To 366
                    For GcT3 As Integer = 0 To 14
                        GCtel(GcT1, GcT2, GcT3) = 0
                        GCNoe(GcT1, GcT2, GcT3) = 0
                    Next
                Next
            Next

            UpdBlok = False
            DoelPad = ""
            For T As Integer = 0 To 12
                ATotTeBet(T) = 0
            Next
            Fase = 801

            If Not VanHist Then
                For TEL1 = 1 To 100
                    XLHs(TEL1) = ""
                Next
                XLHlaatste = 0
                WgNr = ""
                For TEL1 = 1 To 950
                    WG(TEL1) = ""
                Next
                Fase = 19
                For TEL1 = 1 To 10000
                    EmpDex(TEL1) = ""
                Next
                EmpLaatste = 0
                Fase = 21
                For TEL1 = 1 To 150 Step 1
                    For Tel2 = 1 To 5 Step 1
                        SL(TEL1, Tel2) = ""
                    Next
                Next
                Tel = 0
                Fase = 25
                For TEL1 = 1 To 25 Step 1
                    Grt2(TEL1) = 0
                Next
                Fase = 29
                For TEL1 = 1 To 1000
                    For Tel2 = 1 To 15
                        EHB(TEL1, Tel2) = ""
                    Next
                Next
                Fase = 31
                For TEL1 = 1 To 1000
                    For Tel2 = 1 To 5
                        SB(TEL1, Tel2) = ""
                    Next
                Next
                Fase = 57
                For TEL1 = 1 To 9
                    For Tel2 = 0 To 30
                        ResStam(TEL1, Tel2) = ""
                    Next
                Next
                For TEL1 = 1 To 8
                    For Tel2 = 0 To 100
                        LK(TEL1, Tel2) = ""
                    Next
                Next
                Fase = 311
                For TEL1 = 1 To 9999
                    SofiDex(TEL1) = ""
                    EmpsDone(TEL1) = False
                    Pri1(TEL1) = False
                    For TelAgg As Integer = 0 To 12
                        EmpAgg(TEL1, TelAgg) = False
                    Next
                Next
                Fase = 356

            End If
            ' VanHist is cleared unconditionally, so a caller that wants the employer-level data
            ' kept must set VanHist to True again before each call.
            VanHist = False

        Catch ex As Exception
            ErModule = "WabJaar - ModLA - AlleVarLeeg"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Loads a text file into Ber from index 1, removing every double quote and then the leading
    ''' tabs and spaces of each line, and stores the line count in BerLaatste. With Klein set, it
    ''' stops after five lines. If the file cannot be opened or read, BerLaatste keeps its old value
    ''' and Ber may hold a mix of new and old lines.
    ''' </summary>
    Public Sub LeesXML(ByVal XmlBnaam As String, Optional ByVal Klein As Boolean = False)
        Dim BerTeller As Integer
        Try
            Fase = 301
            ErBnaam = XmlBnaam
            Fase = 302
            Using sr As New StreamReader(ErBnaam)
                Do Until sr.EndOfStream
                    BerTeller = BerTeller + 1
                    Fase = BerTeller
                    Ber(BerTeller) = TabsWeg(AanhalingstekensWeg(sr.ReadLine))
                    If Klein And BerTeller = 5 Then Fase = 307 : Exit Do
                Loop
            End Using
            Fase = 411
            BerLaatste = BerTeller
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - LeesXML"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Scans twelve 30-entry blocks of WG starting at 320, 350 and so on up to 650. A block counts
    ''' when its entry +2 is "WNSWA*" and its entry +1 is "J". For such a block, the five characters
    ''' after "SRCODE=" in entry +28 become ReserveSRcode, or "00000" if that marker is absent.
    ''' Later blocks overwrite earlier ones, so the last matching block wins; with no match,
    ''' ReserveSRcode keeps its previous value.
    ''' </summary>
    Public Sub ReserveSRcodeVaststellen()
        Try
            Fase = 17
            Dim xv As Integer
            Dim Tel4 As Integer = 0
            For xv = 320 To 650 Step 30
                If WG(xv + 2) = "WNSWA*" And WG(xv + 1) = "J" Then
                    Tel4 = InStr(WG(xv + 28), "SRCODE=")
                    If Tel4 > 0 Then
                        ReserveSRcode = Mid(WG(xv + 28), Tel4 + 7, 5)
                    Else : ReserveSRcode = "00000"
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - ReserveSRCodeVaststellen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' Removes leading tab and space characters only; trailing whitespace and inner characters are
    ''' kept. On an exception it reports through ErPres and returns the input.
    ''' </summary>
    Public Function TabsWeg(ByVal xmlInvoer As String) As String
        Try
            Dim oret As String = xmlInvoer
            While Left(oret, 1) = Chr(9) Or Left(oret, 1) = Chr(32)
                oret = Right(oret, oret.Length - 1)
            End While
            Return oret
        Catch ex As Exception
            ErModule = "WabJaar - ModLA - Function TabsWeg"
            ErPres()
            Return xmlInvoer
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first Ber line in Vanaf..Tot that contains Veld, or 0 when none
    ''' does. On a hit it also sets the shared P1 to the character after the first "&gt;" and P2 to
    ''' the next "&lt;" from there, so Mid(Ber(index), P1, P2 - P1) is the element text. Example:
    ''' for "&lt;Bedrag&gt;125&lt;/Bedrag&gt;", P1 = 9 and P2 = 12, giving "125". On a miss LTe gets
    ''' a message and P1 and P2 keep their old values; an exception returns 0.
    ''' </summary>
    Public Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
        Try
            Dim Zx As Integer
            Dim Zc As Integer = 0

            ZoekInX = 0
            For Zx = Vanaf To Tot
                If InStr(Ber(Zx), Veld) > 0 Then Zc = Zx : Exit For
            Next
            If Zc = 0 Then
                LTe = "L2 Niet gevonden: " + Veld + " Vanaf " + Vanaf.ToString + " Tot " + Tot.ToString
            Else
                P1 = InStr(Ber(Zc), ">") + 1
                P2 = InStr(P1, Ber(Zc), "<")
            End If
            ZoekInX = Zc
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads cao.fix from the folder in Pad into Cao from index 1 with double quotes removed, and
    ''' sets CaoLaatste to the number of lines read. If the file is missing or unreadable,
    ''' CaoLaatste keeps its previous value.
    ''' </summary>
    Public Sub LeesCaoFix()
        Try
            Fase = 0
            Dim LxCao As Integer = 1
            ErBnaam = Pad & "cao.fix"
            Fase = 7
            Using srCao As New System.IO.StreamReader(ErBnaam)
                While Not srCao.EndOfStream
                    Cao(LxCao) = AanhalingstekensWeg(srCao.ReadLine)
                    LxCao = LxCao + 1
                End While
            End Using
            Fase = 11
            CaoLaatste = LxCao - 1
        Catch ex As Exception
            ErModule = "WabJaar - LeesCaoFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Drops every double-quote character (code 34) and keeps all others in order. It sets the
    ''' shared Fase and ErBnaam on every call, replacing whatever a caller stored there beforehand.
    ''' A Nothing input throws on Length and is returned as it is.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String
        Try
            Fase = 0 : ErBnaam = ""
            Dim Okret As String = ""
            Fase = 41
            For ErR As Integer = 0 To Ruw.Length - 1 Step 1
                If Asc(Ruw(ErR)) <> 34 Then Okret = Okret & Ruw(ErR)
            Next
            Return Okret
        Catch ex As Exception
            Return Ruw
        End Try
    End Function

    ''' <summary>
    ''' The module name is "Wabjaar" followed by the upper-cased login name when one is set. That
    ''' name is removed from the module list and passed to SchrijfOpenModuleFix with False. When
    ''' multiUser equals one fixed value, the last-opened and order settings for employers and
    ''' employees are copied from instellingen to gebruiker before the settings file is written.
    ''' </summary>
    Public Sub SluitLoonAangifte()
        Try
            Fase = 0 : ErBnaam = ""
            Dim module_naam = "Wabjaar"
            If gebruiker.loginNaam <> Nothing Then
                module_naam &= gebruiker.loginNaam.ToUpper()
            End If
            ModuleUitLijst(module_naam)
            SchrijfOpenModuleFix(False, module_naam)
            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "WabJaar - SluitLoonAangifte"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Turns the first two characters into a two-digit code and passes through only 00, 01, 04, 06,
    ''' 07, 10, 11, 18, 79, 81, 82 and 83; every other code becomes "FF". Input shorter than two
    ''' characters gives "00". Example: "18x" gives "18" and "99" gives "FF". If an exception
    ''' occurs, "" is returned.
    ''' </summary>
    Public Function AardArbeidsverhouding(ByVal Invoer As String) As String
        Dim Route As String = ""
        Try
            Dim RetV As String = ""
            ' Aardarbeidsverhouding goed zetten
            If Invoer.Length < 2 Then
                RetV = "00"
            Else : RetV = ConvertToInt32(Invoer.Substring(0, 2)).ToString
                If RetV.Length = 1 Then RetV = "0" & RetV
            End If
            If RetV = "00" Or RetV = "01" Or RetV = "04" Or RetV = "06" Then
                Route = RetV
            ElseIf RetV = "07" Or RetV = "10" Or RetV = "11" Or RetV = "18" Then
                Route = RetV
            ElseIf RetV = "79" Or RetV = "81" Or RetV = "82" Or RetV = "83" Then
                Route = RetV
            Else : Route = "FF"
            End If
        Catch ex As Exception
            ErModule = "WabJaar - Functie - AardArbeidsverhouding"
            ErPres()
        End Try
        Return Route
    End Function
    ''' <summary>
    ''' Reorders dd/mm/jjjj text into jjjj-mm-dd by position only, taking the last four characters,
    ''' characters 4-5 and the first two. Nothing checks that the input is a date.
    ''' </summary>
    Public Function ConvDdNaarXml(ByVal Invoer As String) As String
        Dim RetV As String = ""
        Try
            RetV = Right(Invoer, 4) & "-" & Mid(Invoer, 4, 2) & "-" & Left(Invoer, 2)
        Catch ex As Exception
            ErModule = "WabJaar - Functie -  ConvDdNaarXml"
            ErPres()
        End Try
        Return RetV
    End Function
    ''' <summary>
    ''' Reverse of ConvDdNaarXml: jjjj-mm-dd text becomes dd/mm/jjjj by position, taking the last
    ''' two characters, characters 6-7 and the first four.
    ''' </summary>
    Public Function ConvDdNaarDdMmJjjj(ByVal Invoer As String) As String
        Dim RetV As String = ""
        Try
            RetV = Right(Invoer, 2) & "/" & Mid(Invoer, 6, 2) & "/" & Left(Invoer, 4)
        Catch ex As Exception
            ErModule = "WabJaar - Functie -  ConvDdNaarDdMmJjjj"
            ErPres()
        End Try
        Return RetV
    End Function
    ''' <summary>
    ''' Returns 1000 unless all three inputs pass IsDatum. Otherwise it takes the later of
    ''' ffEersteDagAtv and ffDid and returns LeeftijdOpDatum for ffGebDd on that day. Exceptions
    ''' also give 1000, so callers must treat 1000 as meaning no age was computed.
    ''' </summary>
    Public Function LeeftijdEersteDagATV(ffEersteDagAtv As String, ffGebDd As String, ffDid As String) As Integer
        Dim RetV As Integer = 1000
        Try
            Fase = 480
            Dim CalkPrb As Boolean = False
            If IsDatum(ffEersteDagAtv) And IsDatum(ffGebDd) And IsDatum(ffDid) Then CalkPrb = True
            If CalkPrb Then
                Dim EerdAtv As String = ffEersteDagAtv
                Fase = 510
                If CDatum(ffDid, "00/00/0000") > CDatum(ffEersteDagAtv, "00/00/0000") Then EerdAtv = ffDid
                Fase = 610
                RetV = LeeftijdOpDatum(ffGebDd, EerdAtv)

            End If
        Catch ex As Exception
            RetV = 1000
            ErModule = "WabJaar - ModLA - LeeftijdEersteDagATV"
            ErPres()
        End Try
        Return RetV
    End Function
End Module
