' Builds a payroll journal for one employer from its employees' pay slips, then prints it or
' exports it as a PDF. DoeWg drives the run: it resets the shared totals, reads each employee's
' slips, and passes every slip that falls in the chosen period or date range to Journaliseer.
' Eindheffing and SubsApart then add final-levy and subsidy amounts from two employer data files,
' using the same period filter. In analysis mode all amounts go to the Analy/AnalG rows, which are
' sorted and subtotalled by cost centre. Otherwise they accumulate in the Aa cube, which DoeWg
' marks up before PrintDoc1 renders it.
Imports System.Windows.Forms
Imports C1.C1Preview
Imports LogiSalClasses
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports SelnoDor
Imports LogiSalDataClasses

Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters: selection and accumulation must finish before PrintDoc1 reads Aa or Analy.
    ''' Fase is updated before each step so that ErPres can show where a failure happened.
    ''' </summary>
    Sub DoeWg()
        Dim dtPrepare As Date
        Dim I, J, k, H, Tsle, Laatste As Integer
        Dim Tg As Double
        Try
            ReportFunctions.SetPreviewControlButtons(Prev)
            GetReportPosition(Me)
            reportItems = ReportFunctions.GetReportDefaultItems()
            ReportFunctions.SetReportMargins(CP, reportItems)
            ' A pending emailGemaakt flag ends this call without building anything, and clears the
            ' flag so the next call runs normally.
            If emailGemaakt Then
                emailGemaakt = False
                Exit Sub
            End If
            AnalyLaatste = 0

            ' Coming from an older journal leaves Aa uncleared, so totals already loaded into it
            ' are kept for printing.
            If KomtVanOude Then
                CmdBoek.Visible = False
            Else
                If Analyse Then
                    CmdBoek.Visible = False
                    CmdExport.Visible = False
                Else
                    CmdBoek.Visible = True
                End If

                ' Only indexes 1 to 100 are zeroed here. The index-0 marker cells are set further
                ' down from whatever non-zero values are found.
                For I = 1 To 100
                    For J = 1 To 100
                        For k = 1 To 100
                            Aa(I, J, k) = 0
                        Next
                    Next
                Next
            End If
            VanPag = 0 : NaarPag = 0 : SubsT = 0
            ' LHplusEH holds a per-period total that Eindheffing lowers by each levy amount, so it
            ' must start at zero for every run.
            For I = 0 To 99
                LHplusEH(I) = 0
            Next
            Fase = 7
            ' From the history screen the journal is printed straight from the state already
            ' loaded, with no slips read.
            If KomtVanHist Then
                Oude = ""
                KomtVanHist = False
                PrintDoc1() : Exit Sub
            End If

            ' niet vanuit historie_tonen
            ExactNr = -1
            LeesEmpDex()
            Laatste = EmpLaatste
            ' Only the first four characters of each employee index entry are kept, because
            ' LeesSlipFile is called with that shortened key.
            For I = 1 To Laatste
                EmpDex(I) = Microsoft.VisualBasic.Left(EmpDex(I), 4)
            Next
            ' Single-employee journal or analysis: the loop below is narrowed to the chosen
            ' employee alone.
            If JPPop Or AnaPop Then
                EmpLaatste = 1 : EmpDex(1) = GekozenEmp
            End If

            For Tel = 1 To EmpLaatste
                LeesSlipFile(WgNr, EmpDex(Tel))
                ' A first cell of "LEEG" means the employee has no slip file, so that employee is
                ' skipped.
                If lsf(1, 1) = "LEEG" Then
                Else

                    I = 0
                    BoeknEind = False
                    ' Slips are read one at a time by increasing number until LeesBoeking returns
                    ' the "LEEG" sentinel.
                    Do Until BoeknEind = True
                        I = I + 1
                        Fase = 6054
                        LeesBoeking(I)
                        If SL(1, 1) = "LEEG" Then BoeknEind = True : Exit Do
                        Fase = 6056
                        ' The last four characters of the slip date must equal the current book
                        ' year. A slip from another year stops the whole application, not just
                        ' this run.
                        If Microsoft.VisualBasic.Right(SL(1, 3), 4) <> (ditJaar.ToString) Then MessageBox.Show("Slips van werknemer " & EmpNr & " zijn niet van dit boekjaar. Module wordt beeindigd.") : SelnoDor.GeneralFunctions.QuitApplication() : Exit Sub
                        Fase = 241
                        Tsle = 0
                        Fase = 243
                        If Keuze = 0 Then
                            Fase = 245
                            ' Keuze 0 selects by period number, inclusive at both ends. For
                            ' example, Pvan 3 and Ptm 5 take slips for periods 3, 4 and 5.
                            If Convert.ToInt32(SL(1, 2)) >= Pvan And Convert.ToInt32(SL(1, 2)) <= Ptm Then
                                Tsle = 1
                            End If
                        Else
                            Fase = 247

                            Tsle = 1
                            ' Keuze 1 selects by date. A date before DDvan or after DDtm gives a
                            ' positive minute difference and drops the slip. A date that cannot be
                            ' parsed is also dropped.
                            If ConvertToDate(SL(1, 3), dtPrepare, "00/00/0000", False, "") = True Then
                                Getal = DateDiff("n", dtPrepare, DDvan)
                                If Getal > 0 Then Tsle = 0
                                Getal = DateDiff("n", DDtm, dtPrepare)
                                If Getal > 0 Then Tsle = 0
                            Else
                                Tsle = 0
                            End If
                        End If
                        ' Tsle=0, slip wordt niet toegevoegd aan het journaal
                        Fase = 249
                        If Tsle = 1 Then Journaliseer()
                        Fase = 6057
                    Loop

                End If
            Next

            Getal = Aa(1, 0, 1)
            Fase = 431
            'bepaal eindheffing en subsidie wanneer nodig doe je eindheffing aparte bladen 
            If JPPop = False And Analyse = False Then Eindheffing() : SubsApart()

            Fase = 477

            Fase = 501
            If Analyse = False And JPPop = False Then

                ' Indexeer fills index with stored journal file names up to JRNlaatste. The code
                ' below reads characters 7 and 8 of each name as a period number.
                Indexeer()
                Oude = index(3)
                Oude = index(2)

                ' With Aanv set, each stored journal whose period is listed in PerList and lies
                ' within Pvan..Ptm is read back into the current totals.
                If Aanv = True Then
                    ' voor elke maand moet je alle Jrn dictionaries ophalen die tot de maand behoren.
                    For I = 1 To 100
                        PerPr = I
                        If Not PerList(PerPr) = "" Then
                            If PerPr >= Pvan And PerPr <= Ptm Then
                                H = 1
                                Do Until H > JRNlaatste
                                    If IsNothing(index(H)) = True Then Exit Do
                                    ' For example, a name whose characters 7 and 8 are "04" is
                                    ' loaded when PerPr is 4. The scan stops at the first empty
                                    ' index slot.
                                    If Convert.ToInt32(Mid(index(H), 7, 2)) = PerPr Then
                                        Fase = 1621
                                        ' lees de gevonden dictionary/dagboek de file in
                                        Bnaam = Pad & WgNr & "\" & index(H)
                                        ErBnaam = Bnaam
                                        LeesJournaalBoeking(Bnaam, 2)
                                        Fase = 1623

                                    End If
                                    H = H + 1
                                Loop
                            End If
                            Fase = 1624
                        End If
                    Next
                End If
            End If

            Fout = 0
            Fase = 601
            ' For a single-period run that is not an addition, an index entry longer than nine
            ' characters with the same period sets Fout. Fout then turns on MeldingNietGeboekt.
            If Aanv = False And Pvan = Ptm Then
                Fase = 611
                PerPr = Ptm
                H = 0
                Do While H < JRNlaatste
                    H = H + 1
                    Fase = 1000 + H
                    ErBnaam = "IPY  " & index(H)
                    If Not IsNothing(index(H)) Then
                        If index(H).Length > 9 Then
                            If Convert.ToInt32(Mid(index(H), 7, 2)) = PerPr Then
                                Fout = 1
                                Exit Do
                            End If
                        End If
                    End If

                Loop

            End If
            Fase = 603
            If Fout = 1 Then MeldingNietGeboekt = True
            Fase = 607
            If Analyse Then
                ' sorteer de analyse-uitvoer op kostenplaats
                For H = 1 To AnalyLaatste - 1
                    For I = H To AnalyLaatste
                        If Val(Analy(1, I)) < Val(Analy(1, H)) Then

                            For J = 1 To 5
                                Oude = Analy(J, H) : Analy(J, H) = Analy(J, I) : Analy(J, I) = Oude
                            Next

                            J = 0
                            Getal = AnalG(J, H) : AnalG(J, H) = AnalG(J, I) : AnalG(J, I) = Getal
                        End If
                    Next
                Next
                Fase = 546
                ' Each amount is added to a running total, which is written into AnalG(1) only on
                ' the last row of a cost-centre group. For example, centres 10, 10, 20 with
                ' amounts 5, 7, 3 give AnalG(1) values 0, 12, 3.
                For H = 1 To AnalyLaatste
                    If Analy(1, H + 1) <> Analy(1, H) Then
                        ' grand total per kostenplaats
                        Tg = Tg + AnalG(0, H)
                        AnalG(1, H) = Tg : Tg = 0

                    Else
                        ' kostenplaats continues
                        Tg = Tg + AnalG(0, H)
                        AnalG(1, H) = 0
                    End If

                Next

            Else
                For I = 1 To 100
                    For J = 1 To 100
                        For k = 1 To 100
                            ' Index 0 serves as a flag layer: Aa(0,J,0) marks account J as used,
                            ' Aa(0,J,k) marks account J in period k, and Aa(I,0,0) marks first
                            ' index I. Because the loops start at 1, they never read these marker
                            ' cells.
                            If Aa(I, J, k) <> 0 Then Aa(0, J, 0) = 1 : Aa(0, J, k) = 1 : Aa(I, 0, 0) = 1
                        Next
                    Next
                Next
                Getal = Aa(1, 0, 1) : Getal = Aa(0, 1, 0)
                Fase = 577

            End If

            Fase = 380
            ' PrintDoc1 renders from Aa or Analy, as prepared above.
            PrintDoc1()

            Fase = 499
            If VBLdoen Then
                Fase = 599
                ' ErBnaam is set to the target file before exporting, so an export error names
                ' that path.
                ErBnaam = WG(36) & "\JournaalPeriode" & VBLperiode & ".PDF"

                CP.Export(WG(36) & "\JournaalPeriode" & VBLperiode & ".PDF")
                Frm_05WgKies.Close()
                ' In batch (VBLdoen) mode the PDF is written to the folder held in WG(36), both
                ' forms are closed, and End then terminates the whole process.
                Me.Close()
                End
            End If
        Catch ex As Exception
            ' Any failure in this routine is reported through ErPres under this module name.
            ErModule = "Journaal - FrmPrJourn - sub DoeWg"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the employer's final-levy file, one comma-separated record per line, with quotes
    ''' stripped from every field into words(1..). Each record in the selected period or date range
    ''' is posted as an amount from field 13, plus on account Grt2(11) and minus on account
    ''' Grt2(12). In analysis mode this becomes four Analy rows; otherwise it goes into Aa(99,
    ''' account, period). In both modes the amount is subtracted from LHplusEH for that period. A
    ''' missing or unopenable file is silently skipped, because the inner handler clears errors
    ''' raised while Fase is still 5.
    ''' </summary>
    Sub Eindheffing()
        Dim words() As String
        Dim I As Integer
        Dim DateValue As Date
        Dim pi As Integer
        Try
            Fase = 0 : ErBnaam = ""
            ReDim words(15)
            Fase = 310 : ErBnaam = Pad & WgNr & "\" & WgNr & "EINDH.DAT"
            Try
                Fase = 0 : Fase = 5
                Using tdp As New TextFieldParser(ErBnaam)
                    With tdp
                        ' split fields on comma
                        Fase = 6
                        .TextFieldType = FieldType.Delimited
                        .Delimiters = New String() {","}

                        ' parse each line and save off fields
                        Fase = 12
                        Do While Not .EndOfData
                            For Each field As String In .ReadFields
                                pi = pi + 1
                                Oude = field
                                words(pi) = AanhalingstekensWeg(Oude)
                            Next
                            I = 0
                            ' Same selection rule as for slips: field 1 is the period number for
                            ' Keuze 0, and field 2 is the date for Keuze 1.
                            If Keuze = 0 Then
                                If Convert.ToInt32(words(1)) >= Pvan And Convert.ToInt32(words(1)) <= Ptm Then I = 1
                            Else
                                I = 1
                                If ConvertToDate(words(2), DateValue, "00/00/0000", False, "") = True Then
                                    Getal = DateDiff("n", DateValue, DDvan)
                                    If Getal > 0 Then I = 0
                                    Getal = DateDiff("n", DDtm, DateValue)
                                    If Getal > 0 Then I = 0
                                Else
                                    I = 0
                                End If
                            End If
                            Fase = 317
                            If I = 1 Then
                                If Keuze = 0 Then
                                    ' With Keuze 0 the record's own period is used and field 2
                                    ' becomes that period's label. With Keuze 1 everything goes to
                                    ' TVperiode, labelled with the end date DDtm.
                                    Per = Convert.ToInt32(words(1)) : PerList(Per) = words(2)
                                ElseIf Keuze = 1 Then
                                    Per = TVperiode : PerList(Per) = DDtm.ToShortDateString
                                End If
                                Oude = words(12)
                                Fase = 319
                                If Analyse Then
                                    Fase = 321
                                    ' Row layout: column 1 is the account, column 2 is field 4
                                    ' padded or cut to 10 characters, column 3 is the period, and
                                    ' column 4 is "99". Column 5 holds field 3 when its numeric
                                    ' value is positive, otherwise field 4.
                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = IntegerToString(Grt2(11))
                                    Analy(2, AnalyLaatste) = Microsoft.VisualBasic.Left(words(4) & "          ", 10)
                                    Analy(3, AnalyLaatste) = words(1)
                                    Analy(4, AnalyLaatste) = "99"
                                    If Val(words(3)) > 0 Then Oude = words(3) Else Oude = words(4)
                                    Analy(5, AnalyLaatste) = Oude ' naam loon
                                    AnalG(0, AnalyLaatste) = Val(words(13))

                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = IntegerToString(Grt2(12))
                                    Analy(2, AnalyLaatste) = Microsoft.VisualBasic.Left(words(4) & "          ", 10)
                                    Analy(3, AnalyLaatste) = words(1)
                                    Analy(4, AnalyLaatste) = "99"
                                    If Val(words(3)) > 0 Then Oude = words(3) Else Oude = words(4)
                                    Analy(5, AnalyLaatste) = Oude
                                    AnalG(0, AnalyLaatste) = Val(words(13)) * -1

                                    ' noteer het nettoloon ook bij indirect salaris
                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = IntegerToString(Grt2(11))
                                    Analy(2, AnalyLaatste) = Microsoft.VisualBasic.Left(words(4) & "          ", 10)
                                    Analy(3, AnalyLaatste) = words(1)
                                    Analy(4, AnalyLaatste) = "99"
                                    If Val(words(3)) > 0 Then Oude = words(3) Else Oude = words(4)
                                    Analy(5, AnalyLaatste) = Oude ' naam loon
                                    AnalG(0, AnalyLaatste) = Val(words(13))

                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = IntegerToString(Grt2(12))
                                    Analy(2, AnalyLaatste) = Microsoft.VisualBasic.Left(words(4) & "          ", 10)
                                    Analy(3, AnalyLaatste) = words(1)
                                    Analy(4, AnalyLaatste) = "99"
                                    If Val(words(3)) > 0 Then Oude = words(3) Else Oude = words(4)
                                    Analy(5, AnalyLaatste) = Oude
                                    AnalG(0, AnalyLaatste) = Val(words(13)) * -1
                                Else
                                    Fase = 377

                                    ' Val reads a leading number with a dot as the decimal
                                    ' separator. For example, "125.50" adds 125.5 to account
                                    ' Grt2(11) and subtracts 125.5 from Grt2(12), so the pair
                                    ' balances to zero.
                                    Aa(99, Grt2(11), Per) = Aa(99, Grt2(11), Per) + Val(words(13))
                                    Aa(99, Grt2(12), Per) = Aa(99, Grt2(12), Per) + (Val(words(13)) * -1)

                                End If
                                ' de eindheffing wordt van het loon afgetrokken
                                Fase = 381 ' afgetrokken
                                LHplusEH(Per) = LHplusEH(Per) - Val(words(13))

                            End If
                            ' pi is the field counter for words and must go back to 0 so that the
                            ' next record fills words from index 1 again.
                            pi = 0
                        Loop
                    End With
                End Using
            Catch ex As Exception
                ErModule = "Journaal - FrmPrJourn - Sub Eindheffing"
                ' Fase is still 5 only if opening the parser failed, so a missing file is ignored.
                ' Errors from later steps are shown.
                If Fase = 5 Then Err.Clear() Else ErPres()
            End Try

            Fase = 319
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - sub Eindheffing" : ErPres()

        End Try
    End Sub
    ''' <summary>
    ''' Reads the employer's subsidy file with the same parsing and the same period or date filter
    ''' as Eindheffing. Each selected amount from field 4 is posted plus on account Grt2(17) and
    ''' minus on Grt2(18), either as two analysis rows labelled "Subs" or into Aa(99, account,
    ''' period). Unlike the final levy, it does not change LHplusEH. As in Eindheffing, failing to
    ''' open the file is silently ignored.
    ''' </summary>
    Sub SubsApart()

        Dim words() As String
        Dim I As Integer
        Dim StSubs As String
        Dim DateValue As Date
        Dim pi As Integer
        Try
            Fase = 0 : ErBnaam = ""
            ' words holds fields 1 to 5. Field 4 is the amount and field 5 fills analysis column
            ' 2.
            ReDim words(5)
            Fase = 310
            StSubs = Pad & WgNr & "\" & WgNr & "SUBS.DAT"
            ErBnaam = StSubs
            Try
                Fase = 0 : Fase = 5
                Using tdp As New TextFieldParser(StSubs)
                    With tdp
                        ' split fields on comma
                        Fase = 6

                        Fase = 7

                        .TextFieldType = FieldType.Delimited
                        .Delimiters = New String() {","}

                        ' parse each line and save off fields
                        Fase = 12
                        Do While Not .EndOfData
                            Dim fields As String() = .ReadFields
                            Fase = 14
                            For Each field As String In fields
                                pi = pi + 1
                                Oude = field
                                words(pi) = AanhalingstekensWeg(Oude)
                            Next
                            ' Underscores are removed from the period field so that
                            ' Convert.ToInt32 can read it. For example, "_3" becomes "3".
                            words(1) = words(1).Replace("_", "")
                            Fase = 16
                            I = 0
                            If Keuze = 0 Then
                                Fase = 271
                                ' ErBnaam holds the field being tested, so a conversion error
                                ' reports the offending value.
                                ErBnaam = words(1)
                                If Convert.ToInt32(words(1)) >= Pvan And Convert.ToInt32(words(1)) <= Ptm Then I = 1

                            Else
                                I = 1
                                ErBnaam = words(2)
                                Fase = 276
                                If ConvertToDate(words(2), DateValue, "00/00/0000", False, "") = True Then
                                    Getal = DateDiff("n", DateValue, DDvan)
                                    If Getal > 0 Then I = 0
                                    Getal = DateDiff("n", DDtm, DateValue)
                                    If Getal > 0 Then I = 0
                                Else
                                    I = 0
                                End If
                            End If
                            Fase = 317
                            If I = 1 Then
                                Fase = 319
                                If Keuze = 0 Then
                                    Per = Convert.ToInt32(words(1)) : PerList(Per) = words(2)
                                ElseIf Keuze = 1 Then
                                    Per = TVperiode : PerList(Per) = DDtm.ToShortDateString
                                    ' A non-empty strDDtm replaces the short-date label that comes
                                    ' from DDtm.
                                    If Not strDDtm = "" Then PerList(Per) = strDDtm
                                End If
                                If Analyse Then
                                    Fase = 323
                                    AnalyLaatste = AnalyLaatste + 1
                                    ' Account Grt2(17) gets the amount and Grt2(18) its negative.
                                    ' Both rows carry field 5, padded to 10 characters, and the
                                    ' period.
                                    Analy(1, AnalyLaatste) = IntegerToString(Grt2(17))             ' kolom 1
                                    Analy(2, AnalyLaatste) = Microsoft.VisualBasic.Left(words(5) & "          ", 10)         ' kolom 2
                                    Analy(3, AnalyLaatste) = words(1)                                   ' kolom 3
                                    Analy(4, AnalyLaatste) = "99"                                       ' kolom 4
                                    Analy(5, AnalyLaatste) = "Subs"
                                    AnalG(0, AnalyLaatste) = Val(words(4))

                                    AnalyLaatste = AnalyLaatste + 1
                                    Analy(1, AnalyLaatste) = IntegerToString(Grt2(18))
                                    Analy(2, AnalyLaatste) = Microsoft.VisualBasic.Left(words(5) & "          ", 10)
                                    Analy(3, AnalyLaatste) = words(1)
                                    Analy(4, AnalyLaatste) = "99"
                                    Analy(5, AnalyLaatste) = "Subs"
                                    AnalG(0, AnalyLaatste) = Val(words(4)) * -1

                                Else
                                    Fase = 356
                                    ' Amounts add up per account and period, so several subsidy
                                    ' lines for the same period collect into one cell.
                                    Aa(99, Grt2(17), Per) = Aa(99, Grt2(17), Per) + Val(words(4))
                                    Aa(99, Grt2(18), Per) = Aa(99, Grt2(18), Per) + (Val(words(4)) * -1)

                                End If
                                Fase = 366
                            End If
                            pi = 0
                        Loop
                    End With
                End Using
            Catch ex As Exception
                ErModule = "Journaal - FrmPrJourn - Sub SubsApart-B"
                ' As in Eindheffing, only a failure while opening the file is cleared without a
                ' message.
                If Fase = 5 Then Err.Clear() Else ErPres()
            End Try

            Fase = 319
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - sub SubsApart" : ErPres()

        End Try
    End Sub

End Class
