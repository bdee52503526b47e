' Works out the hours shown on a pay slip and writes them back into the slip array SL. Hours are
' gathered into three totals: UUvast (period-wage hours), UUvari (hourly-wage hours) and UUover
' (other hours). They are first seeded from BW or UrenVanGuren, then increased by scanning slip
' rows whose code refers to a wage type flag string in LK. The totals are then adjusted: period
' hours are dropped or duplication is asked about, and values from the import table UI or the
' employee's schedule in Emp(86) are used as overrides or fallbacks. At the end, five SL cells are
' written from the three totals.
Imports SelnoDor.GeneralFunctions

Partial Module ModBereek

    ''' <summary>
    ''' Leaves its result only in SL(5,4), SL(15,2), SL(15,4), SL(18,3) and SL(10,5), and in the
    ''' module-level totals and flags it sets along the way.
    ''' </summary>
    Public Sub BepaalUrenAdhvSL() 'Verwerk uren.
        Try
            ' Fase is updated before each step, so it shows how far the routine got when the Catch
            ' block sets ErModule and calls ErPres.
            Fase = 0
            ErBnaam = "BepaalUren " & SlLaatste.ToString
            Fase = 2
            ' When TORSAVIO is set, the five output cells are copied directly from the same BW
            ' positions and no hours are calculated.
            If TORSAVIO Then
                SL(18, 3) = BW(18, 3)
                SL(10, 5) = BW(10, 5)
                SL(15, 4) = BW(15, 4)
                SL(5, 4) = BW(5, 4)
                SL(15, 2) = BW(15, 2)
                Exit Sub
            End If
            Fase = 3
            ' The totals are module-level, so they are reset here; otherwise hours from a previous
            ' slip would carry over.
            UUvast = 0
            UUvari = 0
            UUover = 0
            Fase = 4
            ' If the code in the first slip row is below 100, there are no wage rows to scan, and
            ' the routine leaves SL's hour cells unchanged.
            If ConvertToInt32(SL(20, 1)) < 100 Then Exit Sub
            Fase = 5
            Dim tvok As Boolean = BepaalTijdvakLoon()
            Fase = 65
            If Not tvok Then
                UUvast = 0
            Else
                Fase = 66
                Dim isBoekwyzuur As Boolean = False
                ' The seventh character (index 6) of BW(17,4) being "1" selects the hours already
                ' stored in BW(18,3); the Length check above keeps Substring from failing on
                ' shorter strings.
                If BoekWyzSlipfile AndAlso BW(17, 4).Length > 7 Then
                    Fase = 671
                    If BW(17, 4).Substring(6, 1) = "1" Then
                        isBoekwyzuur = True
                    End If
                End If
                Fase = 672
                If isBoekwyzuur Then
                    UUvast = Val(BW(18, 3))
                Else
                    If BoekWyzSlipfile Then
                        ' UUvast is still zero here after the reset, so UrenVanGuren wins whenever
                        ' it is non-zero.
                        If UUvast = 0 And (Val(UrenVanGuren) <> 0) Then UUvast = Val(UrenVanGuren)
                        ' For example, BW(5,4) = "40" and BW(10,5) = "8" gives 32 period hours.
                        If UUvast = 0 Then UUvast = Val(BW(5, 4)) - Val(BW(10, 5))
                    Else
                        If Not Bulken Then
                            Fase = 67
                            UUvast = Val(UrenVanGuren)
                        Else
                            Oude = ""
                        End If
                    End If
                End If
            End If
            Fase = 108
            ' A row code of 100–199 selects LK(4, code − 100); for example, code 135 reads
            ' LK(4,35). Only rows with a non-zero SL(L,3) are counted, and character 30 of the
            ' flag string chooses the total.
            For L As Integer = 20 To SlLaatste
                Fase = 12
                If Val(SL(L, 1)) >= 100 And Val(SL(L, 1)) < 200 Then
                    If (Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 15, 1) = "J") Or
                        (Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 16, 1) = "J") Then
                        Fase = 14
                        Oude = LK(4, ConvertToInt32(SL(L, 1)) - 100)
                        If Val(SL(L, 3)) <> 0 Then
                            If Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) = "1" Then
                                Fase = 16
                                UUvari += Val(SL(L, 4))
                                UrenChanged = True
                            ElseIf Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) = "2" Then
                                Fase = 18
                                UUover += Val(SL(L, 4))
                            ElseIf Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) <> "3" Then
                                Fase = 22
                                UUover += Val(SL(L, 4))
                            End If
                        End If
                    End If
                End If
            Next
            Fase = 209
            ' Uses flag positions 12 and 14 and does not require SL(L,3) to be non-zero.
            For L As Integer = 20 To SlLaatste
                Fase = 12
                If Val(SL(L, 1)) >= 100 And Val(SL(L, 1)) < 200 Then
                    If (Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 12, 1) = "J") Or
                        (Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 14, 1) = "J") Then
                        Fase = 14
                        If Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) = "1" Then
                            Fase = 16
                            UUvari += Val(SL(L, 4))
                            UrenChanged = True
                        ElseIf Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) = "2" Then
                            Fase = 18
                            UUover += Val(SL(L, 4))
                        Else
                            If Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) = "3" Then
                                Oude = ""
                            Else
                                Fase = 22
                                UUvari += Val(SL(L, 4))
                            End If
                        End If
                    End If
                End If
            Next
            Fase = 303
            ' tvok is reused: it becomes True only if a row has flag 11 or 13 set, character 30
            ' not "2" or "3", and character 31 not "1". Without such a row, period hours are
            ' cleared.
            tvok = False
            For L As Integer = 20 To SlLaatste
                Fase = 3
                If Val(SL(L, 1)) >= 100 And Val(SL(L, 1)) < 200 Then
                    If ((Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 11, 1) = "J") Or
                        (Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 13, 1) = "J")) And Not _
                        ((Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) = "3") Or
                            (Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 30, 1) = "2")) Then
                        Fase = 5
                        If Mid(LK(4, ConvertToInt32(SL(L, 1)) - 100), 31, 1) <> "1" Then
                            tvok = True
                        End If
                    End If
                End If
            Next
            Fase = 404
            If Not tvok Then
                UUvast = 0
            Else
                ' BepaalUrenInTijdvak may change UUvari. If it leaves UUvari at zero, the value
                ' summed from the slip rows is restored.
                If UUvast = 0 And LoonDagen <> 0 Then
                    Dim UUvariOmslaan As Double = UUvari
                    BepaalUrenInTijdvak(True, False, False)
                    If UUvari = 0 Then UUvari = UUvariOmslaan
                End If
            End If
            Fase = 601
            'OntdubbelloonTvVast geschrapt. Er mag meer dan 12 uren tijdvak worden begeerd.
            Fase = 611
            If Bulken Then
                Fase = 611
                ' Treats the two totals as the same hours when they differ by at most 1. For
                ' example, UUvast 40 with UUvari 39.5 matches, while UUvari 38.5 does not.
                If UUvast > 1 And UUvari >= (UUvast - 1) And UUvari <= (UUvast + 1) Then
                    UUvast = 0
                End If
            Else
                If UUvast > 1 And UUvari >= (UUvast - 1) And UUvari <= (UUvast + 1) Then

                    ' The question is asked only once. The answer is kept in OntdubbelVast and
                    ' reapplied without asking on later calls, because OntdubbelVraag stays True.
                    If Not OntdubbelVraag Then
                        MessBody = "LogiSal constateert dat het aantal uren van het tijdvakloon bijna gelijk is aan het aantal uren bij het uurloon."
                        MessBody &= vbCr
                        MessBody &= "Wilt u dat alleen de uren van het uurloon geteld worden = " & UUvari & " ?. Kies Ja."
                        MessBody &= vbCr
                        MessBody &= "Wilt u dat de uren opgeteld worden = " & UUvari + UUvast & " ? Kies Nee."
                        MessKop = "Gewerkte normale uren"
                        Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If Antw = DialogResult.Yes Then
                            UUvast = 0
                            OntdubbelVast = True
                        Else
                            OntdubbelVast = False
                        End If
                    Else
                        If OntdubbelVast Then
                            UUvast = 0
                        End If
                    End If
                    OntdubbelVraag = True
                End If
            End If
            Fase = 623
            'invoer alleen vast overgenomen uit eventueel de immport-file url
            If UrenImport Then
                Dim rp As Integer = 0
                ' Scans rows 1 to UIlaatste for the matching WgNr and EmpNr with non-zero hours in
                ' column 8. If several rows match, the last one wins, and it overrides every
                ' earlier UUvast value.
                While rp < UIlaatste And UIlaatste <> 0
                    rp += 1
                    If Val(UI(rp, 2)) = Val(EmpNr) AndAlso Val(WgNr) = Val(UI(rp, 1)) AndAlso Val(UI(rp, 8)) <> 0 Then
                        UUvast = Val(UI(rp, 8))
                    End If
                End While
            End If
            Fase = 630
            ' Used only when all three totals are zero, so that a slip without hour rows still
            ' shows hours.
            If UUvari + UUvast + UUover = 0 Then
                If Val(UrenVanGuren) > 0 Then
                    UUvari = Val(UrenVanGuren)
                End If
            End If
            Fase = 640
            If UUvari + UUvast + UUover = 0 Then
                ' The schedule is used only in bulk runs, when Emp(86) is exactly 28 characters
                ' long and non-zero and the period start is a valid date.
                If Bulken AndAlso (Len(Emp(86)) = 28 And Val(Emp(86)) <> 0 And IsDatum(PerBeginDd)) Then
                    Fase = 112
                    Dim DM As Date = ConvDatum(PerBeginDd)
                    If Dmid Then
                        If IsDatum(Emp(14)) Then
                            DM = ConvDatum(Emp(14))
                        End If
                    End If
                    Dim D1 As Date = ConvDatum(PerDatum)
                    If Dmud Then
                        If IsDatum(Emp(19)) Then
                            D1 = ConvDatum(Emp(19))
                        End If
                    End If
                    ' Emp(86) is split into seven 4-digit fields, each in hundredths; for example,
                    ' "0750" passes 7.5.
                    UUvast = BepaalRoosterUren(DM, D1, Val(Left(Emp(86), 4)) / 100, Val(Mid(Emp(86), 5, 4)) / 100,
                                                           Val(Mid(Emp(86), 9, 4)) / 100, Val(Mid(Emp(86), 13, 4)) / 100,
                                                           Val(Mid(Emp(86), 17, 4)) / 100, Val(Mid(Emp(86), 21, 4)) / 100,
                                                           Val(Mid(Emp(86), 25, 4)) / 100)
                End If
            End If
            Fase = 675

            ' Only the grand total is rounded to two decimals. For example, vast 32, vari 8 and
            ' over 2.5 write 42.5, 40, 2.5, 32 and 8.
            SL(5, 4) = DoubleToString(AfrondXDec(UUvari + UUvast + UUover, 2))
            SL(15, 2) = DoubleToString(UUvari + UUvast)
            SL(15, 4) = DoubleToString(UUover)
            SL(18, 3) = DoubleToString(UUvast)
            SL(10, 5) = DoubleToString(UUvari)
        Catch ex As Exception
            ' Any exception stops the routine before the SL cells are written, so they keep their
            ' previous values.
            ErModule = "JalleToN - ModBereek - BepaalUrenAdhvSL"
            ErPres()
        End Try
    End Sub

End Module
