' Holds the shared state of the wage-return module and the helpers that work on it.
' StartDezeModule loads licence, day and collective-agreement data once, and AlleVarLeeg clears
' the globals before each new run. LeesXML reads a file line by line into Ber and sets BerLaatste.
' ZoekInX and GetXmlElementValue search line ranges of Ber, and EindhTellen copies the values it
' finds into the per-period arrays. The other helpers compute the check digit of a payment
' reference, run the eleven-test on a nine-digit number, and reformat numbers, phone numbers and
' dates. Most routines report through the shared Fase, ErBnaam, ErModule and Oude fields and hand
' any exception to ErPres.
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Module ModLA
    ''' <summary>
    ''' These four constants have the same values as the Win32 ShowWindow show-state commands.
    ''' </summary>
    Public Const SW_HIDE As Integer = 0
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_MAXIMIZE As Integer = 3
    Public Const SW_MINIMIZE As Integer = 6
    Public SchermOorspr As String
    Public AllTheWay As Boolean
    Public TC As String
    Public Z, DEZE, Koppeling As Integer
    Public WgNaam As String
    Public OpenBestNaam As String
    ''' <summary>
    ''' When LaSerie is True, AlleVarLeeg leaves Pvan, Ptm, DDvan, DDtm, DatumVan and DatumTm
    ''' unchanged, so the period bounds carry over to the next run in a series.
    ''' </summary>
    Public Pvan, Ptm As Integer
    Public DDvan, DDtm As Date
    Public DatumVan, DatumTm As String
    Public Jaar As String
    Public Keuze, Tel As Integer
    Public getal1 As Double
    Public Gt, Tek, SBlaatste, EHBlaatste, SlLaatste, Regels As Integer
    Public ESja As Boolean
    Public EHper, VanPag, NaarPag As Integer
    Public EMstatus As String
    Public XMLmaken, XMLBapi, Officieel As Boolean
    Public XmlCP1, XmlCP2 As String
    Public XmlAangTijdvak, TijdvakNaam, XmlAangTijdvakCorr As String
    Public TotVerm, TotTwee, MA, SubTotl As Double
    Public XMLopslag As String
    Public XLHlaatste As Integer
    Public XOpslagVolgNr As String
    Public XmlTijdstip As String
    Public VutHeffing As Double
    Public DatAanvTv, DatEindTv As String
    Public wNemrTeller, tydvakNr, GTV As Integer
    Public TotGen As Double
    Public AangifteTijdvak, periodNr, wNemerNr As Integer
    Public XmlMessId As String
    Public XEmpsMetCijfers As Integer
    ''' <summary>
    ''' X is the text that CheckIso8859 inspects; the X-prefixed strings are all cleared to "" by
    ''' AlleVarLeeg.
    ''' </summary>
    Public Oude2, X, XKenmerk, XJaarCorrKenmerk, xContPers, XKantoornaam, xTelnr As String
    Public TempNr As Integer
    Public AangifteZien As String
    Public SpecAvTeller As Integer
    Public Status, LTe As String
    ''' <summary>
    ''' When VanHist is True, the next AlleVarLeeg call keeps the employer, index and table arrays.
    ''' That call then sets VanHist back to False, so the exception applies to one reset only.
    ''' </summary>
    Public JeZitInCorr, VanHist As Boolean
    Public Pft As Integer
    Public ReserveSRcode As String
    Public FataalFout, VermoedFout As Boolean
    Public Xom As String
    ''' <summary>
    ''' When CumulatiefLA is True, EindhTellen also reads the period totals between lines Z1 and Z2
    ''' of Ber into the A-prefixed arrays at index PerX.
    ''' </summary>
    Public JaarCorr, CumulatiefLA As Boolean
    Public SRcodeWG As String
    Public ErIsEenVerz As Boolean
    Public JopBel As Boolean
    Public JopWgLaatste, JopT As Integer
    Public UpdBlok, NULversie As Boolean
    Public DoelPad As String
    Public AantalRijen, LAK As Integer
    Public SlipsInTijdvak, L1Fataal As Boolean
    ''' <summary>
    ''' On a hit, ZoekInX sets P1 to the position just after the first "&gt;" of the found line and
    ''' P2 to the next "&lt;", so Mid(line, P1, P2 - P1) is the element text. Z1 and Z2 bound the
    ''' line range that EindhTellen reads totals from.
    ''' </summary>
    Public SofIVlaatste, Xnr, LzcLaatste, P1, P2, Z1, Z2, Z3, Z4, J1, J2, PerX, EmpX, EmpY, EmpZ, TA1, TA2, Co1, Co2, CorrX, Ct As Integer
    Public ZoekSofi As String
    Public HistTelCorr, EmpIsVerz, Tweedekeer, VerschilTell As Boolean
    Public Z5 As Integer
    Public ETIngLbPh, ETPrWaoAof, ETPrWgaWhk, ETPrAwfV, ETPrAwfFl, ETPrAwfHz, ETPrAwfUit, ETPrWgf, ETBijdrZvw, ETWghZvw, ETPrWko As Double
    Public WgIngLbPh, WgPrWaoAof, WgPrWgaWhk, WgPrAwfV, WgPrAwfFl, WgPrAwfHz, WgPrAwfUit, WgPrWgf, WgBijdrZvw, WgWghZvw, WgPrWko As Double
    Public TellingFout, LaXmlGemaakt, SjowLevNiet As Boolean
    Public BetKenmerk, JaarWasJ As String
    Public Byzertje As Boolean
    ''' <summary>
    ''' LaSerie stops CheckIso8859 from showing its dialog, and it makes AlleVarLeeg keep LaTV, GTV
    ''' and the period dates.
    ''' </summary>
    Public LaSerie As Boolean
    Public LasTV, LasTler As Integer
    Public DezeEmpIsUitDienst As Boolean
    Public ScriLa As Integer
    Public VanLaad As Boolean
    Public BuT, BuY, OptBulkKeuze, KalderKeuze As Integer
    Public MessKop, MessBody As String
    Public Antw As DialogResult
    Public InpBoxDefault, InpBoxAntw As String
    Public StartAltijdAlGedaan As Boolean
    Public Einglbph, Eprwaoaof, EprAofLg, EprAofHg, EprAofUit, EopslWko, Eprwgawhk, EprawfV, EprawfFl, EprawfHz, EprawfUit, Eprwgf, Ewghzvw, Ezvwbeiden, Elnlbph, Euren As Double
    Public Tinglbph, Tprwaoaof, Tprwgawhk, Tprawf, Tprwgf, Twghzvw, Tlnlbph, TingBijdrZvw As Double
    Public TAinglbph, TAprwaoaof, TAopslwko, TAprwgawhk, TAprawfV, TAprawfFl, TAprawfHz, TAprwgf, TATotWghZvw, TAIngBijdrZvw, TATotLnLbPh, TATotLnSv, TAPkAgh, TAPkNw, TAPkoud As Double
    Public taEHSpLn, taEHSpPr, taEHGebrAuto, taEHVUT, taEHwerk, taEHPublUitk, taAVArboNP, taAVZeev, taVrlAVSO As Double
    Public TATotTeBet, TATotGen, TAcorr As Double
    Public LaPaKeuze As String
    Public FoutLaLaatste As Integer
    Public IbanBeldienstNorm As String
    Public IbanBeldienstGrek As String
    Public BicBeldienstNorm As String
    Public BicBeldienstGrek As String
    Public L1906WwwGetoond As Boolean
    Public InclContrAwf As Boolean
    Public Helplink As String = "https://support.example/kennisbank/loonaangifte-logisal"
    Public Grt2(25) As Integer
    ''' <summary>
    ''' EHB and SB are cleared, from index 1 upward, only when AlleVarLeeg runs with VanHist False.
    ''' </summary>
    Public EHB(1000, 15) As String
    Public SB(1000, 5) As String
    Public Twee(10), Drie(15) As Double
    Public Pr(50, 6) As String
    Public Cum(15) As Double
    ''' <summary>
    ''' Indexeer fills XLHs from index 1 to XLHlaatste. The array starts with 101 slots and grows
    ''' with ReDim Preserve when more names match.
    ''' </summary>
    Public XLHs(100) As String
    Public TV(20, 1) As String
    Public Inz(8) As String
    ''' <summary>
    ''' For each period 0 to 13, VulTijdvakken puts the start text in column 0 and the end text in
    ''' column 1, each followed by "/" and Jaar.
    ''' </summary>
    Public LaTV(13, 1) As String
    ''' <summary>
    ''' TotTeBet has rows 0 and 1 and columns 0 to 12. AlleVarLeeg zeroes all 26 cells.
    ''' </summary>
    Public TotTeBet(1, 12) As Double
    Public GebdatAgg(9999, 12) As String
    Public GebdatEmp(9999) As String
    Public DIDAgg(9999, 12) As String
    Public DIDEmp(9999) As String
    Public DUDAgg(9999, 12) As String
    Public DUDEmp(9999) As String
    ''' <summary>
    ''' The arrays shaped (1, 9999, 12) hold 2 × 10000 × 13 = 260,000 cells each. AlleVarLeeg zeroes
    ''' every cell of these on each call, which makes the reset the heaviest step in the module.
    ''' </summary>
    Public LnLbPh(1, 9999, 12), LnSV(1, 9999, 12), LnTabBB(1, 9999, 12), VakBsl(1, 9999, 12), OpgRchtVakbsl(1, 9999, 12) As Double
    Public OpnAvwb(1, 9999, 12), OpbAvwb(1, 9999, 12), VerstrAanv(1, 9999, 12), LnInGld(1, 9999, 12), WrdLn(1, 9999, 12) As Double
    Public LnOwrk(1, 9999, 12), IngLbPh(1, 9999, 12), PrAofLg(1, 9999, 12), PrAofHg(1, 9999, 12), PrAofUit(1, 9999, 12) As Double
    Public OpslWko(1, 9999, 12), PrWgaWhk(1, 9999, 12), GrWgaWhk(1, 9999, 12) As Double
    Public PrlnAofAnwLg(1, 9999, 12), PrlnAofAnwHg(1, 9999, 12), PrlnAofAnwUit(1, 9999, 12) As Double
    Public PrAwfLg(1, 9999, 12), PrAwfHg(1, 9999, 12), PrAWfHz(1, 9999, 12), PrAwfUit(1, 9999, 12) As Double
    Public PrlnAwfAnwLg(1, 9999, 12), PrlnAwfAnwHg(1, 9999, 12), PrlnAwfAnwHz(1, 9999, 12), PrlnAwfAnwUit(1, 9999, 12) As Double
    Public PrlnWhkAnw(1, 9999, 12) As Double
    Public PrUFO(1, 9999, 12), PrLnUfo(1, 9999, 12) As Double
    Public BijdrZvw(1, 9999, 12), GrBijdrZvw(1, 9999, 12), PrGebrAut(1, 9999, 12), WrknBijdrAut(1, 9999, 12), WghZvw(1, 9999, 12) As Double
    Public Reisk(1, 9999, 12), VerrArbKrt(1, 9999, 12), AantVerlU(1, 9999, 12) As Double
    Public sectRisCode(5) As String
    Public DivCod(1, 9999, 12) As String
    Public CtrctLn(1, 9999, 12), AantCuWk(1, 9999, 12) As Double
    Public ErIsBoeking(9999, 12) As Boolean
    Public EmpInCorr(9999, 12) As Boolean
    Public TotCtrUgew(9999), TotVerlU(9999) As Double
    Public BedrRntKstvPersl(1, 9999, 12) As Double
    ''' <summary>
    ''' EindhTellen writes only row 0 of these arrays, at the period column EhP that its caller
    ''' passes in.
    ''' </summary>
    Public EHVUT(1, 12), EHwerk(1, 12), EHPublUitk(1, 12), EHGebrAuto(1, 12), AVZeev(1, 12), VrlAVSO(1, 12) As Double
    Public SofiDex(9999) As String
    Public TeKorrigerenTV(13) As Integer
    Public CorrSaldo(13) As Double
    ''' <summary>
    ''' The Intrek arrays are indexed by period 0 to 13 and then by entry; IntrekTeller holds a
    ''' counter per period.
    ''' </summary>
    Public IntrekP(13, 2000), IntrekS(13, 2000), IntrekN(13, 2000) As String
    Public IntrekTeller(13) As Integer
    Public EmpsDone(9999) As Boolean
    Public EmpAgg(9999, 13) As Boolean
    ''' <summary>
    ''' Mprf equals the upper bound of PrFouten.
    ''' </summary>
    Public PrFouten(500) As String
    Public Mprf As Integer = 500
    Public Pri1(9999) As Boolean
    Public JopWgs(500) As String
    Public GG(100) As String
    Public XR2(10), XR3(15) As String
    Public SofIV(5000) As String
    ''' <summary>
    ''' tijdVak holds month names at indexes 1 to 12. vla holds period labels at indexes 0 to 12,
    ''' and HJ(1) and HJ(2) hold fixed half-year ranges; VulTijdvakken fills all three.
    ''' </summary>
    Public tijdVak(13), vla(13), HJ(2), SV(30), Scri(500), ScriptKop(5), Vw(13) As String
    Public MailBnaam(2) As String
    ''' <summary>
    ''' EindhTellen fills these arrays at index PerX, and only when CumulatiefLA is set.
    ''' </summary>
    Public Ainglbph(12), Apraof(12), Aopslwko(12), Aprwgawhk(12), AprawfV(12), AprawfFl(12), AprawfHz(12), Aprwgf(12) As Double
    Public ATotWghZvw(12), AIngBijdrZvw(12), ATotLnLbPh(12), ATotLnSv(12), ATotTeBet(12), ATotGen(12), Acorr(12) As Double
    Public BetaaldPP(14, 14) As Double
    Public Naamdex(10000) As String
    Public ApkAgh(12), ApkJong(12), ApkNw(12), ApkOud(12) As Double
    Public AVArboNP(1, 12) As Double
    Public FoutLA(500, 2) As String

    ''' <summary>
    ''' Runs in a fixed order: licence data, bank identifiers, LeesDagenFix, demo flag, the values
    ''' from AP, then LeesCaoFix. If any step throws, the steps after it are skipped and ErPres
    ''' reports the step under this module label.
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            LeesLicentieGegevens()
            IbanBeldienstNorm = "NL86INGB0002445588"
            IbanBeldienstGrek = "NL78INGB0000444040"
            BicBeldienstNorm = "INGBNL2A"
            BicBeldienstGrek = "INGBNL2A"
            ' ErBnaam is set to the step name before the call, so the shared error state names
            ' LeesDagenFix if that call throws.
            ErBnaam = "LeesDagenFix"
            LeesDagenFix()
            ' DemoVersie is set to True when the licence key equals one fixed value or the office
            ' name contains "DEMONSTRATIE" in any case. This code never sets it to False, so
            ' otherwise it keeps its earlier value.
            If instellingen.sleutel = "1393-8364-2012-8789-8179" Or (InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE") > 0) Then DemoVersie = True
            VutHeffing = AP(15)
            ' Jaar is a string. Betaalkenmerk later uses its last character, and VulTijdvakken
            ' appends it to each period bound.
            Jaar = AP(33).ToString
            LeesCaoFix()
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - StartDezeModule"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the global X one character at a time. At the first character outside the accepted
    ''' set, it builds a message in Oude with the 1-based position, the character, its code and the
    ''' whole of X. It shows that message as a warning unless a series is running. It returns
    ''' nothing; callers can read Oude.
    ''' </summary>
    Public Sub CheckIso8859()
        ' Controlleer of X binnen Iso-8859.1 valt
        Dim i As Integer
        Dim teken As String
        Dim j As Integer
        Try
            ' An empty X is accepted without any check.
            If Len(X) = 0 Then Exit Sub
            For i = 1 To X.Length
                teken = Mid(X, i, 1)
                ' Asc gives the code in the system ANSI code page, so the ranges below follow that
                ' code page. Accepted codes are 9 (TAB), 32–126, 128–157, 160–168, 170–175 and 179
                ' and up. For example, a character with code 169 or 177 is rejected.
                j = Asc(teken)
                'Controle aangepast, 9 toegevoegd (TAB) omdat dit een probleem gaf bij het starten van de module LA
                If Not ((Asc(teken) >= 32 And Asc(teken) <= 126) Or (Asc(teken) >= 128 And Asc(teken) <= 157) Or (Asc(teken) >= 160 And Asc(teken) <= 168) Or (Asc(teken) >= 170 And Asc(teken) <= 175) Or Asc(teken) >= 179 Or Asc(teken) = 225 Or Asc(teken) = 241 Or Asc(teken) = 246 Or Asc(teken) = 248 Or Asc(teken) = 249 Or Asc(teken) = 250 Or Asc(teken) = 253) AndAlso Asc(teken) <> 9 Then
                    Oude = "Teken nr. " & i & " :" & teken & " - Ascii " & j & "  in XML bestand is fout: " & X
                    ' In series mode the loop ends without a dialog, but Oude still holds the
                    ' message.
                    If LaSerie Then Exit For
                    MessKop = "Waarschuw Renvofen"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Only the first rejected character is reported.
                    Exit For
                End If
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - CheckIso8859"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every "." and left-pads with zeros to 12 characters. For example, "1234.56.789.L01"
    ''' becomes "123456789L01", and "12.34" becomes "000000001234".
    ''' </summary>
    Public Function LBnrZonderPunten(ByVal tx As String) As String
        Try
            Dim tx2 As String = ""
            Dim h As Integer = 0
            For h = 1 To Len(tx)
                If Mid(tx, h, 1) <> "." Then tx2 = tx2 & Mid(tx, h, 1)
            Next
            ' A result that is already 12 or more characters after the dots are removed is
            ' returned as is; longer input is not cut.
            Do Until Len(tx2) >= 12
                tx2 = "0" & tx2
            Loop
            LBnrZonderPunten = tx2
        Catch
            ' On any exception the input is returned unchanged.
            LBnrZonderPunten = tx
        End Try
    End Function

    ''' <summary>
    ''' Removes every "." without padding, so "1.234.567" becomes "1234567". On an exception the
    ''' input is returned unchanged.
    ''' </summary>
    Public Function PuntenWeg(ByVal ff2 As String) As String
        Try
            Dim ntx As String = ""
            Dim pos As Integer = 0
            For pos = 1 To Len(ff2)
                If Mid(ff2, pos, 1) <> "." Then
                    ntx = ntx & Mid(ff2, pos, 1)
                End If
            Next
            PuntenWeg = ntx
        Catch
            PuntenWeg = ff2
        End Try
    End Function

    ''' <summary>
    ''' Eleven-test on a nine-digit number. The first eight digits are weighted 9 down to 2, and the
    ''' sum modulo 11 must equal the ninth digit. For example, with 111222333 the sum is
    ''' 9+8+7+12+10+8+9+6 = 69, and 69 mod 11 = 3 matches the last digit. The routine only ever sets
    ''' Fout to 1, so callers must clear Fout before calling.
    ''' </summary>
    Public Sub sofiCheck(Sofi As String)
        Try
            ' Empty or whitespace-only input fails at once, before any digits are read.
            If Sofi.Trim = "" Then
                Fout = 1
                Exit Sub
            Else
            End If
            Fase = 2
            ' Rebuilds the string from characters 1–4, 5–6 and the last three; for a
            ' nine-character input this yields the same string.
            Sofi = Left(Sofi, 4) & Mid(Sofi, 5, 2) & Right(Sofi, 3)
            ' Haal cijfers uit SOFI
            Dim ii As Integer
            Dim Som As Double
            ' Val of a non-digit character is 0, so letters count as zero in the weighted sum.
            For ii = 1 To 8
                Som += Val(Mid(Sofi, ii, 1)) * (10 - ii)
            Next

            Fase = 4
            ' A remainder of 10 can never equal a single check digit, so it is rejected
            ' separately.
            Dim restSom As Double = AfrondXDec(Som - Int(Som / 11) * 11, 2)
            If restSom > 9 Then
                Fout = 1
            End If
            If restSom <> Val(Right(Sofi, 1)) Then
                Fout = 1
            End If
            ' A leading "000" is rejected even when the checksum holds.
            If Left(Sofi, 3) = "000" Then
                Fout = 1
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Sub SofiCheck"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every "_" from the text, so "1234_5_" becomes "12345". On an exception the input is
    ''' returned unchanged.
    ''' </summary>
    Public Function SofiLeeg(ByVal FF2 As String) As String
        Try
            Dim ntx As String = ""
            Dim pos As Integer = 0
            For pos = 1 To Len(FF2)
                If Mid(FF2, pos, 1) <> "_" Then ntx = ntx & Mid(FF2, pos, 1)
            Next
            SofiLeeg = ntx
        Catch
            SofiLeeg = FF2
        End Try
    End Function

    ''' <summary>
    ''' Turns BetKenmerk, which must contain an "L" followed by two more characters, into a 16-digit
    ''' payment reference with a leading check digit, grouped in blocks of four. It reads Jaar,
    ''' XmlAangTijdvak and AangifteZien. If there is no "L", BetKenmerk is left as it was; if the
    ''' period code cannot be used, BetKenmerk is set to "".
    ''' </summary>
    Public Sub Betaalkenmerk()
        Try
            ' The compare is binary, so only an uppercase "L" matches. T is its 1-based position.
            Dim T As Integer = InStr(BetKenmerk, "L", vbBinaryCompare)
            If T > 0 Then
                If Len(BetKenmerk) >= T + 2 Then
                    Dim Som As Double = 0
                    Dim restsom As Double
                    Dim MaandNr As String
                    Dim MaandPositie As String
                    ' The first eight characters are weighted 10, 5, 8, 4, 2, 1, 6, 3. A constant
                    ' 42 and nine times the last digit of Jaar are then added.
                    Som = Val(Left(BetKenmerk, 1)) * 10
                    Som += Val(Mid(BetKenmerk, 2, 1)) * 5
                    Som += Val(Mid(BetKenmerk, 3, 1)) * 8
                    Som += Val(Mid(BetKenmerk, 4, 1)) * 4
                    Som += Val(Mid(BetKenmerk, 5, 1)) * 2
                    Som += Val(Mid(BetKenmerk, 6, 1)) * 1
                    Som += Val(Mid(BetKenmerk, 7, 1)) * 6
                    Som += Val(Mid(BetKenmerk, 8, 1)) * 3
                    ' Soort tullen
                    Som += 42
                    ' Jaartal
                    Som += Val(Right(Jaar, 1)) * 9


                    ' MaandPositie is the two characters right after the "L". They are weighted 10
                    ' and 5 and later copied into the result.
                    MaandPositie = Mid(BetKenmerk, T + 1, 2)
                    Som += Val(Mid(BetKenmerk, T + 1, 1)) * 10
                    Som += Val(Mid(BetKenmerk, T + 2, 1)) * 5
                    ' Maand
                    If Len(XmlAangTijdvak) = 2 Then
                        ' A two-character XmlAangTijdvak is used as the period code directly.
                        ' Otherwise the code is the first two of the last 16 characters of
                        ' AangifteZien.
                        Oude = XmlAangTijdvak
                    Else
                        Oude = Right(AangifteZien, 16)
                        Oude = Left(Oude, 2)
                    End If
                    ' The period code maps as follows: 1–12, 31, 32 and 40 are kept; 90, 91 and 92
                    ' become 40, 31 and 32; 41 to 53 get 30 added, so 45 becomes 75. Any other
                    ' value clears BetKenmerk and ends the routine.
                    If (Val(Oude) > 0 And Val(Oude) < 13) Then
                        MaandNr = Oude
                    ElseIf Val(Oude) = 40 Or Val(Oude) = 31 Or Val(Oude) = 32 Then
                        MaandNr = Oude
                    ElseIf Val(Oude) = 90 Then
                        MaandNr = "40"       ' Herziening naheffing december
                    ElseIf Val(Oude) = 91 Then
                        MaandNr = "31"       ' Herziening teruggaaf q 1e kw
                    ElseIf Val(Oude) = 92 Then
                        MaandNr = "32"       ' Herziening naheffing tweede kwartaal
                    ElseIf (Val(Oude) > 40 And Val(Oude) <= 53) Then 'Vrijgekomen ruimte gebruikt( en juiste berekening )
                        T = ConvertToInt32(Val(Oude) + 30)
                        MaandNr = T
                    Else
                        BetKenmerk = ""
                        Exit Sub
                    End If
                    ' The result is built only from a two-character period code, whose digits are
                    ' weighted 8 and 4.
                    If Len(MaandNr) = 2 Then
                        Som += Val(Left(MaandNr, 1)) * 8
                        Som += Val(Right(MaandNr, 1)) * 4
                    Else
                        BetKenmerk = ""
                        Exit Sub
                    End If
                    ' The check digit is 11 minus (sum mod 11), with 10 changed to 1 and 11
                    ' changed to 0. For example, a sum of 100 leaves remainder 1, giving 10 and
                    ' then 1; a sum of 99 leaves 0, giving 11 and then 0.
                    restsom = Som - Int(Som / 11) * 11
                    restsom = 11 - restsom
                    If restsom = 10 Then restsom = 1
                    If restsom = 11 Then restsom = 0
                    Oude = CStr(restsom)
                    If Len(Oude) <> 1 Then
                        BetKenmerk = ""
                        Exit Sub
                    End If
                    ' Layout: check digit (1) + first 8 characters + "6" + last digit of Jaar +
                    ' MaandPositie (2) + period code (2) + "0", 16 characters in all.
                    Oude = Oude & Left(BetKenmerk, 8)
                    Oude = Oude & "6"
                    Oude = Oude & Right(Jaar, 1)
                    Oude = Oude & MaandPositie
                    Oude = Oude & MaandNr
                    Oude = Oude & "0"
                    BetKenmerk = Oude
                    ' Only a result of exactly 16 characters is split into four groups, for
                    ' example "1234567890123456" becomes "1234 5678 9012 3456".
                    If Len(BetKenmerk) = 16 Then
                        BetKenmerk = Left(BetKenmerk, 4) & " " & Mid(BetKenmerk, 5, 4) & " " & Mid(BetKenmerk, 9, 4) & " " & Right(BetKenmerk, 4)
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Betaalkenmerk"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same check-digit algorithm as Betaalkenmerk, but takes its inputs from ffBnm and
    ''' ditJaar. It returns the reference and leaves BetKenmerk untouched. Any rejection, including
    ''' an exception, returns "".
    ''' </summary>
    Function BetaalkenmerkNieuw(ByVal ffBnm As String) As String
        BetaalkenmerkNieuw = ""
        Try
            Dim Som As Double = 0
            Dim restsom As Double
            Dim MaandNr As String = ""
            Dim MaandPositie As String = ""
            Dim LH As Integer
            Dim fdBetaalkenmerk As String
            Dim fdWerkgeversLoonheffingennummer As String
            Dim fdKenmerkAangiftetijdvak As String
            ' doorgaan becomes True as soon as the result is fixed at "". Every later step runs
            ' only while it is still False.
            Dim doorgaan As Boolean = False

            ' The offsets are 0-based: characters 5 to 16 hold the number with the "L", and
            ' characters 21 and 22 hold the period code. Input shorter than 22 characters throws,
            ' and the result stays "".
            fdWerkgeversLoonheffingennummer = ffBnm.Substring(4, 12)
            fdKenmerkAangiftetijdvak = ffBnm.Substring(20, 2)
            LH = InStr(fdWerkgeversLoonheffingennummer, "L", vbBinaryCompare)

            If LH > 0 Then
                If Len(fdWerkgeversLoonheffingennummer) >= LH + 2 Then
                    Som = 0
                    ' ditJaar.ToString.Substring(3, 1) is the fourth character, which is the last
                    ' digit of a four-digit year.
                    Som = Val(Left(fdWerkgeversLoonheffingennummer, 1)) * 10
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, 2, 1)) * 5
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, 3, 1)) * 8
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, 4, 1)) * 4
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, 5, 1)) * 2
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, 6, 1)) * 1
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, 7, 1)) * 6
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, 8, 1)) * 3
                    ' Soort tullen
                    Som += 42
                    ' Jaartal
                    Som += Val(ditJaar.ToString.Substring(3, 1)) * 9

                    ' LH is a 1-based InStr result, so the 0-based Substring(LH, 2) gives the same
                    ' two characters after the "L" as Mid(…, LH + 1, 2).
                    MaandPositie = fdWerkgeversLoonheffingennummer.Substring(LH, 2)
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, LH + 1, 1)) * 10
                    Som += Val(Mid(fdWerkgeversLoonheffingennummer, LH + 2, 1)) * 5

                    ' Maand
                    If Val(fdKenmerkAangiftetijdvak) > 0 And Val(fdKenmerkAangiftetijdvak) < 13 Then
                        MaandNr = fdKenmerkAangiftetijdvak
                    ElseIf Val(fdKenmerkAangiftetijdvak) = 40 Or Val(fdKenmerkAangiftetijdvak) = 31 Or Val(fdKenmerkAangiftetijdvak) = 32 Then
                        MaandNr = fdKenmerkAangiftetijdvak
                    ElseIf Val(fdKenmerkAangiftetijdvak) = 90 Then
                        MaandNr = "40"       ' Herziening naheffing december
                    ElseIf Val(fdKenmerkAangiftetijdvak) = 91 Then
                        MaandNr = "31"       ' Herziening teruggaaf q 1e kw
                    ElseIf Val(fdKenmerkAangiftetijdvak) = 92 Then
                        MaandNr = "32"       ' Herziening naheffing tweede kwartaal
                    ElseIf Val(fdKenmerkAangiftetijdvak) > 40 And Val(fdKenmerkAangiftetijdvak) <= 53 Then 'Vrijgekomen ruimte gebruikt( en juiste berekening )
                        ' As in Betaalkenmerk, codes 41 to 53 are shifted by 30 (for example, 53
                        ' becomes 83).
                        LH = SelnoDor.GeneralFunctions.ConvertToInt32(Val(fdKenmerkAangiftetijdvak) + 30)
                        MaandNr = LH
                    Else
                        BetaalkenmerkNieuw = ""
                        doorgaan = True
                    End If

                    If Not doorgaan Then
                        If Len(MaandNr) = 2 Then
                            Som += Val(Left(MaandNr, 1)) * 8
                            Som += Val(Right(MaandNr, 1)) * 4
                        Else
                            BetaalkenmerkNieuw = ""
                            doorgaan = True
                        End If

                        If Not doorgaan Then
                            ' Check digit rule: remainder 0 gives 0, remainder 1 gives 1 (from
                            ' 10), and otherwise it is 11 minus the remainder.
                            restsom = Som - Int(Som / 11) * 11
                            restsom = 11 - restsom
                            If restsom = 10 Then restsom = 1
                            If restsom = 11 Then restsom = 0
                            fdBetaalkenmerk = CStr(restsom)
                            If Len(fdBetaalkenmerk) <> 1 Then
                                BetaalkenmerkNieuw = ""
                                doorgaan = True
                            End If

                            If Not doorgaan Then
                                ' The first eight characters of the number become digits 2 to 9 of
                                ' the reference.
                                fdBetaalkenmerk += fdWerkgeversLoonheffingennummer.Substring(0, 8)
                                fdBetaalkenmerk += "6"
                                fdBetaalkenmerk += ditJaar.ToString.Substring(3, 1)
                                fdBetaalkenmerk += MaandPositie
                                fdBetaalkenmerk += MaandNr
                                fdBetaalkenmerk += "0"

                                If Len(fdBetaalkenmerk) = 16 Then
                                    fdBetaalkenmerk = Left(fdBetaalkenmerk, 4) & " " & Mid(fdBetaalkenmerk, 5, 4) & " " & Mid(fdBetaalkenmerk, 9, 4) & " " & Right(fdBetaalkenmerk, 4)
                                End If

                                BetaalkenmerkNieuw = fdBetaalkenmerk
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Function BetaalkenmerkNieuw"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Lists the employer folder Pad &amp; WgNr &amp; "\" with Dir. It collects names ending in XLH
    ''' (any case), longer than 30 characters, with "LA" at positions 17–18. The names go into XLHs
    ''' from index 1, and the list is then sorted on characters 23–26. XLHlaatste holds the count,
    ''' which is 0 when nothing matches.
    ''' </summary>
    Public Sub Indexeer()
        Try
            Dim bestand As String
            Dim i As Integer
            Dim Li As Integer
            Li = 0
            XLHlaatste = 0
            ' Dir returns the first match here and the next one on each call without arguments,
            ' then "" when none are left; that "" ends the loop.
            bestand = Dir(Pad & WgNr & "\", vbNormal)
            Do Until bestand = ""
                If bestand <> "." And bestand <> ".." Then
                    If UCase(Right(bestand, 3)) = "XLH" Then
                        If Len(bestand) > 30 Then
                            If Mid(bestand, 17, 2) = "LA" Then
                                Li = Li + 1
                                ' XLHs is enlarged when more names match than it can hold.
                                If Li > UBound(XLHs) Then ReDim Preserve XLHs(Li + 99)
                                XLHs(Li) = bestand
                            End If
                        End If
                    End If
                End If
                bestand = Dir()
            Loop

            XLHlaatste = Li
            Fase = 120
            Dim j As Integer
            ' Exchange sort on the four-character key at position 23. For example, keys "0003",
            ' "0001", "0002" end up in the order 0001, 0002, 0003. Equal keys may change order.
            For i = 1 To XLHlaatste - 1
                For j = i To XLHlaatste
                    If Mid(XLHs(j), 23, 4) < Mid(XLHs(i), 23, 4) Then
                        Oude = XLHs(i)
                        XLHs(i) = XLHs(j)
                        XLHs(j) = Oude
                    End If
                Next
            Next
            ' Oude served as the swap temporary and is cleared afterwards.
            Oude = ""
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Indexeer"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Formats a Double as text with a "." and exactly two decimals, cutting off extra decimals
    ''' without rounding. On an exception it returns the plain ToString text.
    ''' </summary>
    Public Function Mooigetal(ByVal invoer As Double) As String
        Try
            Dim tekst As String = invoer.ToString
            Dim uitv As String
            Dim Pnt As Integer
            ' Scientific notation is handled through the truncated hundredths. For example, 1E-05
            ' times 100 is 0.001, which truncates to 0; that has fewer than 10 hundredths and
            ' gives "0.00".
            If InStr(tekst, "E", vbBinaryCompare) > 0 Then
                Dim Neg As Boolean = False
                If Fix(invoer * 100) < 0 Then Neg = True
                uitv = DoubleToString(Math.Abs(Fix(invoer * 100)))
                ' With 100 or more hundredths, the first three digits become the whole part and
                ' the next two the decimals.
                If Val(uitv) >= 100 Then
                    uitv = Left(uitv & "     ", 3) & "." & Mid(uitv & "     ", 4, 2)
                    Mooigetal = uitv
                    If Neg Then Mooigetal = "-" & Mooigetal
                    Exit Function
                End If
                ' With 10 to 99 hundredths the value is written as "0." plus those two digits.
                If Val(uitv) >= 10 Then
                    uitv = Left(uitv & "  ", 2)
                    Mooigetal = "0." & uitv
                    If Neg Then Mooigetal = "-" & Mooigetal
                    Exit Function
                End If

                uitv = Left(uitv & " ", 1)
                Mooigetal = "0.0" & uitv
                If Neg Then Mooigetal = "-" & Mooigetal
                Exit Function
            End If

            ' Leading and trailing spaces are removed first.
            uitv = tekst
            Do Until Left(uitv, 1) <> " "
                uitv = Right(uitv, Len(uitv) - 1)
            Loop
            Do Until Right(uitv, 1) <> " "
                uitv = Left(uitv, Len(uitv) - 1)
            Loop
            ' A decimal comma from the current culture is turned into a point, so "3,5" becomes
            ' "3.5".
            Pnt = InStr(uitv, ",", vbBinaryCompare)
            If Pnt > 0 Then uitv = Left(uitv, Pnt - 1) & "." & Right(uitv, Len(uitv) - Pnt)
            Pnt = InStr(uitv, ".", vbBinaryCompare)
            If Pnt > 0 Then
                ' A single decimal gets a trailing zero, so "3.5" becomes "3.50".
                If Pnt = Len(uitv) - 1 Then uitv = uitv & "0"
                Dim l As Integer
                l = Len(uitv) - Pnt
                ' More than two decimals are cut, so "12.345" becomes "12.34", not rounded to
                ' "12.35".
                If l > 2 Then uitv = Left(uitv, Len(uitv) - (l - 2))
            Else
                ' Whole numbers get ".00", so "7" becomes "7.00".
                uitv = uitv & ".00"
            End If
            Mooigetal = uitv
        Catch
            Mooigetal = invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Integer text via ConvertToInt32 with the spaces trimmed. If the conversion throws, the plain
    ''' ToString of the input is returned.
    ''' </summary>
    Public Function MooiIntGetal(ByVal invoer As Double) As String
        Try
            MooiIntGetal = Trim(ConvertToInt32(invoer).ToString)
        Catch
            MooiIntGetal = invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Keeps only ASCII digits, stops at ten, and left-pads with zeros to exactly ten. For example,
    ''' "020-123 45" yields "02012345", which is padded to "0002012345"; empty input gives ten
    ''' zeros.
    ''' </summary>
    Public Function TelNrTien(ByVal TelIn As String) As String
        Try
            Dim i As Integer
            Dim N2, Tx As String
            N2 = ""
            Tx = Trim(TelIn)
            For i = 1 To Len(Tx)
                If Asc(Mid(Tx, i, 1)) >= 48 And Asc(Mid(Tx, i, 1)) <= 57 Then
                    N2 = N2 & Mid(Tx, i, 1)
                    ' Digits after the tenth are ignored.
                    If Len(N2) >= 10 Then GoTo Goed
                End If
            Next i
            GoTo Ontbreekt
' The jumps between these labels form a loop that adds one "0" in front until the number has ten
' digits.
OntbreektPrefixNul:
            N2 = "0" & N2
Ontbreekt:
            If Len(N2) < 10 Then GoTo OntbreektPrefixNul
Goed:
            TelNrTien = N2
        Catch
            TelNrTien = TelIn
        End Try
    End Function

    ''' <summary>
    ''' Fills LaTV, tijdVak, vla, HJ and JaarWasJ from the period string in WG(21) and from Jaar.
    ''' Run it after WG and Jaar are loaded.
    ''' </summary>
    Public Sub VulTijdvakken()
        'vul tijdvakken
        Try
            Dim i As Integer
            Fase = 10
            For i = 0 To 13
                ' WG(21) holds one 10-character slot per period starting at position 2: five
                ' characters for the start, then five for the end. Period 0 uses characters 2–6
                ' and 7–11, and period 1 uses 12–16 and 17–21.
                LaTV(i, 0) = Mid(WG(21), 2 + i * 10, 5) & "/" & Jaar
                LaTV(i, 1) = Mid(WG(21), 7 + i * 10, 5) & "/" & Jaar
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
            For i = 0 To 12
                ' Labels are numbered from 1, so vla(0) begins with "1 = ".
                vla(i) = CStr(i + 1) & " = " & Mid(WG(21), 2 + i * 10, 5) & " tm " & Mid(WG(21), 7 + i * 10, 5)
            Next
            ' These half-year and full-year ranges are fixed text and do not depend on WG(21).
            HJ(1) = "0101 tm 3006"
            HJ(2) = "0107 tm 3112"
            JaarWasJ = "0101 tm 3112"
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - VulTijdvakken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the module globals before a new run and sets a new Fase marker before each block, so
    ''' ErPres is called with the marker of the block that failed. LaSerie keeps the period bounds,
    ''' and VanHist keeps the employer and table arrays. Most loops start at index 1, so index 0 of
    ''' those arrays keeps its value.
    ''' </summary>
    Public Sub AlleVarLeeg()
        Try
            ErBnaam = ""
            Fase = 0
            '-----------------------------
            'Integers en dates
            '-----------------------------
            Dim i As Integer
            Dim j As Integer
            Dim h As Integer
            Dim Ikk As Integer
            Fase = 1
            For i = 1 To 100
                GG(i) = ""
            Next
            '
            Fase = 5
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
            '
            Fase = 7
            ETIngLbPh = 0
            ETPrWaoAof = 0
            ETPrWgaWhk = 0
            ETPrAwfV = 0
            ETPrAwfFl = 0
            ETPrAwfHz = 0
            ETPrAwfUit = 0
            ETPrWgf = 0
            ETBijdrZvw = 0
            ETWghZvw = 0
            WgIngLbPh = 0
            WgPrWaoAof = 0
            WgPrWgaWhk = 0
            WgPrAwfV = 0
            WgPrAwfFl = 0
            WgPrAwfHz = 0
            WgPrAwfUit = 0
            WgPrWgf = 0
            WgBijdrZvw = 0
            WgWghZvw = 0
            ETPrWko = 0
            WgPrWko = 0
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
            Fase = 11
            For i = 1 To 10
                XR2(i) = ""
            Next
            For i = 1 To 15
                XR3(i) = ""
            Next
            AantalRijen = 0
            LAK = 0
            SlipsInTijdvak = False
            Oude2 = ""
            Leeftijd = 0
            L1Fataal = False

            Fase = 15
            For i = 1 To 5000
                SofIV(i) = ""
            Next
            SofIVlaatste = 0

            '-----------------------------
            'Intern
            '-----------------------------
            TC = ""
            FN = 0
            Oude = ""
            DEZE = 0
            Koppeling = 0
            '-----------------------------
            'Identificatie
            '-----------------------------
            Fase = 17
            Bnaam = ""
            WgNaam = ""
            Keuze = 0

            Fase = 27
            Getal = 0
            getal1 = 0
            Gt = 0
            Tek = 0

            Fase = 0
            ErBnaam = ""
            ErModule = ""
            StarterAlGedaan = False
            SBlaatste = 0
            EHBlaatste = 0

            Fase = 33
            For i = 1 To 10
                Twee(i) = 0
            Next
            For i = 1 To 15
                Drie(i) = 0
            Next

            Fase = 37
            For i = 1 To 50
                For j = 1 To 6
                    Pr(i, j) = ""
                Next j
            Next
            SlLaatste = 0
            Regels = 0
            Fase = 41
            For i = 1 To 15
                Cum(i) = 0
            Next
            EHper = 0
            emailTo = ""
            emailOnderwerp = ""
            VanPag = 0
            NaarPag = 0
            EMstatus = ""
            XMLmaken = False
            XMLBapi = False
            Officieel = False
            XmlCP1 = ""
            XmlCP2 = ""
            XmlAangTijdvak = ""
            XmlAangTijdvakCorr = ""
            TotVerm = 0
            TotTwee = 0
            MA = 0
            SubTotl = 0
            XMLopslag = ""
            Fase = 45
            XOpslagVolgNr = ""
            For i = 1 To 20
                For j = 0 To 1
                    TV(i, j) = ""
                Next j
            Next
            For i = 1 To 8
                Inz(i) = ""
            Next
            Fout = 0
            XmlTijdstip = ""
            VutHeffing = 0.0
            emailGemaakt = False
            DatAanvTv = ""
            DatEindTv = ""
            wNemrTeller = 0
            Fase = 51
            For i = 1 To 211
                Emp(i) = ""
            Next
            tydvakNr = 0
            CBO = 0
            Fase = 61
            For i = 0 To 1
                For j = 0 To 12
                    TotTeBet(i, j) = 0
                Next
            Next
            TotGen = 0.0
            Fase = 65
            ' In series mode the current period boundaries survive the reset.
            If LaSerie = False Then
                For i = 1 To 13
                    For j = 0 To 1
                        LaTV(i, j) = ""
                    Next j
                Next
                GTV = 0
                Pvan = 0
                Ptm = 0
                DDvan = Nothing
                DDtm = Nothing
                DatumVan = ""
                DatumTm = ""
            End If
            AangifteTijdvak = 0
            periodNr = 0
            wNemerNr = 0
            XmlMessId = ""
            '-----------------------------------------------------
            Fase = 100
            ' Zeroes the two first-index rows of every per-entry and per-period array, which is
            ' 260,000 cells per array.
            For h = 0 To 1
                For i = 0 To 9999
                    For j = 0 To 12
                        AantCuWk(h, i, j) = 0
                        AantVerlU(h, i, j) = 0
                        BedrRntKstvPersl(h, i, j) = 0
                        BijdrZvw(h, i, j) = 0
                        CtrctLn(h, i, j) = 0
                        DivCod(h, i, j) = ""
                        PrLnUfo(h, i, j) = 0
                        GrWgaWhk(h, i, j) = 0
                        IngLbPh(h, i, j) = 0
                        LnInGld(h, i, j) = 0
                        LnLbPh(h, i, j) = 0
                        LnOwrk(h, i, j) = 0
                        LnSV(h, i, j) = 0
                        LnTabBB(h, i, j) = 0
                        OpbAvwb(h, i, j) = 0
                        OpgRchtVakbsl(h, i, j) = 0
                        OpnAvwb(h, i, j) = 0
                        OpslWko(h, i, j) = 0
                        PrAofHg(h, i, j) = 0
                        PrAofLg(h, i, j) = 0
                        PrAofUit(h, i, j) = 0
                        PrAwfHg(h, i, j) = 0
                        PrAWfHz(h, i, j) = 0
                        PrAwfLg(h, i, j) = 0
                        PrAwfUit(h, i, j) = 0
                        PrGebrAut(h, i, j) = 0
                        PrlnAofAnwHg(h, i, j) = 0
                        PrlnAofAnwLg(h, i, j) = 0
                        PrlnAofAnwUit(h, i, j) = 0
                        PrlnAwfAnwHg(h, i, j) = 0
                        PrlnAwfAnwHz(h, i, j) = 0
                        PrlnAwfAnwLg(h, i, j) = 0
                        PrlnAwfAnwUit(h, i, j) = 0
                        PrUFO(h, i, j) = 0
                        PrWgaWhk(h, i, j) = 0
                        Reisk(h, i, j) = 0
                        VakBsl(h, i, j) = 0
                        VerrArbKrt(h, i, j) = 0
                        VerstrAanv(h, i, j) = 0
                        WghZvw(h, i, j) = 0
                        WrdLn(h, i, j) = 0
                        WrknBijdrAut(h, i, j) = 0
                        GrBijdrZvw(h, i, j) = 0
                        PrlnWhkAnw(h, i, j) = 0
                    Next
                Next
            Next
            '---------------------
            Fase = 200
            For h = 0 To 1
                For i = 0 To 12
                    EHVUT(h, i) = 0
                    EHwerk(h, i) = 0
                    EHPublUitk(h, i) = 0
                    EHGebrAuto(h, i) = 0
                    AVZeev(h, i) = 0
                    VrlAVSO(h, i) = 0
                Next
            Next
            '--------------------------------------------
            Fase = 300
            XEmpsMetCijfers = 0
            Oude2 = ""
            X = ""
            XKenmerk = ""
            XJaarCorrKenmerk = ""
            xContPers = ""
            XKantoornaam = ""
            xTelnr = ""


            Fase = 313
            For i = 0 To 13
                TeKorrigerenTV(i) = 0
                CorrSaldo(i) = 0
            Next
            TempNr = 0
            AangifteZien = ""

            Fase = 321
            SpecAvTeller = 0
            Status = ""
            LTe = ""

            Fase = 327
            ' For each period 0 to 13, only entries 1 to 100 of the Intrek arrays are cleared;
            ' IntrekTeller is reset to 0.
            For i = 0 To 13
                For Ikk = 1 To 100
                    IntrekP(i, Ikk) = ""
                    IntrekS(i, Ikk) = ""
                    IntrekN(i, Ikk) = ""
                Next
                IntrekTeller(i) = 0
            Next
            JeZitInCorr = False

            Fase = 331
            For i = 1 To 20
                PrFouten(i) = ""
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
            For i = 1 To 500
                JopWgs(i) = ""
            Next
            JopWgLaatste = 0
            JopT = 0

            Fase = 335
            For i = 1 To 1000000
                Ber(i) = ""
            Next
            BerLaatste = 0


            UpdBlok = False
            DoelPad = ""
            '-----------------
            TAopslwko = 0.0
            TAinglbph = 0.0
            TAprwaoaof = 0.0
            TAprwgawhk = 0.0
            TAprawfV = 0.0
            TAprawfFl = 0.0
            TAprawfHz = 0.0
            TAprwgf = 0.0
            TATotWghZvw = 0.0
            TAIngBijdrZvw = 0.0
            TATotLnLbPh = 0.0
            TATotLnSv = 0.0
            TAPkAgh = 0.0
            TAPkNw = 0.0
            TAPkoud = 0.0
            TATotTeBet = 0.0
            TAcorr = 0.0
            TATotGen = 0.0


            Fase = 801
            ' This block is skipped when a run comes from the history, so the loaded employer
            ' data, indexes and tables stay in place.
            If Not VanHist Then
                For i = 1 To 100
                    XLHs(i) = ""
                Next
                XLHlaatste = 0
                WgNr = ""
                '-----------------------------
                For i = 1 To 950
                    WG(i) = ""
                Next

                Fase = 19
                For i = 1 To 10000
                    EmpDex(i) = ""
                Next
                EmpLaatste = 0

                Fase = 21
                For i = 1 To 150
                    For j = 1 To 5
                        SL(i, j) = ""
                    Next
                Next
                Tel = 0


                Fase = 25
                For i = 1 To 25
                    Grt2(i) = 0
                Next

                Fase = 29
                For i = 1 To 1000
                    For j = 1 To 15
                        EHB(i, j) = ""
                    Next j
                Next

                Fase = 31
                For i = 1 To 1000
                    For j = 1 To 5
                        SB(i, j) = ""
                    Next j
                Next

                Fase = 57
                For i = 1 To 9
                    For j = 0 To 30
                        ResStam(i, j) = ""
                    Next
                Next

                For i = 1 To 8
                    For j = 0 To 100
                        LK(i, j) = ""
                    Next
                Next


                Fase = 311
                For i = 1 To 9999
                    SofiDex(i) = ""
                    EmpsDone(i) = False
                    Pri1(i) = False
                    For j = 0 To 12
                        EmpAgg(i, j) = False
                    Next
                Next

                Fase = 356
            End If
            ' VanHist is cleared here, so the next call does a full reset unless a caller sets it
            ' again.
            VanHist = False
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - AlleVarLeeg"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the end-of-period values from lines XrB to XrE of Ber into row 0 of the EH arrays at
    ''' period EhP. When CumulatiefLA is set, it also reads the totals between the shared Z1 and Z2
    ''' into the A-arrays at PerX. Set Ber, Z1, Z2 and PerX before calling.
    ''' </summary>
    Public Sub EindhTellen(ByVal XrB As Integer, ByVal XrE As Integer, ByVal EhP As Integer)
        Try
            'Haalt eindhandering uit XML en stopt het in juiste variabelen
            ErBnaam = ""
            Fase = 0

            ' Each value returned by GetXmlElementValue is stored in a Double cell.
            EHGebrAuto(0, EhP) = Methods.GetXmlElementValue(Ber, "EHGebrAuto", XrB, XrE, False)
            EHPublUitk(0, EhP) = Methods.GetXmlElementValue(Ber, "EHPubUitk", XrB, XrE, False)
            EHVUT(0, EhP) = Methods.GetXmlElementValue(Ber, "EHVUT", XrB, XrE, False)
            EHwerk(0, EhP) = Methods.GetXmlElementValue(Ber, "EhOvsFrfWrkkstrg", XrB, XrE, False)
            AVZeev(0, EhP) = Methods.GetXmlElementValue(Ber, "AVZeev", XrB, XrE, False)
            VrlAVSO(0, EhP) = Methods.GetXmlElementValue(Ber, "VrlAVSO", XrB, XrE, False)


            If CumulatiefLA Then
                'Als er slips zijn gevonden doe dan het volgende:
                ATotLnLbPh(PerX) = Methods.GetXmlElementValue(Ber, "TotLnLbPh", Z1, Z2, False)
                ATotLnSv(PerX) = Methods.GetXmlElementValue(Ber, "TotLnSV", Z1, Z2, False)
                ATotWghZvw(PerX) = Methods.GetXmlElementValue(Ber, "TotWghZvw", Z1, Z2, False)
                Ainglbph(PerX) = Methods.GetXmlElementValue(Ber, "IngLbPh", Z1, Z2, False)

                'Haal gegevens op die nog moeten worden opgeteld
                Dim ps1, ps2, ps3, pso As Double
                ps1 = Methods.GetXmlElementValue(Ber, "TotPrAofLg", Z1, Z2, False)
                ps2 = Methods.GetXmlElementValue(Ber, "TotPrAofHg", Z1, Z2, False)
                ps3 = Methods.GetXmlElementValue(Ber, "TotPrAofUit", Z1, Z2, False)
                pso = Methods.GetXmlElementValue(Ber, "TotOpslWko", Z1, Z2, False)
                ' Apraof is the sum of the three AOF totals for the low, high and exit rates.
                Apraof(PerX) = ps1 + ps2 + ps3
                Aopslwko(PerX) = Methods.GetXmlElementValue(Ber, "TotOpslWko", Z1, Z2, False)
                Aprwgawhk(PerX) = Methods.GetXmlElementValue(Ber, "TotPrGediffWhk", Z1, Z2, False)
                AprawfV(PerX) = Methods.GetXmlElementValue(Ber, "TotPrAwfLg", Z1, Z2, False)
                AprawfFl(PerX) = Methods.GetXmlElementValue(Ber, "TotPrAwfHg", Z1, Z2, False)
                AprawfHz(PerX) = Methods.GetXmlElementValue(Ber, "TotPrAwfHz", Z1, Z2, False)
                AIngBijdrZvw(PerX) = Methods.GetXmlElementValue(Ber, "IngBijdrZvw", Z1, Z2, False)

                ' Adds up to three <PrWgf> elements, each search starting just after the previous
                ' hit; a fourth one is ignored. For a line "<PrWgf>12.50</PrWgf>", ZoekInX sets P1
                ' to 8 and P2 to 13, and Mid reads "12.50".
                Z3 = ZoekInX("<PrWgf>", Z1, Z2)
                If Z3 <> 0 Then
                    Aprwgf(PerX) = Val(Mid(Ber(Z3), P1, P2 - P1))
                    Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                    If Z3 <> 0 Then
                        Aprwgf(PerX) = Aprwgf(PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                        Z3 = ZoekInX("<PrWgf>", Z3 + 1, Z2)
                        If Z3 <> 0 Then
                            Aprwgf(PerX) = Aprwgf(PerX) + Val(Mid(Ber(Z3), P1, P2 - P1))
                        End If
                    End If
                Else
                    ' With no <PrWgf> in the range, the period value is 0.
                    Aprwgf(PerX) = 0
                End If
                ApkAgh(PerX) = Methods.GetXmlElementValue(Ber, "PkAgh", Z1, Z2, False)
                ApkNw(PerX) = Methods.GetXmlElementValue(Ber, "PkNwArbvOudWn", Z1, Z2, False)
                ApkJong(PerX) = Methods.GetXmlElementValue(Ber, "PrkJongrWen", Z1, Z2, False)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - EindhTellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Each line has its double quotes removed, then its leading tabs and spaces, and is stored in
    ''' Ber from index 1. BerLaatste is set to the count read. Entries after BerLaatste keep
    ''' whatever they held before. If an exception occurs, BerLaatste is not updated.
    ''' </summary>
    Public Sub LeesXML(ByVal XmlBnaam As String, Optional ByVal Klein As Boolean = False)     'Leest een xml bestand als parameter XmlBnaam een XMLbestand is. Bij Klein=TRUE leest de functie niet verder dan regel 5 van het XML-bestand (om te zien welke soort XML er is)
        Dim teller As Integer
        Try
            Fase = 301
            ErBnaam = XmlBnaam
            Fase = 302
            Using sr As New StreamReader(ErBnaam)
                Do Until sr.EndOfStream
                    teller += 1
                    Fase = teller
                    Ber(teller) = TabsWeg(AanhalingstekensWeg(sr.ReadLine()))
                    If Klein And teller = 5 Then
                        Fase = 307
                        Exit Do             'BIJ KLEIN=TRUE LEES ALLEEN TOT EN MET REGEL 5
                    End If
                Loop
            End Using
            Fase = 411
            BerLaatste = teller
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - LeesXML"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Looks at the 12 WG blocks starting at 320, 350, … 650, each 30 entries wide. For each block
    ''' with "WNSWA*" at offset 2 and "J" at offset 1, it takes the five characters after "SRCODE="
    ''' at offset 28, or "00000" when that text is missing. Later matching blocks overwrite earlier
    ''' ones. If no block matches, ReserveSRcode keeps its previous value.
    ''' </summary>
    Public Sub ReserveSRcodeVaststellen()
        Try
            Fase = 17
            Dim f As Integer = 0
            Dim i As Integer
            For i = 320 To 650 Step 30
                If WG(i + 2) = "WNSWA*" And WG(i + 1) = "J" Then
                    f = InStr(WG(i + 28), "SRCODE=", vbBinaryCompare)
                    If f > 0 Then
                        ReserveSRcode = Mid(WG(i + 28), f + 7, 5)
                    Else
                        ReserveSRcode = "00000"
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - ReserveSRCodeVaststellen"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes only leading tabs and spaces; trailing whitespace is kept. On an exception the input
    ''' is returned.
    ''' </summary>
    Public Function TabsWeg(xmlInvoer As String) As String
        Try
            Dim xml As String = xmlInvoer
            While Left(xml, 1) = ControlChars.Tab Or Left(xml, 1) = " "
                xml = Right(xml, xml.Length - 1)
            End While
            Return xml
        Catch ex As Exception
            ErModule = "LA(dn) - ModLA - Function TabsWeg"
            ErPres()
            Return xmlInvoer
        End Try
    End Function

    ''' <summary>
    ''' Uses a binary (case-sensitive) compare and returns the first matching line, or 0 when there
    ''' is no match or the range is empty. On a miss it writes a message to LTe and leaves P1 and P2
    ''' unchanged.
    ''' </summary>
    Public Function ZoekInX(ByVal searchString As String, ByVal fromLineNumber As Integer, ByVal toLineNumber As Integer) As Integer       'Vindt searchString in regel fromLineNumber t/m toLineNumber, resulteert in Lingnr waar searchstring is gevonden'
        Dim regelNr As Integer = 0
        Dim Ly As Integer = 0
        Try
            For regelNr = fromLineNumber To toLineNumber
                If InStr(Ber(regelNr), searchString, vbBinaryCompare) > 0 Then Ly = regelNr : Exit For
            Next regelNr

            If Ly = 0 Then
                LTe = "L2 Niet gevonden: " & searchString & " Vanaf " & fromLineNumber & " Tot " & toLineNumber
            Else
                ' P1 points just past the first ">" on the line, and P2 is the next "<" from
                ' there. For "<PrWgf>12.50</PrWgf>" this gives 8 and 13.
                P1 = InStr(Ber(Ly), ">", vbBinaryCompare) + 1
                P2 = InStr(P1, Ber(Ly), "<", vbBinaryCompare)
            End If
            ZoekInX = Ly
        Catch
            ZoekInX = 0
        End Try
    End Function

    ''' <summary>
    ''' Reads Pad &amp; "cao.fix" into Cao from index 1, with double quotes removed, and sets
    ''' CaoLaatste to the number of lines read. If the file cannot be opened, ErPres reports it and
    ''' CaoLaatste is not set.
    ''' </summary>
    Public Sub LeesCaoFix()
        Try
            Fase = 0
            Dim i As Integer = 1
            ErBnaam = Pad & "cao.fix"
            Fase = 7
            Using sr As New StreamReader(ErBnaam)
                Do Until sr.EndOfStream
                    Cao(i) = AanhalingstekensWeg(sr.ReadLine())
                    i += 1
                Loop
            End Using
            Fase = 11
            CaoLaatste = i - 1
        Catch ex As Exception
            ErModule = "ModLA - LeesCaoFix"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every double-quote character (code 34), so &lt;a b="1"&gt; becomes &lt;a b=1&gt;. As
    ''' a side effect it sets the shared Fase to 41 and clears ErBnaam, so a caller's own markers
    ''' are overwritten. On an exception the raw input is returned.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String
        Dim NetJuist As String
        Try
            Fase = 0
            ErBnaam = ""
            NetJuist = ""
            Fase = 41
            For i As Integer = 0 To Ruw.Length - 1
                If Asc(Ruw(i)) <> 34 Then NetJuist = NetJuist & Ruw(i)
            Next
            AanhalingstekensWeg = NetJuist
        Catch
            AanhalingstekensWeg = Ruw
        End Try
    End Function

    ''' <summary>
    ''' Removes the module from the open-module list under its name, then writes the settings
    ''' through instellingen.WriteFile.
    ''' </summary>
    Public Sub SluitLoonAangifte()
        Try
            Fase = 0
            ErBnaam = ""
            Dim modNaam As String = "LOONAANGIFTE"
            'Als de gegevens van een gebruiker zijn toegevoegd dan wordt de inlognaam toegevoegd aan het modulenaam
            If gebruiker.loginNaam <> Nothing Then modNaam = modNaam & gebruiker.loginNaam.ToUpper
            ModuleUitLijst(modNaam)
            SchrijfOpenModuleFix(False, modNaam)

            'Zet werkgevers en werknemers via de gebruiker in INSTELLINGEN
            If instellingen.multiUser = "199959" Then
                'De volgorde van laatstgeopende en volgorde moet dan wel op het net worden ingesteld als de gebruiker afsluit
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If
            ' The settings are written on every close, whether or not the values were copied to
            ' gebruiker just above.
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "ModLA - SluitLoonAangifte"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Converts the first two characters to a number and pads it back to two digits. Only the
    ''' listed codes are returned as is; any other code gives "FF", and input shorter than two
    ''' characters gives "00". For example, "22…" gives "22" and "05…" gives "FF". On an exception
    ''' the result stays "".
    ''' </summary>
    Public Function AardArbeidsverhouding(ByVal Invoer As String) As String
        Dim invT As String = ""
        AardArbeidsverhouding = ""
        Try
            If Invoer.Length < 2 Then
                invT = "00"
            Else
                invT = ConvertToInt32(Invoer.Substring(0, 2)).ToString
                If invT.Length = 1 Then invT = "0" + invT
            End If
            If invT = "00" Or invT = "01" Or invT = "04" Or invT = "06" Or invT = "07" Or invT = "11" Or invT = "18" Or invT = "21" Or invT = "22" Or invT = "23" Or invT = "24" Or invT = "79" Or invT = "81" Or invT = "82" Or invT = "83" Then
                AardArbeidsverhouding = invT
            Else
                AardArbeidsverhouding = "FF"
            End If
        Catch ex As Exception
            ErModule = "ModLA - Functie - AardArbeidsverhouding"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Turns a DD/MM/YYYY text into YYYY-MM-DD by character position, with no date check.
    ''' </summary>
    Public Function ConvDdNaarXml(ByVal Invoer As String) As String
        ConvDdNaarXml = ""
        Try
            ConvDdNaarXml = Right(Invoer, 4) & "-" & Mid(Invoer, 4, 2) & "-" & Left(Invoer, 2)
        Catch ex As Exception
            ErModule = "ModLA - Functie -  ConvDdNaarXml"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' The reverse of ConvDdNaarXml: turns YYYY-MM-DD into DD/MM/YYYY by character position.
    ''' </summary>
    Public Function ConvDdNaarDdMmJjjj(ByVal Invoer As String) As String
        ConvDdNaarDdMmJjjj = ""
        Try
            ConvDdNaarDdMmJjjj = Right(Invoer, 2) & "/" & Mid(Invoer, 6, 2) & "/" & Left(Invoer, 4)
        Catch ex As Exception
            ErModule = "ModLA - Functie -  ConvDdNaarDdMmJjjj"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Computes the age on the first day of the return period, or on the start date ffDid if that
    ''' is later. It returns 1000 as a marker when any of the three inputs is not a date or an
    ''' exception occurs.
    ''' </summary>
    Public Function LeeftijdEersteDagATV(ByVal ffEersteDagAtv As String, ByVal ffGebDd As String, ByVal ffDid As String) As Integer
        Dim lEerstVolgendeDagATV As String
        Dim geenFouten As Boolean

        LeeftijdEersteDagATV = 1000

        Try
            Fase = 480
            geenFouten = False
            'Controleer, bijvoorbeeld op een "andere slip" of de ingevoerde velden een datum bevatten (in de vorm dd/mm/jjjj)
            If IsDatum(ffEersteDagAtv) And IsDatum(ffGebDd) And IsDatum(ffDid) Then geenFouten = True
            If geenFouten Then
                'Standaard de eerste dag van het aangiftetijdvak gebruike
                lEerstVolgendeDagATV = ffEersteDagAtv
                'Als de wekwemer deze dag nog niet is ingestroomd neem dan de inmstroomdatum (didatum)
                Fase = 510
                ' An employee who starts during the period is aged on the start date, not on the
                ' first day of the period.
                If CDatum(ffDid, "00/00/0000") > CDatum(ffEersteDagAtv, "00/00/0000") Then
                    lEerstVolgendeDagATV = ffDid
                End If
                'Bereken de leeftijd
                Fase = 610
                LeeftijdEersteDagATV = LeeftijdOpDatum(ffGebDd, lEerstVolgendeDagATV)
            End If

        Catch ex As Exception
            LeeftijdEersteDagATV = 1000
            ErModule = "LA - ModLA - LeeftijdEersteDagATV"
            ErPres()
        End Try
    End Function

End Module
