' Shared module state and helper routines for reading a declaration XML, checking it and deriving
' values from it. StartDezeModule loads settings from AP and the cao.fix table, and AlleVarLeeg
' wipes the public fields before a new run. LeesXML then loads a file line by line into Ber, and
' ZoekInX finds an element there and leaves its text bounds in P1 and P2. Other helpers do an
' 11-test on a nine-digit number, build a 16-character payment reference with a check digit,
' format numbers and phone numbers, and fill the period table LaTV from WG(21), which BepaalAower
' reads through PerX. Almost every routine records progress in Fase and, on an exception, sets
' ErModule and calls ErPres instead of rethrowing.
Imports System.Globalization
Imports System.IO
Imports SelnoDor
Imports SelnoDor.GeneralFunctions

Module ModLA
    Public SchermOorspr As String, AllTheWay As Boolean
    Public TC As String, Z As Integer, DEZE As Integer, Koppeling As Integer, WgNaam As String, OpenBestNaam As String
    Public Pvan As Integer, Ptm As Integer, DDvan As Date, DDtm As Date, DatumVan As String, DatumTm As String
    Public Jaar As String
    ''' <summary>
    ''' These four constants have the same values as the Win32 ShowWindow command codes for hide,
    ''' normal, maximize and minimize.
    ''' </summary>
    Public Const SW_HIDE As Integer = 0
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_MAXIMIZE As Integer = 3
    Public Const SW_MINIMIZE As Integer = 6
    Public Keuze As Integer, Tel As Integer, Grt2(25) As Integer, getal1 As Double, Gt As Integer, Tek As Integer, SBlaatste As Integer
    ''' <summary>
    ''' AlleVarLeeg blanks EHB, SB and Pr from index 1 upward, so row and column 0 of these tables
    ''' keep whatever they held before.
    ''' </summary>
    Public EHB(1000, 15) As String, SB(1000, 5) As String, EHBlaatste As Integer, SlLaatste As Integer, Twee(10) As Double, Drie(15) As Double, Pr(50, 6) As String, Cum(15) As Double
    Public Regels As Integer, EHper As Integer, ESja As Boolean, VanPag As Integer, NaarPag As Integer, EMstatus As String, XMLmaken As Boolean, XMLBapi As Boolean, Officieel As Boolean, XmlCP1 As String, XmlCP2 As String, XmlAangTijdvak As String, XmlAangTijdvakCorr As String
    Public TotVerm As Double, TotTwee As Double, MA As Double, SubTotl As Double
    ''' <summary>
    ''' Indexeer fills XLHs from index 1, sets XLHlaatste to the count and enlarges the array by
    ''' ReDim Preserve when more names match than it holds.
    ''' </summary>
    Public XMLopslag As String, XLHlaatste As Integer, XLHs(100) As String, XOpslagVolgNr As String
    Public TV(20, 1) As String, Inz(8) As String
    Public XmlTijdstip As String
    Public VutHeffing As Double
    Public DatAanvTv As String, DatEindTv As String, EmpT As Integer
    Public TijdVakNr As Integer, GTV As Integer
    ''' <summary>
    ''' LaTV is filled by VulTijdvakken: row n holds one period, with its start in column 0 and its
    ''' end in column 1, each as a five-character field plus "/" and Jaar.
    ''' </summary>
    Public LaTV(13, 1) As String, TotTeBet(1, 12) As Double, TotGen As Double, WgfSrTeller As Integer, AangifteTijdvak As Integer, TN As Integer, EN As Integer
    Public XmlMessId As String, XEmpsMetCijfers As Integer, Oude2 As String, X As String, XKenmerk As String, XJaarCorrKenmerk As String, xContPers As String, XKantoornaam As String, xTelnr As String
    ''' <summary>
    ''' The first index runs 0 to 1 and the last 0 to 12. AlleVarLeeg zeroes LnLbPh, LnSV, LnInGld
    ''' and both AantVerlU arrays over every index; AantIKV and Voorwaarde1Verz are not reset there.
    ''' </summary>
    Public LnLbPh(1, 9999, 12) As Double, LnSV(1, 9999, 12) As Double, LnInGld(1, 9999, 12) As Double, AantIKV(9999) As Integer, AantVerlUGew(1, 9999, 12) As Double, AantVerlUAow(1, 9999, 12) As Double, Voorwaarde1Verz(9999, 12) As Boolean
    Public Voorwaarde4Aow(9999, 12) As Boolean, TempNr As Integer
    Public AangifteZien As String
    Public SofiDex(9999) As String, SpecAvTeller As Integer
    Public Status As String, LTe As String, JeZitInCorr As Boolean, VanHist As Boolean
    Public PrFouten(120) As String, Pft As Integer, ReserveSRcode As String, FataalFout As Boolean, VermoedFout As Boolean, Xom As String, JaarCorr As Boolean, CumulatiefLA As Boolean
    Public SRcodeWG As String, ErIsEenVerz As Boolean, JopBel As Boolean, JopWgs(500) As String, JopWgLaatste As Integer, JopT As Integer
    Public UpdBlok As Boolean, NULversie As Boolean, DoelPad As String, PKCarForw As Boolean, PKCarBack As Boolean
    Public AantalRijen As Integer, LAK As Integer, SlipsInTijdvak As Boolean, L1Fataal As Boolean, SofIVlaatste As Integer, Xnr As Integer
    Public GG(100) As String, XR2(10) As String, XR3(15) As String, SofIV(5000) As String, tijdVak(13) As String, vla(13) As String, HJ(2) As String
    Public TAinglbph As Double, TAprwaoaof As Double, TAprwgawhk As Double, TAprawf As Double, TAprwgf As Double, TATotWghZvw As Double, TAIngBijdrZvw As Double
    Public TATotLnLbPh As Double, TATotLnSv As Double, TAPkAgh As Double, TAPkNw As Double, TAPkoud As Double, taEHSpLn As Double, taEHSpPr As Double
    Public taEHGebrAuto As Double, taEHVUT As Double, taEHwerk As Double, taEHPublUitk As Double, taAVArboNP As Double, taAVZeev As Double, taVrlAVSO As Double
    Public TATotTeBet As Double, TAcorr As Double, TATotGen As Double
    ''' <summary>
    ''' AlleVarLeeg clears these four arrays only from row 1, across columns 0 to 14.
    ''' </summary>
    Public UrenLkvOud(9999, 14) As Double, UrenLkvAgh(9999, 14) As Double, UrenLkvDgr(9999, 14) As Double, UrenLkvHer(9999, 14) As Double
    Public LaPaKeuze As String, PkAgh(1, 9999, 12) As Double, Pk50(1, 9999, 12) As Double, Pkjong(1, 9999, 12) As Double
    Public GrensHoogOnder As Double, GrensHoogBoven As Double, SubsHoog As Double, MaxHoog As Double
    Public Jaaruren As Integer
    Public SubsLkvOud As Double, SubsLkvAgh As Double, SubsLkvDgr As Double, SubsLkvHer As Double
    Public Jlft(9999) As Integer, TeKorrigerenTV(13) As Integer, CorrSaldo(13) As Double, VerzStatusTlr As Integer, BehandeldTV As Integer
    Public EmpsDone(9999) As Boolean
    Public Pri1(9999) As Boolean
    Public Ainglbph(12) As Double, Aprwaoaof(12) As Double, Aprwgawhk(12) As Double, Aprawf(12) As Double, Aprwgf(12) As Double, ATotWghZvw(12) As Double
    Public AIngBijdrZvw(12) As Double, ATotLnLbPh(12) As Double, ATotLnSv(12) As Double, ATotTeBet(12) As Double, ATotGen(12) As Double, Acorr(12) As Double
    Public BetaaldPP(14, 14) As Double, Naamdex(10000) As String
    Public ApkAgh(12) As Double, ApkJong(12) As Double, ApkNw(12) As Double, ApkOud(12) As Double, AVArboNP(1, 12) As Double
    Public VerzStatusFout(100, 2) As String
    Public ETIngLbPh As Double, ETPrWaoAof As Double, ETPrWgaWhk As Double, ETPrAwf As Double, ETPrWgf As Double, ETBijdrZvw As Double, ETWghZvw As Double
    Public WgIngLbPh As Double, WgPrWaoAof As Double, WgPrWgaWhk As Double, WgPrAwf As Double, WgPrWgf As Double, WgBijdrZvw As Double, WgWghZvw As Double
    Public TellingFout As Boolean, LaXmlGemaakt As Boolean, SjowLevNiet As Boolean, Tweedekeer As Boolean, VerschilTell As Boolean
    Public EmpIsVerz As Boolean, EmpX As Integer, EmpY As Integer, EmpZ As Integer, TA1 As Integer, TA2 As Integer, Co1 As Integer, Co2 As Integer, CorrX As Integer
    Public Ct As Integer, ZoekSofi As String, BetKenmerk As String, JaarWasJ As String, HistTelCorr As Boolean, Byzertje As Boolean
    ''' <summary>
    ''' ZoekInX sets P1 and P2 to the text bounds of the element it finds. PerX selects the LaTV row
    ''' whose start date BepaalAower compares against.
    ''' </summary>
    Public Z1 As Integer, Z2 As Integer, Z3 As Integer, Z4 As Integer, Z5 As Integer, LzcLaatste As Integer, P1 As Integer, P2 As Integer, J1 As Integer, J2 As Integer, PerX As Integer
    Public MessKop As String, MessBody As String, Antw As DialogResult, InpBoxDefault As String, InpBoxAntw As String, StartAltijdAlGedaan As Boolean
    Public LaSerie As Boolean
    Public LasTV As Integer, LasTler As Integer, DezeEmpIsUitDienst As Boolean, ScriLa As Integer, VanLaad As Boolean, BuT As Integer, BuY As Integer
    Public OptBulkKeuze As Integer, KalderKeuze As Integer
    Public MailBnaam(2) As String
    Public Einglbph As Double, Eprwaoaof As Double, Eprwgawhk As Double, Eprawf As Double, Eprwgf As Double, Ewghzvw As Double, Ezvwbeiden As Double, Elnlbph As Double
    Public Tinglbph As Double, Tprwaoaof As Double, Tprwgawhk As Double, Tprawf As Double, Tprwgf As Double, Twghzvw As Double, Tlnlbph As Double, TingBijdrZvw As Double
    Public Scri(500) As String
    Public ScriptKop(5) As String, SV(30) As String, Vw(13) As String

    Public Sub StartDezeModule()
        'Startup
        Try

            LeesLicentieGegevens()
            ErBnaam = "LeesDagenFix" : LeesDagenFix()
            ' UCase makes the office-name test case-insensitive. DemoVersie is only ever set to
            ' True here, never cleared.
            If instellingen.sleutel = "1393-8364-2012-8789-8179" Or InStr(UCase(instellingen.naamKantoor), "DEMONSTRATIE") > 0 Then
                DemoVersie = True
            End If
            ' Jaar is read by Betaalkenmerk (its last digit) and by VulTijdvakken (appended to
            ' each date), so this routine has to run before either of them.
            VutHeffing = AP(15) : Jaar = AP(33).ToString
            ' Val yields 0 for a non-numeric AP entry, so a missing threshold turns into zero
            ' instead of raising an error.
            GrensHoogOnder = Val(AP(83)) : GrensHoogBoven = Val(AP(84)) : SubsHoog = Val(AP(87)) : MaxHoog = Val(AP(89)) : Jaaruren = ConvertToInt32(AP(91))
            LeesCaoFix()

        Catch ex As Exception
            ErModule = "ModLIV StartDezeModule" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Scans the global X one character at a time and reports only the first character whose Asc
    ''' code is outside the accepted set. X is left unchanged.
    ''' </summary>
    Public Sub CheckIso8859()
        'Roept op: Geen
        'Aangeroepen vanuit: Xml... - Functies LeesXml...
        Try
            Dim Tel As Integer, X1 As String, Asc1 As Integer

            If Len(X) > 0 Then
                For Tel = 1 To Len(X)
                    X1 = Mid(X, Tel, 1) : Asc1 = Asc(X1)
                    ' A character passes when its Asc code falls in one of the listed ranges or
                    ' single values. A tab (9) is also let through, because of the AndAlso test at
                    ' the end.
                    If Not (Asc(X1) >= 32 And Asc(X1) <= 126 Or Asc(X1) >= 128 And Asc(X1) <= 157 Or Asc(X1) >= 160 And Asc(X1) <= 168 Or Asc(X1) >= 170 And Asc(X1) <= 175 Or Asc(X1) >= 179 Or
                    Asc(X1) = 225 Or Asc(X1) = 241 Or Asc(X1) = 246 Or Asc(X1) = 248 Or Asc(X1) = 249 Or Asc(X1) = 250 Or Asc(X1) = 253) AndAlso Asc(X1) <> 9 Then
                        ' In series mode the loop stops without a dialog, and the only record of
                        ' the offending character is the message left in Oude.
                        Oude = "Teken nr. " & Tel & " :" & X1 & " - Ascii " & Asc1 & "  in XML bestand is fout: " & X : If LaSerie Then Exit For
                        MessKop = "Waarschuw Renvofen" : MessBody = Oude : Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV CheckIso8859" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every dot and left-pads the result with zeros to 12 characters; for example
    ''' "8123.45.678" becomes "812345678" and then "000812345678".
    ''' </summary>
    Public Function LBnrZonderPunten(ByVal tx As String) As String
        Try
            Dim Tel As Integer, Uitvoer As String = ""
            For Tel = 1 To Len(tx)
                If Mid(tx, Tel, 1) <> "." Then Uitvoer = Uitvoer & Mid(tx, Tel, 1)
            Next
            ' Input that is already 12 or more characters long after the dots are removed is
            ' returned without padding or truncation.
            While Len(Uitvoer) < 12
                Uitvoer = "0" & Uitvoer
            End While
            Return Uitvoer
        Catch ex As Exception
            Return tx
        End Try
    End Function

    Public Function PuntenWeg(ByVal ff2 As String) As String
        Try
            Dim Uitvoer As String = "", FF As Integer
            For FF = 1 To Len(ff2)
                If Mid(ff2, FF, 1) <> "." Then Uitvoer = Uitvoer & Mid(ff2, FF, 1)
            Next
            Return Uitvoer
        Catch ex As Exception
            Return ff2
        End Try
    End Function

    ''' <summary>
    ''' The 11-test reports failure only by setting the shared Fout to 1 and never resets it to 0,
    ''' so the caller must clear Fout before calling.
    ''' </summary>
    Public Sub sofiCheck(ByVal Sofi As String)
        'Opgeroepen door: procedures analoog aan Verwerk1Collect
        Dim LesPos As Integer, CheckVal, Deelg As Double
        Try
            'in Sofi kan val. nr.
            If Sofi.Trim = "" Then Fout = 1 : Exit Sub
            ' An 11-character value is taken to hold separators at positions 5 and 8, which are
            ' dropped. For any other length, characters 1-4, 5-6 and the last three are joined,
            ' which leaves a plain nine-digit value unchanged.
            Fase = 2 : If Len(Sofi) = 11 Then Sofi = Left(Sofi, 4) & Mid(Sofi, 6, 2) & Right(Sofi, 3) Else Sofi = Left(Sofi, 4) & Mid(Sofi, 5, 2) & Right(Sofi, 3)
            ' The first eight digits get weights 9 down to 2; for 123456782 the sum is
            ' 9+16+21+24+25+24+21+16 = 156.
            For LesPos = 1 To 8
                Deelg = Deelg + (Val(Mid(Sofi, LesPos, 1)) * (10 - LesPos))
            Next LesPos
            ' The check value is the remainder of the weighted sum divided by 11, so 156 gives 156
            ' - 154 = 2.
            Fase = 4 : CheckVal = AfrondXDec((Deelg - (Int(Deelg / 11) * 11)), 2)
            If CheckVal > 9 Then Fout = 1
            ' The remainder must equal the ninth digit: 123456782 passes because both are 2, while
            ' a remainder of 10 fails at the line above.
            If CheckVal <> Val(Right(Sofi, 1)) Then Fout = 1
            If Left(Sofi, 3) = "000" Then Fout = 1
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV Sub SofiCheck" : ErPres()
        End Try
    End Sub

    Public Function SofiLeeg(ByVal FF2 As String) As String
        'Roept op: Geen
        Try
            Dim Tel As Integer, Uitvoer As String = ""
            For Tel = 1 To Len(FF2)
                If Mid(FF2, Tel, 1) <> "_" Then Uitvoer = Uitvoer & Mid(FF2, Tel, 1)
            Next
            Return Uitvoer
        Catch ex As Exception
            Return FF2
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the global BetKenmerk as a 16-character reference with a leading check digit,
    ''' grouped in fours. It reads the first eight characters, the two characters after "L", the
    ''' last digit of Jaar, and a period code taken from XmlAangTijdvak or AangifteZien.
    ''' </summary>
    Public Sub Betaalkenmerk()
        Dim Betalen As Double, Veld15 As String, Veld16 As Double
        Try
            'Van voorjaar 2015 naar 2016 alle betaalkenmerken jaar doorgevoerd van 5 naar 6.
            'Dit geldt vanaf aangifte 1 2016.
            'Als het tijdvak opgegeven is in de aangifte, neem deze dan. In tegengesteld geval om de een of andere reden
            'niet, dan nemen we het tijdvak uit het betaalkenmerk.
            'Het tijdvak uit het betaalkenmerk bevat het laatst betaalde tijdvak. Derhalve bestaat de aap uit de mouw,
            'als je in een tijdvak zgf 3 nog een verbetering in tijdvak 2 invoert. Dit moet dan handmatig gecorrigeerd worden. (lastig?),
            'anders ontstaat de aparte situatie van met sss3, maar in comment tijdvak 2
            Dim PosL As Integer, TijdvakBk As String
            ' Without an "L" followed by at least two characters, the routine exits and leaves
            ' BetKenmerk as it was. The later failure paths blank it instead.
            PosL = InStr(BetKenmerk, "L") : If PosL = 0 OrElse Len(BetKenmerk) < PosL + 2 Then Exit Sub
            ' The first eight characters get weights 10, 5, 8, 4, 2, 1, 6 and 3. A non-digit
            ' counts as 0 through Val.
            Betalen = 0 : Betalen = (Val(Left(BetKenmerk, 1)) * 10) : Betalen = Betalen + (Val(Mid(BetKenmerk, 2, 1)) * 5)
            Betalen = Betalen + (Val(Mid(BetKenmerk, 3, 1)) * 8) : Betalen = Betalen + (Val(Mid(BetKenmerk, 4, 1)) * 4) : Betalen = Betalen + (Val(Mid(BetKenmerk, 5, 1)) * 2)
            Betalen = Betalen + (Val(Mid(BetKenmerk, 6, 1)) * 1) : Betalen = Betalen + (Val(Mid(BetKenmerk, 7, 1)) * 6) : Betalen = Betalen + (Val(Mid(BetKenmerk, 8, 1)) * 3)
            Betalen = Betalen + 42
            Betalen = Betalen + (Val(Right(Jaar, 1)) * 9)
            ' TijdvakBk keeps the two characters after "L" for the output, and they are weighted
            ' 10 and 5 in the sum.
            TijdvakBk = Mid(BetKenmerk, PosL + 1, 2) : Betalen = Betalen + (Val(Mid(BetKenmerk, PosL + 1, 1)) * 10) : Betalen = Betalen + (Val(Mid(BetKenmerk, PosL + 2, 1)) * 5)
            'Evt veld 15 aanpassen, als tijdvak anders is dan datum in veld 2
            If Len(XmlAangTijdvak) = 2 Then Oude = XmlAangTijdvak Else Oude = Right(AangifteZien, 16) : Oude = Left(Oude, 2)
            ' Codes 1-12, 40, 31 and 32 are kept as they are, 90-92 map to 40, 31 and 32, and
            ' 41-53 are raised by 30. Anything else blanks BetKenmerk.
            If Val(Oude) > 0 And Val(Oude) < 13 Then
                Veld15 = Oude
            ElseIf Val(Oude) = 40 Or Val(Oude) = 31 Or Val(Oude) = 32 Then
                Veld15 = Oude
            ElseIf Val(Oude) = 90 Then
                Veld15 = "40"
            ElseIf Val(Oude) = 91 Then
                Veld15 = "31"
            ElseIf Val(Oude) = 92 Then
                Veld15 = "32"
            ElseIf Val(Oude) > 40 And Val(Oude) <= 53 Then
                ' For example, code 45 becomes 75 and is stored as the string "75".
                PosL = ConvertToInt32(Val(Oude) + 30) : Veld15 = PosL
            Else
                BetKenmerk = "" : Exit Sub
            End If
            ' A single-character code, such as "7" taken from AangifteZien, fails this test and
            ' blanks BetKenmerk.
            If Len(Veld15) = 2 Then
                Betalen = Betalen + (Val(Left(Veld15, 1)) * 8)
                Betalen = Betalen + (Val(Right(Veld15, 1)) * 4)
            Else BetKenmerk = "" : Exit Sub
            End If
            ' Check digit is 11 minus the sum modulo 11. A sum of 200 gives 200 - 198 = 2 and so
            ' digit 9; remainders 1 and 0 give 10 and 11, which are folded to 1 and 0.
            Veld16 = Betalen - (Int(Betalen / 11) * 11) : Veld16 = 11 - Veld16
            If Veld16 = 10 Then Veld16 = 1
            If Veld16 = 11 Then Veld16 = 0
            Oude = Veld16
            If Len(Oude) <> 1 Then BetKenmerk = "" : Exit Sub
            ' The layout is check digit, eight characters, "6", the last digit of Jaar, TijdvakBk,
            ' Veld15 and "0": 1+8+1+1+2+2+1 = 16 characters.
            Oude = Oude & Left(BetKenmerk, 8)
            Oude = Oude & "6"
            Oude = Oude & Right(Jaar, 1)
            Oude = Oude & TijdvakBk
            Oude = Oude & Veld15
            Oude = Oude & "0"
            BetKenmerk = Oude
            ' Only a full 16-character result is split into four groups of four; a shorter one is
            ' kept without spaces.
            If Len(BetKenmerk) = 16 Then BetKenmerk = Left(BetKenmerk, 4) & " " & Mid(BetKenmerk, 5, 4) & " " & Mid(BetKenmerk, 9, 4) & " " & Right(BetKenmerk, 4)
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV Betaalkenmerk" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the matching files in the folder Pad &amp; WgNr into XLHs and then sorts them by
    ''' characters 23-26 of the name.
    ''' </summary>
    Public Sub Indexeer()
        Try
            Dim Bestand As String, T1 As Integer, T2 As Integer = 0
            XLHlaatste = 0
            ' The Dir call with a path starts the enumeration, and each Dir() without arguments
            ' returns the next name until it returns "".
            Bestand = Dir(Pad & WgNr & "\", FileAttribute.Normal)
            Do While Bestand <> ""
                ' Keeps only file names longer than 30 characters that end in XLH and have "LA" at
                ' positions 17 and 18. XLHs is enlarged when more names match than it can hold.
                If Bestand <> "." And Bestand <> ".." AndAlso UCase(Right(Bestand, 3)) = "XLH" AndAlso Len(Bestand) > 30 AndAlso Mid(Bestand, 17, 2) = "LA" Then
                    T2 = T2 + 1 : If T2 > UBound(XLHs) Then ReDim Preserve XLHs(T2 + 99)
                    XLHs(T2) = Bestand
                End If
                Bestand = Dir()
            Loop
            XLHlaatste = T2
            Fase = 120
            ' An in-place exchange sort: each later entry whose four-character key compares lower
            ' as a string is swapped into position T1, giving ascending order.
            For T1 = 1 To XLHlaatste - 1
                For T2 = T1 To XLHlaatste
                    If Mid(XLHs(T2), 23, 4) < Mid(XLHs(T1), 23, 4) Then
                        Oude = XLHs(T1) : XLHs(T1) = XLHs(T2) : XLHs(T2) = Oude
                    End If
                Next
            Next
            Oude = ""
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV Indexeer" : ErPres()
        End Try
    End Sub

#Region "conversies"
    ''' <summary>
    ''' Formats a Double as text with a point and exactly two decimals, truncating instead of
    ''' rounding, and falls back to ToString on an error.
    ''' </summary>
    Public Function Mooigetal(ByVal invoer As Double) As String
        'Functie Mooi getal  (Output en Input)
        'lengte van 4 meerbedragen > niet meer dan 7,2 breed
        'lengte van 4 teruggave, soms negatief bedrag >> dan 5,2 breed
        Try
            Dim gz, gw As String, negatief As Boolean, v1, v2 As Integer
            gz = invoer.ToString
            ' An "E" means ToString produced scientific notation. That value is rebuilt from
            ' Fix(invoer * 100), the number of whole hundredths with the sign dropped and re-added
            ' at the end.
            If InStr(gz, "E") > 0 Then
                negatief = False
                If Fix(invoer * 100) < 0 Then negatief = True
                gw = DoubleToString(Math.Abs(Fix(invoer * 100)))
                ' With 100 or more hundredths, the first three digits become the whole part and
                ' the next two the decimals; 10-99 hundredths give "0.xx" and fewer give "0.0x".
                If Val(gw) >= 100 Then
                    gw = Left(gw & "     ", 3) & "." & Mid(gw & "     ", 4, 2) : Mooigetal = gw
                    If negatief Then Mooigetal = "-" & Mooigetal
                    Exit Function
                End If
                If Val(gw) >= 10 Then
                    gw = Left(gw & "  ", 2) : Mooigetal = "0." & gw
                    If negatief Then Mooigetal = "-" & Mooigetal
                    Exit Function
                End If
                gw = Left(gw & " ", 1) : Mooigetal = "0.0" & gw
                If negatief Then Mooigetal = "-" & Mooigetal
                Exit Function
            End If
            gw = gz
            While (Left(gw, 1) = " ")
                gw = Right(gw, Len(gw) - 1)
            End While
            While (Right(gw, 1) = " ")
                gw = Left(gw, Len(gw) - 1)
            End While
            ' A comma from a culture-specific ToString is turned into a point, so "3,5" is handled
            ' the same as "3.5".
            v1 = InStr(gw, ",")
            If v1 > 0 Then gw = Left(gw, v1 - 1) & "." & Right(gw, Len(gw) - v1)
            v1 = InStr(gw, ".")
            If v1 > 0 Then
                ' One decimal is padded, so "3.5" becomes "3.50". The next lines cut anything
                ' beyond two decimals, so "12.345" becomes "12.34" without rounding.
                If v1 = Len(gw) - 1 Then gw = gw & "0"
                v2 = Len(gw) - v1
                If v2 > 2 Then gw = Left(gw, Len(gw) - (v2 - 2))
            Else
                gw = gw & ".00"
            End If
            Mooigetal = gw
        Catch ex As Exception
            Mooigetal = invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Converts the value through ConvertToInt32 and returns the trimmed integer text, or the plain
    ''' ToString if the conversion throws.
    ''' </summary>
    Public Function MooiIntGetal(ByVal invoer As Double) As String
        'Functie Mooi getal  (Output en Input)
        'wordt gebruikt om vervolgens uitvoer op csv-bestand color goed te krijgen zon getal_
        'bijv. aantal verl. ug
        Try
            MooiIntGetal = Trim(ConvertToInt32(invoer).ToString())
        Catch ex As Exception
            MooiIntGetal = invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Keeps the first ten ASCII digits and left-pads to ten with zeros; for example "020-123 45"
    ''' gives "02012345" and then "0002012345".
    ''' </summary>
    Public Function TelNrTien(ByVal TelIn As String) As String
        Try
            Dim TelUit As String = "", T1 As String, Tx As Integer
            T1 = Trim(TelIn)
            For Tx = 1 To Len(T1)
                ' Collection stops as soon as ten digits are gathered, so any later digits are
                ' ignored.
                If Asc(Mid(T1, Tx, 1)) >= 48 And Asc(Mid(T1, Tx, 1)) <= 57 Then TelUit = TelUit & Mid(T1, Tx, 1) : If Len(TelUit) >= 10 Then Exit For
            Next
            While Len(TelUit) < 10
                TelUit = "0" & TelUit
            End While
            Return TelUit
        Catch ex As Exception
            Return TelIn
        End Try
    End Function

    ''' <summary>
    ''' DateDiff with "m" counts month boundaries crossed, and one month is added when both dates
    ''' fall on the same day. For example, 15 January to 15 March gives 2 + 1 = 3, while 15 January
    ''' to 14 March gives 2.
    ''' </summary>
    Public Function AgeInMnd(ByVal DoB As Date, ByVal CompDat As Date) As Integer
        Dim age As Integer = ConvertToInt32(DateDiff("m", DoB, CompDat))
        If DoB.Day = CompDat.Day Then age = age + 1
        Return age
    End Function
#End Region

    ''' <summary>
    ''' Derives the period tables from the fixed-width field WG(21), so WG must be loaded first.
    ''' Jaar must also be set, which StartDezeModule does.
    ''' </summary>
    Public Sub VulTijdvakken()
        Try
            Fase = 10
            Dim T1 As Integer
            For T1 = 0 To 13
                ' Each period takes 10 characters of WG(21) starting at position 2. Period 0 uses
                ' characters 2-6 as its start and 7-11 as its end, and period 1 uses 12-16 and
                ' 17-21.
                LaTV(T1, 0) = Mid(WG(21), 2 + T1 * 10, 5) & "/" & Jaar
                LaTV(T1, 1) = Mid(WG(21), 7 + T1 * 10, 5) & "/" & Jaar
            Next
            Fase = 17
            tijdVak(1) = "Januari" : tijdVak(2) = "Februari" : tijdVak(3) = "Maart" : tijdVak(4) = "April"
            tijdVak(5) = "Mei" : tijdVak(6) = "Juni" : tijdVak(7) = "Juli" : tijdVak(8) = "Augustus"
            tijdVak(9) = "September" : tijdVak(10) = "Oktober" : tijdVak(11) = "November" : tijdVak(12) = "December"
            ' vla shows periods 0-12 numbered from 1, for example "1 = <start> tm <end>", using
            ' the same slices as LaTV.
            For T1 = 0 To 12
                vla(T1) = (T1 + 1) & " = " & Mid(WG(21), 2 + T1 * 10, 5) & " tm " & Mid(WG(21), 7 + T1 * 10, 5)
            Next
            HJ(1) = "0101 tm 3006" : HJ(2) = "0107 tm 3112"
            JaarWasJ = "0101 tm 3112"
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV VulTijdvakken" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the public state of this module and shared tables such as WG, Ber, Emp and EmpDex
    ''' before a new run. Most loops start at index 1, so slot 0 of those arrays is not cleared.
    ''' </summary>
    Public Sub AlleVarLeeg()
        Try
            ErBnaam = "" : Fase = 0
            Fase = 1
            Dim T1 As Integer, T2 As Integer, T3 As Integer
            For T1 = 1 To 100
                GG(T1) = ""
            Next
            Fase = 5
            LAK = 0 : Xnr = 0 : P1 = 0 : P2 = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0 : Z4 = 0 : Z5 = 0 : PerX = 0 : EmpX = 0 : TA1 = 0 : TA2 = 0 : Co1 = 0 : Co2 = 0 : CorrX = 0 : Ct = 0
            Fase = 7
            ETIngLbPh = 0 : ETPrWaoAof = 0 : ETPrWgaWhk = 0 : ETPrAwf = 0 : ETPrWgf = 0 : ETBijdrZvw = 0 : ETWghZvw = 0
            WgIngLbPh = 0 : WgPrWaoAof = 0 : WgPrWgaWhk = 0 : WgPrAwf = 0 : WgPrWgf = 0 : WgBijdrZvw = 0 : WgWghZvw = 0
            TellingFout = False : LaXmlGemaakt = False : SjowLevNiet = False : Tweedekeer = False : VerschilTell = False
            BetKenmerk = "" : EmpIsVerz = False
            LAK = 0 : Xnr = 0 : LzcLaatste = 0 : P1 = 0 : P2 = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0 : Z4 = 0 : J1 = 0 : J2 = 0
            EmpY = 0 : EmpZ = 0 : TA1 = 0 : TA2 = 0 : Co1 = 0 : Co2 = 0 : CorrX = 0 : Ct = 0
            ZoekSofi = "" : HistTelCorr = False : XmlMessId = ""
            Fase = 11
            For T1 = 1 To 10
                XR2(T1) = ""
            Next
            For T1 = 1 To 15
                XR3(T1) = ""
            Next
            AantalRijen = 0 : LAK = 0 : SlipsInTijdvak = False : Oude2 = "" : Leeftijd = 0 : L1Fataal = False
            Fase = 15
            For T1 = 1 To 5000
                SofIV(T1) = ""
            Next
            SofIVlaatste = 0 : TC = "" : FN = 0 : T1 = 0 : T2 = 0 : Oude = "" : DEZE = 0 : Koppeling = 0 : WgNr = ""
            Fase = 17
            ' After this, WG is blank, so VulTijdvakken and ReserveSRcodeVaststellen must not run
            ' until WG has been loaded again.
            For T1 = 1 To 950
                WG(T1) = ""
            Next
            Bnaam = "" : WgNaam = "" : Keuze = 0
            Fase = 19
            For T1 = 1 To 10000
                EmpDex(T1) = ""
            Next
            EmpLaatste = 0
            Fase = 21
            For T1 = 1 To 150
                For T2 = 1 To 5
                    SL(T1, T2) = ""
                Next
            Next
            Tel = 0
            Fase = 25
            For T1 = 1 To 25
                Grt2(T1) = 0
            Next
            Fase = 27
            Getal = 0 : getal1 = 0 : Gt = 0 : Tek = 0
            Fase = 0 : ErBnaam = "" : ErModule = "" : StarterAlGedaan = False : SBlaatste = 0 : EHBlaatste = 0
            Fase = 29
            For T1 = 1 To 1000
                For T2 = 1 To 15
                    EHB(T1, T2) = ""
                Next
            Next
            Fase = 31
            For T1 = 1 To 1000
                For T2 = 1 To 5
                    SB(T1, T2) = ""
                Next
            Next
            Fase = 33
            For T1 = 1 To 10
                Twee(T1) = 0
            Next
            For T1 = 1 To 15
                Drie(T1) = 0
            Next
            Fase = 37
            For T1 = 1 To 50
                For T2 = 1 To 6
                    Pr(T1, T2) = ""
                Next
            Next
            SlLaatste = 0 : Regels = 0
            Fase = 41
            For T1 = 1 To 15
                Cum(T1) = 0
            Next
            EHper = 0 : emailTo = "" : emailOnderwerp = "" : VanPag = 0 : NaarPag = 0 : EMstatus = ""
            XMLmaken = False : XMLBapi = False : Officieel = False : XmlCP1 = "" : XmlCP2 = "" : XmlAangTijdvak = "" : XmlAangTijdvakCorr = ""
            TotVerm = 0 : TotTwee = 0 : MA = 0 : SubTotl = 0 : XMLopslag = ""
            Fase = 45
            For T1 = 1 To 100
                XLHs(T1) = ""
            Next
            XLHlaatste = 0 : XOpslagVolgNr = ""
            For T1 = 1 To 20
                For T2 = 0 To 1
                    TV(T1, T2) = ""
                Next
            Next
            For T1 = 1 To 8
                Inz(T1) = ""
            Next
            Fout = 0 : XmlTijdstip = "" : VutHeffing = 0 : emailGemaakt = False : DatAanvTv = "" : DatEindTv = "" : EmpT = 0
            Fase = 51
            For T1 = 1 To 211
                Emp(T1) = ""
            Next
            TijdVakNr = 0 : CBO = 0
            Fase = 57
            For T1 = 1 To 9
                For T2 = 0 To 30
                    ResStam(T1, T2) = ""
                Next
            Next
            For T1 = 1 To 8
                For T2 = 0 To 100
                    LK(T1, T2) = ""
                Next
            Next
            Fase = 61
            For T1 = 0 To 1
                For T2 = 0 To 12
                    TotTeBet(T1, T2) = 0
                Next
            Next
            TotGen = 0
            Fase = 65
            ' In series mode the period table and date range are kept, so every declaration in a
            ' series shares the same periods.
            If Not LaSerie Then
                For T1 = 1 To 13
                    For T2 = 0 To 1
                        LaTV(T1, T2) = ""
                    Next
                Next
                GTV = 0 : Pvan = 0 : Ptm = 0 : DDvan = Nothing : DDtm = Nothing : DatumVan = "" : DatumTm = ""
            End If
            WgfSrTeller = 0 : AangifteTijdvak = 0 : TN = 0 : EN = 0 : XmlMessId = ""
            Fase = 100
            ' This nested loop and the Ber loop below walk about 260,000 and one million elements,
            ' which makes up most of the time this routine takes.
            For T1 = 0 To 1
                For T2 = 0 To 9999
                    For T3 = 0 To 12
                        LnLbPh(T1, T2, T3) = 0 : LnSV(T1, T2, T3) = 0 : LnInGld(T1, T2, T3) = 0
                        AantVerlUGew(T1, T2, T3) = 0 : AantVerlUAow(T1, T2, T3) = 0
                        PkAgh(T1, T2, T3) = 0 : Pk50(T1, T2, T3) = 0 : Pkjong(T1, T2, T3) = 0
                    Next
                Next
            Next
            Fase = 200
            Fase = 300
            XEmpsMetCijfers = 0 : Oude2 = "" : X = "" : XKenmerk = "" : XJaarCorrKenmerk = "" : xContPers = "" : XKantoornaam = "" : xTelnr = ""
            Fase = 311
            For T1 = 1 To 9999
                SofiDex(T1) = "" : EmpsDone(T1) = False : Pri1(T1) = False
            Next
            Fase = 313
            For T1 = 0 To 13
                TeKorrigerenTV(T1) = 0 : CorrSaldo(T1) = 0
            Next
            TempNr = 0 : AangifteZien = ""
            Fase = 321
            SpecAvTeller = 0 : Status = "" : LTe = "" : JeZitInCorr = False : VanHist = False
            Fase = 331
            For T1 = 1 To 20
                PrFouten(T1) = ""
            Next
            Pft = 0 : ReserveSRcode = "" : FataalFout = False : VermoedFout = False : Xom = "" : JaarCorr = False : SRcodeWG = "" : ErIsEenVerz = False : JopBel = False
            Fase = 333
            For T1 = 1 To 500
                JopWgs(T1) = ""
            Next
            JopWgLaatste = 0 : JopT = 0
            Fase = 335
            For Tb As Integer = 1 To 1000000
                Ber(Tb) = ""
            Next
            BerLaatste = 0 : UpdBlok = False : DoelPad = "" : PKCarForw = False : PKCarBack = False
            TAinglbph = 0 : TAprwaoaof = 0 : TAprwgawhk = 0 : TAprawf = 0 : TAprwgf = 0 : TATotWghZvw = 0 : TAIngBijdrZvw = 0
            TATotLnLbPh = 0 : TATotLnSv = 0 : TAPkAgh = 0 : TAPkNw = 0 : TAPkoud = 0 : TATotTeBet = 0 : TAcorr = 0 : TATotGen = 0
            For Tw As Integer = 1 To 9999
                For Tk As Integer = 0 To 14
                    UrenLkvAgh(Tw, Tk) = 0 : UrenLkvDgr(Tw, Tk) = 0 : UrenLkvHer(Tw, Tk) = 0 : UrenLkvOud(Tw, Tk) = 0
                Next
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV AlleVarLeeg" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file line by line into Ber from index 1, stripping double quotes and leading tabs
    ''' and spaces, and then sets BerLaatste to the number of lines read.
    ''' </summary>
    Public Sub LeesXML(ByVal XmlBnaam As String, Optional ByVal Klein As Boolean = False)
        Dim Regel As Integer
        Try
            Fase = 301 : ErBnaam = XmlBnaam
            Fase = 302
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Do While sr.EndOfStream = False
                    ' Fase holds the line number so that an error report points at the line being
                    ' read, although AanhalingstekensWeg resets Fase during each call.
                    Regel = Regel + 1 : Fase = Regel
                    Ber(Regel) = TabsWeg(AanhalingstekensWeg(sr.ReadLine))
                    ' With Klein set, reading stops after five lines, which is enough to inspect
                    ' the header.
                    If Klein And Regel = 5 Then Fase = 307 : Exit Do
                Loop
            End Using
            ' If reading fails, this line is skipped and BerLaatste keeps its previous value even
            ' though Ber may already be partly overwritten.
            Fase = 411 : BerLaatste = Regel
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV LeesXML" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets ReserveSRcode from the WG blocks whose marker and flag fields match; if no block
    ''' matches, ReserveSRcode is left unchanged.
    ''' </summary>
    Public Sub ReserveSRcodeVaststellen()
        Try
            Fase = 17
            Dim PosSr As Integer = 0
            ' The loop visits twelve 30-field blocks starting at WG(320), 350 and so on up to 650.
            ' A later matching block overwrites an earlier one.
            For Tw As Integer = 320 To 650 Step 30
                If WG(Tw + 2) = "WNSWA*" And WG(Tw + 1) = "J" Then
                    PosSr = InStr(WG(Tw + 28), "SRCODE=")
                    ' The code is the five characters after "SRCODE=" in the block's 28th offset.
                    ' If a matching block has no such text, the code is "00000".
                    If PosSr > 0 Then ReserveSRcode = Mid(WG(Tw + 28), PosSr + 7, 5) Else ReserveSRcode = "00000"
                End If
            Next
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV ReserveSRCodeVaststellen" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Strips only leading tabs and spaces; trailing whitespace is kept.
    ''' </summary>
    Public Function TabsWeg(ByVal xmlInvoer As String) As String
        Try
            Dim Uit As String = xmlInvoer
            While Left(Uit, 1) = vbTab Or Left(Uit, 1) = " "
                Uit = Right(Uit, Uit.Length - 1)
            End While
            Return Uit
        Catch ex As Exception
            ErModule = "LA(dn) - ModLIV Function TabsWeg" : ErPres()
            Return xmlInvoer
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first Ber line between Vanaf and Tot that contains Veld, or 0 if
    ''' there is none.
    ''' </summary>
    Public Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
        Try
            Dim Tellertje As Integer, Xtelt As Integer = 0
            ZoekInX = 0
            For Tellertje = Vanaf To Tot
                If InStr(Ber(Tellertje), Veld) > 0 Then Xtelt = Tellertje : Exit For
            Next
            ' On a miss, the reason is stored in LTe, and P1 and P2 keep their earlier values.
            If Xtelt = 0 Then
                LTe = "L2 Niet gevonden: " & Veld & " Vanaf " & Vanaf & " Tot " & Tot
            Else
                ' For "<Aant>42</Aant>", ">" is at 6, so P1 = 7, and the next "<" is at 9, so P2 =
                ' 9. The caller can then take Mid(line, P1, P2 - P1), which is "42".
                P1 = InStr(Ber(Xtelt), ">") + 1 : P2 = InStr(P1, Ber(Xtelt), "<")
            End If
            Return Xtelt
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Loads every line of Pad &amp; "cao.fix", with quotes removed, into Cao from index 1 and sets
    ''' CaoLaatste to the number of lines.
    ''' </summary>
    Public Sub LeesCaoFix()
        Try
            Fase = 0 : Dim Tel As Integer = 1 : ErBnaam = Pad & "cao.fix"
            Fase = 7
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Do While sr.EndOfStream = False
                    Cao(Tel) = AanhalingstekensWeg(sr.ReadLine) : Tel = Tel + 1
                Loop
            End Using
            Fase = 11 : CaoLaatste = Tel - 1
        Catch ex As Exception
            ErModule = "ModLIV LeesCaoFix" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the input with every double-quote character (code 34) removed.
    ''' </summary>
    Public Function AanhalingstekensWeg(ByVal Ruw As String) As String
        Try
            ' Each call resets Fase and ErBnaam, so after the first call the values that LeesXML
            ' and LeesCaoFix set for error reporting are overwritten.
            Fase = 0 : ErBnaam = "" : Dim Oud As String = ""
            Fase = 41
            For VO As Integer = 0 To Ruw.Length - 1
                If Not Asc(Ruw(VO)) = 34 Then Oud = Oud & Ruw(VO)
            Next
            Return Oud
        Catch ex As Exception
            Return Ruw
        End Try
    End Function

#Region "ModLA die niet in Pelsalix staat, of afwijkend"

    ''' <summary>
    ''' Unregisters the open module under the name "LIV" plus the upper-cased login name, and then
    ''' writes the settings back through instellingen.WriteFile.
    ''' </summary>
    Public Sub SluitLoonAangifte()
        'Opgeroepen vanuit: LA(Form)MenuSt_disposed
        Try
            Fase = 0 : ErBnaam = ""
            Dim sBestAfsl As String = "LIV"
            If gebruiker.loginNaam <> Nothing Then sBestAfsl &= gebruiker.loginNaam.ToUpper
            ModuleUitLijst(sBestAfsl)
            SchrijfOpenModuleFix(False, sBestAfsl) 'Niet achter = openmodule wissen.

            'Sal: Na een verhuizing bleven de werkgevers niet meer op volgorde staan. Dit
            'bleek een symptoom (ongerechtvaardigd) van het onderstaande. Het ging namelijk fout bij een errormessage die
            '(IN SAL) genegeerd mocht worden omdat 'ie bij een andere gebruiker voorkwam maar niet bij deze.(Verouderde bestanden die niet gedeleted waren.)
            If instellingen.multiUser = "199959" Then
                ' Only under this multiUser setting are the employer and employee order and
                ' last-opened values copied from the shared settings into the user record before
                ' it is written.
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
            End If
            instellingen.WriteFile(gebruiker)
        Catch ex As Exception
            ErModule = "ModLIV SluitLoonAangifte" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a date built from the birth date plus configured years and months falls on
    ''' or before 31/12 of the year before AP(33). It also returns True when a second such date is
    ''' on or before both the period date and the start of period PerX. It returns False on an
    ''' error.
    ''' </summary>
    Function BepaalAower(ByVal ffGebdatum As String, ByVal ffPeriodedatum As String) As Boolean
        Try
            Fase = 5 : Dim aj As Date, teller1 As Integer, InSplAs1, InSplAs2 As Boolean : BepaalAower = False : Dim nowJr As String = ""
            ' The birth date is expected as yyyy?mm?dd in 10 characters and is rearranged into
            ' dd-mm-yyyy. Any other length leaves nowJr empty, and ConvDatum then gives
            ' Date.MinValue.
            If ffGebdatum.Length = 10 Then nowJr = ffGebdatum.Substring(8, 2) & "-" & ffGebdatum.Substring(5, 2) & "-" & ffGebdatum.Substring(0, 4)
            Fase = 7 : aj = DateAdd("yyyy", AP(34), ConvDatum(nowJr)) : aj = DateAdd("m", AP(35), aj)
            ' For example, with AP(33) = 2024 the first date is compared with 31/12/2023; on or
            ' before that date, the result is True without further checks.
            Fase = 11 : teller1 = ConvertToInt32(AP(33)) - 1 : Dim VanVoor As Long = DateDiff("d", aj, ConvDatum("31/12/" & teller1.ToString))
            Fase = 15 : If VanVoor >= 0 Then InSplAs1 = True Else InSplAs1 = False
            Fase = 24 : InSplAs2 = False
            If Not InSplAs1 Then
                Fase = 26 : aj = DateAdd("yyyy", AP(3), ConvDatum(nowJr)) : aj = DateAdd("m", AP(4), aj)
                Fase = 29
                If DateDiff("d", aj, ConvDatum(ffPeriodedatum)) >= 0 Then
                    InSplAs1 = True
                    Fase = 31
                    ' If the second date is after the start of period PerX but not after the
                    ' period date, InSplAs2 turns the result to False. With a period start of
                    ' 01/03 and a date of 15/03 the result is False, while a date of exactly 01/03
                    ' gives True.
                    If DateDiff("d", ConvDatum(LaTV(PerX, 0)), aj) > 0 AndAlso DateDiff("d", aj, ConvDatum(ffPeriodedatum)) >= 0 Then InSplAs2 = True
                End If
            End If
            If InSplAs1 Then
                BepaalAower = True : If InSplAs2 Then BepaalAower = False
            Else BepaalAower = False
            End If
        Catch ex As Exception
            ErModule = "ModLIV BepaalAower" : ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Parses dd/MM/yyyy text, also accepting dashes or a five-character day and month, and returns
    ''' Date.MinValue for empty input, "00/00/0000" or unparseable text.
    ''' </summary>
    Public Function ConvDatum(ByVal DatumIn As String) As Date
        Dim Uit As Date = Date.MinValue
        Try
            ErBnaam = DatumIn
            ' With VB string comparison an empty string equals Nothing, so "" also returns
            ' Date.MinValue here.
            If DatumIn = Nothing Or DatumIn = "00/00/0000" Then Return Date.MinValue
            DatumIn = DatumIn.Replace("-", "/")
            ' A five-character value such as "15/03" gets the configured bookkeeping year
            ' appended.
            If DatumIn.Length = 5 Then DatumIn = DatumIn & "/" & instellingen.boekJaar
            ' The date 29/02 in a year not divisible by 4 is moved to 01/03, so "29-02-2023"
            ' becomes "01/03/2023" instead of failing.
            If DatumIn.Length = 10 AndAlso DatumIn.Substring(0, 5) = "29/02" AndAlso Val(DatumIn.Substring(6, 4)) Mod 4 <> 0 Then DatumIn = "01/03/" & DatumIn.Substring(6, 4)
            Dim dtfi As New DateTimeFormatInfo
            dtfi.ShortDatePattern = "dd/MM/yyyy"
            dtfi.DateSeparator = "/"
            Uit = Convert.ToDateTime(DatumIn, dtfi)
        Catch ex As Exception
            ErModule = "Bereken - JalleToBas - ConvDatum" : ErPres()
            ' The dialog shows Fase and the original input, which was saved in ErBnaam, and then
            ' the caller continues with Date.MinValue.
            MsgBox("Fase " & Fase.ToString & ".  Foutmelding ConvDatum  Datum in = " & ErBnaam & ". Programma probeert door te gaan.", MsgBoxStyle.OkOnly)
            Return Date.MinValue
        End Try
        Return Uit
    End Function

#End Region

End Module
