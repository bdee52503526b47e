Imports SelnoDor.GeneralFunctions

Partial Public Class Frm2Log1

    ''' <summary>
    ''' Collects the figures of the return: clears the totals (TellerNul), builds per employee the
    ''' fixed-position code string DivCod from the master data, adds every payslip of the year into
    ''' its period, checks the AWf rate of young and briefly employed staff when chosen
    ''' (InclContrAwf, then counts again), reads the end levies and reductions, and builds the
    ''' totals of employee 0 and the amount due per period. Index 1 of the arrays holds these
    ''' current figures; Frm3Log2 puts the filed ones in index 0.
    ''' </summary>
    Public Sub Log1Actief()
        Try
            Fase = 2
            ErIsEenVerz = False
            Pft = 0
            label3.Text = "Eerst worden alle slips doorgelopen en geteld naar tijdvakken. Als dat klaar is klikt u op Volgende." & vbCr &
                "Kijk voor u VOLGENDE doet altijd eerst naar de regels met hoofdletters in het logboek."
            DatAanvTv = LaTV(AangifteTijdvak, 0)
            DatEindTv = LaTV(AangifteTijdvak, 1)
            If JaarCorr Then
                LTe = "Gekozen tijdvak = Jaarcorrectie"
            Else
                LTe = "Gekozen tijdvak = " & DatAanvTv & " tm " & DatEindTv
            End If
            If Not LaSerie Then LL.Items.Add(LTe)

            Fase = 6
            ' Anonymous employees and those marked "niet meenemen" are left out of EmpDex.
            LeesEmpDex()
            Dim Blijft As Integer = 0
            For W As Integer = 1 To EmpLaatste
                EmpNr = Strings.Left(EmpDex(W), 4)
                LeesEmpStam()
                If Mid(Emp(58), 12, 1) = "1" AndAlso (Trim(Emp(2)) = "" Or Trim(Emp(6)) = "") Then
                    If Not LaSerie Then LL.Items.Add("Overgeslagen Anoniem " & EmpNr)
                ElseIf sociaalInformatie.nietMeenemenOlp = 1 Then
                    If Not LaSerie Then LL.Items.Add("Staat op uitzonderen " & EmpNr)
                Else
                    Blijft += 1
                    EmpDex(Blijft) = EmpNr
                End If
            Next
            For W As Integer = Blijft + 1 To EmpLaatste
                EmpDex(W) = ""
            Next
            EmpLaatste = Blijft

            Fase = 7
            PB1.Minimum = 0
            PB1.Value = 0
            PB1.Maximum = EmpLaatste * 3 + 10
            TellerNul()
            SlipsTellen()
            If InclContrAwf Then
                ' The check rewrites bookings, so the slips are counted again afterwards.
                ControleerAwfOnder21()
                TellerNul()
                SlipsTellen()
            End If
            Fase = 300
            Eindheffingen6()
            Afdrachtverminderingen6()

            Fase = 310
            TotalenTellen()

            Fase = 400
            XEmpsMetCijfers = 0
            For W As Integer = 1 To EmpLaatste
                EmpNr = EmpDex(W)
                Dim EN As Integer = ConvertToInt32(EmpNr)
                LeesEmpStam()
                ' A Dutch postcode is four digits, not starting with 0, and two letters.
                Dim Postcode As String = Strings.Left(Replace(Emp(5), " ", "") & "      ", 6)
                If Strings.Left(Emp(7), 2) = "NL" AndAlso Mid(Emp(58), 12, 1) <> "1" AndAlso
                    Not System.Text.RegularExpressions.Regex.IsMatch(Postcode, "^[1-9][0-9]{3}[A-Za-z]{2}$") Then
                    LTe = "POSTCODE FOUT. BESTAND WORDT AFGEKEURD. Werknemer " & EmpNr & " - " & Emp(5)
                    If Not LaSerie Then LL.Items.Add(LTe)
                    L1Fataal = True
                    AllTheWay = False
                End If
                SofiDex(EN) = PuntenWeg(Emp(9)) & " E" & EmpNr
                If LnLbPh(1, EN, AangifteTijdvak) <> 0 Or LnSV(1, EN, AangifteTijdvak) <> 0 Or Reisk(1, EN, AangifteTijdvak) <> 0 Then
                    XEmpsMetCijfers += 1
                    Pri1(EN) = True
                End If
                If PB1.Value < PB1.Maximum Then PB1.Value += 1
            Next

            Fase = 402
            ' The amount due per period: each part cut to whole euros, the reductions taken off.
            For T As Integer = 0 To AangifteTijdvak
                TotTeBet(1, T) = Int(IngLbPh(1, 0, T)) + Int(BijdrZvw(1, 0, T)) + Int(WghZvw(1, 0, T)) + Int(OpslWko(1, 0, T)) +
                    Int(PrAofLg(1, 0, T)) + Int(PrAofHg(1, 0, T)) + Int(PrAofUit(1, 0, T)) + Int(PrWgaWhk(1, 0, T)) +
                    Int(PrAwfLg(1, 0, T)) + Int(PrAwfHg(1, 0, T)) + Int(PrAWfHz(1, 0, T)) + Int(PrAwfUit(1, 0, T)) +
                    Int(EHGebrAuto(1, T)) + Int(EHPublUitk(1, T)) + Int(EHVUT(1, T)) + Int(EHwerk(1, T)) -
                    Int(AVZeev(1, T)) - Int(VrlAVSO(1, T))
            Next

            Fase = 410
            PB1.Value = PB1.Maximum
            If Not LaSerie Then
                LL.Items.Add("Klaar. Klik op volgende. ")
                LL.SelectedIndex = LL.Items.Count - 1
                Refresh()
            End If
            cmdOK.Enabled = True
            cmdX.Enabled = True
            If LaSerie Then Exit Sub
            If JopBel Then
                Frm4Afzender.Show()
                Me.Close()
            ElseIf AllTheWay Then
                cmdOK_Click(Me, Nothing)
            End If
        Catch ex As Exception
            ErModule = "LA(dn) - FrmLog1 - SubLog1Actief"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' One pass over the employees in EmpDex: the code string per period and the payslip figures.
    ''' </summary>
    Private Sub SlipsTellen()
        ' TellerNul leaves these out; a second pass must not add to the first.
        For Each A As Double(,,) In {PrlnAwfAnwHg, PrlnAwfAnwHz, PrlnAwfAnwUit, WrknBijdrAut}
            Array.Clear(A, 0, A.Length)
        Next
        SofIVlaatste = 0
        For W As Integer = 1 To EmpLaatste
            Fase = 20
            If PB1.Value < PB1.Maximum Then PB1.Value += 1
            EmpNr = Strings.Left(EmpDex(W), 4)
            Dim EN As Integer = ConvertToInt32(EmpNr)
            Dim GeenSlips As Boolean = Not LeesSlipFile(WgNr, EmpNr)
            LeesEmpStam()
            GebdatEmp(EN) = Emp(10)
            DIDEmp(EN) = Emp(14)
            If IsDatum(Emp(19)) Then DUDEmp(EN) = Emp(19)

            Fase = 22
            ' Sofi number and NumIV together must be unique.
            If Trim(Emp(37)) <> "" Then
                SofIVlaatste += 1
                SofIV(SofIVlaatste) = Trim(Emp(37)) & Trim(Emp(9))
                For S As Integer = 1 To SofIVlaatste - 1
                    If SofIV(S) = SofIV(SofIVlaatste) Then
                        MessBody = "Sofi en NumIV zijn niet uniek: Wn" & EmpNr & " - " & SofIV(SofIVlaatste) & vbCr &
                            "Dit sofinummer met NumIV (tab Fiscaal) komt 2 keer voor en dat mag niet." & vbCr & "Het programma wordt beeindigd."
                        MessKop = "Uniciteitsprobleem"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                        QuitApplication()
                        Exit Sub
                    End If
                Next
            End If

            Fase = 24
            ' The code string is built for the return period and copied to the earlier ones.
            ' Age and service are taken at the end of the period or the earlier leaving date.
            Dim Peil As String = DatEindTv
            If IsDatum(Emp(19)) AndAlso DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(Peil, "00/00/0000")) > 0 Then Peil = Emp(19)
            Dim Aower As Boolean = AowerBijInDienst(Peil)
            DezeEmpIsUitDienst = (IsDatum(Emp(19)) AndAlso DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(DatAanvTv, "00/00/0000")) > 0) OrElse
                (IsDatum(Emp(14)) AndAlso DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(DatEindTv, "00/00/0000")) < 0)
            Dim Code As String = If(Val(Emp(60)) = 1, "J", "N")
            LbTabZoeken()
            Code &= Oude
            Code &= Verzekerd(Deelname("WNSWAOBASIS*"), Aower)
            Code &= Verzekerd(Deelname("WNSWE*"), Aower)
            Code &= Verzekerd(Mid(Emp(58), 5, 1) = "1", Aower)
            ' Zvw: K or A from the employer scheme, H or G for the special groups; with the
            ' employee contribution scheme A becomes M and K becomes N.
            Dim Zvw As String = If(Deelname("WNSZVW*"), "K", "A")
            If Val(Emp(72)) = 1 Or Val(Emp(78)) = 1 Then
                Zvw = "H"
            ElseIf Val(Emp(76)) = 1 Or Val(Emp(79)) = 1 Then
                Zvw = "G"
            End If
            If Deelname("WNSZVWV*") Then Zvw = If(Zvw = "K", "N", "M")
            Code &= Zvw
            Select Case sociaalInformatie.codeLagerLoon
                Case 1 : Code &= "O"
                Case 2 : Code &= "S"
                Case 3 : Code &= "Z"
                Case Else : Code &= "-"
            End Select
            Code &= If(Emp(67) = "N", "N", "J") & "NNNN"
            Code = Strings.Left(Code & "NNNNNNNNNNNNNNNNN", 17)
            Code &= Strings.Right("0000" & Trim(Emp(37)), 4)
            Code &= "0" & Strings.Left(Emp(80) & "0000", 4)
            Code &= Strings.Right("00" & Trim(Emp(70)), 2)
            Code &= AardArbeidsverhouding(Emp(40))
            Code &= sociaalInformatie.contractDuur.ToString & sociaalInformatie.SchriftelijkeAO.ToString
            Code &= If(sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5, "1", "0")
            Code &= sociaalInformatie.Jaarurennorm.ToString & Mid(Emp(58), 24, 1)
            For T As Integer = 0 To AangifteTijdvak
                DivCod(1, EN, T) = Code
            Next

            If GeenSlips Then
                If Not LaSerie Then LL.Items.Add(EmpNr & " Geen slips")
                Continue For
            End If
            Fase = 30
            Dim BoekingNr As Integer = 0
            Do
                BoekingNr += 1
                LeesBoeking(BoekingNr)
                If SL(1, 1) = "LEEG" Or SL(1, 1) = "" Then Exit Do
                If Strings.Right(SL(1, 3), 4) <> Jaar Then
                    MessBody = "Slips van werknemer " & EmpNr & " zijn niet van dit boekjaar. Aangifte wordt beeindigd."
                    MessKop = "Jaar is fout"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SchrijfOpenModuleFix(False, "LoonAangifte" & gebruiker.loginNaam)
                    QuitApplication()
                    Exit Sub
                End If
                ' The slip counts in the period whose dates hold its date.
                For T As Integer = 0 To 12
                    If IsDatum(LaTV(T, 0)) AndAlso IsDatum(LaTV(T, 1)) AndAlso
                        DateDiff("d", CDatum(LaTV(T, 0), "00/00/0000"), CDatum(SL(1, 3), "00/00/0000")) >= 0 AndAlso
                        DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(LaTV(T, 1), "00/00/0000")) >= 0 Then
                        ErIsBoeking(EN, T) = True
                        SlipOptellen(EN, T)
                        Exit For
                    End If
                Next
            Loop Until BoeknEind
            If Not LaSerie Then LL.SelectedIndex = LL.Items.Count - 1
        Next
    End Sub

    ''' <summary>
    ''' Adds the booking in SL to employee EN in period TN. Rows 20 up to EINDESLIP hold the lines:
    ''' code 100-199 wage items (flags in LK(4, code - 100)), 200-399 employee deductions, 410/411
    ''' wage tax, 700-899 employer premiums (the scheme in column 15 or 5, the AWf kind in column
    ''' 12), 951 reserved holiday pay. SL(17, 5) holds the premium wages "We*Wa*Zvw*Aof*Whk*ZvwV*Ufo*".
    ''' </summary>
    Private Sub SlipOptellen(ByVal EN As Integer, ByVal TN As Integer)
        Fase = 40
        If Strings.Left(SL(19, 2), 1) = "1" Then
            LnLbPh(1, EN, TN) += Val(SL(6, 5)) + Val(SL(8, 5)) + Val(SL(15, 5))
            LnTabBB(1, EN, TN) += Val(SL(8, 5))
        End If
        If Mid(SL(19, 2), 2, 1) = "1" Then LnSV(1, EN, TN) += Val(SL(6, 5)) + Val(SL(8, 5))
        VerrArbKrt(1, EN, TN) += Val(SL(5, 1))
        AantVerlU(1, EN, TN) += Val(SL(5, 4))
        CtrctLn(1, EN, TN) = Val(SL(4, 7))
        AantCuWk(1, EN, TN) = Val(SL(4, 6))
        Dim Gr() As String = (SL(17, 5) & "********").Split("*"c)

        Fase = 42
        Dim AwfSoort As String = "", HeeftAof As Boolean = False
        Dim i As Integer = 19
        Do While i < 149 AndAlso SL(i + 1, 1) <> "EINDESLIP" AndAlso SL(i + 1, 1) <> ""
            i += 1
            Dim Code As Integer = ConvertToInt32(Val(SL(i, 1)))
            Dim Bedrag As Double = Val(SL(i, 3))
            If Code >= 100 And Code < 200 Then
                Dim Vlag As String = LK(4, Code - 100) & Space(30)
                Dim Soort As String = Mid(Vlag, 28, 1)
                If Mid(Vlag, 17, 1) = "J" Then VakBsl(1, EN, TN) += Bedrag
                If Soort = "V" Then VerstrAanv(1, EN, TN) += Bedrag
                If Soort = "A" Then PrGebrAut(1, EN, TN) += Bedrag
                If Soort = "E" Then WrknBijdrAut(1, EN, TN) -= Bedrag
                If "WAVE".Contains(Soort) Then WrdLn(1, EN, TN) += Bedrag
                If (Mid(Vlag, 5, 1) = "1" And Mid(Vlag, 10, 1) = "1" And Soort <> "E" And Val(LK(3, Code - 100)) <> 15) Or Soort = "F" Then LnInGld(1, EN, TN) += Bedrag
                If Val(Emp(70)) >= 11 And Val(Emp(70)) <= 15 And Mid(Vlag, 30, 1) = "2" Then LnOwrk(1, EN, TN) += Bedrag
                If Mid(Vlag, 20, 1) = "J" Then Reisk(1, EN, TN) += Bedrag
            ElseIf Code = 410 Or Code = 411 Then
                IngLbPh(1, EN, TN) -= Bedrag
            ElseIf Code = 951 Then
                OpgRchtVakbsl(1, EN, TN) += Bedrag
            ElseIf (Code >= 200 And Code < 400) Or (Code >= 700 And Code < 900) Then
                Dim Wg As Boolean = Code >= 700
                If Not Wg Then Bedrag = -Bedrag
                Dim Regeling As String = SL(i, 15) & "|" & SL(i, 5)
                If Regeling.Contains("WNSWAOBASIS*") Then
                    HeeftAof = True
                    Select Case AofSoort()
                        Case "Uit" : PrAofUit(1, EN, TN) += Bedrag
                        Case "Lg" : PrAofLg(1, EN, TN) += Bedrag
                        Case Else : PrAofHg(1, EN, TN) += Bedrag
                    End Select
                ElseIf Regeling.Contains("WNSWHK*") Then
                    PrWgaWhk(1, EN, TN) += Bedrag
                ElseIf Regeling.Contains("WNSUFO*") Then
                    PrUFO(1, EN, TN) += Bedrag
                ElseIf Regeling.Contains("WNSWE*") Then
                    AwfSoort = SL(i, 12)
                    Select Case AwfSoort
                        Case "AWFVast" : PrAwfLg(1, EN, TN) += Bedrag
                        Case "AWFHerzien" : PrAWfHz(1, EN, TN) += Bedrag
                        Case "AWFUitkering" : PrAwfUit(1, EN, TN) += Bedrag
                        Case Else : PrAwfHg(1, EN, TN) += Bedrag
                    End Select
                ElseIf Regeling.Contains("WNSZVWV*") Then
                    If Not Wg Then BijdrZvw(1, EN, TN) += Bedrag
                ElseIf Regeling.Contains("WNSZVW*") Then
                    If Wg Then WghZvw(1, EN, TN) += Bedrag
                End If
            End If
        Loop

        Fase = 44
        ' The premium wages go to the kind of premium that the slip holds.
        If HeeftAof Then
            Select Case AofSoort()
                Case "Uit" : PrlnAofAnwUit(1, EN, TN) += Val(Gr(3))
                Case "Lg" : PrlnAofAnwLg(1, EN, TN) += Val(Gr(3))
                Case Else : PrlnAofAnwHg(1, EN, TN) += Val(Gr(3))
            End Select
            OpslWko(1, EN, TN) += Math.Round(Val(Gr(3)) * AP(43) / 100, 2)
        End If
        If AwfSoort <> "" Then
            Select Case AwfSoort
                Case "AWFVast" : PrlnAwfAnwLg(1, EN, TN) += Val(Gr(0))
                Case "AWFHerzien" : PrlnAwfAnwHz(1, EN, TN) += Val(Gr(0))
                Case "AWFUitkering" : PrlnAwfAnwUit(1, EN, TN) += Val(Gr(0))
                Case Else : PrlnAwfAnwHg(1, EN, TN) += Val(Gr(0))
            End Select
        End If
        PrlnWhkAnw(1, EN, TN) += Val(Gr(4))
        GrWgaWhk(1, EN, TN) += Val(Gr(4))
        PrLnUfo(1, EN, TN) += Val(Gr(6))
        GrBijdrZvw(1, EN, TN) += Val(Gr(2)) + Val(Gr(5))
    End Sub

    ''' <summary>
    ''' The Aof rate of the current employee: "Uit" for a benefit recipient (Emp(58) position 24),
    ''' otherwise the rate name ("Laag" or "Hoog") of the employer's WNSWAOBASIS* scheme.
    ''' </summary>
    Private Function AofSoort() As String
        If Mid(Emp(58), 24, 1) = "1" Then Return "Uit"
        For D As Integer = 50 To 920 Step 30
            If WG(D + 2) = "WNSWAOBASIS*" Then Return If(Trim(WG(D + 5)) = "Laag", "Lg", "Hg")
        Next
        Return "Hg"
    End Function

    ''' <summary>
    ''' True when the employer has an active scheme with this tag (blocks of 30 fields from 50, tag
    ''' at +2, J/N at +1) and the employee takes part in it (character of the block in Emp(94)).
    ''' </summary>
    Private Function Deelname(ByVal Regeling As String) As Boolean
        For D As Integer = 50 To 920 Step 30
            If WG(D + 2) = Regeling AndAlso WG(D + 1) <> "N" Then Return Mid(Emp(94), (D - 20) \ 30, 1) = "1"
        Next
        Return False
    End Function

    ''' <summary>
    ''' J or N for an employee insurance: never for AOW age or income code 17 (director).
    ''' </summary>
    Private Function Verzekerd(ByVal Deelt As Boolean, ByVal Aower As Boolean) As String
        If Not Deelt Or Aower Or Val(Emp(70)) = 17 Then Return "N"
        If Not DezeEmpIsUitDienst Then ErIsEenVerz = True
        Return "J"
    End Function

    ''' <summary>
    ''' Employee 0 holds the total of all employees, cut to whole euros; small residues per employee
    ''' are dropped first.
    ''' </summary>
    Private Sub TotalenTellen()
        Dim Bedragen()(,,) As Double = {LnLbPh, LnSV, LnTabBB, VakBsl, OpgRchtVakbsl, OpnAvwb, OpbAvwb, VerstrAanv, LnInGld, WrdLn,
            LnOwrk, IngLbPh, PrAofLg, PrAofHg, PrAofUit, OpslWko, PrWgaWhk, GrWgaWhk, PrlnAofAnwLg, PrlnAofAnwHg, PrlnAofAnwUit,
            PrAwfLg, PrAwfHg, PrAWfHz, PrAwfUit, PrlnAwfAnwLg, PrlnAwfAnwHg, PrlnAwfAnwHz, PrlnAwfAnwUit, PrlnWhkAnw, PrUFO, PrLnUfo,
            BijdrZvw, GrBijdrZvw, PrGebrAut, WrknBijdrAut, WghZvw, Reisk, VerrArbKrt, AantVerlU, CtrctLn, BedrRntKstvPersl}
        For Each A As Double(,,) In Bedragen
            For T As Integer = 0 To 12
                A(1, 0, T) = 0
                For E As Integer = 1 To 9999
                    If Math.Abs(A(1, E, T)) < 0.03 Then A(1, E, T) = 0
                    A(1, 0, T) += A(1, E, T)
                Next
                A(1, 0, T) = Int(Math.Round(A(1, 0, T), 2))
            Next
        Next
    End Sub

End Class
