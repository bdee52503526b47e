' Writes the opening part of a wage tax XML message through the shared myStreamWriter. It writes
' the XML declaration, the root element, the message header and the employer unit. Unless JaarCorr
' is set, it also writes the collective totals for the current period and a balance block for each
' earlier period that needs correcting. The shared flag JopBel switches the root element, the
' namespace and several child elements between the annual statement and the periodic return.
' Amounts are read from form-level arrays indexed by AangifteTijdvak. Checks that compare a
' premium with its base record fatal errors in FataalFout, Pft and PrFouten, but output goes on
' regardless.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds each line in the shared string X, writes it with WriteLine and calls CheckIso8859
    ''' after every write. Fase is set before most steps, so its last value shows how far the method
    ''' got when an exception reaches the Catch. The Fase values are labels, not a rising sequence:
    ''' 20 is set twice, and 92 is followed by 51.
    ''' </summary>
    Private Sub XmlKop()

        Try
            '--------------------------------------------------
            '   STARTKOP
            '--------------------------------------------------
            Fase = 8
            ' The encoding declared here has to match how myStreamWriter encodes the bytes,
            ' otherwise readers will misinterpret characters outside ASCII.
            X = "<?xml version="
            X = X & """" & "1.0" & """"
            X = X & " encoding=" & """" & "ISO-8859-1" & """" & "?>"
            Fase = 9
            myStreamWriter.WriteLine(X)
            Fase = 91
            CheckIso8859()

            '--------------------------------------------------

            Fase = 10
            ' JopBel picks the root element here and the namespace a few lines below, so both
            ' choices must be changed together to keep them consistent.
            If JopBel Then
                X = "<Jaarloonopgaaf xmlns="
            Else
                X = "<Loonaangifte xmlns="
            End If

            X = X & """"
            If JopBel Then
                X = X & "http://xml.belastingdienst.nl/schemas/Jaarloonopgaaf/2024/01"
            Else
                X = X & "http://xml.belastingdienst.nl/schemas/Loonaangifte/2024/01"
            End If
            X = X & """" & " version="
            X = X & """"
            ' Both branches produce "2.0", so the version attribute does not currently depend on
            ' JopBel.
            If JopBel Then
                X = X & "2.0"    '07-11-2023
            Else
                X = X & "2.0"    '07-11-2023
            End If
            X = X & """"
            X = X & ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = Chr(9)
            X = X & "<Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' Example: WgNr 5 and XOpslagVolgNr 7 give "LB-W5N7". The value is kept in the shared
            ' field XmlMessId and is not written by this method.
            XmlMessId = "LB-W" & WgNr & "N" & XOpslagVolgNr
            Dim T As Integer

            ' Drops the first character of LogiKlantnr. An empty string makes Substring throw,
            ' which jumps to the Catch, so nothing after the Bericht line is written.
            Dim KlantNr = LogiKlantnr.Substring(1)

            ' Example: KlantNr "1234", WgNr 5, Jaar "2024", XOpslagVolgNr 7 and a 12-character
            ' number give "K1234W5J24T7L" followed by those 12 characters, 25 characters in all.
            Oude = "K" & KlantNr & "W" & WgNr & "J" & Strings.Right(Jaar, 2) _
                    & "T" & XOpslagVolgNr & "L" & PuntenWeg(WG(12))

            ' The message id is cut to its first 32 characters, so a long KlantNr can push the
            ' trailing number partly off the end.
            If Len(Oude) > 32 Then
                Oude = Strings.Left(Oude, 32)
            End If
            X = Chr(9) & Chr(9)
            X = X & "<IdBer>" & Oude & "</IdBer>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' Builds the yyyy-mm-ddThh:mm:ss timestamp from the clock and keeps it in XmlTijdstip.
            Dim HuidigJaar As Integer = Year(Now)
            X = HuidigJaar.ToString
            X = X & "-"
            ' Adding 100 before taking the right two digits zero-pads the value: month 3 gives 103
            ' and then "03", while month 11 gives 111 and then "11". The same trick is used for
            ' the day, hour, minute and second.
            X = X & Strings.Right(IntegerToString(Month(Now) + 100), 2)
            X = X & "-"
            X = X & Strings.Right(IntegerToString(Now.Day + 100), 2)
            X = X & "T"
            X = X & Strings.Right(IntegerToString(TimeOfDay.Hour + 100), 2)
            X = X & ":" & Strings.Right(IntegerToString(TimeOfDay.Minute + 100), 2)
            X = X & ":" & Strings.Right(IntegerToString(TimeOfDay.Second + 100), 2)
            XmlTijdstip = X

            X = Chr(9) & Chr(9)
            X = X & "<DatTdAanm>" & XmlTijdstip & "</DatTdAanm>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            X = Chr(9) & Chr(9)
            X = X & "<ContPers>" & xContPers & "</ContPers>"
            ' TekenCheck receives the whole line, tags included, together with a length.
            X = TekenCheck(X, 35)
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 20
            X = Chr(9) & Chr(9)
            X = X & "<TelNr>" & xTelnr & "</TelNr>"
            X = TekenCheck(X, 25)
            myStreamWriter.WriteLine(X)
            CheckIso8859()


            Fase = 20
            X = Chr(9) & Chr(9)
            ' hardcoded volgens SO@Belastingdienst.nl
            X = X & "<RelNr>" & "XXX00000" & "</RelNr>"
            X = TekenCheck(X, 8)
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 22
            X = Chr(9) & Chr(9)
            Oude = ""
            Fase = 24
            Oude = "LogiSal"
            Oude2 = ""

            ' Copies versieNummer without its spaces and parentheses: "1.2 (3)" becomes "1.23".
            For T = 1 To Len(instellingen.versieNummer)
                If Mid$(instellingen.versieNummer, T, 1) = " " Or Mid$(instellingen.versieNummer, T, 1) = "(" Or Mid$(instellingen.versieNummer, T, 1) = ")" Then
                Else
                    Oude2 = Oude2 & Mid$(instellingen.versieNummer, T, 1)
                End If
            Next T

            Fase = 26
            ' Pads or cuts the cleaned version to exactly 7 characters. "1.23" becomes "1.23"
            ' followed by three spaces, which gives "LogiSal1.23   " before the assembly version
            ' is appended.
            Oude = Oude & Strings.Left(Oude2 & "       ", 7)
            Fase = 27
            Oude = Oude & "-" & My.Application.Info.Version.ToString()
            If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)
            X = X & "<GebrSwPakket>" & Oude & "</GebrSwPakket>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 30
            ' Closes Bericht with a single tab before opening AdministratieveEenheid. This method
            ' leaves AdministratieveEenheid open, so later writes must close it.
            X = Chr(9)
            X = X & "</Bericht>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 32
            X = Chr(9)
            X = X & "<AdministratieveEenheid>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 34
            ' After the dots are removed the number must have exactly 12 characters and must not
            ' start with "00000". Either failure is recorded as fatal, but the LhNr element is
            ' still written with the bad value.
            Oude = PuntenWeg(WG(12))
            If Len(Oude) <> 12 Then
                LTe = "FATAAL: LBNUMMER WERKGEVER IS FOUT:" & Oude
                ' Error pattern used throughout: the text is shown in LL only when LaSerie is
                ' False, FataalFout is set and Pft is incremented.
                If LaSerie = False Then LL.Items.Add(LTe)
                FataalFout = True
                Pft = Pft + 1
                ' Pft keeps counting past Mprf, but only the first Mprf messages are stored in
                ' PrFouten.
                If Pft <= Mprf Then PrFouten(Pft) = LTe
                Refresh()
            ElseIf Strings.Left(Oude, 5) = "00000" Then
                LTe = "FATAAL: LBNUMMER WERKGEVER IS FOUT:" & Oude
                If LaSerie = False Then LL.Items.Add(LTe)
                FataalFout = True
                Pft = Pft + 1
                If Pft <= Mprf Then PrFouten(Pft) = LTe
                Refresh()
            End If

            X = Chr(9) & Chr(9)
            X = X & "<LhNr>" & Oude & "</LhNr>"  'moet 12 posities zijn met versterkende nullen en zonder puntjes
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' BetKenmerk keeps the same number that was written to LhNr, even when it was just
            ' flagged as fatal.
            BetKenmerk = Oude

            Fase = 36
            X = Chr(9) & Chr(9)
            Oude = Trim(WG(1))
            Oude2 = Trim(WG(35))
            ' WG(35) replaces WG(1) only when its trimmed length is 3 or more. An empty or
            ' two-character WG(35) leaves WG(1) in use.
            If Len(Oude2) > 2 Then
                Oude = Oude2
            End If
            Dim Schoon As String = ""
            For Ta As Integer = 1 To Len(Oude)
                ' Removes every character with code 147 or 148 from the name and keeps all other
                ' characters in order.
                If Mid$(Oude, Ta, 1) <> Chr(147) And Mid$(Oude, Ta, 1) <> Chr(148) Then Schoon = Schoon & Mid$(Oude, Ta, 1)
            Next Ta
            Oude = Schoon
            ' The name is capped at 200 characters before the tags are added, and the whole line
            ' is then passed to TekenCheck with 200.
            If Len(Oude) > 200 Then Oude = Strings.Left(Oude, 200)

            X = X & "<NmIP>" & Oude & "</NmIP>"
            X = TekenCheck(X, 200)
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' When JaarCorr is True the whole period block is skipped. The output then ends after
            ' NmIP, with AdministratieveEenheid still open.
            If JaarCorr = False Then
                Fase = 38
                X = Chr(9) & Chr(9)
                If JopBel Then
                    X = X & "<TijdvakCorrectie>"
                Else
                    ' The element opened here, TijdvakCorrectie or TijdvakAangifte, stays open
                    ' after this method returns.
                    X = X & "<TijdvakAangifte>"
                End If
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                'JAN 2023 Datum formaat Xml veranderd van dd-mm-jjjj in jjjj-mm-dd
                '-----------------------------------------------------------------
                Fase = 40
                ' Converts dd-mm-yyyy to yyyy-mm-dd by position: "01-03-2024" gives Right 4
                ' "2024", Mid from position 4 "03" and Left 2 "01", so the result is "2024-03-01".
                ' The input must have exactly this 10-character layout, or the parts are picked
                ' from the wrong positions.
                Oude = Strings.Right(DatAanvTv, 4) & "-" & Mid(DatAanvTv, 4, 2) & "-" & Strings.Left(DatAanvTv, 2)
                X = Chr(9) & Chr(9) & Chr(9)
                X = X & "<DatAanvTv>" & Oude & "</DatAanvTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 42
                Oude = Strings.Right(DatEindTv, 4) & "-" & Mid(DatEindTv, 4, 2) & "-" & Strings.Left(DatEindTv, 2)
                X = Chr(9) & Chr(9) & Chr(9)
                X = X & "<DatEindTv>" & Oude & "</DatEindTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 44
                If Not JopBel Then   'ALLEEN BIJ AANGIFTE
                    X = Chr(9) & Chr(9) & Chr(9)
                    ' Any withdrawal counted for this period turns a full return into a
                    ' supplementary one. The chosen element is left open.
                    If IntrekTeller(AangifteTijdvak) = 0 Then
                        X = X & "<VolledigeAangifte>"
                    Else
                        LTe = "Dit wordt een aanvullende aangifte omdat er intrekkingen zijn"
                        ' This notice goes to LL even when LaSerie is True, unlike the fatal
                        ' messages.
                        LL.Items.Add(LTe)
                        X = X & "<AanvullendeAangifte>"
                    End If
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If

                Fase = 46
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 48
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                ' Each total is read with indices 1 and 0 plus the current period, passed through
                ' Afkap with 0 and then through DoubleToString. The order of the following
                ' elements is the order in which they appear in the file.
                X = X & "<TotLnLbPh>" & DoubleToString(Afkap(LnLbPh(1, 0, AangifteTijdvak), 0)) & "</TotLnLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 50

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakLoSVwerknemer As Double = LnSV(1, 0, AangifteTijdvak)
                X = X & "<TotLnSV>" & DoubleToString(Afkap(LeesvakLoSVwerknemer, 0)) & "</TotLnSV>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakPremieAWfAanwVastgesteldLG As Double = PrlnAofAnwLg(1, 0, AangifteTijdvak)
                X = X & "<TotPrlnAofAnwLg>" & DoubleToString(Afkap(LeesvakPremieAWfAanwVastgesteldLG, 0)) & "</TotPrlnAofAnwLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakPremieAWfAanwVastgesteldHG As Double = PrlnAofAnwHg(1, 0, AangifteTijdvak)
                X = X & "<TotPrlnAofAnwHg>" & DoubleToString(Afkap(LeesvakPremieAWfAanwVastgesteldHG, 0)) & "</TotPrlnAofAnwHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakPremieAWfAanwVastgesteldUit As Double = PrlnAofAnwUit(1, 0, AangifteTijdvak)
                X = X & "<TotPrlnAofAnwUit>" & DoubleToString(Afkap(LeesvakPremieAWfAanwVastgesteldUit, 0)) & "</TotPrlnAofAnwUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakTotaleWhk As Double = PrlnWhkAnw(1, 0, AangifteTijdvak)
                X = X & "<TotPrlnWhkAnw>" & DoubleToString(Afkap(LeesvakTotaleWhk, 0)) & "</TotPrlnWhkAnw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 52
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrlnAwfAnwLg>" & DoubleToString(Afkap(PrlnAwfAnwLg(1, 0, AangifteTijdvak), 0)) & "</TotPrlnAwfAnwLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 53
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrlnAwfAnwHg>" & DoubleToString(Afkap(PrlnAwfAnwHg(1, 0, AangifteTijdvak), 0)) & "</TotPrlnAwfAnwHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 54
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrlnAwfAnwHz>" & DoubleToString(Afkap(PrlnAwfAnwHz(1, 0, AangifteTijdvak), 0)) & "</TotPrlnAwfAnwHz>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 540
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrlnAwfAnwUit>" & DoubleToString(Afkap(PrlnAwfAnwUit(1, 0, AangifteTijdvak), 0)) & "</TotPrlnAwfAnwUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 58
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<PrLnUFO>" & DoubleToString(Afkap(PrLnUfo(1, 0, AangifteTijdvak), 0)) & "</PrLnUFO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 62
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<IngLbPh>" & DoubleToString(Afkap(IngLbPh(1, 0, AangifteTijdvak), 0)) & "</IngLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 63
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                ' EHPublUitk and the other EH arrays up to VrlAVSO take two indices rather than
                ' three.
                X = X & "<EHPubUitk>" & DoubleToString(Afkap(EHPublUitk(1, AangifteTijdvak), 0)) & "</EHPubUitk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 76
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<EHGebrAuto>" & DoubleToString(Afkap(EHGebrAuto(1, AangifteTijdvak), 0)) & "</EHGebrAuto>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 78
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<EHVUT>" & DoubleToString(Afkap(EHVUT(1, AangifteTijdvak), 0)) & "</EHVUT>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 80
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<EhOvsFrfWrkkstrg>" & DoubleToString(Afkap(EHwerk(1, AangifteTijdvak), 0)) & "</EhOvsFrfWrkkstrg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 76
                Fase = 84

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<AVZeev>" & DoubleToString(Afkap(AVZeev(1, AangifteTijdvak), 0)) & "</AVZeev>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 88
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<VrlAVSO>" & DoubleToString(Afkap(VrlAVSO(1, AangifteTijdvak), 0)) & "</VrlAVSO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 90
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                ' Int drops the fraction before the test, so a premium of 0.7 counts as zero.
                ' CheckPrA is true when any of the three Aof premiums has a nonzero whole part,
                ' and CheckGrA does the same for the three Aof bases.
                Dim CheckPrA As Boolean = (Int(PrAofLg(1, 0, AangifteTijdvak)) <> 0) OrElse (Int(PrAofHg(1, 0, AangifteTijdvak)) <> 0) OrElse Int(PrAofUit(1, 0, AangifteTijdvak)) <> 0
                Dim CheckGrA As Boolean = (Int(PrlnAofAnwLg(1, 0, AangifteTijdvak)) <> 0) OrElse (Int(PrlnAofAnwHg(1, 0, AangifteTijdvak)) <> 0) OrElse Int(PrlnAofAnwUit(1, 0, AangifteTijdvak)) <> 0

                ' The L0026 error is raised only when some Aof premium is nonzero while all three
                ' Aof bases are zero. The totals are still written afterwards.
                If CheckPrA And Not CheckGrA Then
                    Oude = "FATAAL: WaoAof premie > 0 maar grondslag = 0 (L0026)"
                    FataalFout = True
                    LTe = "L3-xmlkop" & " " & Oude
                    If LaSerie = False Then
                        LL.Items.Add(Oude)
                    End If
                    Pft = Pft + 1
                    If Pft <= Mprf Then PrFouten(Pft) = LTe
                End If
                Fase = 92
                Fase = 51
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakPremieAofVastgesteldLg As Double = PrAofLg(1, 0, AangifteTijdvak)
                X = X & "<TotPrAofLg>" & DoubleToString(Afkap(LeesvakPremieAofVastgesteldLg, 0)) & "</TotPrAofLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakPremieAOfVastgesteldHG As Double = PrAofHg(1, 0, AangifteTijdvak)
                X = X & "<TotPrAofHg>" & DoubleToString(Afkap(LeesvakPremieAOfVastgesteldHG, 0)) & "</TotPrAofHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakPremieAOfVastgesteldUit As Double = PrAofUit(1, 0, AangifteTijdvak)
                X = X & "<TotPrAofUit>" & DoubleToString(Afkap(LeesvakPremieAOfVastgesteldUit, 0)) & "</TotPrAofUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakOpslWko As Double = OpslWko(1, 0, AangifteTijdvak)
                X = X & "<TotOpslWko>" & DoubleToString(Afkap(LeesvakOpslWko, 0)) & "</TotOpslWko>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                Dim LeesvakTotalePremiePercentageWhk As Double = PrWgaWhk(1, 0, AangifteTijdvak)
                X = X & "<TotPrGediffWhk>" & DoubleToString(Afkap(LeesvakTotalePremiePercentageWhk, 0)) & "</TotPrGediffWhk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 93

                ' This check compares the Whk premium with GrWgaWhk, not with the PrlnWhkAnw total
                ' written earlier.
                If Int(PrWgaWhk(1, 0, AangifteTijdvak)) <> 0 And Int(GrWgaWhk(1, 0, AangifteTijdvak)) = 0 Then
                    Oude = "FATAAL: Whk premie > 0 maar grondslag = 0 (L0028)"
                    FataalFout = True
                    LTe = "L3-xmlkop" & " " & Oude
                    If LaSerie = False Then
                        LL.Items.Add(Oude)
                    End If
                    Pft = Pft + 1
                    If Pft <= Mprf Then PrFouten(Pft) = LTe
                End If
                Fase = 94
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrAwfLg>" & DoubleToString(Afkap(PrAwfLg(1, 0, AangifteTijdvak), 0)) & "</TotPrAwfLg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrAwfHg>" & DoubleToString(Afkap(PrAwfHg(1, 0, AangifteTijdvak), 0)) & "</TotPrAwfHg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrAwfHz>" & DoubleToString(Afkap(PrAWfHz(1, 0, AangifteTijdvak), 0)) & "</TotPrAwfHz>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotPrAwfUit>" & DoubleToString(Afkap(PrAwfUit(1, 0, AangifteTijdvak), 0)) & "</TotPrAwfUit>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                ' PrUFO is written only when its whole part is positive: 0.9 and any negative
                ' value leave the element out.
                If Int(PrUFO(1, 0, AangifteTijdvak)) > 0 Then
                    Fase = 931
                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<PrUFO>" & DoubleToString(Afkap(PrUFO(1, 0, AangifteTijdvak), 0)) & "</PrUFO>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If

                Fase = 96

                ' The Awf premiums and bases are summed after Int. Because the terms are added,
                ' opposite signs can cancel: premiums of 5 and -5 total 0, so no error is raised.
                Dim ChkPrA As Double = 0 : Dim ChkGrA As Double = 0
                ChkPrA += Int(PrAwfLg(1, 0, AangifteTijdvak))
                ChkPrA += Int(PrAwfHg(1, 0, AangifteTijdvak))
                ChkPrA += Int(PrAWfHz(1, 0, AangifteTijdvak))
                ChkPrA += Int(PrAwfUit(1, 0, AangifteTijdvak))
                ChkGrA += Int(PrlnAwfAnwLg(1, 0, AangifteTijdvak))
                ChkGrA += Int(PrlnAwfAnwHg(1, 0, AangifteTijdvak))
                ChkGrA += Int(PrlnAwfAnwHz(1, 0, AangifteTijdvak))
                ChkGrA += Int(PrlnAwfAnwUit(1, 0, AangifteTijdvak))
                If ChkPrA <> 0 And ChkGrA = 0 Then
                    Oude = "FATAAL: Awf premie > 0 maar grondslag = 0 (L0030)"
                    FataalFout = True
                    LTe = "L3-xmlkop" & " " & Oude
                    If LaSerie = False Then
                        LL.Items.Add(Oude)
                    End If
                    Pft = Pft + 1
                    If Pft <= Mprf Then PrFouten(Pft) = LTe
                End If
                Fase = 204

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<IngBijdrZvw>" & DoubleToString(Afkap(BijdrZvw(1, 0, AangifteTijdvak), 0)) & "</IngBijdrZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 205
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotWghZvw>" & DoubleToString(Afkap(WghZvw(1, 0, AangifteTijdvak), 0)) & "</TotWghZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                Fase = 208
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<TotTeBet>" & DoubleToString(Afkap(TotTeBet(1, AangifteTijdvak), 0)) & "</TotTeBet>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 300
                ' Visits every earlier period from 0 to AangifteTijdvak - 1. When AangifteTijdvak
                ' is 0 there are no iterations, and only periods with TeKorrigerenTV greater than
                ' 0 get a block.
                For T = 0 To AangifteTijdvak - 1
                    If TeKorrigerenTV(T) > 0 Then
                        Fase = 302
                        X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                        X = X & "<SaldoCorrectiesVoorgaandTijdvak>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                        'JAN 2023 Datum formaat Xml veranderd van dd-mm-jjjj in jjjj-mm-dd
                        '-----------------------------------------------------------------
                        Fase = 304
                        ' LaTV(T, 0) and LaTV(T, 1) hold the start and end dates of period T in
                        ' dd-mm-yyyy form. They are converted by position in the same way as
                        ' DatAanvTv above.
                        Oude = Strings.Right(LaTV(T, 0), 4) & "-" & Mid(LaTV(T, 0), 4, 2) & "-" & Strings.Left(LaTV(T, 0), 2)
                        X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                        X = X & "<DatAanvTv>" & Oude & "</DatAanvTv>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                        Fase = 306
                        Oude = Strings.Right(LaTV(T, 1), 4) & "-" & Mid(LaTV(T, 1), 4, 2) & "-" & Strings.Left(LaTV(T, 1), 2)
                        X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                        X = X & "<DatEindTv>" & Oude & "</DatEindTv>"

                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        Fase = 308
                        X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                        ' CorrSaldo(T) is the balance written for period T. It goes through the
                        ' same Afkap and DoubleToString steps as the totals.
                        X = X & "<Saldo>" & DoubleToString(Afkap(CorrSaldo(T), 0)) & "</Saldo>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        Fase = 310
                        X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                        X = X & "</SaldoCorrectiesVoorgaandTijdvak>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If
                Next

                Fase = 320

                ' TotGen is written only for the periodic return, not when JopBel is set.
                If Not JopBel Then
                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<TotGen>" & MooiIntGetal(TotGen) & "</TotGen>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
                Fase = 322
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9)
                ' Only CollectieveAangifte is closed here. The period element and, for the
                ' periodic return, VolledigeAangifte or AanvullendeAangifte remain open for later
                ' writes.
                X = X & "</CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

            End If

        Catch ex As Exception
            ' The exception is not rethrown, so the caller carries on after ErPres. Lines already
            ' written stay in myStreamWriter, and Fase shows where the writing stopped.
            ErModule = "LA(dn) - FrmLog3 - Sub XmlKop"
            ErPres()
        End Try
    End Sub


End Class
