' Gathers the payslip figures of one employer's employees for a pension declaration, per employee
' and per period, and then passes on to Frm3Log2. On the first Shown event Log1Actief runs once
' and does the whole job. It filters EmpDex, sizes PA, ddPa and PaGeteld and clears the counters
' through TellerNul. It then builds each employee's DivCod string with LbTabZoeken, Deelname and
' VerzekerdJN, and feeds every slip to TelGrondslagen and to Optellen, which ends in PensiAatjes.
' The counters live in shared arrays: most are indexed by employee number (0 to 9999) and period
' (0 to 12), while PA, ddPa, PaGeteld and RegLn use the position EmpT in EmpDex. Slot 0 of each
' array holds the totals that later forms read.
Imports SelnoDor.GeneralFunctions

Public Class Frm2Log1
    ''' <summary>
    ''' Set in Frm2Log1_Shown just before Log1Actief is called, so the collection runs at most once
    ''' for each instance of the form.
    ''' </summary>
    Dim Act1Gedaan As Boolean

    ''' <summary>
    ''' Nothing happens on activation; the collection is started from the Shown event instead.
    ''' </summary>
    Private Sub FrmLog1_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
    End Sub
    Private Sub FrmLog1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' fase and Fase are one variable, because Visual Basic names ignore case. Resetting it and
        ' ErBnaam here keeps an error report from this handler free of step markers left by
        ' earlier work.
        fase = 0
        ErBnaam = ""
        Try
            ' F1 and F2 both open HelpLink through the shell's default handler. SuppressKeyPress
            ' stops the key from also reaching the control that has focus.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Process.Start(HelpLink)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - Form_KeyDown"
            ErPres()
        End Try

    End Sub
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Try

            ' Frm3Log2 reads the slot-0 totals and the PA figures that Log1Actief built, so this
            ' step only makes sense after that run has finished.
            Frm3Log2.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - CmdOK click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Collects the figures of the chosen period and the periods before it: per employee the codes
    ''' in DivCod and the employment dates, and per payslip through Optellen the wages, hours and the
    ''' pension amounts per product; then the totals in slot 0 that Frm3Log2 and Frm5Log3 read.
    ''' </summary>
    Public Sub Log1Actief()
        ' EN is the employee number used as an index into the 0 to 9999 arrays, while EmpT
        ' (shared) is the employee's position in EmpDex. TN and Tv are period indexes, and
        ' BoekingNr counts slips for one employee.
        Dim K, EN, TN, Tv, Wn, Prod, BoekingNr As Integer
        Try
            ' ErIsEenVerz starts False and is set by VerzekerdJN once any employee in service is
            ' insured. Pft counts product-code errors, and only the first 100 of them are stored
            ' in PrFouten.
            ErIsEenVerz = False
            Pft = 0
            Fase = 2
            ' Oude is a shared scratch string. Here it holds the instruction text; later it
            ' carries the code from LbTabZoeken and log lines from PensiAatjes.
            Oude = "Het maken van een UPA bestaat uit verschillende stadia." & vbCr
            Oude &= "Eerst worden alle slips doorgelopen en geteld naar tijdvakken. Als dat klaar is klikt u op Volgende." & vbCr
            Oude &= "Kijk voor u VOLGENDE doet altijd eerst naar de regels met hoofdletters in het logboek."
            label3.Text = Oude

            Fase = 3
            ' LaTV(period, 0) and LaTV(period, 1) hold the start and end dates of a period as text
            ' in the form dd/mm/yyyy.
            DatAanvTv = LaTV(AangifteTijdvak, 0)
            DatEindTv = LaTV(AangifteTijdvak, 1)
            LL.Items.Add("Gekozen tijdvak = " & DatAanvTv & " tm " & DatEindTv)

            Fase = 6
            ' EmpDex keeps only the four-digit numbers of the employees that take part; anonymous
            ' ones and those marked to be left out are dropped.
            LeesEmpDex()
            Dim Houden As Integer = 0
            ' Compacts EmpDex in place. Houden never exceeds K, so a write never overwrites an
            ' entry that has not been read yet. For example, entries 0012, 0034 (anonymous) and
            ' 0056 become EmpDex(1) = 0012 and EmpDex(2) = 0056, with Houden = 2.
            For K = 1 To EmpLaatste
                EmpNr = Strings.Left(EmpDex(K), 4)
                ' LeesEmpStam reads the record of the shared EmpNr into Emp, so EmpNr has to be
                ' set first.
                LeesEmpStam()
                ' An employee counts as anonymous when character 12 of Emp(58) is "1" and Emp(2)
                ' or Emp(6) is blank.
                If Mid(Emp(58), 12, 1) = "1" AndAlso (Trim(Emp(2)) = "" Or Trim(Emp(6)) = "") Then
                    LL.Items.Add("Overgeslagen Anoniem " & EmpNr)
                ElseIf sociaalInformatie.nietMeenemenOlp = 1 Then
                    LL.Items.Add("Staat op uitzonderen " & EmpNr)
                Else
                    Houden += 1
                    EmpDex(Houden) = EmpNr
                End If
            Next
            ' Clears the leftover tail, so that no position past the new EmpLaatste still holds an
            ' old employee number.
            For K = Houden + 1 To EmpLaatste
                EmpDex(K) = ""
            Next
            EmpLaatste = Houden

            Fase = 7
            ' PA, ddPa and PaGeteld are indexed by position EmpT in EmpDex.
            ReDim PA(150, 6, EmpLaatste, 12)
            ReDim ddPa(150, 1, EmpLaatste, 12)
            ReDim PaGeteld(150, EmpLaatste, 12)
            PB1.Minimum = 0
            ' The bar counts one step per employee and is capped below Maximum inside the loop; it
            ' jumps to Maximum when the run completes.
            PB1.Maximum = EmpLaatste + 3
            PB1.Value = 1
            ' TellerNul has to follow the ReDim, because it walks PA up to EmpLaatste and
            ' AangifteTijdvak and would go out of range on the old bounds.
            TellerNul()

            Fase = 10
            ' Product codes of the reservations are added once each, so PensiAatjes can find them.
            LeesReserveringen(WgNr)
            For K = 1 To 9
                ' Array.IndexOf with start 1 and count PCodelaatste searches only ProductCode(1)
                ' to ProductCode(PCodelaatste). Codes of four characters or fewer are never added.
                If Len(Trim(ResStam(K, 25))) > 4 AndAlso Array.IndexOf(ProductCode, Trim(ResStam(K, 25)), 1, PCodelaatste) < 0 Then
                    PCodelaatste += 1
                    ProductCode(PCodelaatste) = Trim(ResStam(K, 25))
                    LL.Items.Add("Uit Reserv: " & ProductCode(PCodelaatste))
                End If
            Next

            ' EmpT is shared, not local. TelGrondslagen and PensiAatjes use it as the position
            ' index into PA, ddPa, PaGeteld and RegLn.
            For EmpT = 1 To EmpLaatste
                Fase = 20
                If PB1.Value < PB1.Maximum Then PB1.Value += 1
                EmpNr = EmpDex(EmpT)
                EN = ConvertToInt32(EmpNr)
                employeeNo = EN
                ' The slip file is opened before LeesEmpStam; both use the EmpNr set on the line
                ' above.
                Dim GeenSlips As Boolean = Not LeesSlipFile(WgNr, EmpNr)
                LeesEmpStam()
                GebdatEmp(EN) = Emp(10)
                DIDEmp(EN) = Emp(14)
                If IsDatum(Emp(19)) Then DUDEmp(EN) = Emp(19)
                ' The key is Emp(9) run through PuntenWeg, followed by " E" and the four-digit
                ' employee number.
                SofiDex(EN) = PuntenWeg(Emp(9)) & " E" & EmpNr

                Fase = 30
                ' Age is measured at the end of the period, or at the leaving date when earlier.
                Dim DatPeil As String = DatEindTv
                ' Compares real dates, not text. If the leaving date lies before the period end,
                ' the age is taken at the leaving date instead.
                If IsDatum(Emp(19)) AndAlso CDatum(Emp(19), "00/00/0000") < CDatum(DatPeil, "00/00/0000") Then DatPeil = Emp(19)
                Leeftijd = LeeftijdEindMaand(Emp(10), DatPeil)
                LftInMnd = AgeInMnd(CDatum(Emp(10), "00/00/0000"), CDatum(DatPeil, "00/00/0000"))
                ' An employee counts as out of service when they left before the period began or
                ' joined after it ended. VerzekerdJN uses this to decide whether an insured
                ' employee sets ErIsEenVerz.
                DezeEmpIsUitDienst = (IsDatum(Emp(19)) AndAlso CDatum(Emp(19), "00/00/0000") < CDatum(DatAanvTv, "00/00/0000")) _
                    OrElse (IsDatum(Emp(14)) AndAlso CDatum(Emp(14), "00/00/0000") > CDatum(DatEindTv, "00/00/0000"))

                Fase = 40
                ' DivCod, by position: 1 Emp(60), 2-4 the wage tax table, 5-7 the WAO, WW and ZVW
                ' insurance, 8 the Zvw letter, 9 the lower-wage code, 10 Emp(67), padded to 17;
                ' 18-21 the NumIV, padded to 28; 29-30 the kind of employment, 31 the contract
                ' duration, 32 a written contract, 33 on call.
                TN = AangifteTijdvak
                ' LbTabZoeken leaves a three-character code in Oude, which becomes positions 2 to
                ' 4 of Dc. It also overwrites Oude2, which is reused just below.
                LbTabZoeken()
                Dim Dc As String = If(Val(Emp(60)) = 1, "J", "N") & Oude
                ' WAO and WW take part by the first active block for their kenmerk, while ZVW uses
                ' character 5 of Emp(58). Each of the three gives "J" or "N" through VerzekerdJN.
                Dc &= VerzekerdJN(Deelname("WNSWAOBASIS*", True))
                Dc &= VerzekerdJN(Deelname("WNSWE*", True))
                Dc &= VerzekerdJN(Mid(Emp(58), 5, 1) = "1")
                ' The letter starts as K (takes part in WNSZVW*) or A. Emp(72) or Emp(78) turns it
                ' into H; otherwise Emp(76) or Emp(79) turns it into G. Taking part in WNSZVWV*
                ' then turns K into N and every other letter into M. Example: ZVW participation
                ' with no H/G flags and with WNSZVWV* gives "N".
                Oude2 = If(Deelname("WNSZVW*", False), "K", "A")
                If Val(Emp(72)) = 1 Or Val(Emp(78)) = 1 Then
                    Oude2 = "H"
                ElseIf Val(Emp(76)) = 1 Or Val(Emp(79)) = 1 Then
                    Oude2 = "G"
                End If
                If Deelname("WNSZVWV*", False) Then Oude2 = If(Oude2 = "K", "N", "M")
                Dc &= Oude2
                ' Values 1, 2 and 3 pick O, S and Z from "OSZ-"; any other value picks "-".
                Dc &= Mid("OSZ-", If(sociaalInformatie.codeLagerLoon >= 1 And sociaalInformatie.codeLagerLoon <= 3, sociaalInformatie.codeLagerLoon, 4), 1)
                Dc &= If(Emp(67) = "N", "N", "J")
                ' Dc is 10 characters long at this point, so positions 11 to 17 are filled with
                ' "N". Anything longer would be cut to 17.
                Dc = Strings.Left(Dc & New String("N"c, 17), 17)
                ' Gives the last four characters of zero-padded Emp(37): "12" becomes "0012", and
                ' a longer value keeps only its last four characters.
                Dc &= Strings.Right("0000" & Trim(Emp(37)), 4)
                ' A "0" is written before Emp(80). The result is padded with zeros, or cut, to
                ' exactly 28 characters.
                Dc = Strings.Left(Dc & "0" & Emp(80) & New String("0"c, 28), 28)
                Dc &= AardArbeidsverhouding(Emp(40)) & sociaalInformatie.contractDuur.ToString & sociaalInformatie.SchriftelijkeAO.ToString
                Dc &= If(sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5, "1", "0")
                ' The same code is stored for every period from 0 to the chosen one, not only for
                ' the chosen period.
                For Tv = 0 To TN
                    DivCod(1, EN, Tv) = Dc
                Next
                ' These dates are stored under the chosen period; slips of other periods add their
                ' own entries in the loop below.
                If IsDatum(Emp(14)) Then datumInDienst(EN, TN) = Emp(14)
                If IsDatum(Emp(19)) Then datumUitDienst(EN, TN) = Emp(19)

                Fase = 50
                If GeenSlips Then
                    LL.Items.Add(EmpNr & " Geen slips")
                Else
                    ' Slips are read one after another until BoeknEind is True or a slip returns
                    ' "LEEG" in SL(1, 1).
                    BoekingNr = 0
                    Do Until BoeknEind
                        BoekingNr += 1
                        LeesBoeking(BoekingNr)
                        If SL(1, 1) = "LEEG" Then Exit Do
                        ' The last four characters of the slip date must equal Jaar. A single slip
                        ' from another year ends the whole application.
                        If Strings.Right(SL(1, 3), 4) <> Jaar Then
                            MessageBox.Show("Slips van werknemer " & EmpNr & " zijn niet van dit boekjaar. Aangifte wordt beeindigd.", "Verkeerde jaar", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            QuitApplication()
                            Exit Sub
                        End If
                        ' The slip is added to the period whose dates hold its date.
                        For Tv = 0 To 12
                            ' If no period contains the slip date, TN keeps its previous value:
                            ' the chosen period for the first slip, or the previous slip's period
                            ' after that.
                            If IsDatum(LaTV(Tv, 0)) AndAlso CDatum(SL(1, 3), "00/00/0000") >= CDatum(LaTV(Tv, 0), "00/00/0000") _
                                AndAlso CDatum(SL(1, 3), "00/00/0000") <= CDatum(LaTV(Tv, 1), "00/00/0000") Then
                                TN = Tv
                                Exit For
                            End If
                        Next
                        ' tijdvakNo is the shared period index that TelGrondslagen and PensiAatjes
                        ' use for PA, RegLn and the hour arrays.
                        tijdvakNo = TN
                        ' Row 10 of the slip gives the start date when it holds a date; otherwise
                        ' the employee record's start date is used.
                        datumInDienst(EN, TN) = If(IsDatum(SL(10, 1)), SL(10, 1), Emp(14))
                        If Not IsDatum(datumUitDienst(EN, TN)) Then datumUitDienst(EN, TN) = Emp(19)
                        ' Both calls read the current SL slip together with the shared EmpT and
                        ' tijdvakNo, so they must run before the next LeesBoeking replaces SL.
                        TelGrondslagen()
                        Optellen(EN, TN)
                    Loop
                End If
                ' Scrolls the log to its last line after each employee.
                LL.SelectedIndex = LL.Items.Count - 1
            Next

            Fase = 60
            LL.Items.Add("Totalen tellen")
            ' Totals go into employee slot 0 for all 13 periods, summed over numbers 1 to 9999,
            ' for the first index (1) only. ORT, LnInGld, LnOwrk and OpgRchtVakbsl are not
            ' totalled here.
            For Tv = 0 To 12
                For Wn = 1 To 9999
                    LnLbPh(1, 0, Tv) += LnLbPh(1, Wn, Tv)
                    LnSV(1, 0, Tv) += LnSV(1, Wn, Tv)
                    LnTabBB(1, 0, Tv) += LnTabBB(1, Wn, Tv)
                    VakBsl(1, 0, Tv) += VakBsl(1, Wn, Tv)
                    Reisk(1, 0, Tv) += Reisk(1, Wn, Tv)
                    AantSV(1, 0, Tv) += AantSV(1, Wn, Tv)
                    AantVerlU(1, 0, Tv) += AantVerlU(1, Wn, Tv)
                    IngLbPh(1, 0, Tv) += IngLbPh(1, Wn, Tv)
                    BijdrZvw(1, 0, Tv) += BijdrZvw(1, Wn, Tv)
                    WghZvw(1, 0, Tv) += WghZvw(1, Wn, Tv)
                Next
            Next
            ' PA is summed by position (1 to EmpLaatste) and only up to the chosen period. Field 3
            ' is rounded per employee before adding, so its total equals the sum of the rounded
            ' figures.
            For Tv = 0 To AangifteTijdvak
                For Prod = 1 To PCodelaatste
                    For Wn = 1 To EmpLaatste
                        PA(Prod, 1, 0, Tv) += PA(Prod, 1, Wn, Tv)
                        PA(Prod, 2, 0, Tv) += PA(Prod, 2, Wn, Tv)
                        PA(Prod, 3, 0, Tv) += AfrondXDec(PA(Prod, 3, Wn, Tv), 2)
                    Next
                Next
                ' Int drops the fraction toward minus infinity. Example: 1234.56 + 78.90 + 10.20
                ' gives 1234 + 78 + 10 = 1322, and a value of -3.5 would count as -4.
                TotTeBet(1, Tv) = Int(IngLbPh(1, 0, Tv)) + Int(BijdrZvw(1, 0, Tv)) + Int(WghZvw(1, 0, Tv))
            Next

            Fase = 410
            PB1.Value = PB1.Maximum
            LL.Items.Add("Klaar. Klik op volgende. ")
            LL.SelectedIndex = LL.Items.Count - 1
            cmdOK.Enabled = True
            cmdX.Enabled = True
            ' In unattended mode the next step is started by calling the click handler directly,
            ' with no user action.
            If AllTheWay Then cmdOK_Click(Me, Nothing)
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - SubLog1Actief"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' True when the employee takes part in the employer's block kenmerk: character n of Emp(94)
    ''' for block n (WG(20 + 30n) on). With eersteActieve the first block not marked "N" decides,
    ''' otherwise the last block marked "J".
    ''' </summary>
    Private Function Deelname(kenmerk As String, eersteActieve As Boolean) As Boolean
        ' N stays 0 when no block carries the kenmerk, which makes the result False.
        Dim N As Integer = 0
        Dim Actief As Boolean = True
        ' D runs 50, 80, ... 920, so (D - 20) \ 30 gives blocks 1 to 30. Example: a match at D =
        ' 110 gives N = 3, and character 3 of Emp(94) then decides.
        For D As Integer = 50 To 920 Step 30
            If WG(D + 2) = kenmerk Then
                If eersteActieve Then
                    N = (D - 20) \ 30
                    ' A match marked "N" sets Actief to False and the scan goes on. A later match
                    ' not marked "N" replaces it; with no such match the result stays False.
                    Actief = WG(D + 1) <> "N"
                    If Actief Then Exit For
                ElseIf WG(D + 1) = "J" Then
                    N = (D - 20) \ 30
                End If
            End If
        Next
        Return Actief AndAlso N > 0 AndAlso Mid(Emp(94), N, 1) = "1"
    End Function

    ''' <summary>
    ''' "J" for an insured employee below AOW age whose Emp(70) is not 17; a "J" for an employee in
    ''' service sets ErIsEenVerz.
    ''' </summary>
    Private Function VerzekerdJN(verzekerd As Boolean) As String
        ' Or evaluates all three tests. An employee at or above AowInMnts months of age, or with
        ' Emp(70) = 17, is "N" even when insured.
        If Not verzekerd Or LftInMnd >= AowInMnts Or Val(Emp(70)) = 17 Then Return "N"
        ' Out-of-service employees can still get "J" but do not set ErIsEenVerz.
        If Not DezeEmpIsUitDienst Then ErIsEenVerz = True
        Return "J"
    End Function

    ''' <summary>
    ''' Adds one payslip (SL) to period TN of employee EN: the wages by the flags of SL(19, 2), the
    ''' rows 20 up to EINDESLIP by the flags of their wage code in LK(4, code - 100), the hours,
    ''' and through PensiAatjes the pension amounts.
    ''' </summary>
    Private Sub Optellen(EN As Integer, TN As Integer)
        Try
            Fase = 2
            ' Character 1 of SL(19, 2) adds the wages to the wage-tax totals and character 2 adds
            ' them to the social-insurance total. SL(8, 5) also goes on its own into LnTabBB.
            If Strings.Left(SL(19, 2), 1) = "1" Then
                LnLbPh(1, EN, TN) += Val(SL(6, 5)) + Val(SL(8, 5))
                LnTabBB(1, EN, TN) += Val(SL(8, 5))
            End If
            If Mid(SL(19, 2), 2, 1) = "1" Then LnSV(1, EN, TN) += Val(SL(6, 5)) + Val(SL(8, 5))
            Fase = 8
            ' The test looks one row ahead before stepping, so rows 20 up to the row before
            ' "EINDESLIP" are processed. If row 20 is "EINDESLIP", no row is processed, and the
            ' slip must contain that marker.
            Dim i As Integer = 19
            Do Until UCase(SL(i + 1, 1)) = "EINDESLIP"
                i += 1
                Dim Code As Double = Val(SL(i, 1))
                Dim Bedrag As Double = Val(SL(i, 3))
                ' Codes 100 to 199 map to LK(4, 0) through LK(4, 99); for example code 137 reads
                ' LK(4, 37). Each flag position is tested on its own, so one amount can land in
                ' several counters.
                If Code >= 100 And Code < 200 Then
                    Dim Lk4 As String = LK(4, ConvertToInt32(Code) - 100)
                    If Mid(Lk4, 17, 1) = "J" Then VakBsl(1, EN, TN) += Bedrag
                    If Mid(Lk4, 20, 1) = "J" Then Reisk(1, EN, TN) += Bedrag
                    If Mid(Lk4, 23, 1) = "T" Then ORT(1, EN, TN) += Bedrag
                    ' Characters 5 and 10 both "1" count the amount unless character 28 is "E"; an
                    ' "F" at position 28 counts it in any case.
                    If (Mid(Lk4, 5, 1) = "1" And Mid(Lk4, 10, 1) = "1" And Mid(Lk4, 28, 1) <> "E") Or Mid(Lk4, 28, 1) = "F" Then LnInGld(1, EN, TN) += Bedrag
                    If Mid(Lk4, 30, 1) = "2" And Val(Emp(70)) >= 11 And Val(Emp(70)) <= 15 Then LnOwrk(1, EN, TN) += Bedrag
                ElseIf Code = 951 Then
                    OpgRchtVakbsl(1, EN, TN) += Bedrag
                ElseIf Code = 410 Or Code = 411 Then
                    ' These amounts are subtracted, so a negative slip amount raises IngLbPh.
                    IngLbPh(1, EN, TN) -= Bedrag
                ElseIf Code >= 200 And Code < 400 And InStr(SL(i, 5), "WNSZVWV*") > 0 Then
                    BijdrZvw(1, EN, TN) -= Bedrag
                ElseIf Code >= 700 And Code < 900 And InStr(SL(i, 5), "WNSZVW*") > 0 Then
                    WghZvw(1, EN, TN) += Bedrag
                End If
            Loop
            Fase = 58
            ' SL(5, 4) is added both to AantVerlU and to UrenInclOU, while the hours without leave
            ' come from SL(15, 2).
            AantSV(1, EN, TN) += Val(SL(3, 3))
            AantVerlU(1, EN, TN) += Val(SL(5, 4))
            UrenInclOU(EN, TN) += Val(SL(5, 4))
            UrenExclOU(EN, TN) += Val(SL(15, 2))
            ' PensiAatjes works on the same SL and relies on employeeNo and EmpT matching this EN,
            ' as set in Log1Actief.
            PensiAatjes()
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - SubOptellen"
            ErPres()
        End Try
    End Sub

    '******************************************************************************************************************
    Public Sub LbTabZoeken()
        Try
            '********** OUDE code om BTN Pascalcodes te bepalen*************************
            Oude = "999"
            fase = 41
            Byzertje = True
            ' The order of the tests matters: the first flag that matches decides, and later flags
            ' are not looked at.
            If Val(Emp(72)) = 1 Then
                Oude2 = "220" 'NIET TTAI
            ElseIf Val(Emp(78)) = 1 Then
                Oude2 = "220" 'MAAR GEWIJZIGD OP 1 JAN 2011 ****
            ElseIf Val(Emp(75)) = 1 Then
                Oude2 = "210"  'Vrijwilliger
            ElseIf Val(Emp(76)) = 1 Then
                Oude2 = "221"  'TTAI
            ElseIf Val(Emp(79)) = 1 Then
                Oude2 = "221"  'Boot   '1 jan 09 toegevoegd
            ElseIf Emp(71) = "6" Then
                Oude2 = "226"
            ElseIf Emp(71) = "5" Then
                Oude2 = "228"
            ElseIf Emp(71) = "9" Then
                Oude2 = "227"
            ElseIf Emp(71) = "12" Then
                Oude2 = "226"
            ElseIf Emp(71) = "11" Then
                Oude2 = "227"
            ElseIf Mid(Emp(58), 12, 1) = "1" Then
                Oude2 = "940"
            ElseIf Mid(Emp(58), 15, 1) = "1" Then
                Oude2 = "950"
            ElseIf Val(Emp(56)) = 2 Then
                Oude2 = "999"
            Else                                 'Gewoon werknemer    (werkgever nog te bepalen
                Byzertje = False
                '2)    Productencodes bepalen
                If Emp(71) = "1" Or Emp(71) = "7" Then
                    Oude2 = "3"
                ElseIf Emp(71) = "2" Or Emp(71) = "8" Then
                    Oude2 = "5"
                ElseIf Emp(71) = "3" Then
                    Oude2 = "6"
                ElseIf Emp(71) = "10" Or Emp(71) = "4" Then
                    Oude2 = "7"
                Else
                    Oude2 = "0"
                End If
                ' The code is made of the Emp(71) digit, then 1 or 2 for a zero or non-zero
                ' Emp(68), then a digit from Emp(90) or Emp(77). Example: Emp(71) "2", Emp(68) "0"
                ' and Emp(90) "2" give "514".
                If Val(Emp(68)) = 0 Then
                    Oude2 = Oude2 & "1"
                Else
                    Oude2 = Oude2 & "2"
                End If
                If Val(Emp(90)) = 1 Then
                    Oude = "3"
                ElseIf Val(Emp(90)) = 2 Then
                    Oude = "4"
                ElseIf Val(Emp(90)) = 3 Then
                    Oude = "1"
                ElseIf Val(Emp(90)) = 4 Then
                    Oude = "5"
                ElseIf Val(Emp(77)) = 1 Then
                    Oude = "1"  'VUT
                Else
                    Oude = "2"
                End If
                Oude2 = Oude2 & Oude
            End If
            Oude = Oude2
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - SubLbTabZoeken"
            ErPres()
        End Try
    End Sub
    '**************************************************************************************************
    Sub TellerNul()
        Try
            fase = 4
            ' Weekloners is reset here; PensiAatjes uses it to decide whether RegLn is set from
            ' the PI amounts.
            Weekloners = False
            Dim per As Integer
            Dim wn As Integer
            Dim wk As Integer
            For per = 0 To 1
                For wn = 0 To 9999
                    For wk = 0 To 12
                        LnLbPh(per, wn, wk) = 0
                        LnSV(per, wn, wk) = 0
                        LnTabBB(per, wn, wk) = 0
                        VakBsl(per, wn, wk) = 0
                        OpgRchtVakbsl(per, wn, wk) = 0
                        OpnAvwb(per, wn, wk) = 0
                        ORT(per, wn, wk) = 0
                        VerstrAanv(per, wn, wk) = 0
                        OpbAvwb(per, wn, wk) = 0
                        LnInGld(per, wn, wk) = 0
                        WrdLn(per, wn, wk) = 0
                        LnOwrk(per, wn, wk) = 0
                        LnUBruto(per, wn, wk) = 0
                        IngLbPh(per, wn, wk) = 0
                        GrPMA(per, wn, wk) = 0
                        BijdrZvw(per, wn, wk) = 0
                        GrBijdrZvw(per, wn, wk) = 0
                        WghZvw(per, wn, wk) = 0
                        LvLpReg(per, wn, wk) = 0
                        LvLpRegToeg(per, wn, wk) = 0
                        PrGebrAut(per, wn, wk) = 0 '21 apr 09
                        Reisk(per, wn, wk) = 0
                        AantSV(per, wn, wk) = 0
                        AantVerlU(per, wn, wk) = 0
                    Next
                Next
            Next
            fase = 6
            ' UrenVerlof is cleared from employee 1 onward; index 0 is left as it was.
            For wn = 1 To 9999
                For wk = 0 To 12
                    For pc = 0 To 4
                        UrenVerlof(wn, wk, pc) = 0
                    Next
                Next
            Next
            fase = 61
            fase = 7
            For wn = 0 To 9999
                For wk = 0 To 12
                    UrenInclOU(wn, wk) = 0
                    UrenExclOU(wn, wk) = 0
                    GewerkteUren(wn, wk) = 0
                    Aower(wn, wk) = False
                Next
            Next
            fase = 8
            Dim mcode As Integer
            ' Only goes up to EmpLaatste and AangifteTijdvak, the bounds just set by the ReDim in
            ' Log1Actief.
            For mcode = 0 To 150
                For wn = 0 To EmpLaatste
                    For wk = 0 To AangifteTijdvak
                        PA(mcode, 1, wn, wk) = 0
                        PA(mcode, 2, wn, wk) = 0
                        PA(mcode, 3, wn, wk) = 0
                        ddPa(mcode, 0, wn, wk) = ""
                        ddPa(mcode, 1, wn, wk) = ""
                    Next
                Next
            Next
            fase = 1596
            For i = 0 To 9999
                For per = 0 To 12
                    GebdatAgg(i, per) = ""
                    DIDAgg(i, per) = ""
                    DUDAgg(i, per) = ""
                Next
                GebdatEmp(i) = ""           'Nu alleen gebruikt bij Oudbeheer. 
                DIDEmp(i) = ""
                DUDEmp(i) = ""

            Next
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - SubTellerNul"
            ErPres()
        End Try
    End Sub
    '*****************************************************************************************
    Sub TelGrondslagen() 'Brutoover tabellen tellen uit tabel 16. Komt op deel 3 o.a.
        Try
            fase = 100
            fase = 100
            Dim lijn As Integer
            Dim lnaam As String
            Dim L As Integer
            Dim WnBlz As String
            Dim prnr As Integer
            fase = 102
            For lijn = 1 To 2 'Eerst PI, dan SI
                If lijn = 1 Then
                    WnBlz = SL(16, 3) 'PI
                    lnaam = "PI"
                Else
                    WnBlz = SL(16, 4) 'SI
                    lnaam = "SI"
                End If
                fase = 105
                For prnr = 0 To 9 'Vooralsnog 0 t/m 9 te onderzoeken
                    ' Z is shared. For n from 0 to 9 the search text is always four characters, so
                    ' Z + 4 points at the first character after "=".
                    Z = InStr(WnBlz, lnaam & CStr(prnr) & "=")

                    If Z > 0 Then
                        Dim telliger As Boolean
                        Dim preminr As Integer
                        telliger = True
                        If lijn = 1 Then
                            ' A PI entry is skipped when character n + 1 is "0" in both Emp(95)
                            ' and Emp(94); an SI entry uses character n + 21 instead.
                            If Mid(Emp(95), prnr + 1, 1) = "0" And Mid(Emp(94), prnr + 1, 1) = "0" Then
                                telliger = False    'Wn is niet verzekerd
                            End If
                        ElseIf lijn = 2 Then
                            If Mid(Emp(95), prnr + 21, 1) = "0" And Mid(Emp(94), prnr + 21, 1) = "0" Then
                                telliger = False    'Wn is niet verzekerd voor de SI
                            End If
                        End If

                        If telliger Then
                            preminr = prnr
                            If lijn <> 1 Then preminr = prnr + 20
                            Dim prCode As String
                            ' The product code comes from block preminr + 1. Example: SI3 gives
                            ' preminr 23, which reads WG(22 + 24 * 30) = WG(742).
                            prCode = UCase(Trim(WG(22 + ((preminr + 1) * 30))))
                            Dim mcode As Integer
                            mcode = 0
                            For i = 1 To PCodelaatste
                                If prCode = ProductCode(i) Then
                                    mcode = i
                                    Exit For
                                End If
                            Next
                            If mcode > 0 Then
                                If SectorID = "018" Then
                                    ' Val reads digits up to the first non-numeric character, so
                                    ' "12345;" gives 12345, which becomes 123.45 after dividing by
                                    ' 100. Only sector "018" adds this to PA field 2.
                                    PA(mcode, 2, EmpT, tijdvakNo) = PA(mcode, 2, EmpT, tijdvakNo) + (Val(Mid(WnBlz, Z + 4, 10)) / 100)
                                End If
                                If instellingen.keuzeMenu = "071" Then

                                End If
                            End If
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - TelGrondslagen"
            ErPres()
        End Try
    End Sub
    '****************************************************************************************
    Sub PensiAatjes()
        Try
            Dim PrCode As String
            Dim preminr As Integer
            Dim premiesom As Double
            Dim LoonGr1 As Double
            Dim Premi As Double
            Dim PremiRegeling As Double
            Dim i As Integer, k As Integer, m As Integer
            Dim wt As Integer, iR As Integer
            Dim mcode As Integer
            ' Local to one call, so the maximum premium per premium number applies within one slip
            ' only.
            Dim PremieMax(30) As Double 'De Hoogst betaalde premie per loontijdvak

            fase = 1 'zuiver geschreven op 1 nov 2006
            'Eerstens het aantal gewerkte uren  en aantal uren volgens normarbeidsduur 
            If SectorGrafi Then
                GewerkteUren(employeeNo, tijdvakNo) = GewerkteUren(employeeNo, tijdvakNo) + Val(SL(15, 2)) 'Voor grafi: aantal gewerkte uren pensioen
            Else
                GewerkteUren(employeeNo, tijdvakNo) = GewerkteUren(employeeNo, tijdvakNo) + Val(SL(5, 4)) 'Voor de andere sectoren
            End If
            fase = 2
            m = 19
            ' For this regulation, a row with the given code and a non-zero column 9 replaces the
            ' hour total; when several rows match, the last one decides.
            If SL(18, 13) = "Seniorenregeling Slagers" Then
                '************************************************
                While UCase(SL(m, 1)) <> "EINDESLIP"
                    m = m + 1
                    If SL(m, 15) = "UPAAGH-U0162-1157" Then         'Slagers: aantal gewerkte uren
                        If Val(SL(m, 9)) <> 0 And Val(SL(m, 9)) <> GewerkteUren(employeeNo, tijdvakNo) Then 'Voor Slagers
                            GewerkteUren(employeeNo, tijdvakNo) = Val(SL(m, 9))
                        End If
                    End If
                End While 'voor Slagers

            End If
            If employeeNo = 3 And tijdvakNo = 6 Then fase = 123
            fase = 2

            If Val(WG(18)) < 35 Or Val(WG(18)) > 40 And UitvoerderKorteNaam = "PZW" Then
                Oude = "Werkgever > standaard aantal uren/week moet zijn 35 t/m 40. Minder wordt (tzt) afgekeurd."
                LL.Items.Add(Oude)
                MessageBox.Show(Oude)
            End If

            ' These values are overwritten, not added, so the last slip of a period decides them.
            AantUNormWk(employeeNo, tijdvakNo) = Val(SL(4, 11))
            fase = 3
            ' Mid(..., 2) takes everything from character 2 on. When this skip applies, the hours
            ' have already been added, but no premiums are booked for this slip.
            If Mid(Emp(40), 2) = "07" And UpaVoorZW Then
                Oude = "STAGIAIRE WORDT NIET OPGENOMEN."
                LL.Items.Add(Oude)
                Exit Sub
            End If
            fase = 4 'zuiver geschreven op 1 nov 2006
            ArbDuur(employeeNo, tijdvakNo) = Val(SL(4, 2))
            fase = 6
            'LPR
            Dim PremieBetaaldEiste(30) As Boolean
            For m = 1 To 30
                PremieBetaaldEiste(m) = True
            Next
            ' Marks numbers whose Premi and PremieMax were already taken from an earlier row of
            ' this slip.
            Dim PremieBetaald(30) As Boolean
            For m = 1 To 30
                PremieBetaald(m) = False
            Next
            fase = 6053
            m = 19
            '************************************************
            While UCase(SL(m, 1)) <> "EINDESLIP"
                '********************************************
                m = m + 1
                ' ErBnaam holds the current row number, so an error report shows which row was
                ' being read.
                ErBnaam = m.ToString
                fase = 10
                preminr = 0
                LoonGr1 = 0 'Premie
                Premi = 0
                PremiRegeling = 0
                ' Employer (200s) and employee (300s) amounts are negated. For example, a slip
                ' amount of -50 adds 50 to LoonGr1 and PremiRegeling.
                If Val(SL(m, 1)) >= 200 And Val(SL(m, 1)) < 300 Then 'Premie ER
                    preminr = ConvertToInt32(SL(m, 1)) - 200
                    LoonGr1 = LoonGr1 + (Val(SL(m, 3)) * -1)
                    'Premie OK
                    PremiRegeling = PremiRegeling + (Val(SL(m, 3)) * -1)  '2 apr '16
                    If PremieBetaald(preminr) = False Then
                        If Val(SL(m, 2)) > Premi Then Premi = Val(SL(m, 2))
                        If Val(SL(m, 10)) > PremieMax(preminr) Then PremieMax(preminr) = Val(SL(m, 10))
                        PremieBetaald(preminr) = True
                    End If
                ElseIf Val(SL(m, 1)) >= 300 And Val(SL(m, 1)) <= 400 Then 'Premie WN
                    preminr = ConvertToInt32(SL(m, 1)) - 300
                    PremiRegeling = PremiRegeling + (Val(SL(m, 3)) * -1)
                    LoonGr1 = LoonGr1 + (Val(SL(m, 3)) * -1)
                    Dim eruit As Boolean
                    eruit = False
                    ' For these codes the guard is bypassed, so Premi and PremieMax are taken from
                    ' every row of the number, not only the first.
                    If WG(22 + (preminr * 30)) = "UPAAGH-U0051-1011" Then eruit = True 'Overwerk .  Nu per 1-1-'13 in UPA supra verwerkt
                    If WG(22 + (preminr * 30)) = "UPAAGH-S0006-1012" Then eruit = True 'Overwerk .  Nu per 1-1-'13 in UPA supra verwerkt
                    If WG(22 + (preminr * 30)) = "UPAAGH-U0162-1157" Then eruit = True
                    If WG(22 + (preminr * 30)) = "UPAAGH-U0162-1199" Then eruit = True 'Slagerswerknemersbijdrage
                    If WG(22 + (preminr * 30)) = "UPAAGH-S0058-1158" Then eruit = True
                    If PremieBetaald(preminr) = False Or eruit Then
                        '             Voor slagers: Regeling net als premie.
                        If Val(SL(m, 2)) > Premi Then Premi = Val(SL(m, 2))
                        If Val(SL(m, 10)) > PremieMax(preminr) Then PremieMax(preminr) = Val(SL(m, 10))
                        PremieBetaald(preminr) = True
                    End If 'Premiebetaald
                ElseIf Val(SL(m, 1)) >= 700 And Val(SL(m, 1)) < 800 Then 'Uitk+G Premie ER
                    preminr = ConvertToInt32(SL(m, 1)) - 700
                    LoonGr1 = LoonGr1 + Val(SL(m, 3)) 'D.w.z. (m,3). 
                    If PremieBetaald(preminr) = False Then
                        If Val(SL(m, 2)) > Premi Then Premi = Val(SL(m, 2)) 'Pensioengr E.R
                        If Val(SL(m, 10)) > PremieMax(preminr) Then PremieMax(preminr) = Val(SL(m, 10))
                        PremieBetaald(preminr) = True
                    End If
                ElseIf Val(SL(m, 1)) >= 800 And Val(SL(m, 1)) <= 900 Then 'Uitk+G Premie ER
                    preminr = ConvertToInt32(SL(m, 1)) - 800
                    LoonGr1 = LoonGr1 + Val(SL(m, 3)) 'D.w.z. (m,3). 
                    If PremieBetaald(preminr) = False Then
                        If Val(SL(m, 2)) > Premi Then Premi = Val(SL(m, 2))
                        If Val(SL(m, 10)) > PremieMax(preminr) Then PremieMax(preminr) = Val(SL(m, 10))
                        PremieBetaald(preminr) = True
                    End If
                End If
                fase = 12
                'SI-PI-bedragen 10 - 20 staan nu bij pensjaatje 1 en 2 ingeboekt.
                If Not (preminr > 10 And preminr < 20) Then
                    fase = 21
                    If preminr > 0 And preminr <= 30 Then
                        ' Here the product comes from block preminr, so premium number n reads
                        ' WG(22 + n * 30). The codes "P", "OV", blank, or anything starting with
                        ' "WNS" mean no product.
                        PrCode = WG(22 + (preminr * 30))
                        PrCode = Trim(UCase(PrCode))
                        If PrCode = "P" Or Microsoft.VisualBasic.Left(PrCode, 3) = "WNS" Or Trim(PrCode) = "" Or Trim(UCase(PrCode)) = "OV" Then
                            PrCode = ""
                        End If
                        fase = 25
                        i = 0
                        If PrCode <> "" Then
                            fase = 251
                            i = 0
                            For k = 1 To PCodelaatste
                                If PrCode = ProductCode(k) Then
                                    i = k
                                    Exit For
                                End If
                            Next k
                            fase = 253
                            ' An unknown code is logged and counted. Codes with numeric value 40,
                            ' "SPAWW" and the two listed codes are ignored without a message.
                            If i = 0 Then
                                If Val(WG(22 + (preminr * 30))) <> 40 Then
                                    If PrCode.Trim <> "SPAWW" Then
                                        If PrCode.Trim = "UPAAZL-S0005-1010" Or PrCode.Trim = "UPACAP-U0131-1017" Then
                                        Else
                                            Lte = "Geen herkenbare productcode (" & PrCode & ") . Wordt niet opgenomen."
                                            LL.Items.Add(Lte)
                                            VermoedFout = True
                                            Pft = Pft + 1
                                            ' Pft keeps counting past 100, but only the first 100
                                            ' messages are stored.
                                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & Lte
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        fase = 254
                        If i <> 0 Then
                            fase = 29
                            ' The hourly wage is SL(14, 2) formatted by Mooigetal, or "0" when it
                            ' is zero.
                            Uurl(employeeNo, tijdvakNo) = "0"
                            If Val(SL(14, 2)) <> 0 Then
                                Uurl(employeeNo, tijdvakNo) = Mooigetal(Val(SL(14, 2)))
                            Else
                                fase = 33
                            End If
                        Else
                            ' With no product found, the amounts are cleared, so the booking step
                            ' below does nothing.
                            fase = 63
                            i = 0
                            LoonGr1 = 0
                            Premi = 0
                        End If
                        '* NB  Premi moet (dus) 0 zijn als men een loonheffingsgediscr in of ex Wajong krijgt !!!!!!!!!!!!!!
                        fase = 71 'zuiver nov '06
                        ' Field 1 gets the wages and field 6 the scheme premium. Fields 3 and 2
                        ' and PaGeteld are set on the first booking of the number only; after
                        ' that, only the two listed codes add Premi again.
                        If i <> 0 And LoonGr1 <> 0 Then
                            fase = 77
                            PA(i, 1, EmpT, tijdvakNo) = PA(i, 1, EmpT, tijdvakNo) + LoonGr1
                            PA(i, 6, EmpT, tijdvakNo) = PA(i, 6, EmpT, tijdvakNo) + PremiRegeling 'Eerst was dit Premi.
                            fase = 7723
                            If PremieBetaaldEiste(preminr) = True Then
                                fase = 7724
                                PA(i, 3, EmpT, tijdvakNo) = PA(i, 3, EmpT, tijdvakNo) + Premi
                                PA(i, 2, EmpT, tijdvakNo) = PA(i, 2, EmpT, tijdvakNo) + PremieMax(preminr)
                                ' For two UitvoerderKorteNaam values, RegLn takes the highest
                                ' premium of the number just booked, replacing any earlier value.
                                If UitvoerderKorteNaam = "PGB" Or UitvoerderKorteNaam = "AGH" Then '4 juni '09
                                    'Deze code werkt niet bij 'alleen pensioen sector '? Vanwege de saldo-posten.
                                    RegLn(EmpT, tijdvakNo) = PremieMax(preminr)
                                End If
                                PremieBetaaldEiste(preminr) = False
                                fase = 7725
                                PaGeteld(i, EmpT, tijdvakNo) = True
                            ElseIf PrCode = "UPAAGH-U0051-1011" Or PrCode = "UPAAGH-S0006-1012" Then
                                PA(i, 3, EmpT, tijdvakNo) = PA(i, 3, EmpT, tijdvakNo) + Premi
                            End If
                            ' Holds the columns 6 and 7 of the last booked row for this product
                            ' and period.
                            ddPa(i, 0, EmpT, tijdvakNo) = SL(m, 6)
                            ddPa(i, 1, EmpT, tijdvakNo) = SL(m, 7)
                            ' The listed codes, and every slip when UpaVoorAZL is set, end with
                            ' RegLn at zero, overriding what was set above.
                            If PrCode = "UPAAGH-U0162-1157" Or PrCode = "UPAAGH-U0162-1199" Or PrCode = "UPAAGH-S0058-1158" Then
                                RegLn(EmpT, tijdvakNo) = 0
                            End If
                            If PrCode = "UPAAGH-U0051-1011" Or PrCode = "UPAAGH-S0006-1012" Then
                                RegLn(EmpT, tijdvakNo) = 0
                            End If
                            If UpaVoorAZL Then RegLn(EmpT, tijdvakNo) = 0   '18 okt '20
                            ' This log line shows the period counted from 1, while the reservation
                            ' log line below shows tijdvakNo unchanged.
                            LL.Items.Add("Wn: " & employeeNo.ToString & " .Per: " & (tijdvakNo + 1).ToString & ". " _
                                & ProductCode(i) & " premie " & LoonGr1)
                        Else
                            Oude = ""
                        End If
                        fase = 666
                    End If
                End If
                fase = 777
                '************************************************
            End While
            Dim premievol As Double
            ' Splits on "PI" without regard to case. The piece that starts with "0=" holds the PI0
            ' amount, and a positive value is divided by 100, so "0=12345" gives 123.45. RegLn
            ' becomes 0 when no such piece exists.
            If UpaVoorCAP And Not Weekloners Then
                fase = 780
                Dim premieSubString As String
                Dim premieGrein() As String = Split(SL(16, 3), "PI", -1, CompareMethod.Text)
                premievol = 0
                For Each premieSubString In premieGrein
                    If premieSubString.StartsWith("0=") Then
                        premievol = Convert.ToDouble(premieSubString.Substring(2))
                        If premievol > 0 Then
                            premievol = premievol / 100
                        End If

                    End If
                Next
                RegLn(EmpT, tijdvakNo) = premievol
            End If
            fase = 781
            ' PI0 to PI9 map to blocks 1 to 10, the same blocks that TelGrondslagen reads. An
            ' unmatched code leaves mcode 0, so the amount lands on product row 0, which the
            ' totals in Log1Actief do not sum.
            For iR = 1 To 10                       '4 apr '08 slechts 10
                Z = InStr(SL(16, 3), "PI" & CStr(iR - 1) & "=")
                If Z > 0 Then
                    prCode = UCase(WG(22 + (iR * 30)))
                    mcode = 0
                    For wt = 1 To PCodelaatste
                        If prCode = ProductCode(wt) Then
                            mcode = wt
                            Exit For
                        End If
                    Next
                    ' PaGeteld stays set for the whole period, so once any slip has booked this
                    ' product for the employee and period, later PI amounts for it are not added
                    ' again.
                    If PaGeteld(mcode, EmpT, tijdvakNo) = False Then    '25 Juli '08
                        PA(mcode, 2, EmpT, tijdvakNo) = PA(mcode, 2, EmpT, tijdvakNo) +
                        (Val(Mid(SL(16, 3), Z + 4, 10)) / 100) 'PI is op Dn  22 09
                        PaGeteld(mcode, EmpT, tijdvakNo) = True
                        ' In this mode RegLn follows the running field-2 total of the product
                        ' rather than a single slip.
                        If Not Weekloners And UpaVoorTKP Then
                            premievol = PA(mcode, 2, EmpT, tijdvakNo)
                            RegLn(EmpT, tijdvakNo) = premievol
                        End If
                    End If
                End If
            Next

            fase = 783
            ' SI0 to SI9 map to blocks 21 to 30 and follow the same rule as the PI loop.
            For ii = 21 To 30                      '4 apr '08, daarvoor 10 t/m 30
                Z = InStr(SL(16, 4), "SI" & CStr(ii - 21) & "=")
                If Z > 0 Then
                    prCode = UCase(WG(22 + (ii * 30)))
                    mcode = 0
                    For wt = 1 To PCodelaatste
                        If prCode = ProductCode(wt) Then
                            mcode = wt
                            Exit For
                        End If
                    Next
                    If PaGeteld(mcode, EmpT, tijdvakNo) = False Then
                        PA(mcode, 2, EmpT, tijdvakNo) = PA(mcode, 2, EmpT, tijdvakNo) +
                        (Val(Mid(SL(16, 4), Z + 4, 10)) / 100) 'SI is op Dn vanaf 22 09
                        PaGeteld(mcode, EmpT, tijdvakNo) = True
                    End If
                End If
            Next

            fase = 789

            '7 apr 12. Helemaal opgeknapt dd 3 apr '12

            fase = 414
            LoonGr1 = 0
            Premi = 0

            '**** Een nieuw stuk ivm SR --> Sectorregeling. Ctm '11 was dit in het Resstam
            iR = -1
            ' Walks reservations 0 to 9. A reservation counts when its product code is longer than
            ' four characters and column 1 is "J"; its slip rows carry code 950 + iR, so
            ' reservation 2 reads code 952.
            While iR < 9
                iR += 1
                LoonGr1 = 0
                Premi = 0
                If Len(Trim(ResStam(iR, 25))) > 4 Then
                    If ResStam(iR, 1) = "J" Then
                        prCode = Trim(ResStam(iR, 25)) 'Even de prcode uit het ResStam lezen
                        mcode = 0
                        ' There is no Exit For here, so if a code appears twice, the last matching
                        ' product index wins.
                        For wt = 1 To PCodelaatste                                  'Kijken of het ResPC code in ProdCode gevonden wordt (ongelijk aan 0 dan)
                            If prCode = ProductCode(wt) Then
                                mcode = wt
                            End If
                        Next
                        If mcode = 0 Then
                            ' The missing reservation product is reported for each slip of each
                            ' employee, so the same message can repeat many times.
                            Lte = "Pensioenaangifte: DE RV-PRODUCTCODE IS NIET GEVONDEN " & ResStam(iR, 25)
                            LL.Items.Add(Lte)
                            VermoedFout = True
                            Pft = Pft + 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & Lte
                        End If
                        If mcode <> 0 Then
                            m = 19
                            ' The scan starts at row 20 and needs a row whose column 1 is
                            ' "EINDESLIP". Rows with code 950 + iR are summed.
                            While UCase(SL(m, 1)) <> "EINDESLIP"
                                m += 1
                                fase = 311
                                If Val(SL(m, 1)) = 950 + iR Then
                                    LoonGr1 = LoonGr1 + (Val(SL(m, 3)))
                                    Premi = Premi + (Val(SL(m, 2)))
                                End If 'Val sl m=
                            End While
                        End If
                        ' Only a non-zero amount books anything. A row with a premium but a zero
                        ' amount leaves PA and PaGeteld unchanged.
                        If mcode <> 0 And LoonGr1 <> 0 Then
                            PA(mcode, 1, EmpT, tijdvakNo) = PA(mcode, 1, EmpT, tijdvakNo) + LoonGr1
                            PA(mcode, 2, EmpT, tijdvakNo) = PA(mcode, 2, EmpT, tijdvakNo) + Premi
                            LL.Items.Add("Resv: " & "Wn: " & employeeNo.ToString & " .Per: " _
                                & tijdvakNo.ToString & ". " & ProductCode(mcode) & " premie " & LoonGr1)
                            ' This runs after the PI and SI loops, so it only affects how later
                            ' slips of the same period are counted.
                            PaGeteld(mcode, EmpT, tijdvakNo) = True
                        End If
                    End If
                End If
            End While
            '**** Het bovenstaande was het per 2011 apart gemaakte resv stukje
            Oude = ""
        Catch ex As Exception
            ErModule = "PA(dn) - FrmLog1 - SubPensiAatjes"
            ErPres()
        End Try
    End Sub
    Private Sub cmdX_Click(sender As Object, e As EventArgs) Handles cmdX.Click
        Try
            ' The open mark for this user's module is cleared before quitting; after
            ' QuitApplication nothing further in this handler runs.
            SchrijfOpenModuleFix(False, "UPA" & gebruiker.loginNaam)  ' Open-bit eraf
            QuitApplication()
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - cmdX_click"
            ErPres()
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            fase = 0
            ErBnaam = ""
            ' Shared state is cleared before showing the employer choice, so a new run does not
            ' start with counters from this one.
            AlleVarLeeg()

            Frm0WgKies.Show()

            Me.Close()
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - cmdX_click"
            ErPres()
        End Try
    End Sub


    '*************************************************************************************************************
    'NU
    '*************************************************************************************************************
    Private Sub Frm2Log1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A failure of BringToFront is ignored, so the title below is still set.
            Try
                Me.BringToFront()
            Catch ex As Exception

            End Try
            ' PAvoorUPA is reset each time the form loads.
            PAvoorUPA = False               '17 okt '20
            Me.Text = "Verzamelen cijfers UPA " & UitvoerderKorteNaam & " " & Jaar & "  " & WgNaam
        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - frmload"
            ErPres()
        End Try

    End Sub

    Private Sub Frm2Log1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            PB1.Visible = True
            ToolStripStatusLabel1.Visible = False

            ' In unattended mode the buttons stay disabled during the run. Log1Actief enables
            ' cmdOK and cmdX again when it completes, but Button1 stays as set here.
            If AllTheWay Then
                cmdOK.Enabled = False
                cmdX.Enabled = False
                Button1.Enabled = False
            Else
                cmdOK.Enabled = True
                cmdX.Enabled = True
                Button1.Enabled = True
            End If
            ' Log1Actief runs inside the Shown handler, so the form is already on screen while the
            ' figures are gathered.
            If Act1Gedaan = False Then
                Act1Gedaan = True
                Log1Actief()
            End If

        Catch ex As Exception
            ErModule = "UPA - FrmLog1 - Form_Shown"
            ErPres()
        End Try
    End Sub
    Private Sub ForceerEinde()
        ' End stops the whole process at once, right after the close has been requested.
        Me.Close()
        End
    End Sub

    Private Sub LL_ContextMenuChanged(sender As Object, e As EventArgs) Handles LL.ContextMenuChanged

    End Sub
End Class
