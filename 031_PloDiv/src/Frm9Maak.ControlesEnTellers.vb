' Checks employees and their pay slips against the run's settings, and sums slip amounts into
' per-slip and per-employee totals. TellersNaarNul clears the Cum and Tot arrays, the SL slip
' grid, the pension arrays and ZFW, so earlier sums do not carry over. EmpControles and
' BoekingControles clear EmpWelDoen or BoekingWelDoen to skip an employee or a slip. BoekingTellen
' reads one slip held in SL into row St of Cum and adds it to row EmpT of Tot, and ZoekInhZfw sets
' ZFW from the employee record. Menu choice "67" changes which slips and columns are counted.
Imports SelnoDor.GeneralFunctions


Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when LeeftijdOpDatum for Emp(10) on TV(VolgNr, 3) gives 21 or more. An age of
    ''' 20, or any exception, gives False.
    ''' </summary>
    Function StippLeeftijd() As Boolean
        Dim StLeef As Boolean = False
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 3621 ' Controle op leeftijd
            Dim tempLeeftijd = LeeftijdOpDatum(Emp(10), TV(VolgNr, 3))
            If tempLeeftijd < 21 Then
                StLeef = False
            Else
                StLeef = True
            End If
        Catch ex As Exception
            StippLeeftijd = False
            Exit Function
        End Try
        StippLeeftijd = StLeef
    End Function
    Sub EmpControles()
        Try
            Fase = 0 : ErBnaam = ""
            ' A value of 1 excludes the employee whatever the checks below find.
            If sociaalInformatie.nietMeenemenOlp = 1 Then EmpWelDoen = False ' Onderdeel vakantiesleutel
            Fase = 105 ' Indien AOW>0, wordt DGA niet opgegeven
            If instellingen.keuzeMenu <> "65" Then
                ' Codes 1, 2 and 3 all mark the employee as DGA, and this exclusion does not apply
                ' under menu "65".
                If sociaalInformatie.invloedVerzekeringsPlicht = 3 Or sociaalInformatie.invloedVerzekeringsPlicht = 2 Or sociaalInformatie.invloedVerzekeringsPlicht = 1 Then
                    LL.Items.Add("Werknemer " & Emp(1) & " = DGA wordt niet opgegeven.")
                    ' When EmpT and EmpLaatste are both 1, the whole run is flagged as over.
                    If EmpT = 1 And EmpLaatste = 1 Then Me.HelemaalOver = True : EmpWelDoen = False
                    PB2.Value += 1 : EmpWelDoen = False
                End If
            End If

            Fase = 58  ' Ink code 21 = buitenland niet meenemen
            ' Val turns a non-numeric code into 0, so only a code that reads as 21 excludes the
            ' employee.
            If Val(Emp(70)) = 21 Then
                LL.Items.Add("Werknemer " & Emp(1) & " = wordt niet opgegeven. InkCode 21.")
                If EmpT = 1 And EmpLaatste = 1 Then Me.HelemaalOver = True
                PB2.Value += 1 : EmpWelDoen = False
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - EmpControles" : ErPres()
        End Try
    End Sub
    Sub BoekingControles()
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 131 ' Controle boekjaar
            ' The last four characters of the slip date in SL(1, 3) must equal the current year.
            ' Any other year ends the application rather than skipping the slip.
            If Strings.Right(SL(1, 3), 4) <> ditJaar.ToString Then '  Controle rondom jaar.
                MessageBox.Show("Slips van werknemer " & EmpNr & " zijn niet van dit boekjaar. Module wordt beeindigd.")
                QuitApplication()
            End If
            Fase = 241 ' In geval de Emp wissel
            Oude = EmpNr ' Houdt het vorige EmpNr bij

            Fase = 247 ' Verwerkings Periode en Boekingsperiode testen
            ' A positive difference means the slip date lies before DDvan. Such slips are skipped
            ' except under menu "67", where BoekingTellen still counts part of them.
            Getal = DateDiff("n", CDatum(SL(1, 3), "00/00/0000"), DDvan)
            If Getal > 0 Then
                If instellingen.keuzeMenu <> "67" Then
                    BoekingWelDoen = False
                End If
            End If
            ' A positive difference here means the slip date lies after DDtm, which skips the slip
            ' under every menu.
            Getal = DateDiff("n", DDtm, CDatum(SL(1, 3), "00/00/0000"))
            If Getal > 0 Then BoekingWelDoen = False
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - BoekingControles" : ErPres()
        End Try
    End Sub
    Sub TellersNaarNul()
        Try
            Fase = 0 : ErBnaam = ""
            Oude = EmpNr
            Dim t, n As Integer
            For t = 0 To 13 ' tellers naar 0
                For n = 0 To 400
                    Cum(n, t) = 0 : Tot(n, t) = 0
                Next
            Next
            For t = 1 To 15
                For n = 1 To 150
                    SL(n, t) = ""
                Next
            Next
            For t = 0 To 9
                GrPens(t) = 0 : GrPensWG(t) = 0 : Suren(t) = 0
            Next
            n = 0 : t = 0
            ZFW = 0
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - TellersNaarNul" : ErPres()
        End Try
    End Sub
    Sub ZoekInhZfw()
        Try
            Fase = 0 : ErBnaam = ""
            ZFW = 0
            If InhZfw <> 0 Then
                ' The InhZfw-th character of Emp(95) is an on/off flag. When it is "1", ZFW is
                ' Emp(InhZfw + 144) minus Emp(InhZfw + 130); for example, InhZfw = 3 reads
                ' Emp(147) and Emp(133).
                If Mid(Emp(95), InhZfw, 1) = "1" Then ZFW = Val(Emp(InhZfw + 144)) + Val(Emp(InhZfw + 130)) * -1
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - ZoekInhZfw" : ErPres()
        End Try
    End Sub
    Sub BoekingTellen(St As Integer)
        Try
            ErBnaam = "" : Fase = 0
            ' Moves EmpDdPerTm forward when this slip is later, so it holds the latest slip date
            ' seen.
            If DateDiff("d", CDatum(SL(1, 3), "00/00/0000"), CDatum(EmpDdPerTm, "00/00/0000")) < 0 Then EmpDdPerTm = SL(1, 3) ' Einddatum per.
            Oude = SL(1, 3) : Getal = DateDiff("n", DDtm, CDatum(SL(1, 3), "00/00/0000"))
            If Getal > 0 Then Oude = "" : Exit Sub
            Oude = EmpT.ToString
            ' Under menu "67", column 2 is totalled before the DDvan check, so slips before DDvan
            ' still add to it. The loop below skips t = 2 so it is not added twice.
            If instellingen.keuzeMenu = "67" Then
                Cum(St, 2) = Val(SL(9, 2)) + Val(SL(7, 2))
                Tot(EmpT, 2) = Tot(EmpT, 2) + Cum(St, 2) : Getal = Tot(EmpT, 2) : Oude = ""
                If EmpT = 1 Then
                    Getal = Tot(EmpT, 2) : Oude = ""
                End If
            End If
            Getal = DateDiff("n", CDatum(SL(1, 3), "00/00/0000"), DDvan)
            If Getal > 0 Then Oude = "" : Exit Sub
            Oude = EmpNr
            Oude = SL(1, 2)
            LL.Items.Add("Periode " & SL(1, 2) & " " & SL(1, 3))
            Cum(St, 1) = Val(SL(3, 3))
            Cum(St, 2) = Val(SL(9, 2)) + Val(SL(7, 2))
            Cum(St, 3) = Val(SL(8, 5)) + Val(SL(6, 5))
            Cum(St, 4) = Val(SL(5, 1))
            Cum(St, 7) = Val(SL(5, 4))
            Cum(St, 8) = Val(SL(8, 2)) + Val(SL(6, 2))
            Cum(St, 13) = Val(SL(18, 1))
            Cum(St, 9) = Val(SL(10, 3))
            Cum(St, 10) = Val(SL(10, 4))
            ' Columns 11 and 12 are written only when their condition holds, otherwise they keep
            ' their earlier value for this St.
            If Val(SL(18, 1)) > 0 Then Cum(St, 11) = Val(SL(18, 1))
            If Val(SL(20, 2)) = 0 Then Cum(St, 12) = Val(SL(20, 3))

            If instellingen.keuzeMenu = "67" Then
            End If
            Dim ri As Integer = 19
            ' Coded lines start at row 20 and are read until the next row holds "EINDESLIP" in
            ' column 1.
            Do While SL(ri + 1, 1) <> "EINDESLIP"
                ri += 1
                If Val(SL(ri, 1)) > 100 And Val(SL(ri, 1)) < 200 Then
                    ' Codes 101 to 199 index LK row 4 at the code minus 100, so code 105 reads
                    ' LK(4, 5). A "J" at character 20 there adds the amount to column 6.
                    If Mid(LK(4, CInt(SL(ri, 1)) - 100), 20, 1) = "J" Then Cum(St, 6) += Val(SL(ri, 3))
                    ' Ziekteloon
                ElseIf Val(SL(ri, 1)) = (200 + PloBas.InhZfw) Then
                    ' Codes 200 and 300 plus InhZfw add to ZFW, while 700 and 800 plus InhZfw
                    ' subtract. All of these accumulate onto ZFW's value from before this call.
                    ZFW += Val(SL(ri, 3))
                ElseIf Val(SL(ri, 1)) = (300 + PloBas.InhZfw) Then
                    ZFW += Val(SL(ri, 3))
                ElseIf Val(SL(ri, 1)) = (700 + PloBas.InhZfw) Then
                    ZFW += (Val(SL(ri, 3)) * -1)
                ElseIf Val(SL(ri, 1)) = (800 + PloBas.InhZfw) Then
                    ZFW += (Val(SL(ri, 3)) * -1)
                ElseIf Val(SL(ri, 1)) = 410 Or Val(SL(ri, 1)) = 411 Then
                    ' Codes 410 and 411 are stored with their sign reversed.
                    Cum(St, 5) += (Val(SL(ri, 3)) * -1)
                End If
            Loop
            For t = 1 To 9
                If instellingen.keuzeMenu = "67" And t = 2 Then GoTo Volgende
                If instellingen.keuzeMenu = "67" And t = 7 Then GoTo Volgende
                Tot(EmpT, t) += Cum(St, t)
Volgende:
            Next
            If instellingen.keuzeMenu = "67" Then
                ' Under menu "67", columns 7 and 13 keep the first non-zero slip value instead of
                ' a sum.
                If Tot(EmpT, 7) = 0 And Cum(St, 7) <> 0 Then Tot(EmpT, 7) += Cum(St, 7)
                If Tot(EmpT, 13) = 0 And Cum(St, 13) <> 0 Then Tot(EmpT, 13) += Cum(St, 13)
            End If
            ' Columns 10 to 12 likewise take only the first non-zero value across an employee's
            ' slips.
            For t = 10 To 12
                If Tot(EmpT, t) = 0 And Cum(St, t) <> 0 Then Tot(EmpT, t) += Cum(St, t)
            Next
            Getal = Tot(EmpT, 11)
            Oude = SL(1, 3)
            ' Rounding happens once after all lines are added, so the running sum keeps full
            ' precision.
            ZFW = Math.Round(ZFW, 2)
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - BoekingTellen" : ErPres()
        End Try
    End Sub

End Class
