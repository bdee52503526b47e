' Shared state and helpers for a module that reads and checks XML messages, built around a large
' set of module-level arrays and flags holding employer, employee and per-period figures.
' StartDezeModule loads licence, calendar, collective-agreement and fund data, collects qualifying
' product codes and copies user settings into instellingen; SluitRENLAVIO copies them back and
' saves the settings file. AlleVarLeeg returns the shared state to empty values between runs.
' LeesXML loads a message line by line into Ber, and ZoekInX then finds a tag within a range of
' those lines and leaves the value's bounds in P1 and P2. Most routines set the shared Fase before
' each step and, on an exception, set ErModule and call ErPres.
Imports System.IO
Imports SelnoDor.GeneralFunctions
Module ModLA
    Public HI(,) As String = New String(3, 100) {}
    Public Const SW_HIDE As Integer = 0
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_MAXIMIZE As Integer = 3
    Public Const SW_MINIMIZE As Integer = 6
    Public Inz(8) As String
    Public Status, SchermOorspr As String, AllTheWay As Boolean
    Public PAvoorRENLAVIO As Boolean
    Public Vw(13) As String, PcodeA As String, MailBnaam(2) As String
    ''' <summary>
    ''' Only the last name in each group takes the trailing type, so Z, DEZE and Koppeling are
    ''' Integer here, while TC and WgNaam are String.
    ''' </summary>
    Public TC As String, Z, DEZE, Koppeling As Integer, WgNaam As String, Keuze As Integer, Ct, KalderKeuze As Integer
    Public Pvan, Ptm As Integer, OpenBestNaam As String, DDvan, DDtm As Date, DatumVan, DatumTm, Jaar As String
    Public SofiDex(9999) As String, Tel As Integer, Pr(50, 6) As String, SlLaatste As Integer
    Public Cum(15) As Double, Regels As Integer, Grt2(25) As Integer
    Public Twee(10) As Double, TV(20, 1) As String, getal1 As Double
    Public Drie(15) As Double, Gt, Tek As Integer, ESja As Boolean, EHper As Integer, XLHs(200) As String
    Public VanPag As Integer, NaarPag As Integer, EMstatus As String
    Public XMLmaken, XMLBapi As Boolean, XmlCP1, XmlCP2, TijdvakcodeDezeAangifte As String, Officieel As Boolean, XMLopslag As String
    Public TotVerm As Double, TotTwee As Double, MA As Double, SubTotl As Double, XLHlaatste As Integer, XOpslagVolgNr As String
    Public RenlavioVolgnr(200) As Integer, RenlavioVolgInXml As String
    Public BBc(2000, 2) As String, BBcLaatste As Integer
    Public LaTV(13, 1) As String, TotTeBet(1, 12) As Double, TotGen As Double, GTV As Integer, DatAanvTv, DatEindTv As String
    Public EmpT As Integer, TijdVakNr As Integer, xContPers As String, xTelnr As String
    Public WgfSrTeller As Integer, AangifteTijdvak As Integer, TN As Integer, EN As Integer
    ''' <summary>
    ''' Each of these arrays has bounds 0..1, 0..9999 and 0..12, so 2 × 10000 × 13 = 260,000
    ''' elements. Lines like this one up to DivCod declare 22 Double arrays, about 46 MB allocated
    ''' when the module is first used, and AlleVarLeeg walks all of them.
    ''' </summary>
    Public LnLbPh(1, 9999, 12) As Double, LnSV(1, 9999, 12) As Double, LnTabBB(1, 9999, 12) As Double, GpGrsl(1, 9999, 12) As Double
    Public VakBsl(1, 9999, 12) As Double, OpgRchtVakbsl(1, 9999, 12) As Double, ExtrSal(1, 9999, 12) As Double, ORT(1, 9999, 12) As Double
    Public VerstrAanv(1, 9999, 12) As Double, OpgRchtExtrSal(1, 9999, 12) As Double, LnInGld(1, 9999, 12) As Double, WrdLn(1, 9999, 12) As Double
    Public LnOwrk(1, 9999, 12) As Double, IngLbPh(1, 9999, 12) As Double, GrPMA(1, 9999, 12) As Double, BijdrZvw(1, 9999, 12) As Double
    Public GrBijdrZvw(1, 9999, 12) As Double, PrGebrAut(1, 9999, 12) As Double, WrknBijdrAut(1, 9999, 12) As Double, WghZvw(1, 9999, 12) As Double
    Public LvLpReg(1, 9999, 12) As Double, LvLpRegToeg(1, 9999, 12) As Double, Reisk(1, 9999, 12) As Double, VerrArbKrt(1, 9999, 12) As Double
    Public AantSV(1, 9999, 12) As Double, AantVerlU(1, 9999, 12) As Double, DivCod(1, 9999, 12) As String, TempNr As Integer
    Public XEmpsMetCijfers As Integer, ETIngLbPh, ETBijdrZvw, ETWghZvw, WgIngLbPh, WgBijdrZvw, WgWghZvw As Double
    ''' <summary>
    ''' Every name in this list is String, including X, which CheckIso8859 scans.
    ''' </summary>
    Public Oude2, X, XKenmerk, XJaarCorrKenmerk, xEmail, xRenlavioRelatie, xRenlavioLeverancier, wgAansluitnummer As String
    Public EmpsDone(9999) As Boolean, AangifteZien As String, SpecAvTeller As Integer, LTe As String
    Public PrFouten(20) As String, Pft As Integer, ReserveSRcode As String, Xom As String
    Public FataalFout, DataFout As Boolean, TellingFout As Boolean, LaXmlGemaakt As Boolean, SjowLevNiet As Boolean
    Public VermoedFout As Boolean = False
    Public CorrSaldo(13) As Double, TeKorrigerenTV(13) As Integer, IntrekP(13, 100) As String, IntrekD(13, 100) As String
    Public IntrekS(13, 100) As String, IntrekN(13, 100) As String, IntrekTeller(13) As Integer, JeZitInCorr As Boolean
    ''' <summary>
    ''' Pri1 is Boolean like the rest of this list; it shares index range 0..9999 with SofiDex and
    ''' EmpsDone, and AlleVarLeeg clears all three in a single loop.
    ''' </summary>
    Public VanHist, JaarCorr, ErIsEenVerz, JopBel, Pri1(9999), EmpIsVerz As Boolean, Tweedekeer As Boolean, VerschilTell As Boolean
    Public JopWgs(500) As String, JopWgLaatste, JopT As Integer, Z5 As Integer, Byzertje As Boolean
    Public UpdBlok, NULversie As Boolean, BetKenmerk As String, DoelPad As String, PKCarForw, PKCarBack As Boolean, AowInMnts As Integer
    ''' <summary>
    ''' ArbDuur, PtPerc and AantUNormWk are Double; the second index runs 0..13 here, while
    ''' UrenInclOU and its companions on the next line stop at 12.
    ''' </summary>
    Public ArbDuur(9999, 13), PtPerc(9999, 13), AantUNormWk(9999, 13) As Double, Uurl(9999, 13) As String
    Public UrenInclOU(9999, 12), UrenExclOU(9999, 12), GewerkteUren(9999, 12) As Double
    Public Did(9999, 13) As String, DuitD(9999, 13) As String, J As String, LasTV, LasTler As Integer
    Public ProductCode(200) As String, DezeEmpIsUitDienst As Boolean, HistDdPvvAanvang(150, 9999) As String
    Public PA(150, 6, 1, 12) As Double, ddPa(150, 1, 1, 12) As String, ScriLa As Integer, VanLaad As Boolean
    Public AantalRijen, LAK As Integer, BuT, BuY, OptBulkKeuze As Integer, SlipsInTijdvak As Boolean, LftInMnd As Integer
    Public Aower, L1Fataal As Boolean, SofIVlaatste As Integer
    Public Xnr, LzcLaatste As Integer, P1, P2, Z1, Z2, Z3, Z4, J1, J2, PerX, EmpX, EmpY, EmpZ, TA1, TA2, Co1, Co2, CorrX As Integer, Scri(500) As String
    Public SofIV(5000) As String, ZoekSofi As String, HistTelCorr As Boolean, DeeltijdSl153(9999, 12) As String, UurloonSl181(9999, 12) As String
    Public HIteller As Integer, MessKop As String, MessBody As String, Antw As DialogResult, StartAlGedaan As Boolean
    Public M(12) As String, vla(13) As String, HJ(2) As String, PCodelaatste As Integer, GG(100) As String, XmlMessId As String
    Public SV(30) As String, Soortvraag As Boolean, InpBoxDefault As String, InpBoxAntw As String, helplink As String = "renlavio-logisal"
    Public TestleveringRenlavio As Boolean, XR2(10), XR3(15), XmlTijdstip As String
    Public ScriptKop(5) As String

    ''' <summary>
    ''' Runs the start-up steps in a fixed order: licence data, DagenFix, the year and month count
    ''' from AP, collective-agreement data and funds. After that it builds the ProductCode list and,
    ''' for one multiUser setting, copies the user's own settings into instellingen. Any exception
    ''' stops the remaining steps and is reported with this module's name.
    ''' </summary>
    Sub StartDezeModule()
        Try
            SelnoDor.GeneralFunctions.Fase = 3
            LeesLicentieGegevens()
            SelnoDor.GeneralFunctions.Fase = 5
            ErBnaam = "LeesDagenFix" : LeesDagenFix()
            SelnoDor.GeneralFunctions.Fase = 6
            Jaar = AP(33).ToString
            ' AP(3) is multiplied by 12 and AP(4) added; with 67 and 3 the result is 807.
            AowInMnts = ConvertToInt32((AP(3) * 12) + AP(4))
            SelnoDor.GeneralFunctions.Fase = 8 : LeesCaoFix()
            SelnoDor.GeneralFunctions.Fase = 9 : LeesFondsen2006(False, "")
            SelnoDor.GeneralFunctions.Fase = 10

            Dim Lp1, Lp2 As Integer, A As String = "RENLAVIO", Lnkl As Integer = 3
            If instellingen.keuzeMenu = "64" Or instellingen.keuzeMenu = "70" Then
            ElseIf instellingen.keuzeMenu = "81" Then
            End If
            ' Lnkl becomes 8, the length of A, so the prefix test below compares the first eight
            ' characters against A.
            Lnkl = A.Length
            SelnoDor.GeneralFunctions.Fase = 11

            ' The count is reset before the scan, so a second call rebuilds the list from scratch
            ' instead of appending to it.
            PCodelaatste = 0 : PAvoorRENLAVIO = False
            For Lp1 = 1 To LvpLaatste
                ' Keeps only codes of at least six characters, with no '*', starting with RENLAVIO in
                ' any case, except the exact code RENLAVIO-SFBW-BW. Left takes at most the whole
                ' string, so a code shorter than Lnkl cannot throw.
                If Len(lvp6(Lp1, 4)) < 6 OrElse InStr(lvp6(Lp1, 4), "*") > 0 OrElse Left(lvp6(Lp1, 4), Lnkl).ToUpper <> A OrElse lvp6(Lp1, 4).Trim = "RENLAVIO-SFBW-BW" Then GoTo 40
                ' Fout acts as a duplicate flag here: it is cleared for each candidate and set if
                ' any stored code already equals it, so each code is kept once, in order of first
                ' appearance. ProductCode holds indexes 1 to 200.
                Fout = 0
                For Lp2 = 1 To PCodelaatste
                    If ProductCode(Lp2) = lvp6(Lp1, 4) Then Fout = 1
                Next : If Fout = 0 Then PCodeLaatste += 1 : ProductCode(PCodelaatste) = lvp6(Lp1, 4)
40:         Next

            SelnoDor.GeneralFunctions.Fase = 15
            ' SluitRENLAVIO copies these user settings back. KnoppenHoofdmenu is copied here but is not
            ' copied back there, so keep the two blocks in step.
            If instellingen.multiUser = "199959" Then '19/09/2022
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling
            End If
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - StartDezeModule" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the collective-agreement code has numeric value 2 (so "02" also
    ''' matches), SectorID is exactly "057", and the profession code is one of the five listed; any
    ''' other case, or an exception, gives False.
    ''' </summary>
    Public Function CheckUitzonderenRENLAVIOAfbouw() As Boolean
        Dim Uitz As Boolean = False
        Try
            If Val(olpInformatie.caoCode) = 2 And SectorID = "057" Then
                Select Case olpInformatie.beroepenCode
                    Case "900", "901", "902", "910", "911"
                        Uitz = True
                End Select
            End If
        Catch ex As System.Exception
            ErModule = "RENLAVIO - ModLA - CheckUitzonderenRENLAVIOAfbouw" : ErPres()
        End Try
        Return Uitz
    End Function
    '15/11/2008
    Public Sub CheckIso8859()
        'Check tekens in te verzenden RENLAVIO XML
        'Deze moet in ISO-8859-1 zijn
        Dim TekenNr As Integer, Z As String, ZCode As Integer
        'Controle van alleen ASCII 32 tm 126 en 128 tm 255 met ISO-08859-1 als code pagina
        'Versturen met code pagina UTF-8 (canonieke code pagina) is niet mogelijk.
        'RENLAVIO wil geen leestekens als ; : ~ etc. ontvangen
        'De SAX5 parser kan ze bij UTF-8 lezen
        Try
            ' X is the module-level string, not a parameter, so the caller must load the text into
            ' X first; an empty X shows nothing.
            If Len(X) = 0 Then Exit Sub
            For TekenNr = 1 To X.Length
                Z = Mid(X, TekenNr, 1)
                ZCode = Asc(Z)
                ' Accepted: tab, 32–126, 128–157, 160–167, 192–214, 216–221, 224–246 and 248–253.
                ' Besides the codes named at the end of this line, every control code other than
                ' tab (CR and LF included), 215, 222, 223, 254 and 255 are rejected too. Asc gives
                ' the code in the current ANSI code page.
                If Not ((Asc(Z) >= 32 And Asc(Z) <= 126) Or
                    (Asc(Z) >= 128 And Asc(Z) <= 157) Or
                    (Asc(Z) >= 160 And Asc(Z) <= 167) Or
                    (Asc(Z) >= 192 And Asc(Z) <= 214) Or
                    (Asc(Z) >= 216 And Asc(Z) <= 221) Or 'uitzondering bij Fonds.Codes.xml, daar staat Þ in
                    (Asc(Z) >= 224 And Asc(Z) <= 246) Or
                    (Asc(Z) >= 248 And Asc(Z) <= 253) Or
                    Asc(Z) = 9) Then '127,158-159,168-191,247
                    ' Only the first bad character is reported: the message shows its 1-based
                    ' position, the character, its code and the whole text, and then the scan
                    ' stops. Nothing is returned, so the caller learns of the problem only through
                    ' the message box.
                    Oude = "Teken nr. " & IntegerToString(TekenNr) & " :" & Z &
                         " - Ascii " & IntegerToString(ZCode) & "  in XML bestand is fout: " & X
                    MessKop = "Waarschuw Renvofen"
                    MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit For
                End If
            Next
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - CheckIso8859" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Drops every dot, then pads with leading zeros to 12 characters; for example "12.34" becomes
    ''' "1234" and then "000000001234". A result already 12 or more characters long is not
    ''' shortened.
    ''' </summary>
    Function LBnrZonderPunten(ByVal tx As String) As String
        Try
            Dim s1 As String = ""
            Dim X As Integer = 0
            For X = 1 To Len(tx)
                If Mid(tx, X, 1) <> "." Then s1 = s1 + Mid(tx, X, 1)
            Next
            Do While Len(s1) < 12
                s1 = "0" + s1
            Loop
            Return s1
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - LBnrZonderPunten" : ErPres()
            Return tx
        End Try
    End Function

    ''' <summary>
    ''' Removes every dot and keeps all other characters; "1.234.5" gives "12345". On an exception
    ''' the input comes back unchanged.
    ''' </summary>
    Function PuntenWeg(ByVal ff2 As String) As String
        Try
            Dim m As String = ""
            For Z As Integer = 1 To Len(ff2)
                If Mid(ff2, Z, 1) <> "." Then m &= Mid(ff2, Z, 1)
            Next
            Return m
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - PuntenWeg" : ErPres()
            Return ff2
        End Try
    End Function

    ''' <summary>
    ''' Applies the eleven-test and reports the outcome only through the shared Fout. It sets Fout
    ''' to 1 on failure and never sets it to 0, so the caller must clear Fout beforehand.
    ''' </summary>
    Sub sofiCheck(ByVal Sofi As String)
        'v102 evt. 11 en 2 niet bilden bij opmaak SOFInummer als totaal = 0, geeft fout.
        'Dan een 0 gebruiken.
        Dim Lp As Integer, Totaal As Double
        Try
            SelnoDor.GeneralFunctions.Fase = 2
            ' For a nine-character number this rebuilds the same nine characters: four, then two,
            ' then the last three.
            Sofi = Left(Sofi, 4) + Mid(Sofi, 5, 2) + Right(Sofi, 3)
            For Lp = 1 To 8
                ' The first eight digits get weights 9 down to 2. For 111222333: 9+8+7+12+10+8+9+6
                ' = 69, and 69 − 6 × 11 leaves 3, which matches the last digit, so that number
                ' passes.
                Totaal += Val(Mid(Sofi, Lp, 1)) * (10 - Lp)
            Next
            SelnoDor.GeneralFunctions.Fase = 4
            Dim Getal As Double = AfrondXDec((Totaal - Int(Totaal / 11) * 11), 2)

            'BSN-nummers moeten gecontroleerd worden op basis van de elfproef
            If Getal > 9 Then Fout = 1
            If Getal <> Val(Right(Sofi, 1)) Then Fout = 1
            ' A number starting with "000" fails even when its checksum is correct.
            If Left(Sofi, 3) = "000" Then Fout = 1
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - Sub SofiCheck" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Removes every underscore and keeps all other characters, so "123_45__" gives "12345".
    ''' </summary>
    Function SofiLeeg(ByVal FF2 As String) As String
        Try
            Dim m As String = ""
            For Z As Integer = 1 To Len(FF2)
                If Mid(FF2, Z, 1) <> "_" Then m = m + Mid(FF2, Z, 1)
            Next
            Return m
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - Sofileeg" : ErPres()
            Return FF2
        End Try
    End Function

    Sub IndexeerRENLAVIO()
        Try
            Dim ErBnaam As String, LpX As Integer, Lp As Integer, LBv As Integer
            '********************************* Indexeer de RENLAVIO bestanden ***************************
            SelnoDor.GeneralFunctions.Fase = 4
            ' Right-pads WG(40) with "0" to 35 characters; longer values are left as they are.
            Do While WG(40).Length < 35
                WG(40) &= "0" 'Aanpassing i.v.m. SQL wijziging in VG SQL tabel
            Loop

            'Lees de directory
            SelnoDor.GeneralFunctions.Fase = 6
            SelnoDor.GeneralFunctions.Fase = 7
            SelnoDor.GeneralFunctions.Fase = 8
            LBv = 0 : XLHlaatste = 0
            ' Dir with a path starts the listing, and each later Dir() without arguments returns
            ' the next name in that listing until it returns an empty string. ErBnaam is copied to
            ' the shared field each time, so the error handler sees the current name.
            ErBnaam = Dir(Pad & WgNr & "\", FileAttribute.Normal) : SelnoDor.GeneralFunctions.ErBnaam = ErBnaam 'pad is: \logisal64\werkgevers\000123\

            Do While ErBnaam <> ""
                If ErBnaam <> "." And ErBnaam <> ".." Then
                    ' The "sbc.M" prefix must match case exactly, while the ".XLH" extension is
                    ' compared in upper case and so matches any case. XLHs holds entries 1 to 200.
                    If Left(ErBnaam, 5) = "sbc.M" And Right(ErBnaam.ToUpper, 4) = ".XLH" Then
                        LBv = LBv + 1
                        XLHs(LBv) = ErBnaam
                    End If
                End If
                ErBnaam = Dir() : SelnoDor.GeneralFunctions.ErBnaam = ErBnaam
            Loop
            SelnoDor.GeneralFunctions.Fase = 9
            XLHlaatste = LBv

            '**** ORDENEN ****
            SelnoDor.GeneralFunctions.Fase = 120
            Dim MINI As Integer
            MINI = 0
            ' An exchange sort keyed on the four characters starting at position 42 of each file
            ' name, compared as strings. A name shorter than 42 characters gives an empty key and
            ' moves to the front. Oude is the swap buffer and is cleared afterwards.
            For LpX = 1 To XLHlaatste - 1
                For Lp = LpX To XLHlaatste
                    MINI = 42
                    If Mid(XLHs(Lp), MINI, 4) < Mid(XLHs(LpX), MINI, 4) Then
                        Oude = XLHs(LpX) : XLHs(LpX) = XLHs(Lp) : XLHs(Lp) = Oude
                    End If
                Next
            Next
            SelnoDor.GeneralFunctions.Fase = 199 : Oude = ""
            Exit Sub
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - IndexeerRENLAVIO" : ErPres()
        End Try
    End Sub
    '11/10/2022
    Public Function AanhalingstekensWeg(Ruw As String) As String
        Try
            Fase = 0 : ErBnaam = ""
            Dim s As String = ""
            Dim i As Integer
            Fase = 41
            For i = 0 To Ruw.Length - 1
                If Asc(Ruw(i)) <> Asc(ControlChars.Quote) Then s = s + Ruw(i)
            Next
            Return s
        Catch
            Return Ruw
        End Try
    End Function

    ''' <summary>
    ''' Fills the six header slots: all blank, or all "DEMONSTRATIE" in demo mode, after which slots
    ''' 2, 4 and 6 are always overwritten with the office name, a fixed title and the current date
    ''' and time. So in demo mode the marker survives only in slots 1, 3 and 5.
    ''' </summary>
    Sub DoeKopVoet()
        Try
            For lp1 As Integer = 1 To 6
                Kop(lp1) = " "
            Next
            If DemoVersie Then
                For lp1 As Integer = 1 To 6
                    Kop(lp1) = "DEMONSTRATIE"
                Next
            End If

            Kop(4) = "LogiSal® Salaris"
            Lpos = 4
            Kop(2) = instellingen.naamKantoor
            Kpos = 2
            Kop(6) = Date.Now.ToString
        Catch ex As System.Exception
            ErModule = "APGolp - DoeKopVoet" : ErPres()
        End Try
    End Sub
    '18/12/2023
    Sub LeesBeroepCodes()
        Dim SplitR() As String, X As Integer = 0
        Dim s As String
        Try
            Fase = 5556
            ErBnaam = Pad & "bouwberoepcodes.fix"
            Using ik As StreamReader = New StreamReader(ErBnaam)

                Do While Not ik.EndOfStream
                    s = ik.ReadLine()
                    s = s.Replace(ControlChars.Quote, "")
                    SplitR = s.Split(",")
                    ' Rows are stored from index 1, BBc holds up to 2000, and BBcLaatste is set to
                    ' the number of lines read minus one.
                    X += 1
                    BBc(X, 0) = SplitR(0)
                    BBc(X, 1) = SplitR(1)
                    BBc(X, 2) = SplitR(2)
                Loop

            End Using
            BBcLaatste = X - 1
        Catch ex As System.Exception
            ErModule = "GeneralFunctions - LeesBeroepCodes" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Formats a number with a dot and exactly two decimals, cutting off extra decimals rather than
    ''' rounding: "3.1" gives "3.10", "2.345" gives "2.34", and "7" gives "7.00".
    ''' </summary>
    Public Function Mooigetal(ByVal invoer As Double) As String
        'Function maakt van een kale getal een mooi getal met punt en nullen.
        'Functie wordt gebruikt bij correct herlezen van een XML bestand.
        'Set text gegevens krijgen dan een mooiere uitstraling.
        Try

            Dim s As String = invoer.ToString
            ' Scientific notation is handled on the truncated hundredths value: 1E-05 × 100
            ' truncates to 0, which takes the last branch and gives "0.00". The sign is taken off
            ' first and added back in front.
            If InStr(s, "E") > 0 Then
                Dim Negatief As Boolean = False
                If Fix(invoer * 100) < 0 Then
                    Negatief = True
                End If

                s = DoubleToString(Math.Abs(Fix(invoer * 100)))
                If Val(s) >= 100 Then
                    s = Left(s & "     ", 3) + "." + Mid(s & "     ", 4, 2) : Return If(Negatief, "-" & s, s)
                End If
                If Val(s) >= 10 Then
                    s = Left(s & "  ", 2) : Return If(Negatief, "-" & "0." & s, "0." & s)
                End If
                s = Left(s & " ", 1) : Return If(Negatief, "-" & "0.0" & s, "0.0" & s)
            End If
            Dim i As Integer
            While Left(s, 1) = " " : s = Right(s, Len(s) - 1) : End While    'Verwijder linkse spaties
            While Right(s, 1) = " " : s = Left(s, Len(s) - 1) : End While    'Verwijder rechtse spaties
            ' A comma decimal separator from the current culture becomes a dot before the decimals
            ' are counted.
            i = InStr(s, ",") : If i > 0 Then s = Left(s, i - 1) & "." & Right(s, Len(s) - i)

            i = InStr(s, ".")
            If i > 0 Then
                If i = Len(s) - 1 Then s = s + "0"
                Dim kd As Integer = Len(s) - i
                If kd > 2 Then s = Left(s, Len(s) - (kd - 2))
            Else
                s = s + ".00"
            End If
            Return s
        Catch
            Return invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Converts through ConvertToInt32, trims the result and falls back to the plain ToString on an
    ''' exception.
    ''' </summary>
    Public Function MooiIntGetal(ByVal invoer As Double) As String
        'Function maakt van een kale getal een integer getaL
        'Set text gegevens krijgen dan een mooiere uitstraling.
        Try
            Dim s As String
            s = ConvertToInt32(invoer).ToString
            Return Trim(s)
        Catch
            Return invoer.ToString
        End Try
    End Function

    ''' <summary>
    ''' Keeps only the first ten digits 0–9 and left-pads with zeros to ten. "+31 (0)20-123" has the
    ''' digits 31020123, giving "0031020123", and an input with no digits gives ten zeros.
    ''' </summary>
    Function TelNrTien(ByVal TelIn As String) As String
        Try
            Dim xX As Integer, TelUit As String, TelWerk As String
            TelUit = "" : TelWerk = Trim(TelIn)
            For xX = 1 To Len(TelWerk)
                If Asc(Mid(TelWerk, xX, 1)) >= 48 And Asc(Mid(TelWerk, xX, 1)) <= 57 Then
                    TelUit &= Mid(TelWerk, xX, 1) : If Len(TelUit) >= 10 Then Exit For
                End If
            Next
            If Len(TelUit) < 10 Then
                Do
                    TelUit = "0" & TelUit
                Loop Until Len(TelUit) >= 10
            End If

            Return TelUit
        Catch
            Return TelIn
        End Try
    End Function

    ''' <summary>
    ''' Fills the month names, the half-year and full-year ranges, and the thirteen period labels.
    ''' Each label uses a pair of DagenFix entries, so DagenFix must already be loaded, as
    ''' StartDezeModule does.
    ''' </summary>
    Public Sub VulTijdvakken()
        Dim Lp As Integer, A As Integer
        Try
            SelnoDor.GeneralFunctions.Fase = 10
            SelnoDor.GeneralFunctions.Fase = 17
            M(1) = "Januari" : M(2) = "Februari" : M(3) = "Maart" : M(4) = "April" : M(5) = "Mei"
            M(6) = "Juni" : M(7) = "Juli" : M(8) = "Augustus" : M(9) = "September" : M(10) = "Oktober"
            M(11) = "November" : M(12) = "December"

            HJ(1) = "0101 tm 3006" : HJ(2) = "0107 tm 3112" : J = "0101 tm 3112"
            ' Lp starts at 8 and grows by 2 before use, so period 1 uses DagenFix(10) and (11) and
            ' period 13 uses DagenFix(34) and (35).
            Lp = 8
            For A = 1 To 13
                Lp += 2 'Op 10/2015 omgezet: vanaf de voorlaatste Lp
                vla(A) = DoubleToString(CDbl(A)) & " = " & DagenFix(Lp) & " tm " & DagenFix(Lp + 1)
            Next
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - VulTijdvakken" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the module's shared state, and a good part of the state in
    ''' SelnoDor.GeneralFunctions, to empty strings, zeros and False. Some fields are cleared twice
    ''' on purpose-free repeated lines, which does no harm. The large arrays make this costly: more
    ''' than five million Double elements and one million Ber entries are visited on each call.
    ''' </summary>
    Sub AlleVarLeeg()
        Try
            For i As Integer = 1 To 100 : GG(i) = "" : Next
            LAK = 0 : Xnr = 0 : P1 = 0 : P2 = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0 : Z4 = 0 : Z5 = 0
            PerX = 0 : EmpX = 0 : TA1 = 0 : TA2 = 0 : Co1 = 0 : Co2 = 0 : CorrX = 0 : Ct = 0
            ETIngLbPh = 0 : ETBijdrZvw = 0 : ETWghZvw = 0 : WgIngLbPh = 0 : WgBijdrZvw = 0 : WgWghZvw = 0
            TellingFout = False : LaXmlGemaakt = False : SjowLevNiet = False : Tweedekeer = False : VerschilTell = False
            BetKenmerk = "" : EmpIsVerz = False
            LAK = 0 : Xnr = 0 : LzcLaatste = 0 : P1 = 0 : P2 = 0 : Z1 = 0 : Z2 = 0 : Z3 = 0 : Z4 = 0 : J1 = 0 : J2 = 0
            PerX = 0 : EmpX = 0 : EmpY = 0 : EmpZ = 0 : TA1 = 0 : TA2 = 0 : Co1 = 0 : Co2 = 0 : CorrX = 0 : Ct = 0 : ZoekSofi = "" : HistTelCorr = False : XmlMessId = ""
            For i As Integer = 1 To 10 : XR2(i) = "" : Next
            For i As Integer = 1 To 15 : XR3(i) = "" : Next
            AantalRijen = 0 : LAK = 0 : SlipsInTijdvak = False : Oude2 = "" : Leeftijd = 0 : LftInMnd = 0 : Aower = False : L1Fataal = False
            For i As Integer = 1 To 5000 : SofIV(i) = "" : Next : SofIVlaatste = 0
            TC = "" : FN = 0 : Dim LpW As Integer = 0, LpVV As Integer = 0 : Oude = "" : DEZE = 0 : Koppeling = 0
            WgNr = "" : For i As Integer = 1 To 950 : WG(i) = "" : Next : Bnaam = ""
            WgNaam = "" : Keuze = 0
            ' EmpLaatste is zeroed here, before the PA and ddPa loops further down, which use it
            ' as their upper bound.
            For i As Integer = 1 To 10000 : EmpDex(i) = "" : Next : EmpLaatste = 0
            For Lpw = 1 To 150
                For Lpvv = 1 To 5
                    SL(Lpw, Lpvv) = ""
                Next
            Next : Tel = 0
            For Lpw = 1 To 25 : Grt2(Lpw) = 0 : Next : Getal = 0 : getal1 = 0 : Gt = 0 : Tek = 0
            Fase = 0 : ErBnaam = "" : ErModule = "" : StarterAlGedaan = False
            For Lpw = 1 To 10 : Twee(Lpw) = 0 : Next
            For Lpw = 1 To 15 : Drie(Lpw) = 0 : Next
            For Lpw = 1 To 50
                For Lpvv = 1 To 6
                    Pr(Lpw, Lpvv) = ""
                Next
            Next : SlLaatste = 0 : Regels = 0
            For Lpw = 1 To 15 : Cum(Lpw) = 0 : Next : EHper = 0 : emailTo = "" : emailOnderwerp = ""
            VanPag = 0 : NaarPag = 0 : EMstatus = "" : XMLmaken = False : XMLBapi = False : Officieel = False
            XmlCP1 = "" : XmlCP2 = "" : TotVerm = 0 : TotTwee = 0 : MA = 0 : SubTotl = 0 : XMLopslag = ""
            For Lpw = 1 To 100 : XLHs(Lpw) = "" : Next : XLHlaatste = 0 : XOpslagVolgNr = ""
            For Lpw = 1 To 20 : For Lpvv = 0 To 1 : TV(Lpw, Lpvv) = "" : Next : Next : For Lpw = 1 To 8 : Inz(Lpw) = "" : Next : Fout = 0
            XmlTijdstip = "" : emailGemaakt = False : DatAanvTv = "" : DatEindTv = "" : EmpT = 0
            For Lpw = 1 To 211 : Emp(Lpw) = "" : Next : TijdVakNr = 0 : CBO = 0
            For Lpw = 1 To 9 : For Lpvv = 0 To 30 : ResStam(Lpw, Lpvv) = "" : Next : Next
            For Lpw = 1 To 8 : For Lpvv = 0 To 100 : LK(Lpw, Lpvv) = "" : Next : Next
            For Lpw = 0 To 1 : For Lpvv = 0 To 12 : TotTeBet(Lpw, Lpvv) = 0 : Next : Next : TotGen = 0
            For Lpw = 1 To 13 : For Lpvv = 0 To 1 : LaTV(Lpw, Lpvv) = "" : Next : Next : GTV = 0 : Pvan = 0
            Ptm = 0 : DDvan = Nothing : DDtm = Nothing : DatumVan = "" : DatumTm = ""
            WgfSrTeller = 0 : AangifteTijdvak = 0 : TN = 0 : EN = 0 : XmlMessId = ""
            ' Covers every element of the per-employee, per-period arrays, 260,000 per array, and
            ' sets DivCod to the text "0" rather than an empty string.
            For Lpw = 0 To 1 : For Lpvv = 0 To 9999 : For VL As Integer = 0 To 12
                        LnLbPh(Lpw, Lpvv, VL) = 0 : LnSV(Lpw, Lpvv, VL) = 0 : LnTabBB(Lpw, Lpvv, VL) = 0 : VakBsl(Lpw, Lpvv, VL) = 0
                        OpgRchtVakbsl(Lpw, Lpvv, VL) = 0 : ExtrSal(Lpw, Lpvv, VL) = 0 : ORT(Lpw, Lpvv, VL) = 0 : VerstrAanv(Lpw, Lpvv, VL) = 0
                        OpgRchtExtrSal(Lpw, Lpvv, VL) = 0 : LnInGld(Lpw, Lpvv, VL) = 0 : WrdLn(Lpw, Lpvv, VL) = 0 : LnOwrk(Lpw, Lpvv, VL) = 0
                        IngLbPh(Lpw, Lpvv, VL) = 0 : GrPMA(Lpw, Lpvv, VL) = 0 : BijdrZvw(Lpw, Lpvv, VL) = 0 : PrGebrAut(Lpw, Lpvv, VL) = 0
                        WrknBijdrAut(Lpw, Lpvv, VL) = 0 : WghZvw(Lpw, Lpvv, VL) = 0 : LvLpReg(Lpw, Lpvv, VL) = 0 : LvLpRegToeg(Lpw, Lpvv, VL) = 0
                        Reisk(Lpw, Lpvv, VL) = 0 : VerrArbKrt(Lpw, Lpvv, VL) = 0 : AantSV(Lpw, Lpvv, VL) = 0 : AantVerlU(Lpw, Lpvv, VL) = 0
                        DivCod(Lpw, Lpvv, VL) = "0"
                    Next : Next : Next : XEmpsMetCijfers = 0 : Oude2 = "" : X = "" : XKenmerk = "" : XJaarCorrKenmerk = "" : xEmail = "" : xRenlavioRelatie = ""
            For Lpw = 1 To 9999 : SofiDex(Lpw) = "" : EmpsDone(Lpw) = False : Pri1(Lpw) = False : Next
            For Lpw = 0 To 13 : TeKorrigerenTV(Lpw) = 0 : CorrSaldo(Lpw) = 0 : Next : TempNr = 0 : AangifteZien = "" : SpecAvTeller = 0
            Status = "" : LTe = "" : For Lpw = 0 To 13 : For Lpvv = 1 To 100 : IntrekP(Lpw, Lpvv) = "" : IntrekS(Lpw, Lpvv) = ""
                    IntrekN(Lpw, Lpvv) = "" : Next : IntrekTeller(Lpw) = 0 : Next : JeZitInCorr = False : VanHist = False : For Lpw = 1 To 20 : PrFouten(Lpw) = "" : Next : Pft = 0
            ReserveSRcode = "" : FataalFout = False : VermoedFout = False : DataFout = False : Xom = "" : JaarCorr = False : ErIsEenVerz = False : JopBel = False
            ' Ber is cleared for indexes 1 to 1,000,000 and BerLaatste is reset, so a later
            ' ZoekInX sees empty lines until LeesXML runs again.
            For Lpw = 1 To 500 : JopWgs(Lpw) = "" : Next : JopWgLaatste = 0 : JopT = 0 : For Lpw = 1 To 1000000 : Ber(Lpw) = "" : Next : BerLaatste = 0
            For Lpw = 0 To 9999 : For Lpvv = 0 To 13 : Did(Lpw, Lpvv) = "" : DuitD(Lpw, Lpvv) = "" : Next : Next : UpdBlok = False : DoelPad = "" : PKCarForw = False : PKCarBack = False
            For Lpw = 0 To 9999 : For Lpvv = 0 To 13 : AantUNormWk(Lpw, Lpvv) = 0 : ArbDuur(Lpw, Lpvv) = 0 : Uurl(Lpw, Lpvv) = "0"
                Next : Next
            For Lpw = 0 To 9999 : For Lpvv = 0 To 12 : UrenInclOU(Lpw, Lpvv) = 0 : UrenExclOU(Lpw, Lpvv) = 0 : GewerkteUren(Lpw, Lpvv) = 0 : Next : Next

            For Lpw = 0 To 150
                For Lpvv = 0 To 5
                    For Lpz As Integer = 0 To EmpLaatste
                        For Lpz2 As Integer = 0 To 12
                            PA(Lpw, Lpvv, Lpz, Lpz2) = 0
                        Next
                    Next
                Next
            Next
            For Lpw = 0 To 150
                For Lpvv = 0 To 1
                    For Lpz As Integer = 0 To EmpLaatste
                        For Lpz2 As Integer = 0 To 12
                            ddPa(Lpw, Lpvv, Lpz, Lpz2) = ""
                        Next
                    Next
                Next
            Next
            Exit Sub
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - AlleVarLeeg" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stores each line from index 1 with double quotes removed and, unless Tabshouden is set,
    ''' leading tabs and spaces removed too. With Klein set, reading stops after seven lines.
    ''' BerLaatste is set to the number of lines stored, but only when the read completes without an
    ''' exception; lines beyond the previous count are not cleared.
    ''' </summary>
    Public Sub LeesXML(ByVal XmlBnaam As String, Optional ByVal Klein As Boolean = False, Optional ByVal Tabshouden As Boolean = False)
        'Lees een XML berichtenbestand in Ber
        Dim BerLf As Integer
        Try
            Fase = 301 : ErBnaam = XmlBnaam
            Fase = 302
            Using sr As StreamReader = New StreamReader(ErBnaam)
                Do While sr.EndOfStream = False
                    BerLf = BerLf + 1
                    If Tabshouden = False Then
                        Ber(BerLf) = TabsWeg(AanhalingstekensWeg(sr.ReadLine))
                    Else
                        Ber(BerLf) = AanhalingstekensWeg(sr.ReadLine)
                    End If

                    If Klein And BerLf = 7 Then
                        Fase = 307 : Exit Do
                    End If
                Loop
            End Using
            Fase = 411 : BerLaatste = BerLf
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - LeesXML" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Checks 29 blocks of 30 WG entries, starting at 50, 80, up to 890. In each block, WG at
    ''' offset 23 holds a code and WG at offset 1 a "J" flag, while the block's position (1 to 29)
    ''' picks a character in Emp(94) and Emp(95).
    ''' </summary>
    Public Function BepaalOfBouwPensioen() As Boolean
        Dim B As Boolean = False
        Try
            Fase = 10
            Dim X0 As Integer = 0, WpCode As Integer
            For Lp As Integer = 50 To 900 Step 30
                WpCode = ConvertToInt32(WG(Lp + 23)) : X0 += 1 : Fase = 40
                ' Qualifying codes: 37, 288, 292, 293, 232–269, 376–381 and 393–397.
                If (WpCode = 37) Or
                    (WpCode = 288) Or (WpCode = 293) Or (WpCode = 292) Or
                    ((WpCode >= 232) And (WpCode <= 269)) Or ((WpCode >= 376) And (WpCode <= 381)) Or
                    ((WpCode >= 393) And (WpCode <= 397)) Then
                    ' The first block with a qualifying code, a "J" flag and a "1" at its position
                    ' in either Emp string ends the search with True. If an Emp string is shorter
                    ' than the position, Substring throws and the value reached so far is
                    ' returned.
                    If WG(Lp + 1) = "J" And (Emp(94).Substring(X0 - 1, 1) = "1" Or Emp(95).Substring(X0 - 1, 1) = "1") Then B = True : Exit For
                End If
            Next
            Fase = 25
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - BepaalOfBouwPensioen" : ErPres()
        End Try
        Return B
    End Function

    ''' <summary>
    ''' Strips only leading tabs and spaces; trailing whitespace and inner whitespace stay. An empty
    ''' string returns at once.
    ''' </summary>
    Public Function TabsWeg(ByVal xmlInvoer As String) As String
        Try
            Dim s As String = xmlInvoer
            While Left(s, 1) = ControlChars.Tab Or Left(s, 1) = Chr(32) 'Verwijder linkse spaties
                s = Right(s, s.Length - 1)
            End While
            Return s
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - Function TabsWeg" : ErPres()
            Return xmlInvoer
        End Try
    End Function

    ''' <summary>
    ''' DateDiff with "m" counts calendar-month boundaries crossed and ignores the days. One month
    ''' is added when both dates fall on the same day of the month, so the 15th to the 15th twelve
    ''' months later gives 12 + 1 = 13, while the 31st to the 1st of the next month already gives 1.
    ''' </summary>
    Public Function AgeInMnd(ByVal DoB As Date, ByVal CompDat As Date) As Integer
        Try
            Dim Mnts As Double
            Mnts = DateDiff("m", DoB, CompDat)
            If DoB.Day = CompDat.Day Then Mnts += 1
            Return ConvertToInt32(Mnts)
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - Function TabsWeg" : ErPres() : Return 0
        End Try
    End Function

    ''' <summary>
    ''' Searches Ber from Vanaf to Tot for the first line containing Veld and returns its index, or
    ''' 0 with a message in LTe. On a hit, P1 is the position after the first "&gt;" and P2 the next
    ''' "&lt;" from P1. For "&lt;T&gt;abc&lt;/T&gt;", P1 is 4 and P2 is 7, so the value is Mid(line,
    ''' P1, P2 − P1) = "abc". On a miss, P1 and P2 keep their earlier values.
    ''' </summary>
    Public Function ZoekInX(ByVal Veld As String, ByVal Vanaf As Integer, ByVal Tot As Integer) As Integer
        'Zoek een item-name in XML tussen Vanaf t/m Tot, P1 en P2 gezet
        Try
            Dim Lx As Integer, X As Integer = 0
            ZoekInX = 0
            For Lx = Vanaf To Tot
                If InStr(Ber(Lx), Veld) > 0 Then X = Lx : Exit For
            Next
            If X = 0 Then
                LTe = "L2 Niet gevonden: " + Veld + " Vanaf " + IntegerToString(Vanaf) + " Tot " + IntegerToString(Tot)
            Else
                P1 = InStr(Ber(X), ">") + 1 : P2 = InStr(P1, Ber(X), "<")
            End If
            ZoekInX = X
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Closing counterpart of StartDezeModule: it writes the module-open marker for this login,
    ''' copies the user's settings back from instellingen under the same multiUser test, and then
    ''' always saves the settings with instellingen.WriteFile.
    ''' </summary>
    Sub SluitRENLAVIO()
        Try
            Fase = 0 : ErBnaam = ""
            SchrijfOpenModuleFix(False, "RENLAVIO" & gebruiker.loginNaam) 'gemarkeerd 3/11/2022
            If instellingen.multiUser = "199959" Then '19/09/2022
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)
            Exit Sub
        Catch ex As System.Exception
            ErModule = "APGolp - ModLA - SluitRENLAVIO" : ErPres()
        End Try
    End Sub

End Module
