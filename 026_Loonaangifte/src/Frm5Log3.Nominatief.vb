' Writes the Werknemersgegevens XML block for the current employee (wNemerNr) in period GTV to
' myStreamWriter. When insurance indications or premiums require it, a Sector block follows, and
' then the enclosing inkomstenverhouding element is closed. Each amount is read as, for example,
' LnLbPh(1, wNemerNr, GTV), formatted with Mooigetal and written as one tab-indented line. Between
' the writes, combinations of income code, insurance indications and premiums are checked. Every
' finding is added to LL unless LaSerie is set, increments Pft, is stored in PrFouten while Pft ≤
' Mprf, and sets VermoedFout or FataalFout. The method relies on class-level state such as
' wNemerNr, wNemrTeller, CdAardArbVerh, LbTab and IVIDatumEinde being set for this employee, and
' on the opening inkomstenverhouding tag having been written earlier on the same writer.
#Region "Imports"

Imports SelnoDor
Imports LogiSal.Classes
Imports LogiSal.DataClasses

Imports System.Xml
Imports C1.C1Report
Imports System.Math
Imports System.Security.Cryptography
Imports System.Object

#End Region

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

#Region "Methodes"

    ''' <summary>
    ''' GTV selects the period: LaTV(GTV, 0) and LaTV(GTV, 1) serve as its first and last date, and
    ''' GTV + 1 is the period number shown in the C2041 message. The closing tag written at the end
    ''' depends on TeKorrigerenTV(GTV).
    ''' </summary>
    Public Sub LaNominatief(ByVal GTV As Integer)
        ' LA XML vullen Nominatief
        Try

            ' Fase is updated before each step, so when an exception reaches the Catch it still
            ' holds the step last started. The values are markers only and are not all unique; 22
            ' and 28, for example, appear twice.
            Fase = 18
            ' Five tabs indent the Werknemersgegevens and Sector elements, six indent their child
            ' amounts, and four indent the closing inkomstenverhouding tag written at the end.
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 19
            Dim TotaalbedragCAO As Double = 0
            Fase = 20
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnLbPh>" & Mooigetal(LnLbPh(1, wNemerNr, GTV)) & "</LnLbPh>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + LnLbPh(1, wNemerNr, GTV)

            Fase = 22
            ' The income code is the two characters at zero-based positions 26–27 of DivCod,
            ' passed through ConvertToInt32 and IntegerToString. All later code checks compare
            ' against this string.
            Dim XmlLoonAardboek As String = IntegerToString(ConvertToInt32(DivCod(1, wNemerNr, GTV).Substring(26, 2)))

            ' C0017: for these income codes a non-zero LnSV only raises a warning (VermoedFout),
            ' not a fatal error. The LnSV element is still written further down with its actual
            ' value.
            If XmlLoonAardboek = "17" Or XmlLoonAardboek = "21" Or XmlLoonAardboek = "22" Or
                    XmlLoonAardboek = "23" Or XmlLoonAardboek = "24" Or XmlLoonAardboek = "34" Or
                    XmlLoonAardboek = "36" Or XmlLoonAardboek = "37" Or XmlLoonAardboek = "42" Or
                    XmlLoonAardboek = "43" Or XmlLoonAardboek = "44" Or XmlLoonAardboek = "45" Or
                    XmlLoonAardboek = "50" Or XmlLoonAardboek = "52" Then
                If LnSV(1, wNemerNr, GTV) <> 0 Then
                    LTe = "WAARSCHUWING C0017: Bij deze inkomenscode " & XmlLoonAardboek &
                    " moet het SVLoon NUL zijn. Is: " & Mooigetal(LnSV(1, wNemerNr, GTV)) &
                    ". Dit wordt binnenkort afgekeurd."
                    If Not LaSerie Then
                        LL.Items.Add(LTe)
                    End If
                    VermoedFout = True
                    Pft += 1
                    ' Pft counts every finding, but PrFouten is filled only up to index Mprf.
                    ' Findings beyond that are counted but their text is not kept.
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                    Refresh()
                End If
            End If
            Fase = 221
            Dim MMloon As Double = LnSV(1, wNemerNr, GTV)
            ' C0018 applies only when there is no LnSV but there is LnLbPh, and at least one of
            ' DivCod positions 5–7 (1-based, via Mid) is "J". Position 5 is tested twice, so
            ' effectively positions 5, 6 and 7 are checked. The warning is then further limited by
            ' the income code list, CdAardArbVerh not being 6, and LbTab not being 220, 221, 224
            ' or 225.
            If LnSV(1, wNemerNr, GTV) = 0 And LnLbPh(1, wNemerNr, GTV) <> 0 Then
                If (Mid(DivCod(1, wNemerNr, GTV), 5, 1) = "J") Or
                        (Mid(DivCod(1, wNemerNr, GTV), 6, 1) = "J") Or
                        (Mid(DivCod(1, wNemerNr, GTV), 7, 1) = "J") Or
                        (Mid(DivCod(1, wNemerNr, GTV), 5, 1) = "J") Then
                    If (XmlLoonAardboek = "11" Or XmlLoonAardboek = "13" Or
                            XmlLoonAardboek = "15" Or XmlLoonAardboek = "18" Or
                            XmlLoonAardboek = "31" Or XmlLoonAardboek = "32" Or
                            XmlLoonAardboek = "33" Or XmlLoonAardboek = "35" Or
                            XmlLoonAardboek = "38" Or XmlLoonAardboek = "39" Or
                            XmlLoonAardboek = "40" Or XmlLoonAardboek = "46") Then
                        If Val(CdAardArbVerh) <> 6 Then
                            If LbTab <> "220" And
                               LbTab <> "221" And
                               LbTab <> "224" And
                               LbTab <> "225" Then
                                LTe = wNemerNr.ToString & " WAARSCHUWING C0018: 1 van de codes Werknemersverz staat aan en er is " &
                                              "LoonLB. Dan moet bij deze inkomenscode het LoonSV ongelijk zijn aan NUL. " &
                                               "Dit wordt binnenkort afgekeurd."
                                If Not LaSerie Then
                                    LL.Items.Add(LTe)
                                End If
                                VermoedFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                                Refresh()
                            End If
                        End If
                    End If
                End If
            End If
            Fase = 223
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnSV>" & Mooigetal(LnSV(1, wNemerNr, GTV)) & "</LnSV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO += LnSV(1, wNemerNr, GTV)

            ' Skipped when DivCod characters at zero-based positions 1–3 read "220". Otherwise a
            ' non-zero LnSV combined with "NNN" in 1-based positions 5–7 and no IVIDatumEinde is
            ' fatal. For example, LnSV 1500 with "NNN" gives FataalFout.
            If Not DivCod(1, wNemerNr, GTV).Substring(1, 3) = "220" Then
                If Not LnSV(1, wNemerNr, GTV) = 0 And
                Mid(DivCod(1, wNemerNr, GTV), 5, 3) = "NNN" And
                Not IVIDatumEinde Then
                    LTe = "Alle verzekeringsindicaties voor de werknemersverzekeringen hebben de waarde Nee, " &
                "terwijl het bedrag Loon SV ongelijk is aan € 0 en er geen Datum einde inkomstenverhouding is " &
                "aangeleverd. " & Chr(13)
                    LTe = LTe & "Deze controle wordt uitgevoerd in opdracht van de belastingdienst."
                    If Not LaSerie Then
                        LL.Items.Add(LTe)
                    End If
                    FataalFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = wNemerNr.ToString & " XmlCorr " & LTe
                    End If
                    Refresh()
                End If
            End If

            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            Dim temp As Double = PrlnAofAnwLg(1, wNemerNr, GTV)
            Mooigetal(temp)
            X = X & "<PrlnAofAnwLg>" & Mooigetal(PrlnAofAnwLg(1, wNemerNr, GTV)) & "</PrlnAofAnwLg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrlnAofAnwLg(1, wNemerNr, GTV)

            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrlnAofAnwHg>" & Mooigetal(PrlnAofAnwHg(1, wNemerNr, GTV)) & "</PrlnAofAnwHg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrlnAofAnwHg(1, wNemerNr, GTV)
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            X = X & "<PrlnAofAnwUit>" & Mooigetal(PrlnAofAnwUit(1, wNemerNr, GTV)) & "</PrlnAofAnwUit>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrlnAofAnwUit(1, wNemerNr, GTV)
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            X = X & "<PrlnWhkAnw>" & Mooigetal(PrlnWhkAnw(1, wNemerNr, GTV)) & "</PrlnWhkAnw>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrlnWhkAnw(1, wNemerNr, GTV)

            Fase = 225
            ' L2054 is checked only when PrlnAwfAnwLg is positive and CdAardArbVerh is not "83".
            ' All nested conditions must hold before the fatal finding is recorded.
            If PrlnAwfAnwLg(1, wNemerNr, GTV) > 0 Then
                If Not CdAardArbVerh = "83" Then
                    ' The employee must be older than 21 according to LeeftijdEersteDagATV, which
                    ' is given the period start, the birth date and DIDEmp. For 21 or younger, no
                    ' L2054 is raised.
                    If LeeftijdEersteDagATV(LaTV(GTV, 0), GebdatEmp(wNemerNr), DIDEmp(wNemerNr)) > 21 Then
                        If (XmlLoonAardboek <> "31") And
                                                (XmlLoonAardboek <> "32") And
                                                (XmlLoonAardboek <> "33") And
                                                (XmlLoonAardboek <> "35") And
                                                (XmlLoonAardboek <> "38") And
                                                (XmlLoonAardboek <> "39") And
                                                (XmlLoonAardboek <> "40") And
                                                (XmlLoonAardboek <> "46") Then
                            ' With the income code outside 31–46, the finding is raised when
                            ' DivCod position 31 is "N", position 32 is "N", or position 33 is "J"
                            ' (1-based).
                            If Mid(DivCod(1, wNemerNr, GTV), 31, 1) = "N" Or Mid(DivCod(1, wNemerNr, GTV), 32, 1) = "N" Or
                                Mid(DivCod(1, wNemerNr, GTV), 33, 1) = "J" Then
                                LTe = "L2054 Met deze instellingen mag geen AwfLaag aangegeven worden.  " & Chr(13) &
                                      "Binnenkort worden aangiften hierop afgekeurd."
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    ' Unlike C0017, this PrFouten entry carries only the message
                                    ' text, without the EmpDex or employee number prefix.
                                    PrFouten(Pft) = LTe
                                End If
                                Refresh()
                                If Not LaSerie Then
                                    LL.Items.Add(LTe)
                                    MessBody = "Werknemernr " & wNemerNr.ToString & ". Fout L2054 Met deze instellingen mag geen AwfLaag aangegeven worden." & Chr(13) & "Klik op help voor uitleg." & Chr(13)
                                    MessKop = "Binnenkort afkeuring"
                                    ' The dialog appears only outside series mode. The list entry,
                                    ' FataalFout and the Pft count are set in both modes.
                                    MessageBox.Show(Me, MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, "https://support.example/kennisbank/c2041-als-0-contract-uren-dan-moet-indicatie-oproepovereenkomst-op-j")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrlnAwfAnwLg>" & Mooigetal(PrlnAwfAnwLg(1, wNemerNr, GTV)) & "</PrlnAwfAnwLg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 226
            ' L2061 is examined only when PrlnAwfAnwHg is positive. WagPer4wkNoeg collects three
            ' independent reasons, and any one of them triggers the warning.
            If PrlnAwfAnwHg(1, wNemerNr, GTV) > 0 Then
                Dim WagPer4wkNoeg As Boolean = False
                ' Emp(58) is padded with 20 spaces so that Substring(27, 1) stays in range when
                ' the value has at least 8 characters. The digit there is converted to Boolean (0
                ' gives False), and only then is CdAardArbVerh "83" a reason.
                If Not Convert.ToBoolean(ConvertToInt32((Emp(58) & Space(20)).Substring(27, 1))) Then
                    'Mantisbug 1882
                    If CdAardArbVerh = "83" Then
                        WagPer4wkNoeg = True
                    End If
                End If
                If XmlLoonAardboek = "31" Or XmlLoonAardboek = "32" Or
                                        XmlLoonAardboek = "33" Or XmlLoonAardboek = "35" Or
                                        XmlLoonAardboek = "38" Or XmlLoonAardboek = "39" Or
                                        XmlLoonAardboek = "40" Or XmlLoonAardboek = "46" Then
                    WagPer4wkNoeg = True
                End If

                ' The third reason is the exact combination J, J, N at 1-based DivCod positions
                ' 31, 32 and 33. This is the opposite pattern from the one that blocks AwfLaag in
                ' L2054.
                If (Mid(DivCod(1, wNemerNr, GTV), 31, 1) = "J") And
                (Mid(DivCod(1, wNemerNr, GTV), 32, 1) = "J") And
                (Mid(DivCod(1, wNemerNr, GTV), 33, 1) = "N") Then
                    WagPer4wkNoeg = True
                End If
                If WagPer4wkNoeg = True Then
                    LTe = "L2061 Met deze instellingen mag geen AwfHoog aangegeven worden.  " & Chr(13) &
                          "Binnenkort worden aangiften hierop afgekeurd."
                    ' Although the messages say "Fout", L2061 only sets VermoedFout, while L2054
                    ' above sets FataalFout.
                    VermoedFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = LTe
                    End If
                    Refresh()
                    If Not LaSerie Then
                        LL.Items.Add(LTe)
                        MessBody = "Werknemernr " & wNemerNr.ToString & ". Fout L2061 Met deze instellingen kan geen AwfHoog aangegeven worden." & Chr(13) & "Klik op help voor uitleg." & Chr(13)
                        MessKop = "Binnenkort afkeuring"
                        MessageBox.Show(Me, MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, 0, "https://support.example/kennisbank/c2041-als-0-contract-uren-dan-moet-indicatie-oproepovereenkomst-op-j")
                    End If
                End If
            End If
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrlnAwfAnwHg>" & Mooigetal(PrlnAwfAnwHg(1, wNemerNr, GTV)) & "</PrlnAwfAnwHg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 227
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            X = X & "<PrlnAwfAnwHz>" & Mooigetal(PrlnAwfAnwHz(1, wNemerNr, GTV)) & "</PrlnAwfAnwHz>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 228
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            X = X & "<PrlnAwfAnwUit>" & Mooigetal(PrlnAwfAnwUit(1, wNemerNr, GTV)) & "</PrlnAwfAnwUit>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 22
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrLnUfo>" & Mooigetal(PrLnUfo(1, wNemerNr, GTV)) & "</PrLnUfo>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 24
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnTabBB>" & Mooigetal(LnTabBB(1, wNemerNr, GTV)) & "</LnTabBB>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + LnTabBB(1, wNemerNr, GTV)

            Fase = 26
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VakBsl>" & Mooigetal(VakBsl(1, wNemerNr, GTV)) & "</VakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + VakBsl(1, wNemerNr, GTV)

            Fase = 28
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpgRchtVakBsl>" & Mooigetal(OpgRchtVakbsl(1, wNemerNr, GTV)) & "</OpgRchtVakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + OpgRchtVakbsl(1, wNemerNr, GTV)

            Fase = 28
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpnAvwb>" & Mooigetal(OpnAvwb(1, wNemerNr, GTV)) & "</OpnAvwb>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + OpnAvwb(1, wNemerNr, GTV)

            Fase = 29
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpbAvwb>" & Mooigetal(OpbAvwb(1, wNemerNr, GTV)) & "</OpbAvwb>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + OpbAvwb(1, wNemerNr, GTV)

            Fase = 34
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnInGld>" & Mooigetal(LnInGld(1, wNemerNr, GTV)) & "</LnInGld>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + LnInGld(1, wNemerNr, GTV)

            Fase = 36
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WrdLn>" & Mooigetal(WrdLn(1, wNemerNr, GTV)) & "</WrdLn>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + WrdLn(1, wNemerNr, GTV)

            Fase = 38
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnOwrk>" & Mooigetal(LnOwrk(1, wNemerNr, GTV)) & "</LnOwrk>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + LnOwrk(1, wNemerNr, GTV)

            Fase = 38
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VerstrAanv>" & Mooigetal(VerstrAanv(1, wNemerNr, GTV)) & "</VerstrAanv>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + VerstrAanv(1, wNemerNr, GTV)

            Fase = 40
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<IngLbPh>" & Mooigetal(IngLbPh(1, wNemerNr, GTV)) & "</IngLbPh>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + IngLbPh(1, wNemerNr, GTV)

            Fase = 42
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrAofLg>" & Mooigetal(PrAofLg(1, wNemerNr, GTV)) & "</PrAofLg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrAofLg(1, wNemerNr, GTV)
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrAofHg>" & Mooigetal(PrAofHg(1, wNemerNr, GTV)) & "</PrAofHg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrAofHg(1, wNemerNr, GTV)
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrAofUit>" & Mooigetal(PrAofUit(1, wNemerNr, GTV)) & "</PrAofUit>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrAofUit(1, wNemerNr, GTV)

            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpslWko>" & Mooigetal(OpslWko(1, wNemerNr, GTV)) & "</OpslWko>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + OpslWko(1, wNemerNr, GTV)

            Fase = 43
            Fase = 44

            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' The element is named PrGediffWhk, but its value comes from PrWgaWhk.
            X = X & "<PrGediffWhk>" & Mooigetal(PrWgaWhk(1, wNemerNr, GTV)) & "</PrGediffWhk>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrWgaWhk(1, wNemerNr, GTV)

            Fase = 46
            Fase = 461

            ' Counts how many of the four Awf premium kinds are positive. For example, PrAwfLg 120
            ' with PrAwfHg 40 gives 2, which is fatal. Zero or negative amounts are not counted.
            Dim aAwf As Integer = 0
            If PrAwfLg(1, wNemerNr, GTV) > 0 Then
                aAwf += 1
            End If
            If PrAwfHg(1, wNemerNr, GTV) > 0 Then
                aAwf += 1
            End If
            If PrAWfHz(1, wNemerNr, GTV) > 0 Then
                aAwf += 1
            End If
            If PrAwfUit(1, wNemerNr, GTV) > 0 Then
                aAwf += 1
            End If
            If aAwf > 1 Then
                LTe = "Fatale fout: Meer dan 1 Awf soort van werknemer " & wNemerNr.ToString &
                " in tijdvak " & GTV.ToString
                If Not LaSerie Then
                    LL.Items.Add(LTe)
                End If

                FataalFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = LTe
                End If
                Refresh()
            End If

            Fase = 463
            ' The four Awf elements are written whatever the outcome of the count above, so the
            ' XML still contains every amount even after the fatal finding.
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrAwfLg>" & Mooigetal(PrAwfLg(1, wNemerNr, GTV)) & "</PrAwfLg>"
            myStreamWriter.WriteLine(X)
            TotaalbedragCAO += PrAwfLg(1, wNemerNr, GTV)

            Fase = 466
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrAwfHg>" & Mooigetal(PrAwfHg(1, wNemerNr, GTV)) & "</PrAwfHg>"
            myStreamWriter.WriteLine(X)
            TotaalbedragCAO += PrAwfHg(1, wNemerNr, GTV)

            Fase = 467
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrAwfHz>" & Mooigetal(PrAWfHz(1, wNemerNr, GTV)) & "</PrAwfHz>"
            myStreamWriter.WriteLine(X)
            TotaalbedragCAO += PrAWfHz(1, wNemerNr, GTV)

            Fase = 4670
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrAwfUit>" & Mooigetal(PrAwfUit(1, wNemerNr, GTV)) & "</PrAwfUit>"
            myStreamWriter.WriteLine(X)
            TotaalbedragCAO += PrAwfUit(1, wNemerNr, GTV)

            Fase = 468
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<PrUFO>" & Mooigetal(PrUFO(1, wNemerNr, GTV)) & "</PrUFO>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 50
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<BijdrZvw>" & Mooigetal(BijdrZvw(1, wNemerNr, GTV)) & "</BijdrZvw>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + BijdrZvw(1, wNemerNr, GTV)

            Fase = 52
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WghZvw>" & Mooigetal(WghZvw(1, wNemerNr, GTV)) & "</WghZvw>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + WghZvw(1, wNemerNr, GTV)

            Fase = 60
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WrdPrGebrAut>" & Mooigetal(PrGebrAut(1, wNemerNr, GTV)) & "</WrdPrGebrAut>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + PrGebrAut(1, wNemerNr, GTV)

            Fase = 62
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<WrknBijdrAut>" & Mooigetal(WrknBijdrAut(1, wNemerNr, GTV)) & "</WrknBijdrAut>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + WrknBijdrAut(1, wNemerNr, GTV)

            Fase = 68
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<Reisk>" & Mooigetal(Reisk(1, wNemerNr, GTV)) & "</Reisk>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + Reisk(1, wNemerNr, GTV)

            Fase = 70
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VerrArbKrt>" & Mooigetal(VerrArbKrt(1, wNemerNr, GTV)) & "</VerrArbKrt>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            TotaalbedragCAO = TotaalbedragCAO + VerrArbKrt(1, wNemerNr, GTV)

            Fase = 74
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            ' Rounds the hours half up. 37.5 gives Int 37 with a remainder of 0.5, so 38; 37.49
            ' stays 37. Because Int floors, −2.5 becomes −3 + 1 = −2.
            Dim AantVLB As Double = Int(AantVerlU(1, wNemerNr, GTV))
            If AantVerlU(1, wNemerNr, GTV) - AantVLB >= 0.5 Then
                AantVLB += 1
            End If
            Fase = 741
            ' Only income codes 11, 13, 15, 17, 31 and 33 keep their rounded hours. For every
            ' other code, AantVerlU is written as 0.
            If Not XmlLoonAardboek = "11" And
                Not XmlLoonAardboek = "13" And
                Not XmlLoonAardboek = "15" And
                Not XmlLoonAardboek = "17" And
                Not XmlLoonAardboek = "31" And
                Not XmlLoonAardboek = "33" Then

                AantVLB = 0
            End If

            Fase = 743
            ' Fout ends up 0 only when LbTab falls in 11–15, 311–315, 611–615 or 711–715, or is
            ' 511, 512, 514 or 515. For example, "313" gives 0 and "513" gives 1.
            Fout = 1
            If Val(LbTab) >= 11 And Val(LbTab) <= 15 Then
                Fout = 0
            End If
            If Val(LbTab) >= 311 And Val(LbTab) <= 315 Then
                Fout = 0
            End If
            If Val(LbTab) >= 611 And Val(LbTab) <= 615 Then
                Fout = 0
            End If
            If Val(LbTab) >= 711 And Val(LbTab) <= 715 Then
                Fout = 0
            End If
            If LbTab = "511" Or LbTab = "512" Or LbTab = "514" Or LbTab = "515" Then
                Fout = 0
            End If
            ' Even with a qualifying LbTab, Fout is set back to 1 when an end date is present and
            ' DUDEmp is before DatAanvTv.
            If IVIDatumEinde Then
                If DUDEmp(wNemerNr) < DatAanvTv Then
                    Fout = 1
                End If
            End If
            ' Written with MooiIntGetal because AantVLB is already a whole number after the
            ' rounding above.
            X = X & "<AantVerlU>" & MooiIntGetal(AantVLB) & "</AantVerlU>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 746
            ' C1617 tests the unrounded AantVerlU, not the value written. Hours that were zeroed
            ' because of the income code can therefore still trigger the warning.
            If AantVerlU(1, wNemerNr, GTV) > 0 Then
                If VakBsl(1, wNemerNr, GTV) > 0 Then
                    If LnInGld(1, wNemerNr, GTV) = 0 And LnOwrk(1, wNemerNr, GTV) = 0 And WrdLn(1, wNemerNr, GTV) = 0 Then
                        'Mantisbug 2371 en 2293
                        LTe = "C1617 Er zijn verloonde uren gevuld terwijl het Loon in geld uitsluitend bestaat" &
                        " uit Vakantiebijslag en/of Extra periode salaris " & Chr(13) &
                        "Binnenkort worden aangiften hierop afgekeurd."
                        If Not LaSerie Then
                            LL.Items.Add(LTe)
                        End If
                        VermoedFout = True
                        Pft += 1
                        If Pft <= Mprf Then
                            PrFouten(Pft) = "XmlCorr " & LTe
                        End If
                        Refresh()
                    End If
                End If
            End If
            Fase = 751
            Dim LaatZien As Boolean = True
            ' From 2021, LaatZien becomes False for codes outside the eight listed. The inner test
            ' only admits 11, 13, 15 and 17, which are all in that list, so Ctrctln is written for
            ' exactly those four codes in every year.
            If ditJaar >= 2021 Then
                If Not XmlLoonAardboek = "11" And
                    Not XmlLoonAardboek = "13" And
                    Not XmlLoonAardboek = "15" And
                    Not XmlLoonAardboek = "17" And
                    Not XmlLoonAardboek = "33" And
                    Not XmlLoonAardboek = "53" And
                   Not XmlLoonAardboek = "54" And
                   Not XmlLoonAardboek = "62" Then

                    LaatZien = False
                End If
            End If
            If LaatZien Then
                If XmlLoonAardboek = "11" Or
                XmlLoonAardboek = "13" Or
                XmlLoonAardboek = "15" Or
                XmlLoonAardboek = "17" Then
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<Ctrctln>" & Mooigetal(CtrctLn(1, wNemerNr, GTV)) & "</Ctrctln>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            End If

            Fase = 752
            ' Same gating as for Ctrctln: AantCtrcturenPWk is written only for income codes 11,
            ' 13, 15 and 17.
            Dim LateZien As Boolean = True
            If ditJaar >= 2021 Then
                If Not XmlLoonAardboek = "11" And
                Not XmlLoonAardboek = "13" And
                Not XmlLoonAardboek = "15" And
                Not XmlLoonAardboek = "17" And
                Not XmlLoonAardboek = "33" And
                Not XmlLoonAardboek = "53" And
                Not XmlLoonAardboek = "54" And
                Not XmlLoonAardboek = "62" Then

                    LateZien = False
                End If
            End If
            If LateZien Then
                If XmlLoonAardboek = "11" Or
                XmlLoonAardboek = "13" Or
                XmlLoonAardboek = "15" Or
                XmlLoonAardboek = "17" Then
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<AantCtrcturenPWk>" & Mooigetal(AantCuWk(1, wNemerNr, GTV)) & "</AantCtrcturenPWk>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            End If

            Fase = 7521
            ' C2041 requires all of the following: CdAardArbVerh is 1, 10, 11, 82 or 83; the
            ' income code is 11, 13, 15 or 17; there is no end date; contract hours are 0; and
            ' DivCod position 33 is "0". Any non-zero contract hours avoid it.
            If Val(CdAardArbVerh) = 1 Or
                        Val(CdAardArbVerh) = 10 Or
                        Val(CdAardArbVerh) = 11 Or
                        Val(CdAardArbVerh) = 82 Or
                        Val(CdAardArbVerh) = 83 Then
                If XmlLoonAardboek = "11" Or
                           XmlLoonAardboek = "13" Or
                           XmlLoonAardboek = "15" Or
                           XmlLoonAardboek = "17" Then
                    If Not IVIDatumEinde Then
                        If AantCuWk(1, wNemerNr, GTV) = 0 And Mid(DivCod(1, wNemerNr, GTV), 33, 1) = "0" Then
                            LTe = wNemerNr.ToString & " P " & (GTV + 1).ToString & " C2041 Als contracturen = 0 dan moet indicatie oproepovereenkomst J zijn. " & Chr(13)
                            LTe = LTe & "Oproep stelt u in bij Werknemer tab Sociaal blok WAB (rechts) > Invloed verzekeringsplicht." &
                            Chr(13)
                            LTe = LTe & "Contracturen stelt u bij Werknemer tab Loon e.d." & Chr(13)
                            LTe = LTe & "Als er een boeking is dan moet die over." & Chr(13)
                            LTe = LTe & "Deze aangifte wordt afgekeurd. "
                            If Not LaSerie Then
                                LL.Items.Add(LTe)
                            End If
                            FataalFout = True
                            Pft += 1
                            If Pft <= Mprf Then
                                PrFouten(Pft) = LTe
                            End If
                            Refresh()
                            ' This dialog is shown in series mode as well, because it sits outside
                            ' the LaSerie test that guards the list entry.
                            MessBody = "Werknemernr " & wNemerNr.ToString & "P" & (GTV + 1).ToString & " . Fout C2041 Als contracturen = 0 dan moet indicatie oproepovereenkomst J zijn." & Chr(13)
                            MessBody = MessBody & "Oproepkracht stelt u in bij Werknemer > Tab Sociaal > kolom WAB (rechts) > Invloed verzekeringsplicht." & Chr(13)
                            MessBody = MessBody & "Eventuele boeking moet over. Klik op Help voor complete uitleg."
                            MessKop = "Afkeuring"
                            MessageBox.Show(Me, MessBody, MessKop, MessageBoxButtons.OK _
                                            , MessageBoxIcon.Error _
                                            , MessageBoxDefaultButton.Button1 _
                                            , 0, "https://support.example/kennisbank/c2041-als-0-contract-uren-dan-moet-indicatie-oproepovereenkomst-op-j")
                        End If
                    End If
                End If
            End If
            Fase = 753
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<BedrRntKstvPersl>" & Mooigetal(BedrRntKstvPersl(1, wNemerNr, GTV)) & "</BedrRntKstvPersl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 76
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "</Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 771
            ' A Sector block is needed when any of DivCod positions 5–7 is "J". Otherwise it is
            ' needed when any Awf or Aof premium, or OpslWko, is non-zero. Negative amounts also
            ' count, because the test is <> 0.
            Dim StuurSector As Boolean = False
            If (Mid(DivCod(1, wNemerNr, GTV), 5, 1) = "J" Or
                   Mid(DivCod(1, wNemerNr, GTV), 6, 1) = "J" Or
                   Mid(DivCod(1, wNemerNr, GTV), 7, 1) = "J") Then
                StuurSector = True
            Else
                If PrAwfLg(1, wNemerNr, GTV) <> 0 Then StuurSector = True
                If PrAwfHg(1, wNemerNr, GTV) <> 0 Then StuurSector = True
                If PrAWfHz(1, wNemerNr, GTV) <> 0 Then StuurSector = True
                If PrAwfUit(1, wNemerNr, GTV) <> 0 Then StuurSector = True
                If PrAofLg(1, wNemerNr, GTV) <> 0 Then StuurSector = True
                If PrAofHg(1, wNemerNr, GTV) <> 0 Then StuurSector = True
                If PrAofUit(1, wNemerNr, GTV) <> 0 Then StuurSector = True
                If OpslWko(1, wNemerNr, GTV) <> 0 Then StuurSector = True
            End If

            If StuurSector = True Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<Sector>"
                myStreamWriter.WriteLine(X)
                Fase = 6
                Dim Ddorinc As Boolean = True
                Ddorinc = True
                ' A positive day difference from DIDEmp to the period start means the employee
                ' started before the period. In that case the sector begins at the period start.
                Dim DagenVerschil As Double = DateDiff("d", CDatum(DIDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(GTV, 0), "00/00/0000"))
                If DagenVerschil > 0 Then
                    Ddorinc = False     'INC > DD
                End If
                If Ddorinc = True Then
                    ' When DIDEmp is not before the period start, it is used only if it also does
                    ' not fall after the period end. For a period 01-03 to 31-03, a DIDEmp of
                    ' 15-03 gives 15-03, while 10-01 or 10-04 give 01-03.
                    DagenVerschil = DateDiff("d", CDatum(DIDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000"))
                    If DagenVerschil < 0 Then Ddorinc = False
                End If
                Dim DatBeginSect As String
                If Ddorinc Then
                    Oude = ConvDdNaarXml(DIDEmp(wNemerNr))
                    DatBeginSect = DIDEmp(wNemerNr)
                Else
                    Oude = ConvDdNaarXml(LaTV(GTV, 0))
                    DatBeginSect = LaTV(GTV, 0)
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<DatAanvSect>" & Oude & "</DatAanvSect>"
                myStreamWriter.WriteLine(X)
                Fase = 8
                ' The sector ends at DUDEmp only when that date is before the period end and not
                ' before DatBeginSect. In all other cases, including when DUDEmp is not a date, it
                ' ends at the period end.
                If IsDatum(DUDEmp(wNemerNr)) Then
                    DagenVerschil = DateDiff("d", CDatum(DUDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000"))  ' DUD<evind
                    'Mantisbug 1875
                    getal1 = DateDiff("d", CDatum(DUDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(GTV, 0), "00/00/0000"))
                    ' With a begin of 15-03 and a period end of 31-03, DUDEmp 20-03 gives 20-03.
                    ' DUDEmp 10-04 gives a negative difference, so 31-03. DUDEmp 10-03 lies before
                    ' the begin, so also 31-03.
                    If DateDiff("d", CDatum(DUDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000")) > 0 And
                        DateDiff("d", CDatum(DUDEmp(wNemerNr), "00/00/0000"), CDatum(DatBeginSect, "00/00/0000")) <= 0 Then
                        Oude = ConvDdNaarXml(DUDEmp(wNemerNr))
                    Else
                        Oude = ConvDdNaarXml(LaTV(GTV, 1))
                    End If
                Else
                    Oude = ConvDdNaarXml(LaTV(GTV, 1))
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<DatEindSect>" & Oude & "</DatEindSect>"
                myStreamWriter.WriteLine(X)
                Dim Seccod As String = "000"
                ' The first three characters of WG(14) are used only when it has at least three
                ' characters; a shorter value leaves "000".
                If WG(14).Length >= 3 Then
                    Seccod = WG(14).Substring(0, 3)
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<Sect>" & Seccod & "</Sect>"
                myStreamWriter.WriteLine(X)
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "</Sector>"
                myStreamWriter.WriteLine(X)
                ' Unlike the other findings, this one does not call Refresh. It still counts in
                ' Pft and sets VermoedFout.
                If Seccod = "000" Then
                    LTe = "SECTORCODE is 000. Dat ligt vermoedelijk aan een fout in LogiSal bij het importeren." &
           " Advies is eerst sector invullen bij Werkgever. Excuus."
                    If Not LaSerie Then
                        LL.Items.Add(LTe)
                    End If
                    VermoedFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                End If
            End If
            Fase = 78
            X = vbTab & vbTab & vbTab & vbTab
            ' The correction tag closes the element only when JeZitInCorr is set and
            ' TeKorrigerenTV(GTV) is not 4. Otherwise the initial tag is used, so it must match
            ' the tag opened earlier on the writer.
            If JeZitInCorr And Not TeKorrigerenTV(GTV) = 4 Then
                X = X & "</InkomstenverhoudingCorrectie>"
            Else
                X = X & "</InkomstenverhoudingInitieel>"
            End If
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 290
        Catch myEx As Exception
            ' Any exception abandons the rest of the block, so the XML may end mid-element.
            ' ErModule names this routine for ErPres, and Fase still holds the step last started.
            ErModule = "LA(dn) - FrmLog3 - Sub LaNominatief"
            ErPres()
        End Try
    End Sub
#End Region


End Class
