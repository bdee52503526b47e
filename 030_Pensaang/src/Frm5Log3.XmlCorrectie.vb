' Writes the correction part of an XML wage declaration. For each period marked for correction it
' emits a TijdvakCorrectie element holding the period dates, a CollectieveAangifte block of
' collective totals, employee-level corrections and any InkomstenverhoudingIntrekking entries.
' Every line goes through myStreamWriter and is followed by a call to CheckIso8859. Amounts come
' from form-level arrays whose first index separates the values reported now (1) from the earlier
' ones (0). The employee output is produced by LaInkVerhInit and LaNominatief, after EmpT is set
' and LeesEmpStam is called. Fase is set before each step, so its value at an exception shows how
' far the method got.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits Form

    ''' <summary>
    ''' Writes indented lines only, and closes every element it opens, so the stream and the
    ''' elements around TijdvakCorrectie belong to the caller. Period arrays such as LaTV and
    ''' TeKorrigerenTV are read from index 0 to AangifteTijdvak - 1, or one index further when
    ''' JaarCorr is True.
    ''' </summary>
    Public Sub XmlCorr()
        Dim AlFout As Boolean
        Dim Lnn As Integer

        'BASISVARIABELEN CORRECTIE
        Dim TotLiPhVerz As Double
        Dim TotLiPhVerzVorAang As Double
        Dim W As Integer
        Dim UfoTe As Boolean
        Dim I As Integer
        Dim E As Integer
        Dim V As Integer
        Dim TotAls As Boolean
        Dim WgfAanwezig As Boolean

        Try
            ' JeZitInCorr is True for the whole run except in the first employee loop below, which
            ' clears it before LeesEmpStam; the second loop sets it again.
            JeZitInCorr = True
            ' When JaarCorr is True the next statement raises AangifteTijdvak by one, so the
            ' period loop covers one extra period; it is lowered again after the loop.
            Fase = 2
            'XML-JAAR CORRECTIE?
            If JaarCorr = True Then AangifteTijdvak = AangifteTijdvak + 1

            'Loop tijdvakken
            For W = 0 To AangifteTijdvak - 1
                Fase = 10
                ' A period with TeKorrigerenTV(W) zero or negative produces no output at all; the
                ' value 4 also changes how employee totals are compared further down.
                If TeKorrigerenTV(W) <= 0 Then Continue For
                Fase = 12
                LTe = "Correctie tijdvak " & LaTV(W, 0) & " tm " & LaTV(W, 1)
                ' Progress text is added to LL only when LaSerie is False; in a series run this
                ' and every later message is skipped.
                If LaSerie = False Then LL.Items.Add(LTe)

                Fase = 149
                ' X is rebuilt as the line buffer for every element. The number of leading tabs
                ' sets the nesting: two for TijdvakCorrectie, three for its direct children, five
                ' for collective fields and six inside Wgf.
                X = vbTab & vbTab
                X = X & "<TijdvakCorrectie>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 16
                ' Reorders the start date from day-month-year to year-month-day. It takes the last
                ' four characters, then characters 4 and 5, then the first two, so a ten-character
                ' value like 15-03-YYYY becomes YYYY-03-15; any other layout gives a wrong date
                ' string.
                Oude = Strings.Right(LaTV(W, 0), 4) & "-" & Mid(LaTV(W, 0), 4, 2) & "-" & Strings.Left(LaTV(W, 0), 2)
                X = vbTab & vbTab & vbTab
                X = X & "<DatAanvTv>" & Oude & "</DatAanvTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 18
                ' Same reordering for the period end date in LaTV(W, 1).
                Oude = Strings.Right(LaTV(W, 1), 4) & "-" & Mid(LaTV(W, 1), 4, 2) & "-" & Strings.Left(LaTV(W, 1), 2)
                X = vbTab & vbTab & vbTab
                X = X & "<DatEindTv>" & Oude & "</DatEindTv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 20
                X = vbTab & vbTab & vbTab
                X = X & "<CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 22
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' The collective totals all use first index 1 with employee index 0; the employee
                ' loops below use the employee number EN in that position instead.
                X = X & "<TotLnLbPh>" & MooiIntGetal(LnLbPh(1, 0, W)) & "</TotLnLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 24
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotLnSV>" & MooiIntGetal(LnSV(1, 0, W)) & "</TotLnSV>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 30
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' PrLnUFO is always written as the literal 0, whatever the PrUFO array holds.
                X = X & "<PrLnUFO>0</PrLnUFO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 33
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<IngLbPh>" & MooiIntGetal(IngLbPh(1, 0, W)) & "</IngLbPh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 36
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHPubUitk>" & MooiIntGetal(EHPublUitk(1, W)) & "</EHPubUitk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 36
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHLnBestKar>" & MooiIntGetal(EHlnBestKar(1, W)) & "</EHLnBestKar>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 42
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHLnNat>" & MooiIntGetal(EHLnNat(1, W)) & "</EHLnNat>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 44
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHFeest>" & MooiIntGetal(EHFeest(1, W)) & "</EHFeest>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 46
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHBmVerg>" & MooiIntGetal(EHBmVerg(1, W)) & "</EHBmVerg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 48
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHGebrAuto>" & MooiIntGetal(EHGebrAuto(1, W)) & "</EHGebrAuto>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 50
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EHVUT>" & MooiIntGetal(EHVUT(1, W)) & "</EHVUT>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 51
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<EhOvsFrfWrkkstrg>" & MooiIntGetal(EHwerk(1, W)) & "</EhOvsFrfWrkkstrg>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 52
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PsehHgLn>" & MooiIntGetal(PsehHgLn(1, W)) & "</PsehHgLn>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 56
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<AVZeev>" & MooiIntGetal(AVZeev(1, W)) & "</AVZeev>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 58

                Fase = 60
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<VrlAVSO>" & MooiIntGetal(VrlAVSO(1, W)) & "</VrlAVSO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 62
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PrWAOAof>" & MooiIntGetal(PrWAOAof(1, 0, W)) & "</PrWAOAof>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 64
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotPrWgaWhk>" & MooiIntGetal(PrWgaWhk(1, 0, W)) & "</TotPrWgaWhk>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 93
                ' Int truncates before the test, so an amount of 0.75 counts as zero here. A
                ' positive PrUFO writes only PrUFO and skips both PrAWF and every Wgf block for
                ' this period.
                If Int(PrUFO(1, 0, W)) > 0 Then
                    Fase = 931
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<PrUFO>" & MooiIntGetal(PrUFO(1, 0, W)) & "</PrUFO>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    Oude = "UFO premie gesignaleerd. AWF en WGF worden overgeslagen!!!"
                    If LaSerie = False Then LL.Items.Add(Oude)
                ElseIf Int(PrAwf(1, 0, W)) = 0 And WgfSrTeller = 0 Then
                    ' No AWF premium and no sector/risk codes: neither PrAWF nor any Wgf block is
                    ' written, and no error is raised.
                    Fase = 931
                ElseIf WgfSrTeller = 0 Then
                    ' Reached only when PrAwf truncates to a nonzero value while WgfSrTeller is 0.
                    ' The premium has no sector code to go with it, so FataalFout is set and PrAWF
                    ' is not written.
                    Fase = 932
                    LTe = "GEEN SECTOR/RISICOGROEP EN WEL PREMIE AWF (WE). DEZE AANGIFTE WORDT AFGEKEURD."
                    If LaSerie = False Then LL.Items.Add(LTe)
                    FataalFout = True
                    Pft = Pft + 1
                    ' Pft counts every error, but PrFouten stores only the first 20 messages;
                    ' later errors raise the count without storing their text.
                    If Pft <= 20 Then PrFouten(Pft) = "XmlCorr " & LTe
                    Me.Refresh()
                Else
                    Fase = 94
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<PrAWF>" & MooiIntGetal(PrAwf(1, 0, W)) & "</PrAWF>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 96
                    Fase = 100
                    'Also prwgf = 0 and grwgf = 0 LATER AANGIFTE
                    For V = 1 To WgfSrTeller
                        ' Decides per sector/risk code V whether a Wgf block is written. The tests
                        ' run in order: any nonzero amount for V; V = 3 with slots 1 and 2
                        ' entirely zero; a next code with a different risk group whose PrWgf
                        ' truncates to zero; or a single code.
                        AlFout = False
                        If Int(GrWgf(1, 0, W, V)) <> 0 Or Int(PrWgf(1, 0, W, V)) <> 0 Then
                            AlFout = True
                            'Om de 2 branches WGA niet te laten voorkomen
                        ElseIf V = 3 Then
                            ' Slot 3 gets a zero-amount block of its own only when slots 1 and 2
                            ' hold nothing at all; these four tests compare the raw values without
                            ' Int.
                            If GrWgf(1, 0, W, 1) = 0 And PrWgf(1, 0, W, 1) = 0 And GrWgf(1, 0, W, 2) = 0 And PrWgf(1, 0, W, 2) = 0 Then
                                AlFout = True
                            End If
                            'Niet identieke alleen voor VZP
                        ElseIf sectRisCode(V + 1) <> "" And Val(Strings.Right(sectRisCode(V), 2)) <> Val(Strings.Right(sectRisCode(V + 1), 2)) And Int(PrWgf(1, 0, W, V + 1)) = 0 Then
                            ' Because And does not short-circuit, sectRisCode(V + 1) and PrWgf at
                            ' slot V + 1 are read on every pass, including V = WgfSrTeller, so
                            ' both arrays need a slot beyond WgfSrTeller. Example: two codes
                            ' ending in 01 and 02, with slot 2's PrWgf truncating to 0, still
                            ' gives V = 1 a block.
                            AlFout = True
                        ElseIf WgfSrTeller = 1 Then
                            ' With only one code, its block is always written, even when both
                            ' amounts are zero.
                            AlFout = True
                        End If
                        If AlFout Then
                            ' WgfAanwezig is declared once per call and never cleared between
                            ' periods. After any period writes a Wgf block, later periods skip the
                            ' fallback loop below.
                            WgfAanwezig = True
                            X = vbTab & vbTab & vbTab & vbTab & vbTab
                            X = X & "<Wgf>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            ' The first three characters of the code give the sector and the last
                            ' two the risk group. A five-character code 05202 gives sector 52 and
                            ' risk group value 2.
                            I = ConvertToInt32(Strings.Left(sectRisCode(V), 3))
                            Oude = DoubleToString(Val(Strings.Right(sectRisCode(V), 2)))

                            Fout = 0
                            ' A sector outside the listed set always gets risk group 1. For the
                            ' listed sectors other than 52, a group above 2 is fatal. Sector 52 is
                            ' in the set but has no range test, so its group passes as read.
                            If I <> 1 And I <> 3 And I <> 9 And I <> 33 And I <> 52 And I <> 54 And I <> 56 And I <> 64 And I <> 67 Then
                                Oude = "1"
                            ElseIf I = 1 And Val(Oude) > 2 Then
                                Fout = I
                            ElseIf I = 3 And Val(Oude) > 2 Then
                                Fout = I
                            ElseIf I = 9 And Val(Oude) > 2 Then
                                Fout = I
                            ElseIf I = 33 And Val(Oude) > 2 Then
                                Fout = I
                            ElseIf I = 54 And Val(Oude) > 2 Then
                                Fout = I
                            ElseIf I = 56 And Val(Oude) > 2 Then
                                Fout = I
                            ElseIf I = 64 And Val(Oude) > 2 Then
                                Fout = I
                            ElseIf I = 67 And Val(Oude) > 2 Then
                                Fout = I
                            End If
                            ' The error is recorded but the Wgf block is still written, including
                            ' the out-of-range RisGrp value.
                            If Fout > 0 Then
                                LTe = "FATAAL: RISICOGROEP > 2 BIJ SECTOR " & IntegerToString(I)
                                If LaSerie = False Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft = Pft + 1
                                If Pft <= 20 Then PrFouten(Pft) = LTe
                            End If

                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X = X & "<RisGrp>" & Oude & "</RisGrp>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            Fase = 76
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            ' PrLnWgf carries the GrWgf amount and PrWgf the premium, both for
                            ' this period and slot V with employee index 0.
                            X = X & "<PrLnWgf>" & MooiIntGetal(GrWgf(1, 0, W, V)) & "</PrLnWgf>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            Fase = 78
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X = X & "<PrWgf>" & MooiIntGetal(PrWgf(1, 0, W, V)) & "</PrWgf>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            Fase = 80
                            X = vbTab & vbTab & vbTab & vbTab & vbTab
                            X = X & "</Wgf>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                        Else
                            Oude = ""
                        End If
                    Next
                    'Als er geen gegevens zijn, toch 1 loopen voor de Awf
                    If WgfAanwezig = False Then
                        ' Fallback run when the first pass wrote nothing. Slot 3 qualifies
                        ' unconditionally, and a differing next code qualifies without the PrWgf
                        ' test. Two codes with the same risk group and zero amounts still yield no
                        ' block.
                        For V = 1 To WgfSrTeller
                            AlFout = False
                            If Int(GrWgf(1, 0, W, V)) <> 0 Or Int(PrWgf(1, 0, W, V)) <> 0 Then
                                AlFout = True
                                'Om de 2 branches WGA niet te laten voorkomen
                            ElseIf V = 3 Then
                                AlFout = True
                                'Niet identieke alleen voor VZP
                            ElseIf sectRisCode(V + 1) <> "" And Val(Strings.Right(sectRisCode(V), 2)) <> Val(Strings.Right(sectRisCode(V + 1), 2)) Then
                                AlFout = True
                            ElseIf WgfSrTeller = 1 Then
                                AlFout = True
                            End If
                            If AlFout Then
                                X = vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "<Wgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()

                                ' Same sector and risk group handling as in the first pass, so a
                                ' change to the allowed sectors has to be made in both copies.
                                I = ConvertToInt32(Strings.Left(sectRisCode(V), 3))
                                Oude = DoubleToString(Val(Strings.Right(sectRisCode(V), 2)))

                                Fout = 0
                                If I <> 1 And I <> 3 And I <> 9 And I <> 33 And I <> 52 And I <> 54 And I <> 56 And I <> 64 And I <> 67 Then
                                    Oude = "1"
                                ElseIf I = 1 And Val(Oude) > 2 Then
                                    Fout = I
                                ElseIf I = 3 And Val(Oude) > 2 Then
                                    Fout = I
                                ElseIf I = 9 And Val(Oude) > 2 Then
                                    Fout = I
                                ElseIf I = 33 And Val(Oude) > 2 Then
                                    Fout = I
                                ElseIf I = 54 And Val(Oude) > 2 Then
                                    Fout = I
                                ElseIf I = 56 And Val(Oude) > 2 Then
                                    Fout = I
                                ElseIf I = 64 And Val(Oude) > 2 Then
                                    Fout = I
                                ElseIf I = 67 And Val(Oude) > 2 Then
                                    Fout = I
                                End If
                                If Fout > 0 Then
                                    LTe = "FATAAL: RISICOGROEP > 2 BIJ SECTOR " & IntegerToString(I)
                                    If LaSerie = False Then LL.Items.Add(LTe)
                                    FataalFout = True
                                    Pft = Pft + 1
                                    If Pft <= 20 Then PrFouten(Pft) = LTe
                                End If

                                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "<RisGrp>" & Oude & "</RisGrp>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()

                                Fase = 76
                                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "<PrLnWgf>" & MooiIntGetal(GrWgf(1, 0, W, V)) & "</PrLnWgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()

                                Fase = 78
                                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "<PrWgf>" & MooiIntGetal(PrWgf(1, 0, W, V)) & "</PrWgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()

                                Fase = 80
                                X = vbTab & vbTab & vbTab & vbTab & vbTab
                                X = X & "</Wgf>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                            Else
                                Oude = ""
                            End If
                        Next
                    End If
                End If

                Fase = 82
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' From here the fields are written whichever UFO/AWF/WGF branch ran, including the
                ' fatal one.
                X = X & "<IngBijdrZvw>" & MooiIntGetal(BijdrZvw(1, 0, W)) & "</IngBijdrZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 82
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotWghZvw>" & MooiIntGetal(WghZvw(1, 0, W)) & "</TotWghZvw>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()


                Fase = 84
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PkAgh>" & MooiIntGetal(PkA(1, 0, W)) & "</PkAgh>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                ' PkNwArbvOudWn is filled from the Pk50 array.
                X = X & "<PkNwArbvOudWn>" & MooiIntGetal(Pk50(1, 0, W)) & "</PkNwArbvOudWn>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()


                Fase = 86
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<TotTeBet>" & MooiIntGetal(TotTeBet(1, W)) & "</TotTeBet>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 90
                X = vbTab & vbTab & vbTab
                ' Closes the collective block before any employee-level output for this period is
                ' written.
                X = X & "</CollectieveAangifte>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 100
                ' First employee pass. It handles employees whose totals changed but who are not
                ' yet marked in EmpsDone. WghZvw is not in these sums, so a change only there is
                ' left to the second pass.
                For Lnn = 1 To EmpLaatste
                    Fase = 102
                    EN = ConvertToInt32(EmpDex(Lnn))
                    ' Sums the current values (first index 1) of the listed premiums plus PrWgf
                    ' slots 1 to 3 for employee EN; the next block builds the same sum from the
                    ' earlier values (index 0).
                    TotLiPhVerz = IngLbPh(1, EN, W) + PrWAOAof(1, EN, W) + PrWgaWhk(1, EN, W) + PrAwf(1, EN, W) + BijdrZvw(1, EN, W)
                    For V = 1 To 3
                        TotLiPhVerz = TotLiPhVerz + PrWgf(1, EN, W, V)
                    Next

                    Fase = 104
                    TotLiPhVerzVorAang = IngLbPh(0, EN, W) + PrWAOAof(0, EN, W) + PrWgaWhk(0, EN, W) + PrAwf(0, EN, W) + BijdrZvw(0, EN, W)
                    For V = 1 To 3
                        TotLiPhVerzVorAang = TotLiPhVerzVorAang + PrWgf(0, EN, W, V)
                    Next

                    Fase = 105
                    'Geval verz gedetailleerde loonheffing
                    If TeKorrigerenTV(W) <> 4 Then
                        ' Outside mode 4, equal premium totals fall back to comparing LnLbPh plus
                        ' LnSV. New 5000 against earlier 4800 still counts as a change even if the
                        ' premium sums were both 1000.
                        If TotLiPhVerz = TotLiPhVerzVorAang Then
                            TotLiPhVerz = LnLbPh(1, EN, W) + LnSV(1, EN, W)
                            TotLiPhVerzVorAang = LnLbPh(0, EN, W) + LnSV(0, EN, W)
                        End If
                    End If

                    Fase = 106
                    If TotLiPhVerz <> TotLiPhVerzVorAang Then
                        EmpT = Lnn
                        ' EmpT is set before LeesEmpStam, so that call works on the employee at
                        ' position Lnn.
                        If EmpsDone(ConvertToInt32(EmpDex(Lnn))) = False Then
                            'Inkverh al aanwezig maar uit/in dienst vervroegd....
                            JeZitInCorr = False
                            LeesEmpStam()
                            UfoTe = False
                            ' A nonzero current total always leads to a correction. At zero, the
                            ' date test below decides; the inner check on UfoTe is always True
                            ' there, since it was just set False.
                            If TotLiPhVerz <> 0 Then
                                UfoTe = True
                            Else
                                Fase = 210
                                If UfoTe = False Then
                                    Fase = 220
                                    TotAls = True
                                    ' DateDiff in minutes from the period end to Emp(14); a
                                    ' positive result means Emp(14) lies after the period end,
                                    ' which excludes the employee.
                                    Getal = DateDiff("n", CDatum(LaTV(W, 1), "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                                    If Getal > 0 Then TotAls = False
                                    'Eind Arbeidsverhouding is gevuld
                                    Fase = 230
                                    If TotAls = True Then
                                        If IsDatum(Emp(19)) Then
                                            ' If Emp(19) holds a date earlier than the period
                                            ' start, the employee is excluded too. So only Emp(14)
                                            ' not after the period end, together with Emp(19)
                                            ' empty or not before the start, passes.
                                            Getal = DateDiff("n", CDatum(LaTV(W, 0), "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                                            If Getal < 0 Then TotAls = False
                                        End If
                                    End If
                                    'In en uit dienst vervroegd en vertraagd
                                    Fase = 240
                                    If TotAls = True Then UfoTe = True
                                End If
                            End If
                            If UfoTe Then
                                Fase = 108
                                'kan een aanpassing zijn
                                LTe = "Initiele Correctie van " & EmpDex(Lnn)
                                If LaSerie = False Then LL.Items.Add(LTe)
                                Fase = 6611
                                ' LaInkVerhInit runs before LaNominatief for the same period W;
                                ' the pair is called in this order in every branch of this method.
                                LaInkVerhInit(W)
                                Fase = 6622
                                LaNominatief(W)
                            End If
                        End If
                    End If
                    ' Runs after each employee whether or not anything was added, moving LL's
                    ' selection to its last item.
                    LL.SelectedIndex = LL.Items.Count - 1
                Next


                Fase = 100
                ' Second employee pass. It runs with JeZitInCorr True and adds WghZvw to both
                ' sums, so a difference only in WghZvw is picked up here and not in the first
                ' pass.
                For Lnn = 1 To EmpLaatste

                    Fase = 102
                    EN = ConvertToInt32(EmpDex(Lnn))
                    ' EmpNr takes the first four characters of the EmpDex entry, while EN converts
                    ' the whole entry.
                    EmpNr = Strings.Left(EmpDex(Lnn), 4)
                    TotLiPhVerz = IngLbPh(1, EN, W) + PrWAOAof(1, EN, W) + PrWgaWhk(1, EN, W) + PrAwf(1, EN, W) + BijdrZvw(1, EN, W) + WghZvw(1, EN, W)
                    For V = 1 To 3
                        TotLiPhVerz = TotLiPhVerz + PrWgf(1, EN, W, V)
                    Next

                    Fase = 104
                    TotLiPhVerzVorAang = IngLbPh(0, EN, W) + PrWAOAof(0, EN, W) + PrWgaWhk(0, EN, W) + PrAwf(0, EN, W) + BijdrZvw(0, EN, W) + WghZvw(0, EN, W)
                    For V = 1 To 3
                        TotLiPhVerzVorAang = TotLiPhVerzVorAang + PrWgf(0, EN, W, V)
                    Next

                    Fase = 105
                    'geval verz gedetailleerde loonheffing
                    If TeKorrigerenTV(W) <> 4 Then
                        If TotLiPhVerz = TotLiPhVerzVorAang Then
                            TotLiPhVerz = LnLbPh(1, EN, W) + LnSV(1, EN, W)
                            TotLiPhVerzVorAang = LnLbPh(0, EN, W) + LnSV(0, EN, W)
                        End If
                    End If
                    'this is correctie terwijl correctie weer uit zou moeten staan.....
                    Fase = 106
                    JeZitInCorr = True
                    If TotLiPhVerz <> TotLiPhVerzVorAang Then
                        Fase = 108
                        'kan een aanpassing zijn
                        LTe = "Correctie van " & EmpDex(Lnn)
                        If LaSerie = False Then LL.Items.Add(LTe)
                        EmpT = Lnn
                        LeesEmpStam()
                        ' Only employees already marked in EmpsDone are written here when totals
                        ' differ; the others in that situation were handled in the first pass.
                        If EmpsDone(ConvertToInt32(EmpDex(Lnn))) = True Then
                            Fase = 6611
                            LaInkVerhInit(W)
                            Fase = 6622
                            LaNominatief(W)
                        End If
                    ElseIf TeKorrigerenTV(W) = 4 Then
                        Fase = 110
                        EmpT = Lnn
                        LeesEmpStam()
                        UfoTe = False
                        EN = ConvertToInt32(EmpDex(Lnn))
                        'Dubbel
                        If EN = 128 Then Oude = ""
                        TotLiPhVerz = 0
                        ' Repeats the current-value sum built at the start of this pass; with no
                        ' fallback in mode 4, UfoTe depends only on whether that total is nonzero.
                        TotLiPhVerz = IngLbPh(1, EN, W) + PrWAOAof(1, EN, W) + PrWgaWhk(1, EN, W) + PrAwf(1, EN, W) + BijdrZvw(1, EN, W) + WghZvw(1, EN, W)
                        For V = 1 To 3
                            TotLiPhVerz = TotLiPhVerz + PrWgf(1, EN, W, V)
                        Next
                        If TotLiPhVerz <> 0 Then UfoTe = True
                        Fase = 210
                        'Einde: CorrOpw/Correctie OPW. Als nog geen controle dan onderdrukt. Anders UfoTe controle
                        'Einde: UfoTe=true: correctie op bron TE DOEN
                        If UfoTe = False Then
                            Fase = 220

                            TotAls = True
                            ' Same date test as in the first pass: Emp(14) after the period end,
                            ' or an Emp(19) date before the period start, keeps UfoTe False.
                            Getal = DateDiff("n", CDatum(LaTV(W, 1), "00/00/0000"), CDatum(Emp(14), "00/00/0000"))
                            If Getal > 0 Then TotAls = False
                            'Eind Arbeidsverhouding is gevuld
                            Fase = 230
                            If TotAls = True Then
                                If IsDatum(Emp(19)) Then
                                    Getal = DateDiff("n", CDatum(LaTV(W, 0), "00/00/0000"), CDatum(Emp(19), "00/00/0000"))
                                    If Getal < 0 Then TotAls = False
                                End If
                            End If

                            Fase = 240
                            If TotAls = True Then UfoTe = True
                        End If

                        Fase = 300
                        If UfoTe Then
                            Fase = 310
                            LTe = EmpDex(EmpT) & " Wordt gecorrigeerd/aangegeven in dit tijdvak"
                            ' In a single-line If the part after the colon belongs to Then, so
                            ' Refresh runs only when LaSerie is False.
                            If LaSerie = False Then LL.Items.Add(LTe) : Refresh()
                            Fase = 312
                            LaInkVerhInit(W)
                            Fase = 314
                            LaNominatief(W)
                        Else
                            Fase = 320
                            ' An employee not written in this period is still logged when LaSerie
                            ' is False.
                            LTe = EmpDex(EmpT) & " Wordt niet gecorr. aangegeven in dit tijdvak"
                            If LaSerie = False Then LL.Items.Add(LTe)
                        End If
                    End If
                Next

                Fase = 91

                ' Writes one withdrawal element per slot from 1 to IntrekTeller(W); the Do loop
                ' runs exactly that many times because the count is positive.
                If IntrekTeller(W) > 0 Then
                    V = 0
                    Do
                        V = V + 1
                        Fout = 0
                        ' A slot is skipped when an earlier slot, including slot 0, has the same
                        ' number, SofiNr and PersNr. With slots 1, 2 and 3 where 3 equals 1, only
                        ' 1 and 2 are written.
                        For E = V - 1 To 0 Step -1
                            If IntrekN(W, V) = IntrekN(W, E) And IntrekS(W, V) = IntrekS(W, E) And IntrekP(W, V) = IntrekP(W, E) Then
                                Fout = 1
                            End If
                        Next
                        If Fout = 0 Then
                            Fase = 92
                            X = vbTab & vbTab & vbTab
                            X = X & "<InkomstenverhoudingIntrekking>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            X = vbTab & vbTab & vbTab & vbTab
                            ' NumIV is always written. SofiNr follows only when its text is longer
                            ' than 7 characters, and PersNr only when its numeric value is
                            ' positive, so either or both may be left out.
                            X = X & "<NumIV>" & IntrekN(W, V) & "</NumIV>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            If Len(IntrekS(W, V)) > 7 Then
                                X = vbTab & vbTab & vbTab & vbTab
                                X = X & "<SofiNr>" & IntrekS(W, V) & "</SofiNr>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                            End If
                            If Val(IntrekP(W, V)) > 0 Then
                                X = vbTab & vbTab & vbTab & vbTab
                                X = X & "<PersNr>" & IntrekP(W, V) & "</PersNr>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()

                            End If
                            X = vbTab & vbTab & vbTab
                            X = X & "</InkomstenverhoudingIntrekking>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                        End If
                    Loop Until V = IntrekTeller(W)
                    Fase = 94
                End If


                Fase = 400
                X = vbTab & vbTab
                ' Closes the period element after its withdrawals, so every TijdvakCorrectie holds
                ' its dates, collective block, employee output and withdrawals in that order.
                X = X & "</TijdvakCorrectie>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            Next

            'XML -JAAR CORR
            If JaarCorr = True Then AangifteTijdvak = AangifteTijdvak - 1
            ' These resets run only when the loop finishes without an exception; the catch block
            ' restores neither AangifteTijdvak nor JeZitInCorr.
            JeZitInCorr = False

        Catch ex As Exception
            ' ErModule is filled before ErPres is called, and any exception ends the whole run,
            ' including all periods not yet written.
            ErModule = "PaSaTkp - FrmLog3 - Sub XmlCorr"
            ErPres()
        End Try
    End Sub

End Class
