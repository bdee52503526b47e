' Writes one RegelingGegevens XML block per product code for the current employee and the
' requested period, using the shared stream writer, the employee record Emp, the PA/ddPa tables
' and the switch tables WG and lvp6. UpaRegelingGegevens first fixes a reference date and the
' employee's age. For each product code it then picks a scheme wage through an ordered cascade of
' cases and decides whether to switch the code off. For codes that stay on it writes start and end
' dates, identifiers, amounts and hours, and adds them to the per-code totals.
' GeneralFunctions.Fase is set before each step to mark progress, and any exception goes to
' ErPres. The form also has a back button that clears state and returns to Frm0WgKies, and a
' routine that writes the root opening element.
Imports SelnoDor
Imports System.IO

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hours figure used only to cap GewUren when SectorGrafi is set. UpaRegelingGegevens does not
    ''' assign it, so the value it holds at call time is the one applied.
    ''' </summary>
    Dim ffGrafUren As Double

    ''' <summary>
    ''' Needs EmpT, employeeNo, Emp, PA, ddPa and an open myStreamWriter to be set before it runs,
    ''' and it appends to the running XML. Each product code from 1 to PCodelaatste produces either
    ''' a complete block or nothing. The per-code totals and counters are added to, never reset, so
    ''' calling it twice for the same period counts that period twice.
    ''' </summary>
    Public Sub UpaRegelingGegevens(ByVal gewenstTijdvakNo As Int32)
        Dim ProdLn As Double
        Dim GewUren As Double
        Dim ProductCode As String,
            PremieWnemer As Double,
            PremieTotaal As Double,
            ZZ As Int32,
            ZZ1 As Int32,
            PremieGrondslag As Double
        Dim Uitschakelen As Boolean
        Dim VerlofPC As String
        Dim VerlMet As String
        Dim LeeftijdTot As Int32

        Try

            GeneralFunctions.ErBnaam = ""

            GeneralFunctions.Fase = 1

            LeeftijdTot = 0
            GeneralFunctions.Fase = 159
            ' A mismatch between the first four characters of EmpDex(EmpT) and employeeNo only
            ' sets Fase to 2000. Processing goes on as normal.
            If Convert.ToInt32(GeneralFunctions.EmpDex(EmpT).Substring(0, 4)) <> employeeNo Then
                GeneralFunctions.Fase = 2000
            End If


            GeneralFunctions.Fase = 167
            ' LaTV(AangifteTijdvak, 1) yields the end date of the return period as a dd/mm/yyyy
            ' string. This date is the default reference for the age calculation.
            Dim DatumEindeTijdvak As String = LaTV(AangifteTijdvak, 1)

            GeneralFunctions.Fase = 1671
            'Controleer eerst of er een uitdienst datum is onder de werknemer gegevens.
            If GeneralFunctions.IsDatum(GeneralFunctions.Emp(19)) And (GeneralFunctions.Emp(19) <> "00/00/0000") Then

                ' daglang is the number of days from the exit date Emp(19) to the period end. A
                ' positive value means the employee left before the period ended, so the exit date
                ' becomes the reference date instead.
                Dim daglang As Int32 = GeneralFunctions.ConvertToInt32(DateDiff("d", GeneralFunctions.CDatum(GeneralFunctions.Emp(19), "00/00/0000"), GeneralFunctions.CDatum(DatumEindeTijdvak, "00/00/0000")))
                GeneralFunctions.Fase = 1672
                If daglang > 0 Then
                    DatumEindeTijdvak = GeneralFunctions.Emp(19)
                End If
            End If

            GeneralFunctions.Fase = 1673
            ' Leeftijd is shared. The age switch-off checks further down compare against it, so it
            ' must be set before the product loop starts.
            GeneralFunctions.Leeftijd = GeneralFunctions.LeeftijdOpDatum(GeneralFunctions.Emp(10), DatumEindeTijdvak)
            GeneralFunctions.Fase = 1674
            ' LeeftijdTot comes from a second calculation, LeeftijdEindMaand. When it differs from
            ' Leeftijd, the only effect is Fase 1675.
            LeeftijdTot = GeneralFunctions.LeeftijdEindMaand(GeneralFunctions.Emp(10), DatumEindeTijdvak)
            If GeneralFunctions.Leeftijd <> LeeftijdTot Then GeneralFunctions.Fase = 1675

            GeneralFunctions.Fase = 201
            For ProductCodeNu = 1 To PCodelaatste

                GeneralFunctions.Fase = 172

                ' Per-code state is reset at the top of each pass so that a switch-off or variant
                ' from the previous code cannot carry over.
                GeneralFunctions.Fout = 0
                Uitschakelen = False
                VerlMet = ""
                VerlofPC = ""


                GeneralFunctions.Fase = 191
                ProductCode = ModLA.ProductCode(ProductCodeNu)
                '
                ' split de productcode in woorden.
                ZZ = InStr(ProductCode, "-")
                ZZ1 = InStr(ZZ + 1, ProductCode, "-")
                ' InStr is 1-based, so Substring(ZZ) starts just after the first dash. For
                ' "A-B-C-D": ZZ=2, ZZ1=4, ZZ2=6, which gives VerlofPC "B-C" and VerlMet "D". For
                ' "A-B-C", VerlofPC is "B-C" with no variant. With no dash, ZZ is 0 and VerlofPC
                ' is the whole code.
                Dim ZZ2 As Int32 = If(ZZ1 > 0, InStr(ZZ1 + 1, ProductCode, "-"), 0)
                If ZZ2 > 0 Then
                    VerlofPC = ProductCode.Substring(ZZ, ZZ2 - ZZ - 1)
                    VerlMet = ProductCode.Substring(ZZ2).ToUpper
                ElseIf ZZ1 > 0 Then
                    VerlofPC = Mid(ProductCode, ZZ + 1)
                    GeneralFunctions.Fase = 1911
                Else
                    VerlofPC = ProductCode.Substring(ZZ)
                End If
                GeneralFunctions.Fase = 193

                ' VerlofPC bevat de productcode zonder uitvoerdercode
                ' VerlMet bevat de variant
                GeneralFunctions.Fase = 194
                Dim OffVerzekerd As Boolean
                OffVerzekerd = False
                ' Only these listed exact codes count as OffVerzekerd. That flag keeps them out of
                ' the Emp(57) branch and gives them the PA column 2 wage in the fallback.
                If ProductCode = "UPAAGH-U0162-1157" Or ProductCode = "UPAAGH-U0162-1199" Or
                                ProductCode = "UPAAGH-S0058-1158" Then
                    OffVerzekerd = True
                End If
                If ProductCode = "UPAAZL-S0020-1048" Or ProductCode = "UPAAZL-S0021-1049" Then
                    OffVerzekerd = True
                End If


                GeneralFunctions.Fase = 195
                ' The PA columns used here are 1 for total premium, 6 for employee premium, 3 for
                ' premium base, 2 for product wage and 5 at the later VerlUren line. Each amount
                ' is rounded to two decimals.
                PremieTotaal = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 1, EmpT, gewenstTijdvakNo), 2)
                PremieWnemer = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 6, EmpT, gewenstTijdvakNo), 2)
                PremieGrondslag = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 3, EmpT, gewenstTijdvakNo), 2)
                '---------------------------------------
                '      bepaling RegelingLoon 
                Dim HulpLoon = RegLn(EmpT, gewenstTijdvakNo)
                ' The scheme wage ProdLn comes from the first branch whose condition holds, so
                ' reordering the branches changes results. For one specific office name, this
                ' first branch also logs the product wage.
                If RijnBinnenv Or GeneralFunctions.SectorID = "053" Or GeneralFunctions.SectorID = "014" Then
                    ProdLn = PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo)
                    If SelnoDor.GeneralFunctions.instellingen.naamKantoor.ToUpper = "RENVOFEN" Then
                        LL.Items.Add("Alleen LH: Productloon " & ProdLn.ToString)
                    End If
                ElseIf CheckJaarloon(ProductCode) Then
                    ' When CheckJaarloon accepts the product code, the fixed agreed wage from
                    ' VastOvereengekLoon is used, ahead of RegLn and Emp(57).
                    ProdLn = VastOvereengekLoon(employeeNo, gewenstTijdvakNo)
                ElseIf (HulpLoon <> 0) Then
                    If UpaVoorZW Then
                        ' A nonzero RegLn value is used as is only when UpaVoorZW is set.
                        ' Otherwise PA column 2 is used.
                        ProdLn = HulpLoon
                    Else
                        ProdLn = PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo)
                    End If
                ElseIf SectorGrafi And Val(GeneralFunctions.Emp(57)) <> 0 Then
                    ' PremieGrondslag holds this product code's column 3 base here, before the
                    ' fallbacks further down the loop are applied.
                    If GewerkteUren(employeeNo, gewenstTijdvakNo) = 0 And PremieTotaal = 0 And PremieGrondslag = 0 And GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 4 Then
                        ' No worked hours, no premium and no base, together with
                        ' invloedVerzekeringsPlicht 4, gives a zero wage instead of a share of the
                        ' yearly amount.
                        ProdLn = 0
                    ElseIf Val(GeneralFunctions.Emp(90)) = 0 Then
                        ' Emp(57) is divided by 12 when Emp(90) is zero and by 13 otherwise, then
                        ' rounded to whole units. For example, 39000 gives 3250 per period, or
                        ' 3000 with the divisor 13.
                        ProdLn = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.Emp(57)) / (12), 0)
                    Else
                        ProdLn = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.Emp(57)) / (13), 0)
                    End If
                ElseIf Val(GeneralFunctions.Emp(57)) <> 0 And Not OffVerzekerd Then
                    If SectorGrafi Then
                        If GewerkteUren(employeeNo, gewenstTijdvakNo) = 0 And PremieTotaal = 0 And PremieGrondslag = 0 And GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 4 Then
                            ProdLn = 0
                        ElseIf Val(GeneralFunctions.Emp(90)) = 0 Then
                            ProdLn = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.Emp(57)) / (12), 0)
                        Else
                            ProdLn = GeneralFunctions.AfrondXDec(Val(GeneralFunctions.Emp(57)) / (13), 0)
                        End If
                    Else
                        ' Outside SectorGrafi, Emp(57) is taken unchanged as the period wage.
                        ProdLn = Val(GeneralFunctions.Emp(57))
                    End If
                Else
                    ProdLn = 0
                    ' Together with the next test, this skips the whole fallback when UpaVoorPGB
                    ' is set and invloedVerzekeringsPlicht is 3, 4 or 5. In that case ProdLn stays
                    ' 0 and no error is raised.
                    If (Not (UpaVoorPGB And (GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 4 Or GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 5))) Then
                        If (Not (UpaVoorPGB And GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 3)) Then
                            If UpaVoorAGH And PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo) <> 0 Then
                                ProdLn = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo), 2)
                                GeneralFunctions.Fase = 1951
                            ElseIf UpaVoorTKP Or UpaVoorCAP Then
                                If PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo) <> 0 Then
                                    ProdLn = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo), 2)
                                    GeneralFunctions.Fase = 1951
                                End If
                            ElseIf UpaVoorAZL And (AantVerlU(1, employeeNo, gewenstTijdvakNo) = 0 Or GeneralFunctions.ConvertToInt32(GeneralFunctions.Emp(70)) = 17) Then
                                GeneralFunctions.Fase = 6122
                            ElseIf UpaVoorAZL Then
                                ProdLn = PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo)
                            ElseIf OffVerzekerd Then

                                ProdLn = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo), 2)
                            ElseIf PA(ProductCodeNu, 3, EmpT, gewenstTijdvakNo) <> 0 Then
                                ProdLn = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 3, EmpT, gewenstTijdvakNo), 2)
                                GeneralFunctions.Fase = 1951
                            ElseIf UpaVoorZW And GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht = 3 Then
                                'ook dat is een toegestane
                                GeneralFunctions.Fase = 1952
                            Else
                                ' Reached when no source gave a wage. UpaVoorAGH runs stay silent.
                                ' Otherwise the message is logged, Pft is counted, and only the
                                ' first 100 messages are kept in PrFouten.
                                LTe = GeneralFunctions.EmpDex(EmpT) & " LogiSal kan geen RegelingLoon vinden. "
                                If Not UpaVoorAGH Then
                                    LL.Items.Add(LTe)
                                    VermoedFout = True
                                    Pft = Pft + 1 'Display TL.Text in lijst UpaFouten
                                    If Pft <= 100 Then
                                        PrFouten(Pft) = GeneralFunctions.EmpDex(EmpT) + "  " + LTe
                                    End If
                                End If
                                Refresh()
                            End If
                        End If
                    End If
                End If 'HulpLoon
                GeneralFunctions.Fase = 6334
                '---------------------------------------------
                ' opvulling grondslagloon
                PremieGrondslag = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 3, EmpT, gewenstTijdvakNo), 2)
                If PremieGrondslag = 0 And GeneralFunctions.SectorID = "009" Then PremieGrondslag = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo), 2)
                If VerlofPC = "S1000-1200" Then PremieGrondslag = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo), 2)
                ' Under UpaVoorAZL, a code with premium and a base but no wage reports the base as
                ' its scheme wage.
                If UpaVoorAZL And PremieTotaal <> 0 And PremieGrondslag <> 0 And ProdLn = 0 Then
                    ProdLn = PremieGrondslag
                End If
                ' This override comes after the whole cascade. With the AGH short name and Emp(90)
                ' = 1 it always wins, replacing any wage chosen above.
                If UitvoerderKorteNaam = "AGH" And Val(GeneralFunctions.Emp(90)) = 1 Then ProdLn = GeneralFunctions.AfrondXDec(PA(ProductCodeNu, 2, EmpT, gewenstTijdvakNo), 2)
                '----------------------------------------
                GewUren = GewerkteUren(employeeNo, gewenstTijdvakNo)
                Dim VerlUren = PA(ProductCodeNu, 5, EmpT, gewenstTijdvakNo)
                '---------------------------------------------
                ' opvulling ProductIdentificatie
                GeneralFunctions.Fase = 196
                Dim DDPaDatumAanvang = ddPa(ProductCodeNu, 0, EmpT, gewenstTijdvakNo)
                Dim DDPaDatumEind = ddPa(ProductCodeNu, 1, EmpT, gewenstTijdvakNo)
                GeneralFunctions.Fase = 197
                'zkn 335465
                If PremieTotaal = 0 And PremieGrondslag = 0 Then
                    GeneralFunctions.Fase = 197
                    Dim Aantalbijstand As Int32 = 0
                    Dim CheckWang = ""
                    ' WG is scanned in slots of 30 starting at 52, so CC = 52, 82, …, 922. The
                    ' slot number (CC-22)/30 runs from 1 to 30. WG(CC-1) is the slot's flag. An
                    ' "N" slot is kept only if the next slot holds the same code with flag "J";
                    ' otherwise the code is switched off.
                    For CC = 52 To 950 Step 30
                        CheckWang = UitvoerderFondscode & "-" & VerlofPC
                        If VerlMet <> "" Then CheckWang = CheckWang & "-" & VerlMet
                        If GeneralFunctions.WG(CC) = CheckWang Then
                            Aantalbijstand = GeneralFunctions.ConvertToInt32((CC - 22) / 30)
                            If GeneralFunctions.WG(CC - 1) = "N" Then
                                Dim ControlsoortPc_1 As String = GeneralFunctions.WG(CC + 30)
                                Dim ControlnummerPC_2pc As String = GeneralFunctions.WG(CC - 1 + 30)
                                If ControlsoortPc_1 = CheckWang And ControlnummerPC_2pc = "J" Then
                                    Exit For
                                Else
                                    Aantalbijstand = 0
                                    Uitschakelen = True
                                    Exit For
                                End If
                            Else
                                Exit For
                            End If
                        End If
                    Next
                    If Aantalbijstand > 0 Then
                        Dim SelectVanaf = GeneralFunctions.Emp(94)
                        Dim SelectTm = GeneralFunctions.Emp(95)
                        ' Emp(94) and Emp(95) hold one character per slot. A "0" at the slot's
                        ' position in both switches the code off for this employee.
                        If SelectVanaf.Substring(Aantalbijstand - 1, 1) = "0" And SelectTm.Substring(Aantalbijstand - 1, 1) = "0" Then
                            Uitschakelen = True
                            LL.Items.Add(CheckWang & " staat uit bij de werknemer: wordt overgeslagen.")
                        ElseIf PremieWnemer = 0 And VerlofPC = "U0119-1191" Then
                            Uitschakelen = True
                        ElseIf PremieWnemer = 0 And VerlofPC = "U0050-1182" Then
                            Uitschakelen = True
                        End If
                    End If
                    GeneralFunctions.Fase = 1971

                    Dim Tussenbeider = ""
                    Dim l6AfdelingHulp As String
                    ' A code matches an lvp6 row when its code, plus variant, occurs within column
                    ' 4. Column 12 holds a two-digit lower age and a two-digit upper age. The
                    ' padding keeps Substring from throwing on short values. An upper age of 0
                    ' means no upper limit.
                    For llU = 1 To GeneralFunctions.LvpLaatste
                        l6AfdelingHulp = VerlofPC
                        If VerlMet <> "" Then l6AfdelingHulp = l6AfdelingHulp & "-" & VerlMet
                        Dim teil6 = GeneralFunctions.lvp6(llU, 4)
                        Dim waarpassenCar = InStr(teil6, l6AfdelingHulp)
                        ' Tussenbeider holds column 4 of the previous row. When a row repeats it,
                        ' the lower-age test is skipped for that row, and only the upper limit can
                        ' switch the code off.
                        Dim idzelfde = teil6 = Tussenbeider
                        Tussenbeider = teil6
                        If waarpassenCar > 0 Then
                            Dim teil12 = GeneralFunctions.lvp6(llU, 12)
                            Dim jaontzet = GeneralFunctions.ConvertToInt32((teil12 & "  ").Substring(0, 2))
                            Dim naontzet = GeneralFunctions.ConvertToInt32((teil12 & "    ").Substring(2, 2))

                            If GeneralFunctions.Leeftijd < jaontzet And Not idzelfde Then Uitschakelen = True
                            If GeneralFunctions.Leeftijd > naontzet And naontzet > 0 Then Uitschakelen = True
                        End If
                    Next
                End If

                If Uitschakelen = False Then 'zkn 335465
                    GeneralFunctions.Fase = 1951

                    ' For a WIA return the premiums, base and hours are zeroed before the totals
                    ' are updated, so the totals receive zeros for them. ProdLn is left unchanged.
                    If GeneralFunctions.olpInformatie.verbijzonderingIkvCode.Trim = "WIA" Then
                        PremieGrondslag = 0
                        GewUren = 0
                        PremieWnemer = 0
                        PremieTotaal = 0
                        LL.Items.Add("WIA aanlevering. Alles wordt op NUL gezet.")
                    End If

                    GeneralFunctions.Fase = 198
                    ' The totals per product code are updated only for codes that are written, and
                    ' before any XML for the block is produced.
                    PaProdloonTot(ProductCodeNu) += ProdLn
                    PaGrondslagTot(ProductCodeNu) += PremieGrondslag
                    PaUrenTot(ProductCodeNu) += GewUren

                    GeneralFunctions.Fase = 200
                    ' X is a shared buffer. Five tabs indent the block element and six indent its
                    ' children. CheckIso8859 is called after every WriteLine.
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<RegelingGegevens>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    GeneralFunctions.Fase = 206
                    Dim LDatumAanvang As String = ""
                    If GeneralFunctions.IsDatum(DDPaDatumAanvang) Then
                        ' Converts dd/mm/yyyy to yyyy-mm-dd by taking the last four characters,
                        ' then characters 4–5, then the first two.
                        LDatumAanvang = Strings.Right(DDPaDatumAanvang, 4) & "-" & Mid(DDPaDatumAanvang, 4, 2) & "-" & Strings.Left(DDPaDatumAanvang, 2)
                    ElseIf IsDate(HistDdPvvAanvang(ProductCodeNu, employeeNo)) Then
                        LDatumAanvang = HistDdPvvAanvang(ProductCodeNu, employeeNo)
                    Else 'Datum aanvang tijdvak minimaal.
                        ' The fallback start date is the later of the period start LaTV(0, 0) and
                        ' the employment date Emp(14).
                        LDatumAanvang = LaTV(0, 0)
                        If GeneralFunctions.CDatum(GeneralFunctions.Emp(14), "00/00/0000") > GeneralFunctions.CDatum(LDatumAanvang, "00/00/0000") Then
                            LDatumAanvang = GeneralFunctions.Emp(14)
                        End If
                        LDatumAanvang = Strings.Right(LDatumAanvang, 4) & "-" & Mid(LDatumAanvang, 4, 2) & "-" & Strings.Left(LDatumAanvang, 2)
                        HistDdPvvAanvang(ProductCodeNu, employeeNo) = LDatumAanvang

                    End If

                    ' This is a string comparison. For two yyyy-mm-dd values it matches date
                    ' order, so the start is never earlier than DatumAanvangInkomstenPeriode.
                    If LDatumAanvang < DatumAanvangInkomstenPeriode(employeeNo, gewenstTijdvakNo) Then
                        GeneralFunctions.Oude = DatumAanvangInkomstenPeriode(employeeNo, gewenstTijdvakNo)
                    Else
                        GeneralFunctions.Oude = LDatumAanvang
                    End If
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X = X & "<DatAanvRegGeg>" & GeneralFunctions.Oude & "</DatAanvRegGeg>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    '368579 alleen bij uitdienst ook op tijdvak opname,uit
                    GeneralFunctions.Fase = 2066
                    Dim LDatumEindeOpname As Boolean = False
                    Dim LDatumEind As String = ""
                    If GeneralFunctions.IsDatum(DDPaDatumEind) Then
                        LDatumEindeOpname = True
                        LDatumEind = Strings.Right(DDPaDatumEind, 4) & "-" & Mid(DDPaDatumEind, 4, 2) & "-" & Strings.Left(DDPaDatumEind, 2)
                    ElseIf GeneralFunctions.Emp(19) <> "00/00/0000" And GeneralFunctions.IsDatum(GeneralFunctions.Emp(19)) Then
                        ' An exit date that falls inside the requested period, inclusive at both
                        ' ends, becomes the end date. Every branch sets LDatumEindeOpname, so
                        ' DatEindRegGeg is always written, with DatEindTv as the fallback.
                        If GeneralFunctions.CDatum(GeneralFunctions.Emp(19), "00/00/0000") >= GeneralFunctions.CDatum(LaTV(gewenstTijdvakNo, 0), "00/00/0000") And GeneralFunctions.CDatum(GeneralFunctions.Emp(19), "00/00/0000") <= GeneralFunctions.CDatum(LaTV(gewenstTijdvakNo, 1), "00/00/0000") Then

                            LDatumEindeOpname = True
                            LDatumEind = Strings.Right(GeneralFunctions.Emp(19), 4) & "-" & Mid(GeneralFunctions.Emp(19), 4, 2) & "-" & Strings.Left(GeneralFunctions.Emp(19), 2)
                            LTe = "Datum uit dienst opnemen vanuit werknemerbestand" & datumUitDienst(employeeNo, gewenstTijdvakNo)
                            LL.Items.Add(LTe)
                        Else
                            LDatumEindeOpname = True
                            LDatumEind = Strings.Right(DatEindTv, 4) & "-" & Mid(DatEindTv, 4, 2) & "-" & Strings.Left(DatEindTv, 2)
                        End If
                    Else
                        LDatumEindeOpname = True
                        LDatumEind = Strings.Right(DatEindTv, 4) & "-" & Mid(DatEindTv, 4, 2) & "-" & Strings.Left(DatEindTv, 2)
                    End If
                    If LDatumEindeOpname Then
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X = X & "<DatEindRegGeg>" & LDatumEind & "</DatEindRegGeg>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<IndEindDln>N</IndEindDln>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    GeneralFunctions.Fase = 2069

                    GeneralFunctions.Fase = 2072
                    Dim LRelNr As String = RelatienummerInWg.Trim
                    ' Leading zeros are stripped but at least one character is kept. "0012"
                    ' becomes "12" and "000" becomes "0". An empty relation number stays empty.
                    Do While LRelNr.StartsWith("0")
                        LRelNr = LRelNr.Substring(1)
                        If LRelNr.Length < 2 Then Exit Do
                    Loop
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<RelNrAansl>" & LRelNr & "</RelNrAansl>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    GeneralFunctions.Fase = 202
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<RegKnmrk>" & VerlofPC & "</RegKnmrk>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    GeneralFunctions.Fase = 204
                    If VerlMet <> "" Then
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<RegVrnt>" & VerlMet & "</RegVrnt>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    '---------------------------------------------
                    ' opvulling RegelingLoon
                    GeneralFunctions.Fase = 311
                    Dim getal As String = ""
                    ' PGB and AGH runs, and the TKP, AZL and CAP flags, keep decimals through
                    ' Mooigetal. All other runs round up to a whole number, so for example 2500.01
                    ' is written as 2501.
                    If UitvoerderKorteNaam = "PGB" Or UitvoerderKorteNaam = "AGH" Then
                        getal = Mooigetal(ProdLn)
                    ElseIf UpaVoorTKP Or UpaVoorAZL Or UpaVoorCAP Then
                        'geen afrondingen naar boven.
                        getal = Mooigetal(ProdLn)
                    Else
                        'naar boven afronden.
                        Dim b = Math.Ceiling(ProdLn)
                        getal = b.ToString()
                    End If
                    '
                    If Val(getal) = 0 And UpaVoorZW Then
                        LTe = "FATAAL: Regelingloon mag niet NUL zijn  "
                        LL.Items.Add(LTe)
                        FataalFout = True
                        Pft = Pft + 1 'Display TL.Text in lijst UpaFouten
                        If Pft <= 20 Then
                            PrFouten(Pft) = GeneralFunctions.EmpDex(EmpT) + "  " + LTe
                        End If
                        Refresh()
                    End If
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<RegLn>" & getal & "</RegLn>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    '---------------------------------------------
                    ' opvulling PremieGrondslag
                    GeneralFunctions.Fase = 314
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<PremieGrslg>" + Mooigetal(PremieGrondslag) + "</PremieGrslg>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    '-----------------------------------------------------------------------
                    ' opvullen totale premie
                    GeneralFunctions.Fase = 321
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<PremieTot>" + Mooigetal(PremieTotaal) + "</PremieTot>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    '-----------------------------------------------------------------------
                    ' opvullen premie werknemer
                    GeneralFunctions.Fase = 322
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<PremieWkn>" + Mooigetal(PremieWnemer) + "</PremieWkn>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    '-----------------------------------------------------------------------
                    ' opvullen Gewerkte uren
                    GeneralFunctions.Fase = 323
                    If SectorGrafi Then 'vertaling fte naar uren
                        Dim ffUrenMaand = 0.0
                        ' Tijdvak codes below 13 cap hours at ffGrafUren/5*260/12, and others at
                        ' ffGrafUren*4. For example, 38 gives about 164.67 or 152. Worked hours
                        ' above the cap are cut down to it.
                        If Val(TijdvakcodeDezeAangifte) < 13 Then
                            ffUrenMaand = ffGrafUren / 5 * 260 / 12
                        Else
                            ffUrenMaand = ffGrafUren * 4
                        End If
                        If GewUren > ffUrenMaand Then GewUren = ffUrenMaand
                    End If

                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<AantVerlUPens>" & Mooigetal(GewUren) & "</AantVerlUPens>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    GeneralFunctions.Fase = 323

                    GeneralFunctions.Fase = 341
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "</RegelingGegevens>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()


                    ' PATotIkvReg counts how many blocks each product code has produced across
                    ' calls.
                    PATotIkvReg(ProductCodeNu) += 1
                End If 'Uitschakelen  'zkn 335465
                GeneralFunctions.Fase = 190

            Next ProductCodeNu
            '--- Einde productcode-lus

        Catch ex As Exception
            ' An exception ends the whole product loop, so the remaining codes are not written. A
            ' block that was already opened may stay unclosed in the output.
            GeneralFunctions.ErModule = "UPA - Frm5Log3 - Sub UpaRegelinggegevens"
            GeneralFunctions.ErPres()
        End Try


    End Sub

    ''' <summary>
    ''' Clears the shared run state through AlleVarLeeg before showing the selection form and
    ''' closing this one, so the next run starts empty.
    ''' </summary>
    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Try
            GeneralFunctions.Fase = 0

            GeneralFunctions.ErBnaam = ""
            AlleVarLeeg()
            Frm0WgKies.Show()
            Me.Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "UPA - FrmLog3 - CmdTerug_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the root opening element with a namespace that contains the year from
    ''' GetAssemblyVersionYear. The text is kept in UpaHeader2 as well as written. The year lookup
    ''' runs outside the Try.
    ''' </summary>
    Private Sub UpaXmlKop()
        Dim idzelfde As String = GeneralFunctions.GetAssemblyVersionYear()
        Try
            X = "<PensioenAangifte xmlns:xsi="
            X &= """http://www.w3.org/2001/XMLSchema-instance"""
            X &= " xmlns:xsd="
            X &= """http://www.w3.org/2001/XMLSchema"""
            X &= " Version="
            X &= """1.0"""
            X &= " xmlns="
            X &= """" & String.Format("http://www.pensioenfederatie.nl/uniformePensioenAangifte/{0}/01", idzelfde) & """"
            X &= ">"
            UpaHeader2 = X
            myStreamWriter.WriteLine(X)
        Catch ex As Exception
            GeneralFunctions.ErModule = "UPA - FrmLog3 - Sub UpaXmlKop"
            GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
