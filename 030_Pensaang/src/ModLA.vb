' Holds shared state and helpers for indexing and reading per-employer XML files: public arrays
' and flags carry the period table, the per-employee figures, the lines of the XML file being read
' and the selected administrator. StartDezeModule runs first. It loads licence and parameter data,
' calls BepaalUitvoerder to set UitvoerderKorteNaam, UitvoerderKenmerk and UitvoerderFondscode,
' and then collects the product codes whose first five characters match that fondscode. Indexeer
' later uses UitvoerderKenmerk to choose the XLH files in the employer folder, and in the
' PAvoorAZL case passes them to IndexeerAzlTv, which reads each file through LeesXML into Ber and
' finds tags with ZoekInX. AlleVarLeeg resets nearly all of this state, keeping the period
' selection while LaSerie is True, and SluitPensioenAangifte writes user settings back. Most
' methods wrap their whole body in one Try that sets ErModule and calls ErPres, so a failing step
' skips the rest of that method.
Imports C1.Win.C1Report
Imports SelnoDor.GeneralFunctions
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text

Module ModLA

    ''' <summary>
    ''' Period table filled by VulTijdvakken: the row is the period index 0 to 13, column 0 holds
    ''' the start and column 1 the end, each a five-character slice of WG(21) followed by "/" and
    ''' Jaar. AlleVarLeeg clears rows 1 to 13 only when LaSerie is False, and it never clears row 0.
    ''' </summary>
    Public LaTV(13, 1) As String

    ''' <summary>
    ''' Window show-state codes with the same values the Win32 ShowWindow call uses.
    ''' </summary>
    Public Const SW_HIDE As Integer = 0
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_MAXIMIZE As Integer = 3
    Public Const SW_MINIMIZE As Integer = 6
    Public Helplink As String = "https://support.renvofen.example/kennisbank/berichtenverkeer-logisal"

    Public MailBnaam(2) As String

    ''' <summary>
    ''' AlleVarLeeg empties indices 1 to 5000 and resets SofIVlaatste to 0.
    ''' </summary>
    Public SofIV(5000) As String
    Public SV(30) As String ' Overzicht Aanvullende Salarisverrekeningen

    Public SchermOorspr As String
    Public AllTheWay As Boolean ' Stoppen na 8
    Public M(12) As String
    Public vla(13) As String
    Public HJ(2) As String

    Public TC As String
    Public Z As Integer
    Public DEZE As Integer
    Public Koppeling As Integer
    Public WgNaam As String
    Public OpenBestNaam As String
    Public Pvan As Integer
    Public Ptm As Integer
    Public DDvan As DateTime
    Public DDtm As DateTime
    Public DatumVan As String
    Public DatumTm As String
    Public Jaar As String
    Public Keuze As Integer
    Public getal1 As Double
    Public Gt As Integer
    Public Tek As Integer
    Public SBlaatste As Integer
    Public EHBlaatste As Integer
    Public ESja As Boolean
    Public TotVerm As Double
    Public TotTwee As Double
    Public Grt2(25) As Integer

    Public Scri(500) As String
    Public ScriptKop(5) As String
    Public ScriLa As Integer
    Public VanLaad As Boolean

    Public BuT As Integer
    Public BuY As Integer
    Public OptBulkKeuze As Integer
    Public KalderKeuze As Integer
    Public PCodelaatste As Integer
    Public PcodeA As String
    Public HIteller As Integer

    Public MessKop As String
    Public MessBody As String
    Public Antw As DialogResult
    Public StartAlGedaan As Boolean

    ''' <summary>
    ''' BepaalUitvoerder sets one of these flags per call and never clears any of them. If several
    ''' are True, its If chain follows them in the order SYA, TKP, AZL, AGH, HIBIN, CENTRIC.
    ''' </summary>
    Public PAvoorTKP As Boolean
    Public PAvoorAZL As Boolean
    Public PAvoorAGH As Boolean
    Public PAvoorHIBIN As Boolean
    Public PAvoorSYA As Boolean
    Public PAvoorCENTRIC As Boolean
    Public PAvoorQUAVATIX As Boolean
    Public PAvoorSELLETRA As Boolean

    Public InpBoxDefault As String
    Public InpBoxAntw As String

    ''' <summary>
    ''' Set by BepaalUitvoerder. StartDezeModule compares UitvoerderFondscode with the upper-cased
    ''' first five characters of each product code. Indexeer keeps an XLH file only when
    ''' UitvoerderKenmerk first occurs after the first character of its name.
    ''' </summary>
    Public UitvoerderKorteNaam As String
    Public UitvoerderKenmerk As String
    Public UitvoerderFondscode As String

    Public Vw(13) As String

    ''' <summary>
    ''' Number of filled rows in AZLtijdvakken; IndexeerAzlTv resets it to 0 and then counts up.
    ''' </summary>
    Public AzlLaatste As Integer

    Public XmlDatTdAan As String

    Public OudeOvernieuwViaCorrectie As Boolean
    Public NULversie As Boolean
    Public DoelPad As String

    Public AantalRijen As Integer
    Public LAK As Integer
    Public SlipsInTijdvak As Boolean
    Public LftInMnd As Integer
    Public Aower As Boolean
    Public L1Fataal As Boolean
    Public Oude2 As String
    Public SofIVlaatste As Integer
    Public Xnr As Integer
    Public LzcLaatste As Integer
    ''' <summary>
    ''' ZoekInX sets P1 to the first character after the first "&gt;" of the found line and P2 to
    ''' the next "&lt;", so Mid(line, P1, P2 - P1) is the element text.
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
    Public ETPrWaoAof As Double
    Public ETPrWgaWhk As Double
    Public ETPrAwf As Double
    Public ETPrWgf As Double
    Public ETBijdrZvw As Double
    Public ETWghZvw As Double
    Public WgIngLbPh As Double
    Public WgPrWaoAof As Double
    Public WgPrWgaWhk As Double
    Public WgPrAwf As Double
    Public WgPrWgf As Double
    Public WgBijdrZvw As Double
    Public WgWghZvw As Double
    Public TellingFout As Boolean
    Public LaXmlGemaakt As Boolean
    Public SjowLevNiet As Boolean ' bij onterecht label opsturen

    Public BetKenmerk As String

    Public J As String

    Public Byzertje As Boolean
    Public PKCarForw As Boolean
    Public PKCarBack As Boolean
    Public AowInMnts As Integer


    Public XmlMessId As String
    Public LaSerie As Boolean


    Public LasTV As Integer
    Public LasTler As Integer
    Public DezeEmpIsUitDienst As Boolean

    Public TempNr As Integer
    Public AangifteZien As String
    Public SpecAvTeller As Integer
    Public Status As String
    Public LTe As String
    Public JeZitInCorr As Boolean
    Public VanHist As Boolean
    Public Pft As Integer
    Public ReserveSRcode As String
    Public FataalFout As Boolean
    Public VermoedFout As Boolean

    Public Xom As String

    Public JaarCorr As Boolean
    Public EmpT As Integer
    Public SRcodeWG As String
    Public ErIsEenVerz As Boolean
    Public JopBel As Boolean
    Public JopWgs(500) As String
    Public JopWgLaatste As Integer
    Public JopT As Integer
    Public UpdBlok As Boolean

    ''' <summary>
    ''' Indexed by employee 0 to 9999 and period 0 to 13; AlleVarLeeg fills every cell with an empty
    ''' string.
    ''' </summary>
    Public DIDEmp(9999) As String
    Public DUDEmp(9999) As String
    Public Dmiud(12) As Boolean
    Public Did(9999, 13) As String
    Public DuitD(9999, 13) As String

    Public GG(100) As String
    Public XR2(10) As String
    Public XR3(15) As String
    Public EmpsDone(9999) As Boolean
    Public SofiDex(9999) As String
    Public PrFouten(20) As String
    Public Pri1(9999) As Boolean
    Public TeKorrigerenTV(13) As Integer
    Public CorrSaldo(13) As Double
    Public IntrekP(13, 100) As String
    Public IntrekS(13, 100) As String
    Public IntrekN(13, 100) As String
    Public IntrekTeller(13) As Integer
    Public Tel As Integer


    ''' <summary>
    ''' Four elements, indices 0 to 3.
    ''' </summary>
    Public sectRisCode() As String = New String(3) {}

    ''' <summary>
    ''' AlleVarLeeg clears EHB and SB from index 1 in both dimensions, so row 0 and column 0 keep
    ''' whatever they held.
    ''' </summary>
    Public EHB(1000, 15) As String
    Public SB(1000, 5) As String
    Public Twee(10) As Double
    Public Drie(15) As Double
    Public Pr(50, 6) As String
    Public SlLaatste As Integer
    Public Regels As Integer
    Public Cum(15) As Double
    Public EHper As Integer
    Public VanPag As Integer
    Public NaarPag As Integer
    Public EMstatus As String

    ''' <summary>
    ''' First index 0 or 1, second 0 to 12; AlleVarLeeg zeroes all 26 cells.
    ''' </summary>
    Public TotTeBet(1, 12) As Double
    Public TotGen As Double


    Public WgfSrTeller As Integer

    Public TN As Integer
    Public EN As Integer


    '  Array's per werknemer
    Public LnLbPh(1, 9999, 12) As Double
    ''' <summary>
    ''' These per-employee arrays take a first index of 0 or 1, an employee index of 0 to 9999 and a
    ''' third index of 0 to 12. That is 260,000 Doubles each, and AlleVarLeeg zeroes every one on
    ''' each reset.
    ''' </summary>
    Public LnSV(1, 9999, 12) As Double
    Public LnTabBB(1, 9999, 12) As Double ' is PWk loon
    Public GpGrsl(1, 9999, 12) As Double
    Public VakBsl(1, 9999, 12) As Double
    Public OpgRchtVakbsl(1, 9999, 12) As Double
    Public ExtrSal(1, 9999, 12) As Double
    Public VerstrAanv(1, 9999, 12) As Double
    Public OpgRchtExtrSal(1, 9999, 12) As Double
    Public LnInGld(1, 9999, 12) As Double
    Public WrdLn(1, 9999, 12) As Double
    Public LnOwrk(1, 9999, 12) As Double
    Public IngLbPh(1, 9999, 12) As Double

    Public PrWAOAof(1, 9999, 12) As Double
    Public GrWAOAof(1, 9999, 12) As Double
    Public GrPMA(1, 9999, 12) As Double
    Public PrWgaWhk(1, 9999, 12) As Double
    Public GrWgaWhk(1, 9999, 12) As Double
    Public PrAwf(1, 9999, 12) As Double
    Public GrAwf(1, 9999, 12) As Double

    ''' <summary>
    ''' PrWgf and GrWgf add a fourth index 0 to 3, which AlleVarLeeg clears in full.
    ''' </summary>
    Public PrWgf(1, 9999, 12, 3) As Double

    Public GrWgf(1, 9999, 12, 3) As Double
    Public PrUFO(1, 9999, 12) As Double
    Public GrUFO(1, 9999, 12) As Double
    Public BijdrZvw(1, 9999, 12) As Double
    Public GrBijdrZvw(1, 9999, 12) As Double
    Public PrGebrAut(1, 9999, 12) As Double
    Public WrknBijdrAut(1, 9999, 12) As Double
    Public WghZvw(1, 9999, 12) As Double
    Public LvLpReg(1, 9999, 12) As Double
    Public LvLpRegToeg(1, 9999, 12) As Double
    Public Reisk(1, 9999, 12) As Double

    ''' <summary>
    ''' A string array; AlleVarLeeg sets each cell to "0" rather than to an empty string.
    ''' </summary>
    Public DivCod(1, 9999, 12) As String


    Public VerrArbKrt(1, 9999, 12) As Double
    Public AantSV(1, 9999, 12) As Double
    Public AantVerlU(1, 9999, 12) As Double
    Public CtrctLn(1, 9999, 12) As Double
    Public AantCtrctUrenPWk(1, 9999, 12) As Double
    Public PkA(1, 9999, 12) As Double
    Public Pk50(1, 9999, 12) As Double

    ''' <summary>
    ''' These totals have no employee dimension: the first index is 0 or 1 and the second is 0 to
    ''' 12.
    ''' </summary>
    Public EHlnBestKar(1, 12) As Double
    Public EHLnNat(1, 12) As Double
    Public EHFeest(1, 12) As Double
    Public EHBmVerg(1, 12) As Double
    Public EHVUT(1, 12) As Double
    Public EHwerk(1, 12) As Double
    Public EHPublUitk(1, 12) As Double
    Public EHGebrAuto(1, 12) As Double
    Public PsehHgLn(1, 12) As Double
    Public AVZeev(1, 12) As Double
    Public VrlAVSO(1, 12) As Double

    ''' <summary>
    ''' Indexed by employee 0 to 9999 and period 0 to 13. Uurl is a string array that AlleVarLeeg
    ''' resets to "0".
    ''' </summary>
    Public AantUNormWk(9999, 13) As Double
    Public PtPerc(9999, 13) As Double
    Public Uurl(9999, 13) As String
    Public ArbDuur(9999, 13) As Double
    ''' <summary>
    ''' These hour arrays stop at index 12, unlike AantUNormWk and ArbDuur, which go to 13.
    ''' </summary>
    Public UrenInclOU(9999, 12) As Double
    Public UrenExclOU(9999, 12) As Double
    Public GewerkteUren(9999, 12) As Double
    Public ProductCode(200) As String
    ''' <summary>
    ''' PA holds 151 × 4 × 10000 × 13 = 78,520,000 Doubles, about 628 MB at eight bytes each, so it
    ''' dominates both memory use and the time AlleVarLeeg takes.
    ''' </summary>
    Public PA(150, 3, 9999, 12) As Double
    Public PaGeteld(150, 9999, 12) As Boolean
    Public HI(2, 10) As String


    Public XEmpsMetCijfers As Integer
    Public X As String
    Public XKenmerk As String
    Public XJaarCorrKenmerk As String

    Public xContPers As String
    Public XKantoornaam As String
    Public xTelnr As String
    Public AangifteTijdvak As Integer

    Public XmlCP1 As String
    Public XmlCP2 As String
    Public XmlAangTijdvak As String
    Public XmlAangTijdvakCorr As String
    Public MA As Double
    Public SubTotl As Double
    Public XMLopslag As String
    ''' <summary>
    ''' Number of valid names in XLHs after Indexeer; the names start at index 1.
    ''' </summary>
    Public XLHlaatste As Integer

    ''' <summary>
    ''' Starts with 101 slots; Indexeer grows it with ReDim Preserve when more files match.
    ''' </summary>
    Public XLHs(100) As String
    Public TV(20, 1) As String
    Public XOpslagVolgNr As String
    Public Inz(8) As String
    Public XmlTijdstip As String
    Public VutHeffing As Double
    Public DatAanvTv As String
    Public DatEindTv As String


    Public TijdVakNr As Integer
    Public GTV As Integer  ' Gewerkte Tijdvak
    Public Officieel As Boolean
    Public XMLmaken As Boolean
    Public XMLBapi As Boolean

    ''' <summary>
    ''' The steps must run in this order. BepaalUitvoerder has to finish before the product-code
    ''' loop, because that loop filters on UitvoerderFondscode, which BepaalUitvoerder sets. Any
    ''' exception ends the rest of the sequence through the Catch.
    ''' </summary>
    Public Sub StartDezeModule()
        Try
            Dim X2 As Integer
            LeesLicentieGegevens()
            ErBnaam = "LeesDagenFix"
            LeesDagenFix()
            VutHeffing = AP(15)
            Jaar = AP(33).ToString
            ' The two AP values are combined as AP(3) × 12 + AP(4); with AP(3) = 67 and AP(4) = 3
            ' this gives 807.
            AowInMnts = ConvertToInt32(AP(3) * 12 + AP(4))

            LeesCaoFix()
            LeesFondsen2006(False, "")

            BepaalUitvoerder()
            PCodelaatste = 0
            ' Collects distinct product codes from column 4 of lvp6. A code is kept if it has more
            ' than two characters, contains no "*", is not yet in ProductCode, is longer than five
            ' characters, and its upper-cased first five characters equal UitvoerderFondscode. The
            ' kept code is trimmed.
            For X1 As Integer = 1 To LvpLaatste
                If Len(lvp6(X1, 4)) > 2 Then
                    X2 = InStr(lvp6(X1, 4), "*")
                    If X2 = 0 Then
                        ' Fout acts here as a per-row duplicate flag: it is reset to 0 for each
                        ' candidate and set to 1 when an equal code is already stored.
                        Fout = 0
                        For X3 As Integer = 1 To PCodelaatste
                            If ProductCode(X3) = lvp6(X1, 4) Then Fout = 1
                        Next
                        If Fout = 0 Then
                            Fase = 432
                            ErBnaam = "fondsindexering"
                            ' The length test keeps Substring(0, 5) from throwing and requires at
                            ' least one character after the five-character prefix; for example
                            ' "XXXXX" alone is skipped.
                            If lvp6(X1, 4).Length > 5 Then
                                If lvp6(X1, 4).Substring(0, 5).ToUpper = UitvoerderFondscode Then '  Mits toepasselijk voor deze uitvoerder
                                    ' ProductCode has upper bound 200, so a 201st match raises an
                                    ' index error that ends the method through the Catch.
                                    PCodelaatste = PCodelaatste + 1
                                    ProductCode(PCodelaatste) = lvp6(X1, 4).Trim
                                End If
                            End If
                            ErBnaam = ""

                        End If
                    End If
                End If
            Next

            ' Bij deze licentie worden de instellingen van de gebruiker overgenomen.
            If instellingen.multiUser = "199959" Then
                ' In this multi-user mode the shared settings take the current user's values.
                ' SluitPensioenAangifte copies them back, apart from KnoppenHoofdmenu, which only
                ' flows this way.
                instellingen.werkGeverLaatstGeopend = gebruiker.werkGeverLaatstGeopend
                instellingen.werkGeverVolgorde = gebruiker.werkGeverVolgorde
                instellingen.werkNemerLaatstGeopend = gebruiker.werkNemerLaatstGeopend
                instellingen.werkNemerVolgorde = gebruiker.werkNemerVolgorde
                instellingen.KnoppenHoofdmenu = gebruiker.knoppenHoofdmenu
                instellingen.StartSchermInstelling = gebruiker.startschermInstelling

            End If

        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - StartDezeModule"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Turns instellingen.keuzeMenu, or a typed answer, into one PAvoor flag, then resolves the
    ''' flags into the three Uitvoerder strings that StartDezeModule and Indexeer depend on.
    ''' </summary>
    Public Sub BepaalUitvoerder()
        Try
            ' Bepaal uitvoerder
            If instellingen.keuzeMenu = "68" Then
                ' Each known keuzeMenu code sets exactly one flag; any other code falls through to
                ' the prompt below.
                PAvoorSYA = True
            ElseIf instellingen.keuzeMenu = "69" Then
                PAvoorTKP = True
            ElseIf instellingen.keuzeMenu = "74" Then
                PAvoorAZL = True
            ElseIf instellingen.keuzeMenu = "75" Then ' Vanaf mrt2020 in de UPA
                PAvoorAGH = True
            ElseIf instellingen.keuzeMenu = "76" Then
                PAvoorHIBIN = True
            ElseIf instellingen.keuzeMenu = "82" Then
                PAvoorCENTRIC = True
            Else
                MessBody = "Geen koppeling gevonden. Geef aan voor welke instantie: " & Environment.NewLine
                MessBody = MessBody & "1 = Syntrus Achmea " & Environment.NewLine
                MessBody = MessBody & "2 = TKP " & Environment.NewLine
                MessBody = MessBody & "3 = AZL " & Environment.NewLine
                MessBody = MessBody & "4 = AGH " & Environment.NewLine
                MessBody = MessBody & "5 = HIB " & Environment.NewLine
                MessBody = MessBody & "6 = CEN " & Environment.NewLine
                MessKop = "LogiSal pensioenaangifte"
                InpBoxDefault = "1"

                ' Answers 2 to 6 pick a flag. Any other input, including "1", an empty string or a
                ' cancelled dialog, sets PAvoorSYA, which the next block then redirects to the
                ' CENTRIC values.
                InpBoxAntw = Interaction.InputBox(MessBody, MessKop)
                If InpBoxAntw = "5" Then
                    PAvoorHIBIN = True
                ElseIf InpBoxAntw = "4" Then
                    PAvoorAGH = True
                ElseIf InpBoxAntw = "3" Then
                    PAvoorAZL = True
                ElseIf InpBoxAntw = "2" Then
                    PAvoorTKP = True
                ElseIf InpBoxAntw = "6" Then
                    PAvoorCENTRIC = True
                Else
                    PAvoorSYA = True
                End If
            End If

            ' Resolution follows flag precedence, so a flag left True from an earlier call can win
            ' over the one just set.
            If PAvoorSYA Then
                MessageBox.Show("Syntrus Achmea kan niet meer. Ingesteld wordt op Centric.")
                UitvoerderKorteNaam = "CENTRIC"
                UitvoerderKenmerk = "PACENT"
                UitvoerderFondscode = "PACEN"
            Else : If PAvoorTKP Then
                    ' SectorID "053" selects a different UitvoerderKenmerk and therefore a
                    ' different set of XLH file names in Indexeer; the other two strings stay the
                    ' same.
                    If SectorID = "053" Then
                        UitvoerderKenmerk = "TKPBEV"
                    Else
                        UitvoerderKenmerk = "TKPDET"
                    End If
                    PAvoorTKP = True
                    UitvoerderKorteNaam = "TKP"
                    UitvoerderFondscode = "PATKP"
                Else : If PAvoorAZL Then
                        UitvoerderKorteNaam = "AZL"
                        UitvoerderKenmerk = "AZL"
                        UitvoerderFondscode = "PAAZL"
                    Else : If PAvoorAGH Then
                            ' The AGH case only shows a message and leaves the three Uitvoerder
                            ' strings as they were, which is empty on a first run. With an empty
                            ' UitvoerderKenmerk, InStr returns 1, which fails the greater-than-one
                            ' test in Indexeer, so no file is kept.
                            MessageBox.Show("Van AGH gaat nu alles via de UPA.")
                        Else : If PAvoorHIBIN Then
                                UitvoerderKorteNaam = "HIBIN"
                                UitvoerderKenmerk = "HIBINH"
                                UitvoerderFondscode = "PAHIB"
                            Else : If PAvoorCENTRIC Then
                                    UitvoerderKorteNaam = "CENTRIC"
                                    UitvoerderKenmerk = "PACENT"
                                    UitvoerderFondscode = "PACEN"

                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - BepaalUitvoerder"
            ErPres()
        End Try
    End Sub


#Region "TestOntvangstBestandIso8859"
    ''' <summary>
    ''' Scans X one character at a time and stops at the first character whose Asc code falls
    ''' outside the accepted ranges. Asc gives the code in the current ANSI code page, so which
    ''' characters pass depends on that page.
    ''' </summary>
    Public Sub CheckIso8859()
        Try
            Dim X8859 As Integer
            Dim X8850 As String
            If Len(X) = 0 Then Exit Sub
            For X1 As Integer = 1 To X.Length
                X8850 = Mid(X, X1, 1)
                X8859 = Asc(X8850)
                ' The empty branches accept a character. Accepted codes are 32–126, 128–157,
                ' 160–167, 192–214, 216–221, 224–246, 248–253 and tab. Carriage return and line
                ' feed are rejected, as are 127, 158, 159, 168–191, 215, 222, 223, 247, 254 and
                ' 255.
                If Asc(X8850) >= 32 And Asc(X8850) <= 126 Then
                ElseIf Asc(X8850) >= 128 And Asc(X8850) <= 157 Then
                ElseIf Asc(X8850) >= 160 And Asc(X8850) <= 167 Then
                ElseIf Asc(X8850) >= 192 And Asc(X8850) <= 214 Then
                ElseIf Asc(X8850) >= 216 And Asc(X8850) <= 221 Then
                ElseIf Asc(X8850) >= 224 And Asc(X8850) <= 246 Then
                ElseIf Asc(X8850) >= 248 And Asc(X8850) <= 253 Then
                ElseIf Asc(X8850) = 9 Then
                Else
                    ' The report names the position and code of the first bad character and
                    ' appends all of X. With LaSerie the loop stops silently and leaves the text
                    ' in Oude for the caller; otherwise a warning box shows it.
                    Oude = "Teken nr. " & IntegerToString(X1) & " :" & X8850 & " - Ascii " & IntegerToString(X8859) & _
                        "  in XML bestand is fout: " & X
                    If LaSerie Then
                        Exit For
                    Else
                        MessKop = "Waarschuw Renvofen"
                        MessBody = Oude
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - CheckIso8859"
            ErPres()
        End Try
    End Sub
#End Region

#Region "LbnrZonderPunten"

    ''' <summary>
    ''' Removes every dot and then left-pads with zeros to at least 12 characters. For example,
    ''' "123.45.678" becomes "12345678" and then "000012345678"; longer results are not truncated.
    ''' </summary>
    Public Function LBnrZonderPunten(tx As String) As String
        Try
            Dim nl As String = ""
            Dim T As Integer
            T = 0
            For T = 1 To Len(tx)
                If Mid(tx, T, 1) = "." Then
                Else
                    nl = nl & Mid(tx, T, 1)
                End If
            Next

            Do Until Len(nl) >= 12
                nl = "0" & nl
            Loop
            LBnrZonderPunten = nl
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - LBnrZonderPunten"
            ErPres()
            ' On failure the input is returned unchanged, dots included.
            LBnrZonderPunten = tx
        End Try
    End Function
#End Region

#Region "PuntenWeg"
    ''' <summary>
    ''' Removes every dot without padding, so "1.234.5" becomes "12345"; an empty input returns an
    ''' empty string.
    ''' </summary>
    Public Function PuntenWeg(ff2 As String) As String
        Try
            Dim NWS As String = ""
            Dim T As Integer
            For T = 1 To Len(ff2)
                If Mid(ff2, T, 1) = "." Then
                Else
                    NWS = NWS & Mid(ff2, T, 1)
                End If
            Next
            Return NWS
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - PuntenWeg"
            ErPres()
            Return ff2
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Applies an eleven-test to a nine-digit number and reports failure only by setting Fout to 1.
    ''' It never sets Fout back to 0, so the caller must clear Fout before calling. Sofi is passed
    ''' ByVal, so the rebuilt value stays local.
    ''' </summary>
    Sub sofiCheck(Sofi As String)
        Try
            Dim UIt As Double
            Dim Sofix As Double
            Fase = 2
            ' Rebuilds the string from characters 1–4, 5–6 and the last three; for a
            ' nine-character input the result equals the input.
            Sofi = Left(Sofi, 4) & Mid(Sofi, 5, 2) & Right(Sofi, 3)

            ' The first eight characters get weights 9 down to 2. Val gives 0 for a non-digit, so
            ' such a character adds nothing to the sum.
            For T As Integer = 1 To +8
                Uit = Uit + Val(Mid(Sofi, T, 1)) * (10 - T)
            Next

            Fase = 4
            ' Takes the remainder of the weighted sum divided by 11. For "111111110" the sum is
            ' 9+8+7+6+5+4+3+2 = 44, the remainder is 0, and this equals the last digit, so the
            ' number passes.
            Sofix = AfrondXDec(Uit - (Int(Uit / 11) * 11), 2)
            ' A remainder of 10 can never match one digit, so it always fails.
            If Sofix > 9 Then Fout = 1
            If Not (Sofix = Val(Right(Sofi, 1))) Then Fout = 1
            ' A number starting with "000" fails even when its check digit matches.
            If Left(Sofi, 3) = "000" Then Fout = 1
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - Sub SofiCheck"
            ErPres()
        End Try

    End Sub


#Region "SofiLeeg: spaties en streepjes weghalen"
    ''' <summary>
    ''' Removes only underscore characters; spaces and hyphens stay in the result.
    ''' </summary>
    Public Function SofiLeeg(FF2 As String) As String
        Try
            Dim NWS As String = ""
            Dim T As Integer
            For T = 1 To Len(FF2)
                If Mid(FF2, T, 1) = "_" Then
                Else
                    NWS = NWS & Mid(FF2, T, 1)
                End If
            Next
            Return NWS
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - Sofileeg"
            ErPres()
            Return FF2
        End Try
    End Function
#End Region

#Region "Indexeer"
    ''' <summary>
    ''' Builds XLHs from the files in Pad + WgNr whose name ends in XLH (any case) and contains
    ''' UitvoerderKenmerk after the first character, then sorts them. XLHs and Mnr are enlarged
    ''' when more names match than they can hold.
    ''' </summary>
    Public Sub Indexeer()
        Try

            Fase = 6
            Dim T As Integer
            Dim XLH As String
            Dim Teller As Integer
            Dim HeeftHij As Boolean
            Dim Mnr(100) As String
            Dim Teller2 As Integer
            Dim Teller3 As Integer
            Dim X8851 As Integer

            Teller = 0
            XLHlaatste = 0
            HeeftHij = False
            Fase = 8
            ' Dir with a path starts a listing of the folder Pad + WgNr, and each later Dir() with
            ' no argument continues it. Calling Dir with a path inside this loop would restart the
            ' listing.
            XLH = Dir(Pad + WgNr & "\", FileAttribute.Normal)
            Do While XLH <> ""
                If Not XLH = "." And Not XLH = ".." Then
                    If UCase(Right(XLH, 3)) = "XLH" Then
                        Teller = Teller + 1
                        ' Grows by 100 slots beyond the current need, so later matches do not
                        ' resize again right away.
                        If Teller > UBound(XLHs) Then ReDim Preserve XLHs(Teller + 99)
                        XLHs(Teller) = XLH
                    End If
                End If
                XLH = Dir()
            Loop
            XLHlaatste = Teller
            Fase = 10

            Teller2 = 0
            Dim TypeGev As String = UitvoerderKenmerk
            For T = 1 To XLHlaatste
                ' InStr gives the first occurrence, so the kenmerk must be present but must not
                ' start the name. A name that begins with the kenmerk is dropped even if the
                ' kenmerk appears again later.
                X8851 = InStr(XLHs(T), TypeGev)
                If X8851 > 1 Then
                    Teller2 = Teller2 + 1
                    If Teller2 > UBound(Mnr) Then ReDim Preserve Mnr(Teller2 + 99)
                    Mnr(Teller2) = XLHs(T)

                End If
            Next T
            Teller3 = Teller2
            Fase = 14
            ' Every slot is blanked before the filtered names are copied back, so no unfiltered
            ' name survives past Teller3.
            For T = 1 To UBound(XLHs)
                XLHs(T) = ""
            Next T
            For T = 1 To Teller3
                XLHs(T) = Mnr(T)
            Next T
            XLHlaatste = Teller3
            Fase = 16
            Oude = XLHs(0)
            Oude = XLHs(1)
            Oude = XLHs(2)
            Oude = XLHs(3)
            Oude = XLHs(4)
            Oude = XLHs(5)

            ' Both branches sort the names in place by a key that starts at character 23: 12
            ' characters long for PAvoorAZL, 4 otherwise. A name shorter than 23 characters has an
            ' empty key and sorts first.
            If PAvoorAZL Then
                Dim T2 As Integer

                For T = 1 To XLHlaatste - 1
                    For T2 = T To XLHlaatste
                        ' Zekerheidshalve voorlopig hier zo gelaten, dat de indexering nu alleen in volgorde personeelsnummer gaat. Later kan hier nog logica aan toegevoegd worden, dat verzekerde bij naam wordt gesorteerd, pensioengerechtigden bij naam EN voorwaardelijk pensioen bij naam worden gezet. 
                        If Mid(XLHs(T2), 23, 12) < Mid(XLHs(T), 23, 12) Then

                            ' Exchange sort: T2 starts at T, so the first comparison is with
                            ' itself and changes nothing. After each outer pass, position T holds
                            ' the smallest key from T to the end. Keys "0003","0001","0002" become
                            ' "0001","0003","0002" after pass 1 and "0001","0002","0003" after
                            ' pass 2.
                            Oude = XLHs(T)
                            XLHs(T) = XLHs(T2)
                            XLHs(T2) = Oude

                        End If
                    Next T2
                Next T
                ' Runs after the sort so that the rows of AZLtijdvakken follow the same order as
                ' XLHs.
                IndexeerAzlTv()
            Else

                Dim T2 As Integer
                For T = 1 To XLHlaatste - 1
                    For T2 = T To XLHlaatste
                        If Mid(XLHs(T2), 23, 4) < Mid(XLHs(T), 23, 4) Then
                            Oude = XLHs(T)
                            XLHs(T) = XLHs(T2)
                            XLHs(T2) = Oude
                        End If
                    Next T2
                Next T
            End If

            Fase = 120

            Oude = XLHs(0)
            Oude = XLHs(1)
            Oude = XLHs(2)
            Oude = XLHs(3)
            Oude = ""

        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - Indexeer"
            ErPres()
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Column 0 holds the start-end text in the form "ddmm-ddmm", column 1 the XLH file name and
    ''' column 2 a two-character sort key. IndexeerAzlTv resizes it to match XLHs.
    ''' </summary>
    Public AZLtijdvakken(100, 2) As String


#Region "Aanhalingstekens weg"

    ''' <summary>
    ''' Removes every double-quote character (code 34). Each call also sets Fase to 0 and ErBnaam to
    ''' an empty string, overwriting whatever a caller such as LeesXML put there.
    ''' </summary>
    Public Function AanhalingstekensWeg(Ruw As String) As String
        Try
            Fase = 0
            ErBnaam = ""
            Dim NwSt As String
            Dim Tel As Integer

            NwSt = ""
            Fase = 41
            For Tel = 0 To Ruw.Length - 1

                ' Ruw(Tel) indexes characters from 0. Input of Nothing makes Ruw.Length throw, and
                ' the Catch then returns Ruw unchanged.
                If Not Asc(Ruw(Tel)) = 34 Then
                    NwSt = NwSt & Ruw(Tel)
                End If
            Next Tel
            Return NwSt
        Catch
            Return Ruw
        End Try
    End Function

#End Region

#Region "Kop voet van rapport"
    ''' <summary>
    ''' Fills the six header lines in Kop. In demo mode all six first get the demo text; entries 2,
    ''' 4 and 6 are then overwritten, so only entries 1, 3 and 5 keep it.
    ''' </summary>
    Public Sub DoeKopVoet()
        Try


            ' Vaste regels van de kop
            For X As Integer = 1 To 6
                Kop(X) = " "

            Next X
            If DemoVersie Then
                For X As Integer = 1 To 6
                    Kop(X) = "DEMONSTRATIE"

                Next X
            End If
            Kop(4) = "LogiSal® Salaris"
            ' Lpos and Kpos record which Kop entries hold the fixed title and the office name.
            Lpos = 4


            Kop(2) = instellingen.naamKantoor
            Kpos = 2
            ' The time stamp uses DateTime.ToString, so its layout follows the current culture.
            Kop(6) = System.DateTime.Now.ToString

        Catch ex As Exception
            ErModule = "PaSaTkp - DoeKopVoet"
            ErPres()
        End Try
    End Sub
#End Region

#Region "Formatteer bedrag"
    ''' <summary>
    ''' Formats a Double as text with a dot and exactly two decimals. Extra decimals are truncated,
    ''' not rounded.
    ''' </summary>
    Public Function Mooigetal(invoer As Double) As String
        Try
            Dim Puntjes As Integer
            Dim ts As String = invoer.ToString
            ' ToString switches to exponent notation for very small magnitudes, so this branch
            ' works from whole cents. For example, 5E-05 becomes Fix(0.005) = 0, giving "0.00".
            If InStr(ts, "E") > 0 Then
                Dim Negatief As Boolean
                Dim Conv As String
                Negatief = False
                If Fix(invoer * 100) < 0 Then
                    Negatief = True
                End If

                ' Conv holds the absolute value in whole cents as digits, and its size chooses the
                ' layout. Conv "12345" gives "123.45", "12" gives "0.12" and "7" gives "0.07"; a
                ' minus sign is added in front for negative input.
                Conv = DoubleToString(Math.Abs(Fix(invoer * 100)))
                If Val(Conv) >= 100 Then
                    Conv = Left(Conv & "     ", 3) & "." & Mid(Conv & "     ", 4, 2)

                    Mooigetal = Conv
                    If Negatief Then
                        Mooigetal = "-" & Mooigetal
                    End If
                    Exit Function
                ElseIf Val(Conv) >= 10 Then
                    Conv = Left(Conv & "  ", 2)
                    Mooigetal = "0." & Conv
                    If Negatief Then
                        Mooigetal = "-" & Mooigetal
                    End If
                    Exit Function
                Else
                    Conv = Left(Conv & " ", 1)
                    Mooigetal = "0.0" & Conv
                    If Negatief Then
                        Mooigetal = "-" & Mooigetal
                    End If
                    Exit Function
                End If
            End If
            Dim modv As String = ts

            ' Leading and trailing spaces are stripped before the decimal separator is located.
            While Left(modv, 1) = " "
                modv = Right(modv, Len(modv) - 1)
            End While

            While Right(modv, 1) = " "
                modv = Left(modv, Len(modv) - 1)
            End While

            ' A culture that writes a decimal comma still gets a dot, so the output uses a dot in
            ' every culture.
            Puntjes = InStr(modv, ",")
            If Puntjes > 0 Then
                modv = Left(modv, Puntjes - 1) & "." & Right(modv, Len(modv) - Puntjes)
            End If

            Puntjes = InStr(modv, ".")

            ' One decimal gets a trailing zero, more than two are cut off, and none gets ".00". So
            ' 12.5 gives "12.50", 3.14159 gives "3.14", 2.999 gives "2.99" and 7 gives "7.00".
            If Puntjes > 0 Then
                If Puntjes = Len(modv) - 1 Then
                    modv = modv & "0"
                End If
                Dim uitbr As Integer
                uitbr = Len(modv) - Puntjes
                If uitbr > 2 Then
                    modv = Left(modv, Len(modv) - (uitbr - 2))
                End If
            Else
                modv = modv & ".00"
            End If
            Mooigetal = modv
            ' Val reads the dot-decimal text, so any result worth zero is normalised. For example,
            ' -0.004 first becomes "-0.00" and then "0.00".
            If Val(modv) = 0 Then

                Mooigetal = "0.00"
            End If

        Catch

            ' On failure the plain culture-dependent ToString is returned instead.
            Mooigetal = invoer.ToString()

        End Try
    End Function
#End Region

#Region "Formatteer integer-bedrag"
    ''' <summary>
    ''' Rounds through ConvertToInt32 and returns the digits with no separators; on failure it
    ''' returns the plain ToString of the input.
    ''' </summary>
    Public Function MooiIntGetal(invoer As Double) As String
        Try
            Dim modv As String
            modv = ConvertToInt32(invoer).ToString
            MooiIntGetal = Trim(modv)

        Catch
            MooiIntGetal = invoer.ToString()

        End Try
    End Function
#End Region

#Region "TelnrTien"
    ''' <summary>
    ''' Keeps only the characters 0–9, stops after ten of them, and left-pads with zeros to exactly
    ''' ten. For example, "+31 6-12" gives the digits "31612" and then "0000031612"; an empty input
    ''' gives ten zeros.
    ''' </summary>
    Public Function TelNrTien(TelIn As String) As String
        Try
            Dim UitString As String
            Dim T As Integer

            Dim VanWeg As String
            UitString = ""
            VanWeg = Trim(TelIn)

            For T = 1 To Len(VanWeg)

                If Asc(Mid(VanWeg, T, 1)) >= 48 And Asc(Mid(VanWeg, T, 1)) <= 57 Then
                    UitString = UitString & Mid(VanWeg, T, 1)
                    If Len(UitString) >= 10 Then Exit For

                End If

            Next T

            ' The loop always ends, because the collecting loop above caps UitString at ten
            ' characters.
            Do Until Len(UitString) = 10

                UitString = "0" & UitString

            Loop

            Return UitString
        Catch
            Return TelIn
        End Try
    End Function

#End Region

#Region "Vul Tijdvakken"
    ''' <summary>
    ''' Builds the period labels from WG(21), which is read as 10-character slots: for period X the
    ''' start is the five characters at 2 + 10X and the end the five at 7 + 10X.
    ''' </summary>
    Public Sub VulTijdvakken()
        Try
            Fase = 10

            For X As Integer = 0 To 13
                ' For X = 0 this reads characters 2–6 and 7–11; for X = 13 it reads 132–136 and
                ' 137–141. A shorter WG(21) makes Mid return short or empty slices instead of
                ' failing.
                LaTV(X, 0) = Mid(WG(21), 2 + X * 10, 5) & "/" & Jaar
                LaTV(X, 1) = Mid(WG(21), 7 + X * 10, 5) & "/" & Jaar

            Next X

            Fase = 17
            M(1) = "Januari"
            M(2) = "Februari"
            M(3) = "Maart"
            M(4) = "April"
            M(5) = "Mei"
            M(6) = "Juni"
            M(7) = "Juli"
            M(8) = "Augustus"
            M(9) = "September"
            M(10) = "Oktober"
            M(11) = "November"
            M(12) = "December"
            ' vla numbers the periods from 1, so vla(0) is labelled "1 = ..." and uses the same
            ' slot as LaTV(0).
            For X As Integer = 0 To 12
                vla(X) = DoubleToString(X + 1) & " = " & Mid(WG(21), 2 + X * 10, 5) & " tm " & Mid(WG(21), 7 + X * 10, 5)
            Next X

            ' HJ and J are fixed ddmm ranges for the two half-years and the whole year; they do
            ' not depend on WG(21).
            HJ(1) = "0101 tm 3006"
            HJ(2) = "0107 tm 3112"

            J = "0101 tm 3112"
        Catch exs As Exception
            ErModule = "PaSaTkp - ModLA - VulTijdvakken"
            ErPres()
        End Try
    End Sub

#End Region


#Region "AlleVarLeeg"
    ''' <summary>
    ''' Resets the module state and many shared variables before a new run. Most one-dimensional
    ''' loops start at index 1, so slot 0 keeps its old value, while the per-employee arrays are
    ''' cleared from 0.
    ''' </summary>
    Public Sub AlleVarLeeg()
        Try

            For T As Integer = 1 To 100
                GG(T) = ""
            Next T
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
            ETPrWaoAof = 0
            ETPrWgaWhk = 0
            ETPrAwf = 0
            ETPrWgf = 0
            ETBijdrZvw = 0
            ETWghZvw = 0
            WgIngLbPh = 0
            WgPrWaoAof = 0
            WgPrWgaWhk = 0
            WgPrAwf = 0
            WgPrWgf = 0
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
            For T As Integer = 1 To 10
                XR2(T) = ""
            Next T
            For T As Integer = 1 To 15
                XR3(T) = ""
            Next T
            AantalRijen = 0
            LAK = 0
            SlipsInTijdvak = False
            Oude2 = ""
            Leeftijd = 0
            LftInMnd = 0
            Aower = False
            L1Fataal = False
            For T As Integer = 1 To 5000
                SofIV(T) = ""
            Next T
            SofIVlaatste = 0
            TC = ""
            FN = 0
            Oude = ""


            DEZE = 0
            Koppeling = 0
            WgNr = ""
            For T As Integer = 1 To 950
                WG(T) = ""
            Next T
            Bnaam = ""
            WgNaam = ""
            Keuze = 0
            ' Clears EmpDex up to index 10000, one beyond the employee index limit of 9999 used by
            ' the local arrays.
            For T As Integer = 1 To 10000
                EmpDex(T) = ""
            Next
            EmpLaatste = 0
            For X As Integer = 1 To 150
                For Y As Integer = 1 To 5
                    SL(X, Y) = ""
                Next Y
            Next X
            Tel = 0
            For T As Integer = 1 To 25
                Grt2(T) = 0
            Next T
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
            For X As Integer = 1 To 1000
                For Y As Integer = 1 To 15
                    EHB(X, Y) = ""
                Next Y
            Next X
            For X As Integer = 1 To 1000
                For Y As Integer = 1 To 5
                    SB(X, Y) = ""
                Next Y
            Next X
            For T As Integer = 1 To 10
                Twee(T) = 0
            Next T
            For T As Integer = 1 To 15
                Drie(T) = 0
            Next T
            For X As Integer = 1 To 50
                For Y As Integer = 1 To 6
                    Pr(X, Y) = ""
                Next Y
            Next X
            SlLaatste = 0
            Regels = 0
            For T As Integer = 1 To 15
                Cum(T) = 0
            Next T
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
            For X As Integer = 1 To 100
                XLHs(X) = ""
            Next X
            XLHlaatste = 0
            XOpslagVolgNr = ""
            For X As Integer = 1 To 20
                For Y As Integer = 0 To 1
                    TV(X, Y) = ""
                Next Y
            Next X
            For X As Integer = 1 To 8
                Inz(X) = ""
            Next X
            Fout = 0
            XmlTijdstip = ""
            VutHeffing = 0
            emailGemaakt = False
            DatAanvTv = ""
            DatEindTv = ""
            EmpT = 0
            For X As Integer = 1 To 211
                Emp(X) = ""
            Next X
            TijdVakNr = 0
            CBO = 0
            For X As Integer = 1 To 9
                For Y As Integer = 0 To 30
                    ResStam(X, Y) = ""
                Next Y
            Next X
            For X As Integer = 1 To 8
                For Y As Integer = 0 To 100
                    LK(X, Y) = ""
                Next Y
            Next X
            For X As Integer = 0 To 1
                For Y As Integer = 0 To 12
                    TotTeBet(X, Y) = 0
                Next Y
            Next X
            TotGen = 0
            ' In a series run (LaSerie) the chosen period, dates and GTV survive the reset, so
            ' each employer in the series uses the same period.
            If LaSerie = False Then
                For X As Integer = 1 To 13
                    For Y As Integer = 0 To 1
                        LaTV(X, Y) = ""
                    Next Y
                Next X
                GTV = 0


                Pvan = 0
                Ptm = 0
                DDvan = Nothing
                DDtm = Nothing
                DatumVan = ""
                DatumTm = ""
            End If

            WgfSrTeller = 0
            AangifteTijdvak = 0

            TN = 0
            EN = 0
            XmlMessId = ""

            ' Zeroes every per-employee array: 2 × 10,000 × 13 iterations, each resetting over
            ' thirty cells.
            For X As Integer = 0 To 1

                For E As Integer = 0 To 9999

                    For F As Integer = 0 To 12
                        LnLbPh(X, E, F) = 0
                        LnSV(X, E, F) = 0
                        LnTabBB(X, E, F) = 0
                        VakBsl(X, E, F) = 0
                        OpgRchtVakbsl(X, E, F) = 0
                        ExtrSal(X, E, F) = 0
                        VerstrAanv(X, E, F) = 0
                        OpgRchtExtrSal(X, E, F) = 0
                        LnInGld(X, E, F) = 0
                        WrdLn(X, E, F) = 0
                        LnOwrk(X, E, F) = 0
                        IngLbPh(X, E, F) = 0

                        PrWAOAof(X, E, F) = 0
                        GrWAOAof(X, E, F) = 0
                        GrPMA(X, E, F) = 0


                        PrWgaWhk(X, E, F) = 0
                        GrWgaWhk(X, E, F) = 0

                        PrAwf(X, E, F) = 0
                        GrAwf(X, E, F) = 0
                        PrUFO(X, E, F) = 0
                        GrUFO(X, E, F) = 0
                        BijdrZvw(X, E, F) = 0

                        PrGebrAut(X, E, F) = 0
                        WrknBijdrAut(X, E, F) = 0

                        WghZvw(X, E, F) = 0

                        LvLpReg(X, E, F) = 0

                        LvLpRegToeg(X, E, F) = 0
                        Reisk(X, E, F) = 0
                        VerrArbKrt(X, E, F) = 0
                        AantSV(X, E, F) = 0
                        AantVerlU(X, E, F) = 0
                        CtrctLn(X, E, F) = 0
                        AantCtrctUrenPWk(X, E, F) = 0
                        PkA(X, E, F) = 0
                        Pk50(X, E, F) = 0

                        For FG As Integer = 0 To 3
                            PrWgf(X, E, F, FG) = 0
                            GrWgf(X, E, F, FG) = 0
                        Next FG
                        ' DivCod is reset to the text "0", matching its string type.
                        DivCod(X, E, F) = "0"
                    Next F
                Next E
            Next X

            For X As Integer = 0 To 1
                For Y As Integer = 0 To 12
                    EHlnBestKar(X, Y) = 0
                    EHLnNat(X, Y) = 0
                    EHFeest(X, Y) = 0
                    EHBmVerg(X, Y) = 0
                    EHVUT(X, Y) = 0
                    EHwerk(X, Y) = 0
                    EHPublUitk(X, Y) = 0
                    EHGebrAuto(X, Y) = 0
                    PsehHgLn(X, Y) = 0
                    AVZeev(X, Y) = 0
                    VrlAVSO(X, Y) = 0
                Next Y
            Next X



            XEmpsMetCijfers = 0


            Oude2 = ""
            X = ""
            XKenmerk = ""
            XJaarCorrKenmerk = ""
            xContPers = ""
            XKantoornaam = ""
            xTelnr = ""
            For T As Integer = 1 To 9999
                SofiDex(T) = ""
                EmpsDone(T) = False
                Pri1(T) = False
            Next T

            For T As Integer = 0 To 13
                TeKorrigerenTV(T) = 0
                CorrSaldo(T) = 0
            Next T


            TempNr = 0
            AangifteZien = ""
            SpecAvTeller = 0
            Status = ""
            LTe = ""
            For Tv1 As Integer = 0 To 13

                For T As Integer = 1 To 100
                    IntrekP(Tv1, T) = ""
                    IntrekS(Tv1, T) = ""
                    IntrekN(Tv1, T) = ""
                Next T
                IntrekTeller(Tv1) = 0

            Next Tv1
            JeZitInCorr = False
            VanHist = False
            For W As Integer = 1 To 20
                PrFouten(W) = ""
            Next W
            Pft = 0
            ReserveSRcode = ""
            FataalFout = False
            VermoedFout = False
            Xom = ""
            JaarCorr = False
            SRcodeWG = ""
            ErIsEenVerz = False
            JopBel = False
            For T As Integer = 1 To 500
                JopWgs(T) = ""
            Next T
            JopWgLaatste = 0
            JopT = 0
            ' Clears Ber from 1 to 1,000,000 and resets BerLaatste, so ZoekInX cannot find lines
            ' from an earlier file after a reset.
            For T As Integer = 1 To 1000000
                Ber(T) = ""
            Next T
            BerLaatste = 0
            For T As Integer = 0 To 9999
                For W As Integer = 0 To 13
                    Did(T, W) = ""
                    DuitD(T, W) = ""
                Next W
            Next T
            UpdBlok = False
            DoelPad = ""

            PKCarForw = False
            PKCarBack = False


            For T As Integer = 0 To 9999
                For W As Integer = 0 To 13
                    AantUNormWk(T, W) = 0
                    ArbDuur(T, W) = 0
                    ' Uurl is a string array and gets "0"; the numeric neighbours get 0.
                    Uurl(T, W) = "0"
                Next W
            Next T


            ' Uren
            For T As Integer = 0 To 9999
                For W As Integer = 0 To 12
                    UrenInclOU(T, W) = 0
                    UrenExclOU(T, W) = 0
                    GewerkteUren(T, W) = 0


                Next W
            Next T

            ' Clears PA; at nearly 59 million assignments this is the slowest part of the reset.
            For Zz As Integer = 0 To 150
                For Y As Integer = 0 To 2
                    For T As Integer = 0 To 9999
                        For W As Integer = 0 To 12
                            PA(Zz, Y, T, W) = 0


                        Next W
                    Next T
                Next Y
            Next Zz

        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - AlleVarLeeg"
            ErPres()

        End Try
    End Sub
#End Region


#Region "XML's lezen"
    ''' <summary>
    ''' Reads a text file line by line into Ber from index 1, with double quotes and leading tabs
    ''' and spaces removed, and sets BerLaatste to the number of lines read. When Klein is True it
    ''' stops after the first five lines.
    ''' </summary>
    Public Sub LeesXML(XmlBnaam As String, Optional Klein As Boolean = False)


        ' Hier kies ik er bewust VOOR! om .NET XML-schap NIET te gebruiken.
        ' De output van de .NET-methode was namelijk NIET geschikt voor de VAKcollector
        Dim ErTeller As Integer
        Try
            Fase = 301
            ErBnaam = XmlBnaam
            Fase = 302
            ' StreamReader opened with only a path decodes as UTF-8 and detects a byte-order mark.
            Using sr As New IO.StreamReader(ErBnaam)
                Do While Not sr.EndOfStream
                    ErTeller = ErTeller + 1
                    ' Because AanhalingstekensWeg resets ErBnaam, the file name set just above is
                    ' cleared after the first line is read.
                    Ber(ErTeller) = TabsWeg(AanhalingstekensWeg(sr.ReadLine()))
                    If Klein And ErTeller = 5 Then
                        Fase = 307
                        Exit Do
                    End If

                Loop
            End Using
            Fase = 411
            ' Lines past BerLaatste are not cleared, so entries left by a longer earlier file
            ' remain in Ber.
            BerLaatste = ErTeller
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - LeesXML"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Strips only leading tabs and spaces; trailing whitespace stays. An empty string ends the
    ''' loop at once, because Left then returns "".
    ''' </summary>
    Public Function TabsWeg(xmlInvoer As String) As String
        Try
            Dim xmlWork As String = xmlInvoer

            While Left(xmlWork, 1) = vbTab Or Left(xmlWork, 1) = " "
                xmlWork = Right(xmlWork, xmlWork.Length - 1)
            End While
            Return xmlWork
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - Function TabsWeg"
            ErPres()
            Return xmlInvoer
        End Try
    End Function

    ''' <summary>
    ''' Counts the calendar-month boundaries between the two dates and adds one when the day of the
    ''' month is the same. DoB on the 15th with CompDat on the 15th three months later gives 3 + 1 =
    ''' 4; the 14th or 16th gives 3. The 31st to the 1st of the next month gives 1.
    ''' </summary>
    Public Function AgeInMnd(DoB As DateTime, CompDat As DateTime) As Integer
        Try


            Dim MndAlver As Double = DateDiff("m", DoB, CompDat)
            If DoB.Day = CompDat.Day Then
                MndAlver = MndAlver + 1 ' Als betrokkene op zo'n datum jarig is, wil ik hem vanaf die datum gelijk als minimaal 1 maand oud zien. Dit natuurlijk alleen voor het van toepassing zijn van bepaalde codes. 
            End If

            Return ConvertToInt32(MndAlver)
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - Function TabsWeg"
            ErPres()
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first Ber line from Vanaf to Tot that contains Veld, or 0 if none
    ''' does, and then sets P1 and P2 around that line's element text.
    ''' </summary>
    Public Function ZoekInX(Veld As String, Vanaf As Integer, Tot As Integer) As Integer
        Dim UitTeller As Integer = 0
        Try
            Dim XOillon As Integer = 0
            For X As Integer = Vanaf To Tot
                If InStr(Ber(X), Veld) > 0 Then
                    XOillon = X
                    Exit For
                End If
            Next X
            ' On a miss only LTe is set; P1 and P2 keep their previous values, so a caller must
            ' check for 0 before using them.
            If XOillon = 0 Then LTe = "L2 Niet gevonden: " & Veld & " Vanaf " & IntegerToString(Vanaf) & " Tot " & IntegerToString(Tot)

            If XOillon > 0 Then
                ' For the line "<DatAanvTv>X</DatAanvTv>" the first ">" is at 11, so P1 = 12; the
                ' next "<" is at 13, so P2 = 13, and Mid(line, 12, 1) returns "X".
                P1 = InStr(Ber(XOillon), ">") + 1
                P2 = InStr(P1, Ber(XOillon), "<")
            End If
            UitTeller = XOillon
            Return UitTeller
        Catch ex As Exception ' Om te voorkomen dat bij sommige XML's, waar wij geen L! kunnen vinden er een fatale fout gegenereerd wordt.
            UitTeller = 0
            Return UitTeller


        End Try
    End Function

#End Region


    ''' <summary>
    ''' Writes the module's open marker with False under a key made from "PensioenAangifte" and the
    ''' login name, copies the multi-user settings back, and only then saves instellingen, so the
    ''' saved file holds the copied values.
    ''' </summary>
    Public Sub SluitPensioenAangifte()
        Try

            Fase = 0
            ErBnaam = ""

            SchrijfOpenModuleFix(False, "PensioenAangifte" + gebruiker.loginNaam)

            If instellingen.multiUser = "199959" Then
                gebruiker.werkGeverLaatstGeopend = instellingen.werkGeverLaatstGeopend
                gebruiker.werkGeverVolgorde = instellingen.werkGeverVolgorde
                gebruiker.werkNemerLaatstGeopend = instellingen.werkNemerLaatstGeopend
                gebruiker.werkNemerVolgorde = instellingen.werkNemerVolgorde
                gebruiker.startschermInstelling = instellingen.StartSchermInstelling
            End If
            instellingen.WriteFile(gebruiker)

        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - SluitPensioenAangifte"
            ErPres()
        End Try
    End Sub


#Region "Indexeer azl-tijdvakken"
    ''' <summary>
    ''' Reads each file listed in XLHs and records its period range and a two-character sort key in
    ''' AZLtijdvakken, in the same order as XLHs.
    ''' </summary>
    Public Sub IndexeerAzlTv()
        Try
            ' Om AZL te dwingen dat zij ZELF UITSLUITEND van januari tm december aangeven!
            AzlLaatste = 0
            ' ReDim without Preserve discards earlier rows and sizes the array to XLHs, so
            ' AzlLaatste can never exceed its upper bound.
            ReDim AZLtijdvakken(UBound(XLHs), 2)
            Dim sortstring As String
            Dim T As Integer
            If XLHlaatste > 0 Then
                For X As Integer = 1 To XLHlaatste
                    sortstring = "00"
                    Dim aanvang As String = ""
                    ' Each call replaces the start of Ber, so the tag searches below see only this
                    ' file's first lines.
                    LeesXML(Pad & WgNr & "\" & XLHs(X))

                    T = ZoekInX("<DatAanvTv>", 0, 20)
                    If T > 0 Then
                        ' Takes characters 9–10 and 6–7 of a yyyy-mm-dd value, which gives "ddmm".
                        ' If the text is shorter than 10 characters Substring throws, and the
                        ' Catch ends indexing for every remaining file.
                        aanvang = Mid(Ber(T), P1, P2 - P1).Substring(8, 2) & Mid(Ber(T), P1, P2 - P1).Substring(5, 2)

                    Else
                        Oude = ""
                    End If
                    T = ZoekInX("<DatEindTv>", 0, 20)
                    If T > 0 Then
                        aanvang = aanvang & "-" & Mid(Ber(T), P1, P2 - P1).Substring(8, 2) & Mid(Ber(T), P1, P2 - P1).Substring(5, 2)
                    Else
                        Oude = ""
                    End If
                    ' With both tags present, aanvang is "ddmm-ddmm" and the key is the end month.
                    ' An end month of 12 gives "12" if the start day is "01" and "13" otherwise.
                    ' So "0101-3112" and "0112-3112" give "12", "1512-3112" gives "13" and
                    ' "0101-3103" gives "03".
                    If aanvang.Length >= 9 Then
                        sortstring = aanvang.Substring(7, 2)

                        If aanvang.Substring(7, 2) = "12" Then
                            If aanvang.Substring(0, 2) = "01" Then
                                sortstring = "12"

                            Else
                                sortstring = "13"
                            End If
                        End If
                    End If
                    ' A row is added even when a tag is missing; its key then stays "00" and its
                    ' range text is partial or empty.
                    AzlLaatste = AzlLaatste + 1
                    AZLtijdvakken(AzlLaatste, 0) = aanvang
                    AZLtijdvakken(AzlLaatste, 1) = XLHs(X)
                    AZLtijdvakken(AzlLaatste, 2) = sortstring
                    Fase = 27
                Next X
            End If
        Catch ex As Exception
            ErModule = "PaSaTkp - ModLA - IndexeerAzlTv"
            ErPres()
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Reorders a ten-character dd?mm?yyyy value into yyyy-mm-dd. The separators at positions 3 and
    ''' 6 are ignored, so "31X12X2000" gives "2000-12-31".
    ''' </summary>
    Public Function ConvDdNaarXml(Invoer As String) As String
        ConvDdNaarXml = ""
        Try


            ConvDdNaarXml = Right(Invoer, 4) & "-" & Mid(Invoer, 4, 2) & "-" & Left(Invoer, 2)
        Catch ex As Exception
            ErModule = "pa - Functie -  ConvDdNaarXml"
            ErPres()
        End Try
    End Function

    ''' <summary>
    ''' Reverses ConvDdNaarXml: a yyyy-mm-dd value becomes dd/mm/yyyy, taking the day from the last
    ''' two characters and the month from positions 6–7.
    ''' </summary>
    Public Function ConvDdNaarDdMmJjjj(Invoer As String) As String
        ConvDdNaarDdMmJjjj = ""
        Try


            ConvDdNaarDdMmJjjj = Right(Invoer, 2) & "/" & Mid(Invoer, 6, 2) & "/" & Left(Invoer, 4)
        Catch ex As Exception
            ErModule = "Pa - Functie -  ConvDdNaarDdMmJjjj"
            ErPres()
        End Try
    End Function

#Region "AardArbeidsverhouding of dienstbetrekking"
    ''' <summary>
    ''' Normalises the first two characters to a zero-padded two-digit code and returns it only if
    ''' it is on a fixed list; any other code gives "FF". Input shorter than two characters gives
    ''' "00", which is on the list. A failure leaves the empty initial result.
    ''' </summary>
    Public Function AardArbeidsverhouding(Invoer As String) As String
        AardArbeidsverhouding = ""
        Try
            Dim conv As String = ""

            If Invoer.Length < 2 Then

                conv = "00"
            Else


                ' "07abc" gives 7, which is padded back to "07" and accepted; "05" passes the
                ' padding but is not on the list, so it gives "FF".
                conv = ConvertToInt32(Invoer.Substring(0, 2)).ToString
                If conv.Length = 1 Then
                    conv = "0" & conv
                End If


            End If
            If conv = "00" Or conv = "01" Or conv = "04" Or conv = "06" Or conv = "07" Or conv = "10" Or conv = "11" Or conv = "18" Or conv = "79" Or conv = "81" Or conv = "82" Or conv = "83" Then
                AardArbeidsverhouding = conv
                Exit Function
            Else
                AardArbeidsverhouding = "FF"
            End If
        Catch ex As Exception
            ErModule = "PA - Functie - AardArbeidsverhouding"
            ErPres()
        End Try
    End Function
#End Region


End Module
