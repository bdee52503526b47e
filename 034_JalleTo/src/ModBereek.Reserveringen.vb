' Computes reservation amounts for up to nine reservation slots and appends the resulting booking
' rows to the shared SL array, advancing SlLaatste before each row. A first pass handles slot
' types below 11 and type 11 corrections, and releases accumulated balances when VrijValAlles is
' set. A second pass computes types 16 to 19, and a third pass converts those amounts with EmpUurL
' when they are released. Rows keyed "95" plus a slot number then feed hour increases into fixed
' SL cells and a TSF amount, each step guarded by a module flag so it runs once. Fase records the
' current step for the error handler.
Imports SelnoDor.GeneralFunctions
Imports LogiSal.DataClasses
Imports JalleTo.JalleToBas

Partial Module ModBereek

    ' Reserveringen berekenen - Geld
    Sub A61ReserveringenGeld()

        Dim SLSort As String
        Dim i1 As Int32
        Dim resNr As Int32
        Dim VT As Double
        Dim Sn As Double
        Dim ResToels As Double
        Dim ResToels2 As Double
        Dim BS As Double
        Dim SLkey As String
        Dim LKvari As Double()
        Dim LKvast As Double()
        Dim ResEmpl As Double()
        Dim BSo As Double
        Dim Sno As Double
        Dim fctr As Double
        Dim foutRes As Boolean
        Dim ByzzVeld As String
        Dim i As Int32
        Dim WaardeUitzendNetto As Double()
        Dim extraCalc As Double
        Dim extraCalcEmpl As Double
        Dim WaardePat As Double

        Try

            SLSort = ""
            ErBnaam = ""
            Fase = 0
            SLkey = ""
            ' LKvari and LKvast get indices 0 to 10, and only 1 to 10 are filled below, so index 0
            ' stays zero. ResEmpl and WaardeUitzendNetto get 0 to 9, so slot numbers 1 to 9 index
            ' them directly.
            LKvari = New Double(10) {}
            LKvast = New Double(10) {}
            ResEmpl = New Double(9) {}
            ByzzVeld = ""
            WaardeUitzendNetto = New Double(9) {}
            extraCalc = 0
            extraCalcEmpl = 0

            Fase = 2

            ' LKvari(1..5) come from SL row 6 and LKvari(6..10) from row 7, columns 1 to 5, so a
            ' slot type from 1 to 10 picks one of these bases; e.g. type 7 reads SL(7, 2).
            For i = 1 To 5
                LKvari(i) = Val(SL(6, i))
                LKvari(i + 5) = Val(SL(7, i))
            Next

            Fase = 4

            ' LKvast mirrors that layout from rows 8 and 9; it is only added to the base when a
            ' slot asks for it.
            For i = 1 To 5
                LKvast(i) = Val(SL(8, i))
                LKvast(i + 5) = Val(SL(9, i))
            Next

            Fase = 49

            ' Reserveringen kunnen alleen via werkgeverslasten worden vastgelegd.

            Fase = 49

            ' A zero or non-numeric WG(18) is replaced by 40 and written back, so each WaardePat
            ' formula below starts from a nonzero value.
            If Val(WG(18)) = 0 Then

                WG(18) = "40"

            End If

            Fase = 491

            'Begin deeltijdfactor Vervangend Inkomen
            'Bij deeltijdper - Aangezien deeltijdfactoren alleen voor de eerste 13 of 14 weken in aanmerking genomen mogen worden, wordt de salarisperiode omgezet in weken
            If Val(Emp(90)) = 0 Then

                Fase = 8

                ' Padding WG(43) with seven spaces makes Mid$ at position 7 return a character
                ' even for a short string, which then falls into the Else branch. With WG(18)=40
                ' and digit 0, WaardePat = 40/5*261/12 = 174.
                If Mid$(WG(43) & "       ", 7, 1) = "0" Then
                    Fase = 10
                    WaardePat = Val(WG(18)) / 5 * 261 / 12

                ElseIf Mid$(WG(43) & "       ", 7, 1) = "1" Then
                    Fase = 12
                    WaardePat = Val(WG(18)) / 5 * AP(7) / 12

                ElseIf Mid$(WG(43) & "       ", 7, 1) = "2" Then
                    Fase = 14
                    WaardePat = Val(WG(18)) / 5 * 260 / 12
                Else
                    Fase = 16
                    Oude = Mid$(PerDatum, 4, 2)
                    ' Characters 4 and 5 of PerDatum give a number m, and DagenFix(1) is read as
                    ' two-character entries, taking the one at position 2*m-1; for m = 3 that is
                    ' characters 5 and 6, multiplied by WG(18)/5.
                    WaardePat = (Val(WG(18)) / 5) * AfrondXDec(Val(Mid$(DagenFix(1), (ConvertToInt32(Oude) * 2) - 1, 2)), 2)

                End If

            ElseIf Val(Emp(90)) = 1 Then

                ' Modes 1 to 5 of Emp(90) each apply a fixed formula to WG(18); e.g. with 40, mode
                ' 2 gives 8*20 = 160 and mode 4 gives 8.
                WaardePat = Val(WG(18))
                ' Restant / week
            ElseIf Val(Emp(90)) = 2 Then

                WaardePat = (Val(WG(18)) / 5) * 20
                ' uren en loon / Week

            ElseIf Val(Emp(90)) = 3 Then

                WaardePat = Val(WG(18)) / 5 * 261 / 12
                ' uren en loon/Maand

            ElseIf Val(Emp(90)) = 4 Then

                WaardePat = Val(WG(18)) / 5
                ' uren / Week

            ElseIf Val(Emp(90)) = 5 Then

                WaardePat = (Val(WG(18)) / 5) * 261
                ' uren / Maand
            End If
            'Einde deeltijdfactor Vervangend Inkomen

            fctr = Val(SL(15, 2)) / WaardePat

            ' fctr is the ratio of SL(15, 2) to WaardePat, e.g. 87/174 = 0.5. Ratios above 0.99
            ' snap to 1, and later code skips scaling when fctr is exactly 1 or 0.
            If fctr > 0.99 Then fctr = 1

            Fase = 10

            foutRes = False

            '*************
            '*
            '*    HIER DE EERSTE SELECT VOOR DE ZZP'ERS
            '*
            '*************
            For i = 1 To 9

                ' A slot is processed only when both its ResStam flag and the first character of
                ' Emp(110+i) are "J"; the same double check opens the second and third passes.
                If ResStam(i, 1) = "J" Then

                    Fase = 12

                    If Left$(Emp(110 + i), 1) = "J" Then

                        ' ResEmpl(i) starts from the carried balance ResC(i) and accumulates this
                        ' period's amount, so a release below books the combined total.
                        Fase = 13

                        ' Neem netto waarde over
                        ResEmpl(i) = ResC(i)

                        Fase = 14

                        Dim datumis As Boolean = False

                        ' datumis suppresses the minimum from ResStam(i, 12). It becomes True when
                        ' a real end date in Emp(19) lies before PerBeginDd with zero loonDagen,
                        ' when UniekePeriode is False, or when PTfactDP is 0.
                        If IsDate(Emp(19)) And
                            Emp(19) <> "00/00/0000" Then
                            If ConvDatum(Emp(19)) < ConvDatum(PerBeginDd) Then

                                If loonDagen = 0 Then datumis = True

                            End If
                        End If

                        ' Als de einddatum in een eerdere periode is gevuld maar
                        ' nu in de uren periode valt, moet de percentage wel berekend worden
                        ' alleen zaterdag ,zondag, vakuren en salaris percentage mogen niet berekend worden.
                        If Not UniekePeriode Then
                            datumis = True
                        End If

                        If PTfactDP = 0 Then
                            datumis = True
                        End If

                        If Not foutRes Then

                            Fase = 141

                            ErBnaam = i.ToString() + "/"

                            ' Types below 11 use the LKvari/LKvast bases, type 11 is a correction,
                            ' and types 16 to 19 are left for the second pass. Types 12 to 15 and
                            ' above 19 compute nothing in this branch.
                            If Val(ResStam(i, 9)) < 11 Then

                                Fase = 16

                                VT = Val(ResStam(i, 10)) ' percentage regel

                                Fase = 20

                                ' A nonzero override in characters 6 to 10 of Emp(110+i) replaces
                                ' the ResStam percentage after dividing by 100, e.g. "00850" gives
                                ' 8.5.
                                If Val(Mid$(Emp(110 + i), 6, 5)) > 0 Then

                                    VT = AfrondXDec(Val(Mid$(Emp(110 + i), 6, 5)) / 100, 2)

                                End If

                                ' BS is the variable base for the slot type, plus the fixed base
                                ' when ResStam(i, 22) is "J", rounded to cents.
                                BS = LKvari(ConvertToInt32(ResStam(i, 9)))

                                Fase = 22

                                If ResStam(i, 22) = "J" Then BS = BS + LKvast(ConvertToInt32(ResStam(i, 9)))

                                Fase = 24

                                BS = AfrondXDec(BS, 2)

                                Fase = 26

                                ' Slots whose ResStam name contains ZVW go through Afkap rather
                                ' than AfrondXDec; with VT 8.5 and BS 2500 either gives 212.50.
                                If InStr(ResStam(i, 2).ToUpper, "ZVW") > 0 Then
                                    Sn = Afkap(VT * BS / 100, 2)
                                Else
                                    Sn = AfrondXDec(VT * BS / 100, 2)
                                End If

                                Fase = 271

                                ' ResStam(i, 12) times Fact is a minimum, applied unless datumis
                                ' is set. After part-time scaling, the percentage amount Sn is
                                ' raised to it.
                                If (Not datumis) AndAlso (Val(ResStam(i, 12)) > 0) Then

                                    BSo = Val(ResStam(i, 12)) * Fact

                                    ' In SectorZorg, a minimum of exactly 120 is used unscaled.
                                    ' Other SectorZorg minima scale by PTfactDP*TVfactDP, and all
                                    ' other sectors scale by fctr.
                                    If SectorZorg And (Val(ResStam(i, 12)) = 120) Then
                                    Else
                                        If SectorZorg Then
                                            If PTfactDP <> 1 And PTfactDP <> 0 Then
                                                Fase = 2711

                                                ' The part-time factors are fetched with SectorZorg
                                                ' switched off. SectorZorg is then restored and
                                                ' BerekenenPartTimeFactDezePeriode runs again, so
                                                ' the flag and whatever that call sets reflect the
                                                ' sector again before the remaining slots.
                                                SectorZorg = False
                                                BerekenenPartTimeFactDezePeriode(False, True)
                                                BSo = AfrondXDec(BSo * PTfactDP * TVfactDP, 2)

                                                SectorZorg = True
                                                BerekenenPartTimeFactDezePeriode(False, False)
                                            End If
                                        Else
                                            If fctr <> 1 And fctr <> 0 Then

                                                Fase = 272

                                                BSo = AfrondXDec(BSo * fctr, 2)

                                            End If
                                        End If

                                    End If

                                    BSo = AfrondXDec(BSo, 2)

                                    If BSo > Sn Then

                                        Sn = BSo

                                    End If

                                End If

                                Fase = 273

                                ' ResStam(i, 18) times Fact is a maximum, scaled by fctr only,
                                ' with no SectorZorg rule. It is applied after the minimum, so a
                                ' maximum below the minimum wins: minimum 300 and maximum 250 give
                                ' Sn 250.
                                If Val(ResStam(i, 18)) > 0 Then

                                    Sno = Val(ResStam(i, 18)) * Fact

                                    If fctr <> 1 And fctr <> 0 Then

                                        Fase = 274

                                        Sno = AfrondXDec(Sno * fctr, 2)

                                    End If

                                    Sno = AfrondXDec(Sno, 2)

                                    If Sn > Sno Then

                                        Sn = Sno

                                    End If

                                End If

                                Fase = 28

                                ' A nonzero ResStam(i, 19) caps the balance. When the cap is below
                                ' ResC(i)+BS, Sn becomes the room left, never negative; e.g. cap
                                ' 1000, ResC 900 and BS 2500 give Sn 100.
                                If Not Val(ResStam(i, 19)) = 0 AndAlso
                                        Val(ResStam(i, 19)) < (ResC(i) + BS) Then

                                    Fase = 30

                                    Sn = Val(ResStam(i, 19)) - ResC(i)

                                    If Sn < 0 Then Sn = 0

                                End If

                                ' A nonzero Sn produces a positive row keyed "95" plus the slot
                                ' number. When ResStam(i, 13) is "E" it also produces a negated
                                ' row keyed ResStam(i, 14). Both rows carry BS and VT in columns 2
                                ' and 4, and neither sets column 5.
                                If Sn <> 0 Then

                                    Fase = 40

                                    ResToels2 = AfrondXDec(Sn, 2)

                                    Fase = 42

                                    ResToels = AfrondXDec(Sn * -1, 2)

                                    Fase = 44

                                    ' links
                                    Fase = 50

                                    If ResStam(i, 13) = "E" Then

                                        Fase = 52

                                        SLkey = ResStam(i, 14)

                                        ' SlLaatste is the last used SL row and is incremented
                                        ' before each write, so rows appended here do not
                                        ' overwrite earlier ones.
                                        SlLaatste += 1
                                        SL(SlLaatste, 1) = SLkey
                                        SL(SlLaatste, 2) = DoubleToString(BS)
                                        SL(SlLaatste, 3) = DoubleToString(ResToels)
                                        SL(SlLaatste, 4) = DoubleToString(VT)
                                    End If

                                    Fase = 60

                                    'rechts
                                    Fase = 62

                                    SLkey = "95" + IntegerToString(i)

                                    SlLaatste += 1
                                    SL(SlLaatste, 1) = SLkey
                                    SL(SlLaatste, 2) = DoubleToString(BS)
                                    SL(SlLaatste, 3) = DoubleToString(ResToels2)
                                    SL(SlLaatste, 4) = DoubleToString(VT)

                                End If

                                ResEmpl(i) += AfrondXDec(Sn, 2)

                            ElseIf Val(ResStam(i, 9)) = 11 Then

                                ' Type 11 books only when ResStam(i, 14) is from 100 to 199. The
                                ' amount is ResStam(i, 11) negated, or, when nonzero, characters
                                ' 11 to 17 of Emp(110+i) divided by 100 and negated.
                                Fase = 143

                                ' Er kan alleen privé reservering zijn, geen werkgever
                                ' Is een soort correctie, altijd saldo negatief
                                If Val(ResStam(i, 14)) >= 100 And Val(ResStam(i, 14)) < 200 Then

                                    Fase = 144

                                    ResToels = (Val(ResStam(i, 11)) * -1)

                                    If Val(Mid$(Emp(110 + i), 11, 7)) > 0 Then

                                        ResToels = Val(Mid$(Emp(110 + i), 11, 7)) / 100 * -1

                                    End If

                                    Fase = 145

                                    ' The correction is limited to the carried balance: with
                                    ' ResToels -50 and ResC(i) -30, 50 > 30, so ResToels becomes
                                    ' -30 and BScorr = 30 + (-30) = 0.
                                    If ResToels * -1 > ResC(i) * -1 Then

                                        ResToels = ResC(i)

                                    End If

                                    Fase = 146

                                    Dim BScorr As Double = (ResC(i) * -1) + ResToels

                                    SLkey = ResStam(i, 14)

                                    Fase = 147

                                    If ResToels <> 0 Then

                                        SlLaatste += 1
                                        SL(SlLaatste, 1) = SLkey
                                        SL(SlLaatste, 2) = DoubleToString(BScorr)
                                        SL(SlLaatste, 3) = DoubleToString(ResToels)
                                        ' Column 5 links this row to its slot as "95" plus i,
                                        ' which the later scans read.
                                        SL(SlLaatste, 5) = "95" + IntegerToString(i)
                                    End If
                                End If

                            ElseIf Val(ResStam(i, 9)) >= 16 And Val(ResStam(i, 9)) <= 19 Then

                                'doen we alleen bij typenbewegingen <=11, dus hier niet afhandelen

                            End If
                        End If

                        Fase = 712

                        ' OZZ geval....
                        ' Mantelzorg geval.....
                        ByzzVeld = ""
                        ' In sectorBouw, nonzero characters 4 and 5 of Emp(110+i) build an extra
                        ' key from "1" followed by those two characters, e.g. "07" gives "107".
                        If sectorBouw And Val(Mid$(Emp(110 + i), 4, 2)) > 0 Then
                            ByzzVeld = "1" + Mid$(Emp(110 + i), 4, 2)
                        End If

                        Fase = 70

                        ' When VrijValAlles(i) is set, ResEmpl(i) is released for every slot type
                        ' except 16 to 19. This happens only if the amount rounds to nonzero and
                        ' ResStam(i, 15) is at least 100; ResEmpl(i) is then zeroed.
                        If VrijValAlles(i) Then
                            If Not (Val(ResStam(i, 9)) >= 16 And Val(ResStam(i, 9)) <= 19) Then
                                If AfrondXDec(ResEmpl(i), 2) <> 0 Then

                                    Fase = 72

                                    Fout = 0

                                    If Val(ResStam(i, 15)) < 100 Then Fout = 1

                                    If Fout = 0 Then

                                        ' With a ByzzVeld key from 100 to 199, 45% goes to a
                                        ' separate row under that key and the rest goes under
                                        ' ResStam(i, 15); e.g. 100.00 splits into 45.00 and 55.00.
                                        If Val(ByzzVeld) > 99 And Val(ByzzVeld) < 200 Then

                                            extraCalc = 0.45 * ResEmpl(i)
                                            extraCalc = AfrondXDec(extraCalc, 2)

                                            ResEmpl(i) = AfrondXDec(ResEmpl(i) - extraCalc, 2)

                                            SlLaatste += 1
                                            SL(SlLaatste, 1) = ByzzVeld
                                            SL(SlLaatste, 2) = "0.00"
                                            SL(SlLaatste, 3) = DoubleToString(extraCalc)
                                            SL(SlLaatste, 4) = DoubleToString(VT)
                                            SL(SlLaatste, 5) = "95" + IntegerToString(i)

                                        End If

                                        SlLaatste += 1
                                        SL(SlLaatste, 1) = ResStam(i, 15)
                                        SL(SlLaatste, 2) = "0.00"
                                        SL(SlLaatste, 3) = DoubleToString(ResEmpl(i))
                                        SL(SlLaatste, 4) = DoubleToString(VT)
                                        SL(SlLaatste, 5) = "95" + IntegerToString(i)

                                        ResEmpl(i) = 0

                                    End If

                                End If

                            End If

                        Else

                            Fase = 9876

                            If i = 1 Then
                                Fase = 952
                            End If

                        End If

                    End If

                Else

                    'ongebruikt element ResStam(i, 1), i = 1 t/m 9 (niet = "J")

                End If
            Next

            '*************
            '*
            '*     HIER DE TWEEDE SELECT VOOR DE BONUSEN, VERGOEDINGEN en OVERWERK
            '*
            '*************
            Fase = 511

            ' The second pass handles only types 16 to 19, after every first-pass row has been
            ' written.
            For i = 1 To 9

                If ResStam(i, 1) = "J" Then

                    Fase = 512

                    If Left$(Emp(110 + i), 1) = "J" Then

                        Fase = 514

                        If Val(ResStam(i, 9)) >= 16 And Val(ResStam(i, 9)) <= 19 Then

                            Fase = 5117

                            ' Normale types reserveringen, pure werkgeverskant.
                            VT = Val(ResStam(i, 10))

                            Fase = 520

                            ' The "00999" test must come before the numeric one, since
                            ' Val("00999") is 999 and would otherwise give VT 9.99.
                            If Mid$(Emp(110 + i), 6, 5) = "00999" Then
                                '   deze speciale waarde (00999), (HIGH VALUES) ipv 00000 of blank
                                '   zet het percentage voor deze reservering bewust op nul

                                VT = 0

                            ElseIf Val(Mid$(Emp(110 + i), 6, 5)) > 0 Then

                                VT = AfrondXDec(Val(Mid$(Emp(110 + i), 6, 5)) / 100, 2)

                            End If

                            ' The base depends on the type: 16 uses SL(15, 2), 17 adds SL(15, 4),
                            ' 18 is loonDagen and 19 is loonDagen minus ZD. For example, VT 2 on a
                            ' base of 160 gives Sn 3.20.
                            If Val(ResStam(i, 9)) = 16 Then
                                BS = Val(SL(15, 2))
                            ElseIf Val(ResStam(i, 9)) = 17 Then
                                BS = Val(SL(15, 2)) + Val(SL(15, 4))
                            ElseIf Val(ResStam(i, 9)) = 18 Then
                                BS = loonDagen
                            ElseIf Val(ResStam(i, 9)) = 19 Then
                                BS = loonDagen - ZD
                            End If

                            Fase = 522

                            BS = AfrondXDec(BS, 2)

                            Fase = 526

                            Sn = AfrondXDec(VT * BS / 100, 2)

                            Fase = 563

                            ' The row carries Sn in column 2 and the slot type in column 5, so the
                            ' "95" scans below skip it. Sn is also kept in WaardeUitzendNetto(i)
                            ' for the third pass.
                            SLkey = "95" + IntegerToString(i)

                            SlLaatste += 1
                            SL(SlLaatste, 1) = SLkey
                            SL(SlLaatste, 2) = DoubleToString(Sn)
                            SL(SlLaatste, 3) = "0"
                            SL(SlLaatste, 4) = "0"
                            SL(SlLaatste, 5) = ResStam(i, 9)

                            WaardeUitzendNetto(i) = Sn

                        End If

                    End If

                End If

            Next

            '*************
            '*
            '*    HIER DE DERDE SELECT
            '*
            '*************
            Fase = 600

            ' The third pass releases types 16 to 19 when VrijValAlles(i) is set. It acts only
            ' when ResStam(i, 15) is strictly between 100 and 200, the total is nonzero and
            ' EmpUurL is positive.
            For i = 1 To 9
                If VrijValAlles(i) Then
                    If ResStam(i, 1) = "J" Then
                        Fase = 612
                        If Left$(Emp(110 + i), 1) = "J" Then
                            Fase = 614
                            If Val(ResStam(i, 9)) >= 16 And Val(ResStam(i, 9)) <= 19 Then
                                Fase = 6117
                                If Val(ResStam(i, 15)) > 100 And Val(ResStam(i, 15)) < 200 Then

                                    If Not (CumSn(i) + WaardeUitzendNetto(i) = 0) AndAlso
                                        EmpUurL > 0 Then

                                        ' The total of CumSn(i) and this period's
                                        ' WaardeUitzendNetto(i) is multiplied by EmpUurL, e.g. (2
                                        ' + 1.5) * 20 = 70.00.
                                        Sn = Math.Round((CumSn(i) + WaardeUitzendNetto(i)) * EmpUurL, 2)

                                        SlLaatste += 1
                                        SL(SlLaatste, 1) = ResStam(i, 15).Trim
                                        SL(SlLaatste, 2) = DoubleToString(EmpUurL)
                                        SL(SlLaatste, 3) = DoubleToString(Sn)
                                        SL(SlLaatste, 4) = DoubleToString(CumSn(i) + WaardeUitzendNetto(i))
                                        SL(SlLaatste, 5) = ResStam(i, 9)

                                        ' Vorm de correctie rechtstreeks op de werkgeversrekening aan.
                                        ResPay(i) = DoubleToString((CumSn(i) + WaardeUitzendNetto(i)) * -1)

                                        ' ResPay(i) holds the negated total as text, and Getal is
                                        ' set from it right before BepaalUrenAdhvSL is called.
                                        Getal = Val(ResPay(i))

                                        Fase = 123

                                        BepaalUrenAdhvSL()

                                    End If

                                End If

                            End If

                        End If
                    End If

                Else
                    ' De reservering over de netto waarden mogen alleen in de vrijval aangevuld worden...
                End If
            Next
            '
            Fase = 110

            ' uitzend uren vooraf opgenomen in sl
            ' begin code
            Fase = 500

            ' Each of the three blocks below is skipped through GoTo when its flag is already
            ' True, and sets that flag when done. Nothing in this routine resets the flags, so a
            ' repeated call does not add the increases again.
            If SectorUitzend Then

                If UurVerhogingUitzendGedaan Then
                    GoTo UitzendSlaOverCRJ
                End If

                ' Scanning starts at row 20, so the fixed rows 5, 10, 15 and 17 updated here are
                ' not matched themselves. The last three characters of column 5, such as "953",
                ' give slot 3.
                For i1 = 20 To SlLaatste

                    ' Bij 3 veld regelingen mag alleen het laatste veld gebruikt worden.
                    SLSort = Right$(SL(i1, 5), 3)

                    ' Dan nog een check
                    If Left$(SLSort, 2) = "95" Then

                        resNr = ConvertToInt32(Right$(SLSort, 1))

                        If ResStam(resNr, 27) = "J" AndAlso EmpUurL <> 0 Then

                            ' SL(10,5) --> Loon over verhoogde uren
                            ' SL(15,2) --> Loon verzekerd Zorg.
                            ' SL( 5,4) --> Loon CAO Farma

                            extraCalc = AfrondXDec(Val(SL(i1, 3)) / EmpUurL, 2)
                            ' Each qualifying row adds its amount divided by EmpUurL to three
                            ' fixed cells, e.g. 70 / 20 = 3.50, and sets position 8 of SL(17, 4)
                            ' to "1" through VervangDeelString.
                            extraCalcEmpl = AfrondXDec(extraCalc + Val(SL(5, 4)), 2)
                            SL(5, 4) = DoubleToString(extraCalcEmpl)

                            extraCalcEmpl = AfrondXDec(extraCalc + Val(SL(15, 2)), 2)
                            SL(15, 2) = DoubleToString(extraCalcEmpl)

                            extraCalcEmpl = AfrondXDec(extraCalc + Val(SL(10, 5)), 2)
                            SL(10, 5) = DoubleToString(extraCalcEmpl)

                            ByzVerm = "Uitzend uren verhoogd"

                            SL(17, 4) = VervangDeelString(SL(17, 4), 8, "1")

                        End If

                    End If

                Next
                'end code
                UurVerhogingUitzendGedaan = True
            End If
UitzendSlaOverCRJ:

            ' The block runs when the character at zero-based index 35 of WG(40) is "1" or
            ' SectorPFZW is set; Substring requires WG(40) to have at least 36 characters.
            If WG(40).Substring(35, 1) = "1" Or SectorPFZW Then

                If UurVerhogingVakDagenGedaan Then
                    GoTo VakDagenSlaOverCRJ

                End If

                For i1 = 20 To SlLaatste

                    ' Column 1 of a matching row is read as a number, and 100 is subtracted to
                    ' index LK(4, ...), e.g. key "105" reads LK(4, 5). Characters 11, 12 or 14
                    ' must be "J", and character 30 must be "1".
                    SLSort = Right$(SL(i1, 5), 3)
                    ' Dan nog een check
                    If Left$(SLSort, 2) = "95" AndAlso
                        (Mid$(LK(4, ConvertToInt32(SL(i1, 1)) - 100), 11, 1) = "J" Or
                        Mid$(LK(4, ConvertToInt32(SL(i1, 1)) - 100), 12, 1) = "J" Or
                        Mid$(LK(4, ConvertToInt32(SL(i1, 1)) - 100), 14, 1) = "J") AndAlso
                        Mid$(LK(4, ConvertToInt32(SL(i1, 1)) - 100), 30, 1) = "1" Then

                        ' Het uur bedrag aan de uren cao rekening toevoegen.

                        extraCalc = (Val(SL(i1, 4)) / 100) * (UUvari + UUvast)

                        ' Column 4 is the row's percentage, applied to UUvari plus UUvast: VT 8 on
                        ' 160 gives 12.80. That amount is added to the same three cells as above,
                        ' and position 7 of SL(17, 4) is set.
                        extraCalcEmpl = AfrondXDec(extraCalc + Val(SL(5, 4)), 2)
                        SL(5, 4) = DoubleToString(extraCalcEmpl)

                        extraCalcEmpl = AfrondXDec(extraCalc + Val(SL(15, 2)), 2)
                        SL(15, 2) = DoubleToString(extraCalcEmpl)

                        extraCalcEmpl = AfrondXDec(extraCalc + Val(SL(10, 5)), 2)
                        SL(10, 5) = DoubleToString(extraCalcEmpl)

                        ByzVerm = "Uren (Franchise) verhoogd"

                        SL(17, 4) = VervangDeelString(SL(17, 4), 7, "1")

                    End If

                Next
                UurVerhogingVakDagenGedaan = True
                SL(17, 3) = "Uren+Vakuren"

            End If

' The TSF step runs after both hour increases, so any increase of SL(15, 2) made above is included
' in its base.
VakDagenSlaOverCRJ:
            ' einde code

            If UurVerhogingTsfGedaan Then
                GoTo UrenVerhogingTsfGedaanSlaOverJSF
            End If

            ' The length check guards Substring, which throws when the requested range exceeds the
            ' string, unlike the Left$ calls in the earlier scans.
            For i1 = 20 To SlLaatste
                SLSort = Right$(SL(i1, 5), 3)

                If SLSort.Length >= 3 Then
                    If SLSort.Substring(0, 2) = "95" Then
                        Dim resNrTsf As Int32 = ConvertToInt32(SLSort.Substring(2, 1))
                        Dim inStrTSF As Int32 = 0

                        ' A name containing TSF or TIJDSPAARFONDS qualifies, but a match at
                        ' position 1 is replaced by a search for DAG. "TSF DAG" gives 5 and
                        ' qualifies, plain "TSF" gives 0 and is skipped, and "X TSF" gives 3 and
                        ' qualifies.
                        inStrTSF = InStr(ResStam(resNrTsf, 2).ToUpper, "TSF")
                        If inStrTSF = 0 Then inStrTSF = InStr(ResStam(resNrTsf, 2).ToUpper, "TIJDSPAARFONDS")
                        If inStrTSF = 1 Then inStrTSF = InStr(ResStam(resNrTsf, 2).ToUpper, "DAG")

                        If inStrTSF > 0 Then
                            ' Geen werknemersomslagrekening binnen werkgeversrekening aanwezig, alleen het percentage telt.
                            Fase = 4

                            ' Each qualifying row overwrites SL(15, 8), so the last match's
                            ' percentage is kept; e.g. 3000 at 1.5 gives 45.00.
                            Getal = AfrondXDec((Val(SL(15, 2)) * Val(ResStam(resNrTsf, 10))) / 100, 2)

                            SL(15, 8) = DoubleToString(Getal)

                            Fase = 6

                        End If
                    End If
                End If

            Next

            UurVerhogingTsfGedaan = True

UrenVerhogingTsfGedaanSlaOverJSF:
            ' einde code

        Catch ex As Exception
            ' Fase tells the handler how far the run got. Only error number 9 at Fase 150 shows a
            ' message and calls DoeEindePelsalix; every other error goes to ErPres.
            ErModule = "JalleToN - ModBereek - A61ReserveringenGeld"

            If Err.Number = 9 And Fase = 150 Then
                MessageBox.Show("Fout bij reserveringen. Controleer reserveringen en hun journaalposten. Bereken wordt afgebroken.")
                DoeEindePelsalix()
            Else
                ErPres()
            End If
        End Try

    End Sub

End Module
