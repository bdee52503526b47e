' Estimates gross wage amounts from a target net wage and adjusts related results on the shared
' SL, Wlk, NW, Emp and LK arrays. A32RaamNettoBruto repeatedly scales the wage values in Wlk and
' calls RondjeRaamNettoBruto, which clears SL and reruns the whole calculation chain, until the
' computed net in SL(3,5) meets the target in NW(0). Any cent remainder is then booked on one SL
' line. A5RaamInhoudingen is the deduction step inside that chain, and A33RaamSalarySplit runs the
' chain twice to prorate the code-410 line for a salary split. Errors are caught, labelled in
' ErModule and passed to ErPres.
Imports System.Math
Imports SelnoDor.GeneralFunctions
Imports JalleTo.JalleToBas

Partial Module ModBereek

''' <summary>
''' Iterative search. Each pass changes the wage value Wlk(2,N), for N from 1 to 30, whose NW(N) is
''' set, and rounds it to 2 decimals. It then recomputes so SL(3,5) holds the new net, and each loop
''' stops after 100 passes.
''' </summary>
Public Sub A32RaamNettoBruto(ByVal BNNB As Double)
        Try
            Fase = 0 : ErBnaam = ""

            Dim J As Integer : Dim Promillage As Double : Dim Germbod As Boolean
            Dim Geluk As String = "" : Dim N As Integer : Dim dbl As Double = 0.0

            Fase = 2
            Fase = 4

            LeegmakenSLarray()
            Promillage = 0.99 : J = 0

            ' Coarse upward search: multiply by 1.05 until the net reaches the target. This loop
            ' only changes values with a positive NW(N), while the later loops accept any nonzero
            ' NW(N).
            While Val(SL(3, 5)) < NW(0)
                Fase = 10
                J += 1
                For N = 1 To 30
                    If NW(N) > 0 Then
                        dbl = Val(Wlk(2, N)) * 1.05
                        dbl = AfrondXDec(dbl, 2)
                        Wlk(2, N) = DoubleToDecs(dbl, 2)
                    End If
                Next
                If J = 100 Then Exit While
                RondjeRaamNettoBruto()
            End While

            Promillage = 0.95 : J = 0
            ' Steps down 5% per pass so the net ends at or below the target, undoing the overshoot
            ' of the first loop.
            While Val(SL(3, 5)) > NW(0)
                Fase = 12
                J += 1
                For N = 1 To 30
                    If NW(N) <> 0 Then
                        dbl = Val(Wlk(2, N)) * Promillage
                        dbl = AfrondXDec(dbl, 2)
                        Wlk(2, N) = DoubleToDecs(dbl, 2)
                    End If
                Next
                RondjeRaamNettoBruto()
                If J = 100 Then Exit While
            End While

            Oude = "aap"
            J = 0
            ' Finer 0.5% steps bring the net back to or above the target.
            While Val(SL(3, 5)) < NW(0)
                Fase = 10
                J += 1
                For N = 1 To 30
                    If NW(N) <> 0 Then
                        dbl = Val(Wlk(2, N)) * 1.005
                        dbl = AfrondXDec(dbl, 2)
                        Wlk(2, N) = DoubleToDecs(dbl, 2)
                    End If
                Next
                If J = 100 Then Exit While
                RondjeRaamNettoBruto()
            End While

            Promillage = 0.999 : J = 0
            ' Tot hier alles goed pas nu belastingvrij uitzendvoorschot NW20 hoger. Daar zit de rare springsgewijze stijging van NW10
            While Val(SL(3, 5)) > NW(0)
                Fase = 12
                ' The net before the pass is saved. If a pass leaves SL(3,5) unchanged, the factor
                ' drops by 0.005 (0.999 to 0.994), so the next pass takes a larger step instead of
                ' stalling.
                Geluk = SL(3, 5)
                J += 1
                For N = 1 To 30
                    If NW(N) <> 0 Then
                        dbl = Val(Wlk(2, N)) * Promillage
                        dbl = AfrondXDec(dbl, 2)
                        Wlk(2, N) = DoubleToDecs(dbl, 2)
                    End If
                Next
                If J = 100 Then Exit While
                RondjeRaamNettoBruto()
                If Geluk = SL(3, 5) Then Promillage -= 0.005
            End While

            Oude = "" : J = 0
            ' Final additive approach, run while the net is below target by more than 0.01.
            ' Example: target 1000 and net 999.50 give a gap of 0.50 > 0.1, so each value gains
            ' 0.25; once the gap is 0.05, values gain 0.01 per pass.
            While Val(SL(3, 5)) < NW(0) And Abs(NW(0) - Val(SL(3, 5))) > 0.01
                Fase = 10
                J += 1
                For N = 1 To 30
                    If NW(N) <> 0 Then
                        If Abs(NW(0) - Val(SL(3, 5))) > 0.1 Then
                            dbl = Val(Wlk(2, N)) + (0.5 * (NW(0) - Val(SL(3, 5))))
                        Else
                            dbl = Val(Wlk(2, N)) + 0.01
                        End If
                        dbl = AfrondXDec(dbl, 2)
                        Wlk(2, N) = DoubleToDecs(dbl, 2)
                    End If
                Next
                If J = 100 Then Exit While
                RondjeRaamNettoBruto()
            End While

            ' Nu nog iets voor overlopen vrf op 203 pas netto uitgerekende 201 weg
            Fase = 20
            Oude = Wlk(2, 1)

            Fase = 221
            dbl = Val(SL(3, 5))
            ' Whatever difference remains after the searches, rounded to cents, is booked directly
            ' so the net matches the target exactly.
            Dim NettoVerschil = NW(0) - dbl
            NettoVerschil = AfrondXDec(NettoVerschil, 2)
            Fase = 223
            If NettoVerschil = 0 Then
            Else
                Fase = 224
                If NettoVerschil <> 0 Then
                    Germbod = False : Fase = 225
                    ' Searches item rows from 20 for the first line with code 100–199 whose LK(4,
                    ' code-100) string has "J" at position 12, 13, 14 or 16. Exit For leaves J on
                    ' that row.
                    For J = 20 To SlLaatste
                        If Val(SL(J, 1)) >= 100 And Val(SL(J, 1)) < 200 Then
                            Fase = 2251
                            If Mid(LK(4, ConvertToInt32(SL(J, 1)) - 100), 13, 1) = "J" Then
                                Germbod = True : Exit For
                            ElseIf Mid(LK(4, ConvertToInt32(SL(J, 1)) - 100), 14, 1) = "J" Then
                                Germbod = True : Exit For
                            ElseIf Mid(LK(4, ConvertToInt32(SL(J, 1)) - 100), 12, 1) = "J" Then
                                Germbod = True : Exit For
                            ElseIf Mid(LK(4, ConvertToInt32(SL(J, 1)) - 100), 16, 1) = "J" Then
                                Germbod = True : Exit For
                            End If
                        End If
                    Next
                    Fase = 226
                    If Germbod Then
                        ' The found line's amount and SL(3,8) absorb the difference, while SL(3,5)
                        ' is set to the target itself.
                        dbl = Val(SL(J, 3)) + NettoVerschil
                        dbl = AfrondXDec(dbl, 2)
                        SL(J, 3) = DoubleToDecs(dbl, 2)
                        SL(3, 5) = DoubleToDecs(NW(0), 2)
                        dbl = Val(SL(3, 8)) + NettoVerschil : dbl = AfrondXDec(dbl, 2)
                        SL(3, 8) = DoubleToDecs(dbl, 2)
                    Else
                        ' Without such a line, the remainder is added to SL(20,3) and the result
                        ' is written back into column 3 of row 20.
                        dbl = Val(SL(20, 3)) + NettoVerschil
                        dbl = AfrondXDec(dbl, 2)
                        SL(20, 3) = DoubleToDecs(dbl, 2)
                        SL(3, 5) = DoubleToDecs(NW(0), 2)
                        dbl = Val(SL(3, 8)) + NettoVerschil : dbl = AfrondXDec(dbl, 2)
                        SL(3, 8) = DoubleToDecs(dbl, 2)
                    End If
                End If
            End If

            Fase = 248
            ' Cost price and LKV run once, on the settled figures after the final adjustment.
            BerekenenKostprijs() : LKV() : Fase = 26

        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - A32RaamNettoBruto"
            ErPres()
        End Try
    End Sub




    ''' <summary>
    ''' Sets verjaard to Leeftijd when the age from LeeftijdOpDatum on PerDatum differs from the age
    ''' on 1 January of ditjaar. Otherwise, and whenever SectorAgra is True, verjaard stays 0.
    ''' </summary>
    Public Sub IsEmpDitJaarVerjaard()
        Try
            fase = 201

            verjaard = 0
            If SectorAgra = False Then
                Dim DitJaarLeeftijd, GbLeeftijdPerDat As Integer
                GbLeeftijdPerDat = LeeftijdOpDatum(Emp(10), PerDatum)
                DitJaarLeeftijd = LeeftijdOpDatum(Emp(10), "01/01/" & ditjaar.ToString)
                If GbLeeftijdPerDat <> DitJaarLeeftijd Then verjaard = Leeftijd
            End If
        Catch ex As Exception
            ErModule = "JalleToN - ModBereek - IsEmpDitJaarVerjaard"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Age at 31 December of the year before ditjaar, computed as a plain year difference. On the
    ''' last day of the year any birthday in it has passed, so no month or day check is needed;
    ''' someone born 40 years before that year gets 40. On an exception the result is Nothing, which
    ''' is 0 for Integer.
    ''' </summary>
    Public Function LeeftijdVorigJaar3112(ByVal EmpGebDat As String) As Integer
        Try
            Fase = 0 : ErBnaam = ""
            Dim datum As Date
            Fase = 0 : ErBnaam = EmpGebDat
            Fase = 3
            Dim gbdat As Date = ConvDatum(EmpGebDat)   ' GBdat bijv. 26/11/1945

            fase = 5
            datum = ConvDatum("31/12/" & (ditjaar - 1).ToString)

            Fase = 7
            Return datum.Year - gbdat.Year
        Catch ex As Exception
            LeeftijdVorigJaar3112 = Nothing
            ErModule = "ModAltijd - LeeftijdVorigJaar3112"
            ErPres()
        End Try
    End Function

''' <summary>
''' One recalculation round: clears SL, rebuilds it through base data, deductions, LHWijzigTabel and
''' Diversen, then computes the net wage. Both UurVerhoging flags are reset first so every round
''' starts with them False.
''' </summary>
Public Sub RondjeRaamNettoBruto()
    Try
        Fase = 0 : ErBnaam = ""

        UurVerhogingVakDagenGedaan = False : UurVerhogingUitzendGedaan = False

        LeegmakenSLarray()
        A4Basisgegevens() : A5RaamInhoudingen() : LHWijzigTabel() : Diversen()

        ' NetNul clears NW(0) once and resets itself. Inside A32RaamNettoBruto this turns the
        ' target the loops compare against into 0.
        If NetNul = True Then
            NW(0) = 0.0
            NetNul = False
        End If
        BerekenenNettoLoon()

    Catch ex As Exception
        ErModule = "JalleToN - ModBereek - RondjeRaamNettoBruto"
        ErPres()
    End Try
End Sub

''' <summary>
''' First recomputes with the split component Wlk(2,SalSplitLknr) set to "0" and Emp(71) set to "2",
''' and records the negated code-410 amount. It then recomputes with the original Emp(71), still
''' without the component, and corrects the 410 line by a prorated share of the first result. The
''' saved values are restored before the final net, LKV and cost price.
''' </summary>
Public Sub A33RaamSalarySplit() ' Doe-routine
    Try
        Fase = 0 : ErBnaam = ""
        Dim J As Integer : Dim ArbVerhSave As String, SalSplSave As String : Dim dtbl5 As Double
        ArbVerhSave = "" : SalSplSave = ""
        Dim dbl As Double = 0.0

        Fase = 1
        Dim L = Oude : Fase = 2

        ArbVerhSave = Emp(71) : SalSplSave = Wlk(2, SalSplitLknr)
        Fase = 12
        Wlk(2, SalSplitLknr) = "0" : Emp(71) = "2" : Fase = 14
        LeegmakenSLarray() : A4Basisgegevens() : A5RaamInhoudingen() : LHWijzigTabel() : Diversen() : BerekenenNettoLoon()

        For J = 20 To SlLaatste
            If Val(SL(J, 1)) = Val(Wlk(1, SalSplitLknr)) Then Exit For
        Next
        Microsoft.VisualBasic.Left(LK(4, ConvertToInt32(SL(J, 1)) - 100), 10)

        Fase = 21
        For J = 1 To SlLaatste
            ' If several rows carry code 410, the last one found sets dtbl5.
            If SL(J, 1) = "410" Then dtbl5 = Val(SL(J, 3)) * -1.0
        Next

        Fase = 27 : Emp(71) = ArbVerhSave : Fase = 38
        LeegmakenSLarray() : A4Basisgegevens() : A5RaamInhoudingen() : LHWijzigTabel() : Diversen() : Fase = 41

        For J = 1 To SlLaatste
            If SL(J, 1) = "410" Then
                dbl = Val(SL(J, 3)) * -1
                ' Example: a first-run 410 amount of 100, SalSplSave 500 and SL(6,5)+SL(8,5) =
                ' 2000 give dtbl5 = 100 × -500/2000 = -25. A stored -300 then becomes 300 + 25 =
                ' 325 and is written back as -325.
                dtbl5 *= (Val(SalSplSave)) * -1 / (Val(SL(6, 5)) + Val(SL(8, 5)))
                dbl = dbl - dtbl5
                dbl = AfrondXDec(dbl, 2)
                dbl = dbl * -1.0
                SL(J, 3) = DoubleToDecs(dbl, 2)
            End If
        Next

        Fase = 47
        ' Component N sits on SL row N+19, so component 1 is row 20. The saved amount is put back
        ' on its row and in Wlk.
        SL(SalSplitLknr + 19, 3) = SalSplSave
        Wlk(2, SalSplitLknr) = SalSplSave

        BerekenenNettoLoon() : Fase = 51 : LKV() : BerekenenKostprijs() : Fase = 59
    Catch ex As Exception
        ErModule = "JalleToN - ModBereek - A33RaamSalarySplit"
        ErPres()
    End Try
End Sub

''' <summary>
''' Calculates bases, reservations and deductions, then repeats six more passes unless Schoon201(1)
''' is "stop". Reservations are skipped when DoeWetAanpakSchijnconstructies is set. Lrij holds the
''' SL row count before any deduction lines are added.
''' </summary>
Public Sub A5RaamInhoudingen() 'module507
    Try
        Fase = 0 : ErBnaam = ""

        Dim Lrij As Integer
        DezePerGeenByzLoon = False
        Fase = 2
        Lrij = SlLaatste
        A60BerekenenGrondslagen()

        If Not DoeWetAanpakSchijnconstructies Then A61ReserveringenGeld()
        A62BerekenenInhoudingenDetail()
        Fase = 4
        If Schoon201(1) <> "stop" Then
            For J As Integer = 1 To 6
                ' Bases are recomputed before the wipe, so they still see the lines added by the
                ' previous pass. Then rows Lrij+1 to 100, columns 1 to 15, are emptied and
                ' SlLaatste is reset so this pass appends fresh lines.
                A60BerekenenGrondslagen()
                Fase = 6
                For I As Integer = 1 To (100 - Lrij)
                    For N As Integer = 1 To 15
                        SL(Lrij + I, N) = ""
                    Next
                Next
                SlLaatste = Lrij
                Fase = 8
                If Not DoeWetAanpakSchijnconstructies Then A61ReserveringenGeld()
                A62BerekenenInhoudingenDetail()
            Next
        End If

        ' SL(17,5) packs the seven totals from TmWe to TmUfo into one string, each followed by
        ' "*".
        SL(17, 5) = DoubleToString(TmWe) & "*" & DoubleToString(TmWa) & "*" & DoubleToString(TmZvw) & "*" & DoubleToString(TmAof) & "*" & DoubleToString(TmAok) & "*" & DoubleToString(TmZvwV) & "*" & DoubleToString(TmUfo) & "*"

    Catch ex As Exception
        ErModule = "JalleToN - ModBereek - A5RaamInhoudingen"
        ErPres()
    End Try
End Sub


End Module
