' Collects the figures for a pension declaration of one employer for the chosen period and writes
' them into shared module-level arrays indexed by (1, employee number, period 0..12), with
' employee slot 0 holding the totals. A first pass over the filtered employee list validates
' sector risk codes, builds each employee's DivCod flag string and hands every slip of the year to
' Optellen under the period its date falls in. The totals are then summed and rounded, and PkA and
' Pk50 are capped at the premiums of each period up to the declared one. A second pass checks
' postcodes and decides which employees are reported. A final loop computes TotTeBet per period,
' and the form then either waits for the user or continues by itself.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm2Log1
    Inherits Form

    ''' <summary>
    ''' Runs every stage in one sequence on the UI thread, refreshing the form between steps so the
    ''' log list LL and the progress bar PB1 show progress. Fase is overwritten before each step, so
    ''' when an exception reaches the Catch block it still holds the number of the last step that
    ''' started. Several checks end the whole application with End instead of returning, so nothing
    ''' after them runs for that input.
    ''' </summary>
    Sub Log1Actief()
        Try
            Dim N As Integer
            Dim DVX, DVY As Double
            Dim X2, X3, TelWerkDat, TX As Integer
            Dim Nax As Double
            Dim SR As String

            Text = "Verzamelen cijfers Pensioenaangifte " + Jaar + "  " + WgNaam
            ' ErIsEenVerz is only set to True further down, for an employee who is flagged insured
            ' and still in service. Pft counts the fatal messages of this run and is the fill
            ' index of PrFouten.
            ErIsEenVerz = False
            Pft = 0

            Fase = 2
            ' Oude serves as a general scratch string for the rest of the routine. Almost every
            ' step overwrites it, so its value only means something right after it is assigned.
            Oude = ("Het maken van een Pensioenaangifte bestaat uit verschillende stadia.")
            Oude += (vbCr)
            Oude += ("Eerst worden alle slips doorgelopen en geteld naar tijdvakken. Als dat klaar is klikt u op Volgende.")
            Oude += (vbCr)
            Oude += ("Kijk voor u VOLGENDE doet altijd eerst naar de regels met hoofdletters in het logboek.")

            label3.Text = Oude
            Oude = ("")

            Fase = 3
            ' Throughout the routine LaTV(p, 0) is used as the first date and LaTV(p, 1) as the
            ' last date of period p, for p from 0 to 12, and AangifteTijdvak is the period being
            ' declared.
            DatAanvTv = LaTV(AangifteTijdvak, 0)
            DatEindTv = LaTV(AangifteTijdvak, 1)
            If JaarCorr Then
                LTe = ("Gekozen tijdvak = Jaarcorrectie")
            Else
                LTe = ("Gekozen tijdvak = " & LaTV(AangifteTijdvak, 0) & " tm " & LaTV(AangifteTijdvak, 1))
            End If

            Fase = 4
            ' When LaSerie is set, most log lines are not added to LL and some message boxes are
            ' skipped; the checks themselves still run and still set their flags.
            If LaSerie Then
                'NIKS
            Else
                LL.Items.Add(LTe)
            End If

            Fase = 6
            LeesEmpDex()
            For W = 1 To EmpLaatste
                ' Only the first four characters of each index entry are kept. These form the
                ' employee number that later becomes EN, the second index of all per-employee
                ' arrays.
                EmpDex(W) = Strings.Left(EmpDex(W), 4)
            Next

            ' Filters the employee list into a local array and then copies it back over EmpDex, so
            ' every later loop only sees the employees that are kept. The local array has room for
            ' 10000 entries.
            Dim EmpDexEind(10000) As String
            Dim EmpLaEind = 0
            For W = 1 To EmpLaatste
                EmpNr = EmpDex(W)
                ' LeesEmpStam reads the employee named by EmpNr into Emp, so EmpNr must be set
                ' first; the same pattern repeats in both employee loops.
                LeesEmpStam()
                Dim Overslaan As Boolean = False
                ' An employee with a 1 at position 12 of Emp(58) and an empty Emp(2) or Emp(6) is
                ' logged as anonymous and left out. The same position-12 flag also suppresses the
                ' postcode error in the second pass.
                If Mid(Emp(58), 12, 1) = "1" AndAlso (Trim(Emp(2)) = "" Or Trim(Emp(6)) = "") Then
                    Overslaan = True
                End If
                If Overslaan Then
                    LL.Items.Add("Overgeslagen Anoniem " & EmpDex(W))
                ElseIf (sociaalInformatie.nietMeenemenOlp = 1) Then

                    ' Employees whose sociaalInformatie.nietMeenemenOlp equals 1 after LeesEmpStam
                    ' are logged and left out as well.
                    LL.Items.Add("Staat op uitzonderen " & EmpDex(W))

                Else
                    EmpLaEind = EmpLaEind + 1
                    EmpDexEind(EmpLaEind) = EmpDex(W)
                End If
            Next

            For W = 1 To EmpLaEind
                EmpDex(W) = EmpDexEind(W)
            Next
            ' EmpLaatste now counts only the kept employees. The three entries after the last are
            ' cleared, so numbers left over from the longer unfiltered list do not remain directly
            ' behind the end.
            EmpLaatste = EmpLaEind
            EmpDex(EmpLaatste + 1) = ""
            EmpDex(EmpLaatste + 2) = ""
            EmpDex(EmpLaatste + 3) = ""

            Fase = 7
            WerkGeverSorteer(True)

            PB1.Minimum = 0
            ' The bar is sized for two steps per employee (one in each employee loop) plus a fixed
            ' number of single steps; for 50 employees Maximum is 118. Every increment checks
            ' Value against Maximum, so a miscount can never push it past the end.
            PB1.Maximum = EmpLaatste * 2 + 18
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If

            Fase = 6002
            TellerNul()

            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If

            Fase = 6010
            ' Adds the product code from column 25 of each of the nine reservation rows to
            ' ProductCode, but only codes longer than four characters after trimming and only when
            ' the code is not already in the list.
            LeesReserveringen(WgNr)
            For R = 1 To 9
                If Len(Trim(ResStam(R, 25))) > 4 Then
                    Fout = 0
                    ' Fout is used here as a found flag: a linear scan over
                    ' ProductCode(1..PCodelaatste) sets it to 1 on any exact match, which keeps
                    ' duplicates out.
                    For P = 1 To PCodelaatste
                        If ProductCode(P) = Trim(ResStam(R, 25)) Then
                            Fout = 1
                        End If
                    Next

                    If Fout = 0 Then
                        PCodelaatste = PCodelaatste + 1
                        ProductCode(PCodelaatste) = Trim(ResStam(R, 25))
                        LL.Items.Add("Uit Reserv: " & Trim(ResStam(R, 25)))
                    End If
                End If
            Next

            Fase = 6020
            ' SRcodeWG is cleared first so that it stays empty when no block carries a usable
            ' sector risk code.
            SRcodeWG = ""
            ' WG is read in blocks of 30 entries. W runs 350, 380, ... 620, so the tag checked is
            ' at 352, 382, ... 622, and the SRCODE text is looked for at W + 28.
            For W = 350 To 620 Step 30
                If WG(W + 2) = "WNSWA*" Then
                    Dim I2 As Int32 = InStr(WG(W + 28), "SRCODE=")
                    If I2 > 0 Then
                        ' The text is padded with five spaces so that Mid always returns five
                        ' characters, even when the code is cut short; the five characters after
                        ' the seven-character key SRCODE= are taken. A value of 100 or less by Val
                        ' counts as no code, and the scan goes on with the next block.
                        SRcodeWG = (Mid(WG(W + 28) & "     ", I2 + 7, 5))
                        If Val(SRcodeWG) <= 100 Then
                            SRcodeWG = ""
                        Else
                            ' The first three characters give the sector number I2 and the last
                            ' two the risk group, held in Oude. For example, a code ending in 03
                            ' has risk group 3.
                            Oude = Strings.Right(SRcodeWG, 2)
                            I2 = ConvertToInt32(Strings.Left(SRcodeWG, 3))
                            Fout = 0
                            ' Only the listed sectors are checked. For those, a risk group above 2
                            ' is fatal, except sector 52, where only groups 10 and 11 pass. For
                            ' any other sector Oude is set to 1 and Fout stays 0, so no error is
                            ' raised.
                            If (I2 <> 1) And (I2 <> 3) And (I2 <> 9) And (I2 <> 33) And (I2 <> 52) And (I2 <> 54) And (I2 <> 56) And (I2 <> 64) And (I2 <> 67) Then
                                Oude = "1"
                            ElseIf I2 = 1 And (Val(Oude)) > 2 Then
                                Fout = I2
                            ElseIf I2 = 3 And (Val(Oude)) > 2 Then
                                Fout = I2
                            ElseIf I2 = 9 And (Val(Oude)) > 2 Then
                                Fout = I2
                            ElseIf I2 = 33 And (Val(Oude)) > 2 Then
                                Fout = I2
                            ElseIf I2 = 52 Then
                                If (Val(Oude) < 10) Or (Val(Oude)) > 11 Then
                                    Fout = I2
                                End If
                            ElseIf I2 = 54 And (Val(Oude)) > 2 Then
                                Fout = I2
                            ElseIf I2 = 56 And (Val(Oude)) > 2 Then
                                Fout = I2
                            ElseIf I2 = 64 And (Val(Oude)) > 2 Then
                                Fout = I2
                            ElseIf I2 = 67 And (Val(Oude)) > 2 Then
                                Fout = I2
                            End If
                            ' A fatal result is logged, sets FataalFout and adds one to Pft.
                            ' PrFouten keeps only the first 20 messages, while Pft keeps counting
                            ' past that.
                            If Fout > 0 Then
                                LTe = ("FATAAL: RISICOGROEP > 2 BIJ SECTOR " & I2)
                                If LaSerie Then
                                    'Niks.
                                Else
                                    LL.Items.Add(LTe)
                                End If

                                FataalFout = True
                                Pft = Pft + 1
                                If Pft <= 20 Then
                                    PrFouten(Pft) = LTe
                                End If
                            End If
                            ' The scan stops at the first block whose code is above 100, whether
                            ' or not it passed the check, so later blocks are not examined.
                            Exit For
                        End If
                    End If
                End If
            Next W

            Fase = 6030
            ' Main pass: for each kept employee, reads slips and master data, validates them,
            ' builds the DivCod flag string for the declared period and accumulates every slip.
            For W = 1 To EmpLaatste
                EmpT = W
                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                    Refresh()
                End If

                Oude = ("openslip")
                EmpNr = Strings.Left(EmpDex(EmpT), 4)
                EN = ConvertToInt32(EmpNr)
                ' LeesSlipFile loads the slip index into lsf. LEEG in lsf(1, 1) means the employee
                ' has no slips; this is recorded in Dmimo, and the slip loop below is then
                ' skipped.
                LeesSlipFile(WgNr, EmpNr)
                Dim Dmimo As Boolean
                If lsf(1, 1) = "LEEG" Then
                    Dmimo = True
                Else
                    Dmimo = False
                End If

                LeesEmpStam()

                Fase = 1561
                ' The dates in Emp(14) and Emp(19) are stored per employee number. Emp(19) is only
                ' copied when it is a valid date.
                DIDEmp(EN) = Emp(14)
                If IsDate(Emp(19)) Then
                    DUDEmp(EN) = Emp(19)
                End If

                Fase = 156
                ' Employees with an empty Emp(37) are not checked. For all others, trimmed Emp(37)
                ' joined with trimmed Emp(9) is compared against every combination recorded
                ' earlier in SofIV and must not match any of them.
                If Trim(Emp(37)) = "" Then
                Else
                    SofIVlaatste = SofIVlaatste + 1
                    SofIV(SofIVlaatste) = Trim(Emp(37)) + Trim(Emp(9))
                    For S = 1 To SofIVlaatste - 1
                        If SofIV(S) = SofIV(SofIVlaatste) Then
                            Oude = "Sofi en NumIV zijn niet uniek: Wn" & EmpDex(EmpT) & " - " & SofIV(SofIVlaatste)    'slack 271
                            Oude += (vbCr)
                            Oude += ("Dit sofinummer met NumIV (tab Fiscaal) komt 2 keer voor en dat mag niet.")
                            Oude += (vbCr)
                            Oude += ("Ga naar menu Extra > Lijst Verjaardagen en print een lijst op volgorde van sofinummer.")
                            Oude += (vbCr)
                            Oude += ("Kijk daar welke werknemer dubbel voorkomt.")
                            Oude += (vbCr)
                            Oude += (vbCr)
                            Oude += ("Lukt dat niet: Noteer de fout en neem contact op met de helpdesk")   'slack 271
                            Oude += (vbCr)
                            Oude += ("Het programma wordt beeindigd.")
                            MessKop = ("Uniciteitsprobleem")
                            MessBody = Oude
                            ' A duplicate shows an error, closes the form and then ends the whole
                            ' application with End, so nothing after this point runs for any
                            ' employee.
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.Close() 'slack 27: Persoon staat 2 keer met hetzelfde sofinummer in de eenheid en dat mag niet.
                            End
                        End If
                    Next
                End If

                Fase = 161
                ' Dmiud(D) becomes True for each period D in which the Emp(14) or Emp(19) date
                ' falls strictly between the period's first and last date. A date on the first or
                ' last day itself does not count. When Emp(14) or the period dates are not valid
                ' dates, every flag stays False.
                For D = 0 To 12
                    Dmiud(D) = False
                Next

                Fase = 163
                For D = 0 To 12
                    If IsDate(LaTV(D, 1)) And IsDate(LaTV(D, 0)) And IsDate(Emp(14)) Then
                        ErBnaam = EmpNr
                        If CDatum(Emp(14), "00/00/0000") > CDatum(LaTV(D, 0), "00/00/0000") And CDatum(Emp(14), "00/00/0000") < CDatum(LaTV(D, 1), "00/00/0000") Then
                            Dmiud(D) = True
                        End If
                        If (Emp(19) <> "00/00/0000") And IsDate(Emp(19)) Then
                            If CDatum(Emp(19), "00/00/0000") > CDatum(LaTV(D, 0), "00/00/0000") And CDatum(Emp(19), "00/00/0000") < CDatum(LaTV(D, 1), "00/00/0000") Then
                                Dmiud(D) = True
                            End If
                        End If
                    End If
                Next

                Fase = 167
                ' DatPeil is the reference date for the age: the last day of the declared period,
                ' or the Emp(19) date when that falls earlier. If Emp(19) lies 16 days before the
                ' period end, DVX is 16 and DatPeil becomes the Emp(19) date. If it lies after the
                ' end, DVX is negative and the period end is kept.
                Dim DatPeil As String = LaTV(AangifteTijdvak, 1)
                If IsDatum(Emp(19)) Then
                    DVX = DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(DatPeil, "00/00/0000"))
                    If DVX > 0 Then
                        DatPeil = Emp(19)
                    End If
                End If

                Fase = 168
                ' Leeftijd is computed here from Emp(10) at DatPeil but is overwritten by each
                ' slip in the slip loop. LftInMnd, the age in months, is what the insurance flags
                ' below compare with AowInMnts.
                Leeftijd = LeeftijdEindMaand(Emp(10), DatPeil)

                Fase = 169
                LftInMnd = AgeInMnd(CDatum(Emp(10), "00/00/0000"), CDatum(DatPeil, "00/00/0000"))

                Fase = 170
                ' Positions 11 to 20 of Emp(94) switch on the WG blocks that can carry a sector
                ' risk code. Position D maps to tag index (D - 1) * 30 + 52, so D = 11 gives tag
                ' 352 and code text 378, the same entries the employer-level scan reads. A block
                ' counts only when its tag is WNSWA* and the entry before the tag is J.
                For D = 11 To 20
                    If Mid(Emp(94), D, 1) = "1" Then
                        N = (D - 1) * 30 + 52
                        If WG(N) = ("WNSWA*") AndAlso (WG(N - 1) = ("J")) Then
                            Oude = WG(N + 26)
                            If Strings.Left(Oude, 6) = "SRCODE" Then
                                SRcodeWG = (Strings.Right(Oude, 5))
                                SR = SRcodeWG
                                N = -1
                                ' Looks the code up in sectRisCode(0..WgfSrTeller); a match ends
                                ' the search. Otherwise, once N passes WgfSrTeller, the code is
                                ' appended at WgfSrTeller + 1. The counter is capped at 3, so a
                                ' fourth distinct code overwrites slot 3 instead of growing the
                                ' list.
                                Do
                                    Fase = 303
                                    N = N + 1
                                    If N > WgfSrTeller Then
                                        Fase = 304
                                        WgfSrTeller = WgfSrTeller + 1
                                        Fase = 305
                                        If WgfSrTeller > 3 Then WgfSrTeller = 3
                                        Fase = 306
                                        sectRisCode(WgfSrTeller) = SR
                                        If LaSerie Then
                                            'Niks
                                        Else
                                            LL.Items.Add("SectorRisico " + SR)
                                        End If

                                        ' When the second distinct code differs from the first in
                                        ' its first three characters, AllTheWay is cleared, which
                                        ' stops the automatic continuation at the end of this
                                        ' routine. A message is shown unless LaSerie is set. Codes
                                        ' that differ only in their last two characters do not
                                        ' trigger this.
                                        If WgfSrTeller = 2 AndAlso Strings.Left(sectRisCode(1), 3) <> Strings.Left(sectRisCode(2), 3) Then

                                            'De onderstaande regel is verplaatst vanuit frm4
                                            'Er mogen naast WG-delen > 10000 maximaal de eerste twee cijfers van de SR verschillen.

                                            AllTheWay = False 'dit veroorzaakt dat op end op dit punt het programma wordt gestopt.

                                            If Not LaSerie Then
                                                MessageBox.Show("Tweede Sector aangetroffen.")
                                            End If
                                        End If
                                        Fase = 307
                                        Exit Do
                                    Else
                                        Fase = 309
                                        If sectRisCode(N) = SR Then
                                            Exit Do
                                        End If
                                    End If
                                Loop   'naar teller ophogen sectorrisico

                            End If
                        End If
                    End If
                Next

                'What we want to begin with, is to know if we should include an employee in the file or not.
                'We only include an employer when we have premium information, or when we should deliver information.

                Fase = 173
                ' TN is reset to the declared period for each employee, because the slip loop
                ' below moves it to the period of each slip. The DivCod string is always built at
                ' the declared period.
                TN = AangifteTijdvak   '2018: want nu verzamelen wij.

                Fase = 60
                ' DivCod(1, EN, TN) is built by appending one part per flag. Its first character
                ' is J when Emp(60) is 1 and N otherwise.
                If Val(Emp(60)) = 1 Then
                    Oude = "J"
                Else
                    Oude = "N"
                End If
                DivCod(1, EN, TN) = Oude

                ' LbTabZoeken runs with the current employee loaded, and the text it leaves in
                ' Oude is appended as the next part of the string.
                LbTabZoeken()
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & Oude

                ' After each part is appended, the whole string is copied into every earlier
                ' period 0..TN-1, so those periods hold the same codes as the declared period.
                For TN2 = 0 To TN - 1
                    DivCod(1, EN, TN2) = DivCod(1, EN, TN)
                Next

                Fase = 641
                ' The employee counts as out of service for the declared period when the Emp(19)
                ' date lies before its first day or, failing that, when the Emp(14) date lies
                ' after its last day. Invalid dates leave the flag False.
                DezeEmpIsUitDienst = False
                If IsDatum(Emp(19)) Then
                    If DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 0), "00/00/0000")) > 0 Then
                        DezeEmpIsUitDienst = True
                    End If
                End If

                Fase = 642
                If DezeEmpIsUitDienst Then
                    'NIKS
                Else
                    If IsDatum(Emp(14)) Then
                        If DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 1), "00/00/0000")) < 0 Then
                            DezeEmpIsUitDienst = True
                        End If
                    End If
                End If

                Fase = 6062
                ' Finds the WNSWAOBASIS* block. The loop stops at the first such block whose entry
                ' before the tag is not N. If every such block is N, ActsuPen ends False and the
                ' flag is N whatever the employee's data says.
                N = 0
                Dim ActsuPen As Boolean = True
                For D = 50 To 920 Step 30
                    If WG(D + 2) = ("WNSWAOBASIS*") Then
                        ' A block starting at D maps to position (D - 20) / 30 in Emp(94): D = 50
                        ' gives 1, D = 350 gives 11 and D = 920 gives 30. N stays 0 when no block
                        ' matches, and the Emp(94) check is then skipped.
                        N = ConvertToInt32((D - 20) / 30)
                        If WG(D + 1) = ("N") Then
                            ActsuPen = False
                        Else
                            ActsuPen = True
                            Exit For
                        End If
                    End If
                Next D

                Fase = 6063
                Oude = "N"
                If ActsuPen AndAlso N > 0 Then
                    If Mid(Emp(94), N, 1) = "1" Then
                        Oude = "J"
                    End If
                End If

                Fase = 6064
                ' An employee whose age in months has reached AowInMnts, or whose Emp(70) is 17,
                ' gets N whatever the flag in Emp(94) says.
                If LftInMnd >= AowInMnts Then
                    Oude = "N"
                End If

                Fase = 6065
                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If

                ' ErIsEenVerz records that at least one in-service employee has an insured flag.
                ' It is set by this flag and by the two below, and is never reset inside the loop.
                If Oude = "J" And Not DezeEmpIsUitDienst Then
                    ErIsEenVerz = True
                Else
                    'NIKS
                End If

                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)
                For TN2 = 0 To TN - 1
                    DivCod(1, EN, TN2) = DivCod(1, EN, TN)
                Next

                Fase = 70
                N = 0

                Dim ActsuZVW As Boolean = True
                ' Same search and same overrides as above, for the WNSWE* block, giving the next
                ' character.
                For D = 50 To 920 Step 30
                    If WG(D + 2) = ("WNSWE*") Then
                        N = ConvertToInt32((D - 20) / 30)
                        If WG(D + 1) = ("N") Then
                            ActsuZVW = False
                        Else
                            ActsuZVW = True
                            Exit For
                        End If
                    End If
                Next D

                Oude = "N"
                If ActsuZVW AndAlso N > 0 Then
                    If Mid(Emp(94), N, 1) = "1" Then
                        Oude = "J"
                    End If
                End If
                If LftInMnd >= AowInMnts Then
                    Oude = "N"
                End If
                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If

                If Oude = "J" And Not DezeEmpIsUitDienst Then
                    ErIsEenVerz = True
                Else
                    'NIKS
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)
                For TN2 = 0 To TN - 1
                    DivCod(1, EN, TN2) = DivCod(1, EN, TN)
                Next

                Fase = 72
                ' The next character comes from position 5 of Emp(58) instead of a WG block, with
                ' the same age and Emp(70) overrides.
                Oude = "N"
                If Mid(Emp(58), 5, 1) = "1" Then
                    Oude = "J"
                End If
                If LftInMnd >= AowInMnts Then
                    Oude = "N"
                End If
                If Oude = "J" And Val(Emp(70)) = 17 Then
                    Oude = "N"
                End If

                If Oude = "J" And Not DezeEmpIsUitDienst Then
                    ErIsEenVerz = True
                Else
                    'NIKS
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)
                For TN2 = 0 To TN - 1
                    DivCod(1, EN, TN2) = DivCod(1, EN, TN)
                Next

                Fase = 74

                ' Finds the last block tagged WNSZVW* whose preceding entry is J. Unlike the two
                ' searches above, this loop does not stop at the first match.
                N = 0
                For D = 50 To 920 Step 30
                    If WG(D + 2) = ("WNSZVW*") And WG(D + 1) = ("J") Then
                        N = ConvertToInt32((D - 20) / 30)
                    End If
                Next

                Oude = "N"
                Oude2 = "N"

                If N > 0 Then
                    If Mid(Emp(94), N, 1) = "1" Then
                        Oude = "J"
                    End If
                End If

                ' Oude2 is the base code: K when the employee's flag for that block is set, A
                ' otherwise. Emp(72) or Emp(78) equal to 1 replaces it with H; failing that,
                ' Emp(76) or Emp(79) equal to 1 replaces it with G. The first matching test in
                ' that order wins.
                If Oude = "J" Then
                    Oude2 = "K"
                Else
                    Oude2 = "A"
                End If

                If Val(Emp(72)) = 1 Then
                    Oude2 = ("H")
                ElseIf Val(Emp(78)) = 1 Then
                    Oude2 = ("H")
                ElseIf Val(Emp(76)) = 1 Then
                    Oude2 = ("G")
                ElseIf Val(Emp(79)) = 1 Then
                    Oude2 = ("G")
                End If

                Fase = 75
                N = 0

                ' The last WNSZVWV* block marked J gives a second flag, taken from the same
                ' Emp(94) position mapping.
                For D = 50 To 920 Step 30
                    If WG(D + 2) = ("WNSZVWV*") Then
                        If (WG(D + 1) = ("J")) Then
                            N = ConvertToInt32((D - 20) / 30)
                        End If
                    End If
                Next
                Oude = "N"
                If N > 0 Then
                    If Mid(Emp(94), N, 1) = "1" Then
                        Oude = "J"
                    End If
                End If
                ' The two flags combine into one character. With the second flag set, A becomes M,
                ' K becomes N, and H or G becomes M. Without it, the base code is used unchanged.
                ' For example, an employee with both block flags set gets N.
                If Oude = "J" Then
                    If Oude2 = "A" Then
                        Oude = "M"
                    ElseIf Oude2 = "K" Then
                        Oude = "N"
                    Else
                        Oude = "M"
                    End If
                Else
                    Oude = Oude2
                End If

                'wat we niet doen, is een ziektekostenverzekering als getal aangeven zonder de code A. Dat wij daar 09 neer zetten zou kunnen
                'maar dat doen wij niet.

                If Oude = "G" Then
                    Getal = 1
                End If

                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)

                ' codeLagerLoon values 1, 2 and 3 map to O, S and Z; any other value, including 0,
                ' gives a dash.
                If sociaalInformatie.codeLagerLoon = 1 Then
                    Oude = "O"
                ElseIf sociaalInformatie.codeLagerLoon = 2 Then
                    Oude = "S"
                ElseIf sociaalInformatie.codeLagerLoon = 3 Then
                    Oude = "Z"
                Else
                    Oude = "-"
                End If

                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)

                ' Only an Emp(67) of exactly N gives N; anything else, including an empty value,
                ' gives J.
                If Emp(67) = ("N") Then
                    Oude = "N"
                Else
                    Oude = "J"
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)

                ' Four fixed N characters follow, then the string is padded with N to at least 17
                ' characters. The numIV field therefore starts at position 18 whenever the flags
                ' so far are not longer than that.
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & ("NNNN")
                Do While DivCod(1, EN, TN).Length < 17
                    DivCod(1, EN, TN) = DivCod(1, EN, TN) & ("N")
                Loop
                Fase = 6911
                ' numIV is forced to exactly four characters. Shorter values get leading zeros, so
                ' 7 becomes 0007; longer ones keep their last four, so 12345 becomes 2345.
                Oude = Emp(37) ' numIV
                Do While Oude.Length < 4
                    Oude = "0" & Oude
                Loop
                If Oude.Length > 4 Then
                    Oude = Strings.Right(Oude, 4)
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)

                Fase = 6912
                ' A fixed 0 and the raw Emp(80) text follow. Emp(80) is not padded, so its length
                ' shifts every later field.
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & ("0")    'vast?
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Emp(80)) 'score
                ' The trimmed Emp(70) is padded to two characters: 5 becomes 05, anything longer
                ' than two characters becomes 00, and an empty value stays empty.
                Oude = Emp(70).Trim 'aow-leeftijd
                If Oude.Length = 1 Then
                    Oude = "0" + Oude
                End If
                If Oude.Length > 2 Then
                    Oude = "00"
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Oude)
                ' The remaining fields are, in order: the result of AardArbeidsverhouding for
                ' Emp(40); contractDuur; SchriftelijkeAO; 1 when invloedVerzekeringsPlicht is 4 or
                ' 5 and 0 otherwise; Jaarurennorm; and one character of Emp(58).
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (AardArbeidsverhouding(Emp(40)))
                X2 = DivCod(1, EN, TN).Length
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (sociaalInformatie.contractDuur.ToString) 'Contractsduur
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (sociaalInformatie.SchriftelijkeAO.ToString)

                If sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
                    DivCod(1, EN, TN) = DivCod(1, EN, TN) & ("1") 'verzekeringsplichtig.
                Else
                    DivCod(1, EN, TN) = DivCod(1, EN, TN) & ("0") 'verzekeringsplichtig.
                End If
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (sociaalInformatie.Jaarurennorm.ToString)
                ' Substring(23, 1) is zero-based, so this is the 24th character. An Emp(58)
                ' shorter than 24 characters throws, and the routine ends through the Catch block.
                DivCod(1, EN, TN) = DivCod(1, EN, TN) & (Emp(58).Substring(23, 1))  'WKZ=1 dan verzekerde.  

                For TN2 = 0 To TN - 1
                    DivCod(1, EN, TN2) = DivCod(1, EN, TN)
                Next

                ' The Emp(14) and Emp(19) dates are stored at the declared period as defaults; the
                ' slip loop below fills Did for each slip's period.
                If IsDatum(Emp(14)) Then
                    Did(EN, TN) = Emp(14)
                End If

                If IsDatum(Emp(19)) Then
                    DuitD(EN, TN) = Emp(19)
                End If

                ' Employees without slips are only logged here; whether they are still reported is
                ' decided in the second pass.
                If Dmimo Then
                    LTe = (EmpDex(EmpT) & " Geen slips")
                    If LaSerie Then
                        'niks 
                    Else
                        LL.Items.Add(LTe)
                    End If

                Else   'als hier zijn dan is er wel een werknemer met een slip.

                    Fase = 6053
                    X2 = 0
                    BoeknEind = False
                    ' Reads bookings 1, 2, 3, ... with LeesBoeking until one has LEEG in SL(1, 1).
                    ' That empty booking is not processed.
                    Do Until BoeknEind
                        X2 = X2 + 1
                        Fase = 6054
                        LeesBoeking(X2)
                        Oude = (SL(16, 3))
                        If SL(1, 1) = "LEEG" Then
                            BoeknEind = True
                            Exit Do
                        End If
                        Fase = 6056
                        For TN2 = 0 To 12
                            ' Every slip date in SL(1, 3) must end in the year Jaar. A single slip
                            ' from another year shows an error and ends the whole application.
                            If Strings.Right(SL(1, 3), 4) <> Jaar Then
                                MessKop = ("Verkeerde jaar")
                                MessBody = "Slips van werknemer " & EN & " zijn niet van dit boekjaar. Aangifte wordt beeindigd."
                                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End
                            End If

                            ' Finds the first period whose first and last dates enclose the slip
                            ' date, both ends inclusive, and moves TN there. If no period matches,
                            ' TN keeps its previous value: the declared period for the first slip,
                            ' or the previous slip's period after that.
                            DVX = DateDiff("d", CDatum(LaTV(TN2, 0), "00/00/0000"), CDatum(SL(1, 3), "00/00/0000"))
                            DVY = DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(LaTV(TN2, 1), "00/00/0000"))
                            If DVX >= 0 And DVY >= 0 Then
                                TN = TN2
                                Exit For
                            End If
                        Next

                        Fase = 6057
                        ' Leeftijd now comes from the slip itself, replacing the value computed
                        ' from Emp(10).
                        Leeftijd = ConvertToInt32(SL(4, 3))

                        ' Did for the slip's period takes the date from SL(10, 1) and falls back
                        ' to Emp(14) when that is not a valid date. DuitD keeps any valid date
                        ' already present and otherwise takes Emp(19).
                        Did(EN, TN) = SL(10, 1)
                        If IsDatum(Did(EN, TN)) Then
                        Else
                            Did(EN, TN) = Emp(14)
                        End If
                        If IsDatum(DuitD(EN, TN)) Then
                        Else
                            DuitD(EN, TN) = Emp(19)
                        End If

                        Fase = 6059
                        ' Optellen is called once per slip, after EN, TN, Leeftijd and the dates
                        ' above have been set for that slip.
                        Optellen()

                        Fase = 6058
                        TX = 0
                    Loop
                End If

                ' Scrolls the log to its newest line after each employee.
                LL.SelectedIndex = LL.Items.Count - 1

            Next
            Refresh()

            Fase = 210

            Fase = 212

            Fase = 213

            ' Per-employee amounts below 0.03 in absolute value (0.04 for PrAwf) are set to zero
            ' before totalling. This covers all 13 periods and every employee slot from 1 to 9999,
            ' including slots no kept employee uses.
            For T = 0 To 12
                For E = 1 To 9999
                    If Math.Abs(BijdrZvw(1, E, T)) < 0.03 Then BijdrZvw(1, E, T) = 0
                    If Math.Abs(WghZvw(1, E, T)) < 0.03 Then WghZvw(1, E, T) = 0
                    If Math.Abs(PrWAOAof(1, E, T)) < 0.03 Then PrWAOAof(1, E, T) = 0
                    If Math.Abs(PrUFO(1, E, T)) < 0.03 Then PrUFO(1, E, T) = 0
                    If Math.Abs(PrWgaWhk(1, E, T)) < 0.03 Then PrWgaWhk(1, E, T) = 0
                    If Math.Abs(PrAwf(1, E, T)) < 0.04 Then PrAwf(1, E, T) = 0
                    For EC = 0 To 3
                        If Math.Abs(PrWgf(1, E, T, EC)) < 0.03 Then PrWgf(1, E, T, EC) = 0
                    Next
                    If Math.Abs(Reisk(1, E, T)) < 0.03 Then Reisk(1, E, T) = 0
                Next
            Next

            Fase = 214
            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If

            Fase = 216

            ' Adds every employee slot from 1 to 9999 into slot 0 for each period. Slot 0 is added
            ' to, not assigned, so any value it held before this routine is carried into the
            ' totals.
            For T = 0 To 12
                For E = 1 To 9999
                    LnLbPh(1, 0, T) = LnLbPh(1, 0, T) + LnLbPh(1, E, T)
                    LnSV(1, 0, T) = LnSV(1, 0, T) + LnSV(1, E, T)
                    LnTabBB(1, 0, T) = LnTabBB(1, 0, T) + LnTabBB(1, E, T)
                    VakBsl(1, 0, T) = VakBsl(1, 0, T) + VakBsl(1, E, T)
                    OpgRchtVakbsl(1, 0, T) = OpgRchtVakbsl(1, 0, T) + OpgRchtVakbsl(1, E, T)
                    ExtrSal(1, 0, T) = ExtrSal(1, 0, T) + ExtrSal(1, E, T)
                    VerstrAanv(1, 0, T) = VerstrAanv(1, 0, T) + VerstrAanv(1, E, T)
                    OpgRchtExtrSal(1, 0, T) = OpgRchtExtrSal(1, 0, T) + OpgRchtExtrSal(1, E, T)
                    LnInGld(1, 0, T) = LnInGld(1, 0, T) + LnInGld(1, E, T)        'loon in geld
                    WrdLn(1, 0, T) = WrdLn(1, 0, T) + WrdLn(1, E, T)           'waardes loon
                    LnOwrk(1, 0, T) = LnOwrk(1, 0, T) + LnOwrk(1, E, T)           'loon in natura
                    IngLbPh(1, 0, T) = IngLbPh(1, 0, T) + IngLbPh(1, E, T)
                    PrWAOAof(1, 0, T) = PrWAOAof(1, 0, T) + PrWAOAof(1, E, T)
                    PrWgaWhk(1, 0, T) = PrWgaWhk(1, 0, T) + PrWgaWhk(1, E, T)
                    GrWAOAof(1, 0, T) = GrWAOAof(1, 0, T) + GrWAOAof(1, E, T)
                    GrPMA(1, 0, T) = GrPMA(1, 0, T) + GrPMA(1, E, T)
                    GrWgaWhk(1, 0, T) = GrWgaWhk(1, 0, T) + GrWgaWhk(1, E, T)
                    PrAwf(1, 0, T) = PrAwf(1, 0, T) + PrAwf(1, E, T)
                    GrAwf(1, 0, T) = GrAwf(1, 0, T) + GrAwf(1, E, T)
                    For EC = 0 To 3
                        PrWgf(1, 0, T, EC) = PrWgf(1, 0, T, EC) + PrWgf(1, E, T, EC)
                        GrWgf(1, 0, T, EC) = GrWgf(1, 0, T, EC) + GrWgf(1, E, T, EC)
                    Next
                    PrUFO(1, 0, T) = PrUFO(1, 0, T) + PrUFO(1, E, T)
                    GrUFO(1, 0, T) = GrUFO(1, 0, T) + GrUFO(1, E, T)
                    BijdrZvw(1, 0, T) = BijdrZvw(1, 0, T) + BijdrZvw(1, E, T)
                    GrBijdrZvw(1, 0, T) = GrBijdrZvw(1, 0, T) + GrBijdrZvw(1, E, T)
                    WghZvw(1, 0, T) = WghZvw(1, 0, T) + WghZvw(1, E, T)
                    PkA(1, 0, T) = PkA(1, 0, T) + PkA(1, E, T)
                    Pk50(1, 0, T) = Pk50(1, 0, T) + Pk50(1, E, T)
                    LvLpReg(1, 0, T) = LvLpReg(1, 0, T) + LvLpReg(1, E, T)
                    LvLpRegToeg(1, 0, T) = LvLpRegToeg(1, 0, T) + LvLpRegToeg(1, E, T)
                    PrGebrAut(1, 0, T) = PrGebrAut(1, 0, T) + PrGebrAut(1, E, T)
                    WrknBijdrAut(1, 0, T) = WrknBijdrAut(1, 0, T) + WrknBijdrAut(1, E, T)
                    Reisk(1, 0, T) = Reisk(1, 0, T) + Reisk(1, E, T)
                    VerrArbKrt(1, 0, T) = VerrArbKrt(1, 0, T) + VerrArbKrt(1, E, T)
                    AantSV(1, 0, T) = AantSV(1, 0, T) + AantSV(1, E, T)
                    AantVerlU(1, 0, T) = AantVerlU(1, 0, T) + AantVerlU(1, E, T)
                    CtrctLn(1, 0, T) = CtrctLn(1, 0, T) + CtrctLn(1, E, T)
                    AantCtrctUrenPWk(1, 0, T) = AantCtrctUrenPWk(1, 0, T) + AantCtrctUrenPWk(1, E, T)
                Next
            Next

            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
            End If

            Fase = 256

            For T = 0 To 12
                ' Totals are truncated with Int, which rounds down toward minus infinity: 12.9
                ' becomes 12 and -12.1 becomes -13.
                LnLbPh(1, 0, T) = Int(LnLbPh(1, 0, T))
                LnLbPh(1, 0, T) = Int(LnLbPh(1, 0, T))
                LnSV(1, 0, T) = Int(LnSV(1, 0, T))
                LnTabBB(1, 0, T) = Int(LnTabBB(1, 0, T))
                VakBsl(1, 0, T) = Int(VakBsl(1, 0, T))
                OpgRchtVakbsl(1, 0, T) = Int(OpgRchtVakbsl(1, 0, T))
                ExtrSal(1, 0, T) = Int(ExtrSal(1, 0, T))
                VerstrAanv(1, 0, T) = Int(VerstrAanv(1, 0, T))
                OpgRchtExtrSal(1, 0, T) = Int(OpgRchtExtrSal(1, 0, T))
                LnInGld(1, 0, T) = Int(LnInGld(1, 0, T))        'loon in geld
                WrdLn(1, 0, T) = Int(WrdLn(1, 0, T))           'waardes loon
                LnOwrk(1, 0, T) = Int(LnOwrk(1, 0, T))           'loon in natura
                IngLbPh(1, 0, T) = Int(IngLbPh(1, 0, T))
                PrWAOAof(1, 0, T) = Int(PrWAOAof(1, 0, T))
                PrWgaWhk(1, 0, T) = Int(PrWgaWhk(1, 0, T))
                PrAwf(1, 0, T) = Int(PrAwf(1, 0, T))
                PrUFO(1, 0, T) = Int(PrUFO(1, 0, T))
                BijdrZvw(1, 0, T) = Int(BijdrZvw(1, 0, T))
                GrBijdrZvw(1, 0, T) = Int(GrBijdrZvw(1, 0, T))
                WghZvw(1, 0, T) = Int(WghZvw(1, 0, T))
                'Afgestemd: .6 afgerond naar 1
                If PkA(1, 0, T) > Int(PkA(1, 0, T)) Then
                    PkA(1, 0, T) = Int(PkA(1, 0, T)) + 1
                Else
                    PkA(1, 0, T) = Int(PkA(1, 0, T))
                End If

                If Pk50(1, 0, T) > Int(Pk50(1, 0, T)) Then
                    Pk50(1, 0, T) = Int(Pk50(1, 0, T)) + 1
                Else
                    Pk50(1, 0, T) = Int(Pk50(1, 0, T))
                End If
                LvLpReg(1, 0, T) = Int(LvLpReg(1, 0, T))
                LvLpRegToeg(1, 0, T) = Int(LvLpRegToeg(1, 0, T))
                PrGebrAut(1, 0, T) = Int(PrGebrAut(1, 0, T))
                WrknBijdrAut(1, 0, T) = Int(WrknBijdrAut(1, 0, T))
                Reisk(1, 0, T) = Int(Reisk(1, 0, T))
                VerrArbKrt(1, 0, T) = Int(VerrArbKrt(1, 0, T))
                AantSV(1, 0, T) = Int(AantSV(1, 0, T))
                AantVerlU(1, 0, T) = Int(AantVerlU(1, 0, T))
                ' CtrctLn and AantCtrctUrenPWk are first rounded to two decimals, so a total such
                ' as 99.996 becomes 100 instead of being truncated to 99.
                CtrctLn(1, 0, T) = Int(Math.Round(CtrctLn(1, 0, T), 2))
                AantCtrctUrenPWk(1, 0, T) = Int(Math.Round(AantCtrctUrenPWk(1, 0, T), 2))
                PrWgf(1, 0, T, 0) = Int(PrWgf(1, 0, T, 0))
                PrWgf(1, 0, T, 1) = Int(PrWgf(1, 0, T, 1))
                PrWgf(1, 0, T, 2) = Int(PrWgf(1, 0, T, 2))
                PrWgf(1, 0, T, 3) = Int(PrWgf(1, 0, T, 3))
            Next

            'Soms komt dit voor. Deze oplossing niet echt mooi, maar ja. is gewoon 1 gebeuren. 
            'Dan was GrWAOAof betaalbreik = premiePMA. BETAALBREIK WAS OM EEN X IETS HOGER.
            If GrWAOAof(1, 0, AangifteTijdvak) > GrWgaWhk(1, 0, AangifteTijdvak) Then
                If GrWAOAof(1, 0, AangifteTijdvak) - GrWgaWhk(1, 0, AangifteTijdvak) < 2 Then
                    GrWgaWhk(1, 0, AangifteTijdvak) = GrWAOAof(1, 0, AangifteTijdvak)
                    If LaSerie Then
                        'Niks
                    Else
                        LL.Items.Add("Aok minder dan 2 aangepast")
                    End If

                End If
            End If

            ' Rounds the four PrWgf sector amounts of each period while trying to keep their sum;
            ' Nax starts as the truncated sum before rounding. With at most one non-zero amount,
            ' each is truncated; otherwise each goes through AfrondXDec with 0 decimals.
            For T = 0 To 12
                Nax = 0
                For EC = 0 To 3
                    Nax = Nax + PrWgf(1, 0, T, EC)
                Next
                Nax = Int(Nax)

                Fout = 0
                If PrWgf(1, 0, T, 0) <> 0 Then Fout = Fout + 1
                If PrWgf(1, 0, T, 1) <> 0 Then Fout = Fout + 1
                If PrWgf(1, 0, T, 2) <> 0 Then Fout = Fout + 1
                If PrWgf(1, 0, T, 3) <> 0 Then Fout = Fout + 1
                If Fout <= 1 Then
                    For EC = 0 To 3
                        PrWgf(1, 0, T, EC) = Int(PrWgf(1, 0, T, EC))
                    Next
                Else
                    For EC = 0 To 3
                        PrWgf(1, 0, T, EC) = AfrondXDec(PrWgf(1, 0, T, EC), 0)
                    Next
                End If
                ' What remains of Nax after subtracting the rounded amounts is the rounding drift.
                ' Only a drift larger than 1 in absolute value is added to sector slot 1, so a
                ' drift of exactly 1 stays.
                For EC = 0 To 3
                    Nax = Nax - PrWgf(1, 0, T, EC)
                Next
                If Math.Abs(Nax) > 1 Then
                    PrWgf(1, 0, T, 1) = PrWgf(1, 0, T, 1) + Nax
                    If LaSerie Then
                        'Niks
                    Else
                        LL.Items.Add("Gecumuleerde afronding gecorrigeerd.")
                    End If

                End If
            Next

            For T = 0 To 12
                ' Totals of the Gr arrays below 0.05 in absolute value are set to zero for every
                ' period.
                If Math.Abs(GrAwf(1, 0, T)) < 0.05 Then GrAwf(1, 0, T) = 0
                If Math.Abs(GrUFO(1, 0, T)) < 0.05 Then GrUFO(1, 0, T) = 0
                If Math.Abs(GrWAOAof(1, 0, T)) < 0.05 Then GrWAOAof(1, 0, T) = 0
                If Math.Abs(GrPMA(1, 0, T)) < 0.05 Then GrPMA(1, 0, T) = 0
                If Math.Abs(GrWgaWhk(1, 0, T)) < 0.05 Then GrWgaWhk(1, 0, T) = 0
                For EC = 0 To 3
                    If Math.Abs(GrWgf(1, 0, T, EC)) < 0.05 Then GrWgf(1, 0, T, EC) = 0
                Next
            Next

            'code om PkA en Pk50 op te vullen.
            Dim PrTot(13) As Double
            Dim PkTot(13) As Double
            Dim PerDifBetPk As Double
            Dim ovPkTot(13) As Double

            ' PrTot is the sum of the premium totals of a period and PkTot the sum of PkA and
            ' Pk50. ovPkTot is the room left, negative when the two amounts together exceed the
            ' premiums.
            For T = 0 To 12
                PrTot(T) = PrAwf(1, 0, T) + PrWAOAof(1, 0, T) + PrWgaWhk(1, 0, T) + PrWgf(1, 0, T, 0) + PrWgf(1, 0, T, 1) + PrWgf(1, 0, T, 2) + PrWgf(1, 0, T, 3)
                PkTot(T) = PkA(1, 0, T) + Pk50(1, 0, T)
                ovPkTot(T) = PrTot(T) - PkTot(T)

            Next

            PerDifBetPk = 0
            ' From the declared period back to period 0, every period where PkA plus Pk50 exceeds
            ' PrTot is capped to PrTot, and its shortfall is added to PerDifBetPk. If Pk50 alone
            ' exceeds PrTot, it takes all of PrTot and PkA becomes 0; if PkA alone does, the
            ' reverse applies; otherwise PkA becomes PrTot minus Pk50. For PrTot 100, PkA 70 and
            ' Pk50 50, ovPkTot is -20 and PkA becomes 50.
            For T = AangifteTijdvak To 0 Step -1
                If ovPkTot(T) < 0 Then
                    PerDifBetPk = PerDifBetPk + ovPkTot(T)
                    If Pk50(1, 0, T) > PrTot(T) Then
                        Pk50(1, 0, T) = PrTot(T)
                        PkA(1, 0, T) = 0
                    ElseIf PkA(1, 0, T) > PrTot(T) Then
                        PkA(1, 0, T) = PrTot(T)
                        Pk50(1, 0, T) = 0
                    Else
                        PkA(1, 0, T) = PrTot(T) - Pk50(1, 0, T)
                    End If
                End If
            Next

            ' When PerDifBetPk is positive, each period from 0 up to the declared one that still
            ' has room gets Pk50 or else PkA raised to PrTot, and each added amount is taken off
            ' PerDifBetPk. In the remaining case, such as both being zero, the whole room goes to
            ' Pk50.
            If PerDifBetPk > 0 Then
                For T = 0 To AangifteTijdvak
                    If ovPkTot(T) > 0 Then
                        If Pk50(1, 0, T) > 0 And Pk50(1, 0, T) < PrTot(T) Then
                            Getal = PrTot(T) - Pk50(1, 0, T)
                            PerDifBetPk = PerDifBetPk - Getal
                            Pk50(1, 0, T) = Pk50(1, 0, T) + Getal
                        ElseIf PkA(1, 0, T) > 0 And PkA(1, 0, T) < PrTot(T) Then
                            Getal = PrTot(T) - PkA(1, 0, T)
                            PerDifBetPk = PerDifBetPk - Getal
                            PkA(1, 0, T) = PkA(1, 0, T) + Getal
                        Else
                            'nog een herverdeel.
                            Getal = PrTot(T) - Pk50(1, 0, T) - PkA(1, 0, T)
                            PerDifBetPk = PerDifBetPk - Getal
                            Pk50(1, 0, T) = Pk50(1, 0, T) + Getal
                            Getal = PrTot(T) - Pk50(1, 0, T) - PkA(1, 0, T)
                            PerDifBetPk = PerDifBetPk - Getal
                            PkA(1, 0, T) = PkA(1, 0, T) + Getal
                        End If

                    End If
                Next
            End If

            'einde code
            Fase = 260

            'er is een verzamel in Sub1 aktief. Deze zet hier XEmpsMetCijfers op nul.

            XEmpsMetCijfers = 0

            Fase = 262

            ' Second pass over the kept employees: checks the postcode, fills SofiDex and decides
            ' through Pri1 and XEmpsMetCijfers who is reported.
            For W = 1 To EmpLaatste
                EmpT = W
                EmpNr = Strings.Left(EmpDex(EmpT), 4)
                EN = ConvertToInt32(EmpNr)

                Fase = 300
                If PB1.Value < PB1.Maximum Then
                    PB1.Value = PB1.Value + 1
                    Refresh()
                End If

                Fase = 302
                LeesEmpStam()

                Fase = 3021
                'check postcodenummer
                Oude2 = ""

                ' Removes every space from Emp(5), then pads with spaces and keeps six characters.
                ' So 1234 AB becomes 1234AB, and a shorter code ends in spaces that fail the
                ' letter test.
                For N = 1 To Len(Emp(5))
                    If Mid(Emp(5), N, 1) <> " " Then
                        Oude2 = Oude2 & Mid(Emp(5), N, 1)
                    End If
                Next N

                'We gaan nu de spaties weghalen in Sub2 en de deellen kleiner dan 6 van verkeerde btw nummers.

                Oude2 = Oude2 & ("       ")
                Oude2 = Strings.Left(Oude2, 6)

                N = Len(Oude2)
                Fout = 0
                ' The postcode is only checked when Emp(7) starts with NL. The first four
                ' characters must be the digits 0 to 9 by character code, the fifth and sixth must
                ' be letters A to Z after upper-casing, and the first may not be 0. For example,
                ' 0123AB and 123ABC both fail. Other countries never set Fout.
                If Strings.Left(Emp(7), 2) = ("NL") Then
                    Fase = 3022

                    Fout = 0

                    For N = 1 To 4
                        If Asc(Mid(Oude2, N, 1)) >= 48 And Asc(Mid(Oude2, N, 1)) <= 57 Then
                            'niks
                        Else
                            Fout = 1
                        End If
                    Next N

                    Fase = 3025
                    N = Len(Oude2)
                    For N = 5 To 6
                        If Asc(UCase(Mid(Oude2, N, 1))) >= 65 And Asc(UCase(Mid(Oude2, N, 1))) <= 90 Then
                            'niks
                        Else
                            Fout = 1
                        End If


                    Next N
                    If Strings.Left(Oude2, 1) = "0" Then
                        Fout = 1
                    End If
                End If

                Fase = 303
                ' A failed postcode is ignored for employees with a 1 at position 12 of Emp(58).
                ' Otherwise it is logged as fatal, sets L1Fataal and clears AllTheWay, so the
                ' automatic continuation is skipped.
                If Fout = 1 Then
                    If Mid(Emp(58), 12, 1) = "1" Then
                        'niks
                    Else
                        LTe = "POSTCODE FOUT. BESTAND WORDT AFGEKEURD. " & ("Werknemer ") & EmpDex(EmpT) & " - " & Emp(5)
                        If LaSerie Then
                            'niks
                        Else
                            LL.Items.Add(LTe)
                        End If

                        L1Fataal = True
                        AllTheWay = False

                    End If
                End If
                Fase = 304
                ' SofiDex gets, per employee, the Emp(9) text passed through PuntenWeg, followed
                ' by E and the employee number.
                SofiDex(EN) = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)
                Oude = PuntenWeg(Emp(9)) & " E" & EmpDex(EmpT)
                Dim Tewegen As Boolean = False
                Dim Dmimo As Boolean
                LeesSlipFile(WgNr, EmpNr)
                ' Dmimo starts here as having no slips, but is cleared again for an employee whose
                ' Emp(19) lies before the declared period or whose Emp(14) lies after it. It stays
                ' True only for a slipless employee whose dates do not rule out the period.
                Dmimo = (lsf(1, 1) = "LEEG")
                If IsDatum(Emp(19)) AndAlso DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 0), "00/00/0000")) > 0 Then Dmimo = False
                If IsDatum(Emp(14)) AndAlso DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(LaTV(AangifteTijdvak, 1), "00/00/0000")) < 0 Then Dmimo = False

                ' An employee has figures when LnLbPh, LnSV or Reisk for the declared period is
                ' non-zero. Such an employee, or a slipless one still in service, is counted in
                ' XEmpsMetCijfers and marked in Pri1. An employee with slips but only zero amounts
                ' in these three is neither counted nor marked.
                If LnLbPh(1, EN, AangifteTijdvak) <> 0 Then Tewegen = True
                If LnSV(1, EN, AangifteTijdvak) <> 0 Then Tewegen = True
                If Reisk(1, EN, AangifteTijdvak) <> 0 Then Tewegen = True

                Fase = 8100
                If Tewegen Then
                    XEmpsMetCijfers = XEmpsMetCijfers + 1
                    Pri1(EN) = True
                ElseIf Dmimo Then
                    LTe = EmpDex(EmpT) & "GEEN slips wel in dienst dus mee aangeven."
                    If LaSerie Then
                        'niks
                    Else
                        LL.Items.Add(LTe)
                    End If

                    XEmpsMetCijfers = XEmpsMetCijfers + 1
                    Pri1(EN) = True
                End If

                Fase = 68
                ' Maps Emp(42), converted with ConvertToInt32, to TelWerkDat with a fixed table:
                ' values below 7 are kept, 7 to 13 are replaced by the listed numbers, and
                ' anything else gives 0.
                X3 = ConvertToInt32(Emp(42))
                TelWerkDat = 0
                If X3 < 7 Then TelWerkDat = X3
                If X3 = 7 Then TelWerkDat = 17
                If X3 = 8 Then TelWerkDat = 18
                If X3 = 9 Then TelWerkDat = 19
                If X3 = 10 Then TelWerkDat = 38
                If X3 = 11 Then TelWerkDat = 40
                If X3 = 12 Then TelWerkDat = 41
                If X3 = 13 Then TelWerkDat = 42
                If TelWerkDat = 0 Then
                    'Niks
                End If

                Oude = ("")
            Next

            Fase = 400

            If PB1.Value < PB1.Maximum Then
                PB1.Value = PB1.Value + 1
                Refresh()
            End If

            Fout = 0

            Fase = 402
            ' Builds TotTeBet for each period from 0 to the declared one, starting from the
            ' truncated IngLbPh total plus the truncated EH amounts and PsehHgLn.
            For T = 0 To AangifteTijdvak
                TotTeBet(1, T) = Int(IngLbPh(1, 0, T))               'Lb Ph
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHlnBestKar(1, T))      'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHLnNat(1, T))          'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHFeest(1, T))          'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHBmVerg(1, T))         'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHVUT(1, T))            'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHwerk(1, T))           'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHPublUitk(1, T))       'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(EHGebrAuto(1, T))       'EH
                TotTeBet(1, T) = TotTeBet(1, T) + Int(PsehHgLn(1, T))

                Fase = 403
                ' With a positive total, AVZeev and then VrlAVSO are subtracted, each first capped
                ' to the remaining total so the result does not go below zero. For example, with
                ' 500 left and an AVZeev of 700, AVZeev becomes 500 and the total 0, after which
                ' any positive VrlAVSO is capped to 0. With a total of zero or less, both are
                ' logged when non-zero and set to 0.
                If TotTeBet(1, T) > 0 Then
                    Fase = 403
                    If (TotTeBet(1, T) - Int(AVZeev(1, T))) < 0 And Int(AVZeev(1, T)) > 0 Then
                        AVZeev(1, T) = TotTeBet(1, T)
                    End If
                    TotTeBet(1, T) = TotTeBet(1, T) - Int(AVZeev(1, T))
                    If (TotTeBet(1, T) - Int(VrlAVSO(1, T))) < 0 And Int(VrlAVSO(1, T)) > 0 Then
                        VrlAVSO(1, T) = TotTeBet(1, T)
                    End If
                    TotTeBet(1, T) = TotTeBet(1, T) - Int(VrlAVSO(1, T))
                Else
                    Fase = 406
                    Oude = ""
                    If AVZeev(1, T) <> 0 Then Oude = Oude + "AVZeev "
                    If VrlAVSO(1, T) <> 0 Then Oude = Oude + "VrlAVSO"
                    If Oude <> ("") Then
                        If LaSerie Then
                            'Niks
                        Else
                            LTe = Oude & " naar 0 omdat LH + EH =< 0."
                            LL.Items.Add(LTe)
                        End If

                    End If
                    AVZeev(1, T) = 0
                    VrlAVSO(1, T) = 0
                End If

                ' The PkA and Pk50 totals are subtracted, and the WAOAof, WgaWhk, BijdrZvw and
                ' WghZvw totals are added.
                Fase = 408
                TotTeBet(1, T) = TotTeBet(1, T) - Int(PkA(1, 0, T))
                TotTeBet(1, T) = TotTeBet(1, T) - Int(Pk50(1, 0, T))
                TotTeBet(1, T) = TotTeBet(1, T) + Int(PrWAOAof(1, 0, T))
                TotTeBet(1, T) = TotTeBet(1, T) + Int(PrWgaWhk(1, 0, T))
                TotTeBet(1, T) = TotTeBet(1, T) + Int(BijdrZvw(1, 0, T))
                TotTeBet(1, T) = TotTeBet(1, T) + Int(WghZvw(1, 0, T))

                Fase = 409
                ' When the PrUFO total is non-zero, it is added and PrAwf and PrWgf are left out
                ' for that period; Fout then records that this happened in at least one period.
                ' Otherwise PrAwf and the four PrWgf amounts are added.
                If Int(PrUFO(1, 0, T)) <> 0 Then

                    TotTeBet(1, T) = TotTeBet(1, T) + Int(PrUFO(1, 0, T))
                    Fout = 1
                Else
                    TotTeBet(1, T) = TotTeBet(1, T) + Int(PrAwf(1, 0, T))
                    For EC = 0 To 3
                        TotTeBet(1, T) = TotTeBet(1, T) + PrWgf(1, 0, T, EC)
                    Next
                End If

            Next

            Fase = 4091
            ' The UFO notice is only given when JopBel is not set, and then only as a message box
            ' and log line when LaSerie is not set.
            If Fout = 1 And (Not JopBel) Then
                LTe = "Premie UFO gevonden. Premie Awf en Wgf worden niet aangegeven. "
                If LaSerie Then
                    'Niks
                Else
                    MessageBox.Show(LTe)
                    LL.Items.Add(LTe)
                    Refresh()
                End If

            End If

            Fase = 410

            ' Forces the bar to full, however many steps were counted.
            PB1.Value = PB1.Maximum

            LTe = "Klaar. Klik op volgende. "
            If LaSerie Then
                'Niks
            Else
                LL.Items.Add(LTe)
                LL.SelectedIndex = LL.Items.Count - 1
                Refresh()
            End If

            Fase = 420

            ' The OK and X buttons are only enabled once collection has finished.
            cmdOK.Enabled = True
            cmdX.Enabled = True

            ' When AllTheWay is still set, the OK handler is invoked directly, so processing
            ' continues without a click. When the sector or postcode checks above have cleared it,
            ' the routine stops here and waits for the user.
            If AllTheWay Then
                cmdOK_Click(Me, Nothing)
            End If

            ' With JopBel set, the routine opens Frm4Afzender and closes this form.
            If JopBel Then
                Frm4Afzender.Show()
                Me.Close()
            End If

        Catch ex As Exception
            ' Any exception ends up here: ErModule names this routine and ErPres is called. The
            ' buttons are not enabled on this path.
            ErModule = "PensioenAangifte - FrmLog1 - SubLog1Actief"
            ErPres()

        End Try
    End Sub

End Class
