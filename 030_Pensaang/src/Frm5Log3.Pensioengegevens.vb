' Writes the pension-data part of a payroll return for one employee and one period. PensGeg walks
' product indexes 1 to PCodelaatste and writes a <Pensioengegevens> XML block through
' myStreamWriter for each product that qualifies. A product qualifies through a nonzero premium or
' pension base in PA, or through an employer scheme in WG that carries the same product code and
' whose employee flags, birth-year range and age bounds fit. Dates are read as dd/mm/yyyy strings
' from LaTV, Did and DuitD and written as yyyy-mm-dd. Shared form state (Fase, Fout, Oude, Z,
' Gr1035Onthouden) is overwritten along the way, and Fase holds the last step reached when the
' catch handler reports an error.
Partial Public Class Frm5Log3
    Inherits Form

    '-------------------------------------------------------------------------------------------------------------------
    Sub PensGeg(ByVal GTV As Integer)
        'Re-entry Bestand PaSaTkp
        Try
            Dim Gr As Double
            Dim Datman As Date
            Dim BDat As Boolean
            Dim BAow As Boolean
            Dim BPeriode As Boolean
            Dim AowHJMMOW As Boolean
            Dim Nr As Integer
            Dim RadPer As Integer
            Dim stu, stm As String
            Dim m, l As Integer
            Dim X799 As Double
            Dim DecL1, DecL As Double
            Dim Pcd As String
            Dim DatM As String

            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 1
            l = 0
            ' Cleared on every call, so the fallback base for TKP-S0017-1035 can only come from a
            ' product written earlier in this same call.
            Gr1035Onthouden = 0
            SelnoDor.GeneralFunctions.Fase = 167
            DatM = LaTV(AangifteTijdvak, 1)               'eind tijdvak
            SelnoDor.GeneralFunctions.Fase = 1671
            ' When Emp(19) is a valid date before the period end, it replaces DatM as the
            ' reference date for the ages below. For example, Emp(19) "01/03/2020" against DatM
            ' "31/12/2024" gives m > 0, so DatM becomes "01/03/2020".
            If SelnoDor.GeneralFunctions.IsDatum(SelnoDor.GeneralFunctions.Emp(19)) Then   'begindatum in dienst
                m = SelnoDor.GeneralFunctions.ConvertToInt32(DateDiff(DateInterval.Day, SelnoDor.GeneralFunctions.CDatum(SelnoDor.GeneralFunctions.Emp(19), "00/00/0000"), SelnoDor.GeneralFunctions.CDatum(DatM, "00/00/0000")))
                SelnoDor.GeneralFunctions.Fase = 1672
                If m > 0 Then
                    DatM = SelnoDor.GeneralFunctions.Emp(19)
                End If
            End If
            SelnoDor.GeneralFunctions.Fase = 1673
            ' Leeftijd is the age at DatM, and l is the LeeftijdEindMaand value for the same
            ' dates. The scheme age bounds below are tested against both.
            SelnoDor.GeneralFunctions.Leeftijd = SelnoDor.GeneralFunctions.LeeftijdOpDatum(SelnoDor.GeneralFunctions.Emp(10), DatM)
            SelnoDor.GeneralFunctions.Fase = 1674
            'Laatste maand in het tijdvak
            l = SelnoDor.GeneralFunctions.LeeftijdEindMaand(SelnoDor.GeneralFunctions.Emp(10), DatM)
            If SelnoDor.GeneralFunctions.Leeftijd <> l Then
                SelnoDor.GeneralFunctions.Fase = 1675
            End If
            SelnoDor.GeneralFunctions.Fase = 170
            BDat = False
            SelnoDor.GeneralFunctions.Fase = 171
            If EN = 14 And GTV = 4 Then
                SelnoDor.GeneralFunctions.Fase = 3452
            End If
            For RadPer = 1 To PCodelaatste
                ' Fout = 1 means the product is not written. Each path below must bring it back to
                ' 0 for a block to be produced.
                SelnoDor.GeneralFunctions.Fout = 1
                BAow = False
                AowHJMMOW = False
                Gr = 0
                If ProductCode(RadPer) = "U0117-1094" Then SelnoDor.GeneralFunctions.Oude = ""
                If PA(RadPer, 1, EN, GTV) <> 0 Then
                    SelnoDor.GeneralFunctions.Fase = 172
                    SelnoDor.GeneralFunctions.Fout = 0
                    ' A nonzero premium writes the product directly and skips the scheme scan.
                    ' BDat is cleared so PA's own base is used unchanged.
                    BDat = False
                Else
                    SelnoDor.GeneralFunctions.Fase = 173
                    ' Each scheme Nr has a block of WG entries starting at Nr * 30 + 21. For
                    ' example, Nr = 2 keeps its product code at WG(82). Schemes 11 to 19 are never
                    ' checked.
                    For Nr = 1 To 30 '(30 looptjes: niet herhalen voor de verzekeringen van de werkgever .. t/m TPongevallenZkt)
                        If Nr < 11 Or Nr > 19 Then
                            ' A scheme applies only when it carries this product code, WG(Nr * 30
                            ' + 21) is "J", the employee's character Nr in Emp(94) or Emp(95) is
                            ' "1", and invloedVerzekeringsPlicht is not 3. When several schemes
                            ' apply, the last one's checks decide Fout, BAow and AowHJMMOW.
                            If SelnoDor.GeneralFunctions.WG(Nr * 30 + 22) = ProductCode(RadPer) AndAlso ((Mid(SelnoDor.GeneralFunctions.Emp(94), Nr, 1) = "1") Or (Mid(SelnoDor.GeneralFunctions.Emp(95), Nr, 1) = "1")) AndAlso SelnoDor.GeneralFunctions.sociaalInformatie.invloedVerzekeringsPlicht <> 3 AndAlso SelnoDor.GeneralFunctions.WG(Nr * 30 + 21) = "J" Then
                                SelnoDor.GeneralFunctions.Fase = 174
                                SelnoDor.GeneralFunctions.Fout = 0
                                BDat = True
                                ' Z is a form-level field. The scheme's base GpGrsl(1, EN, GTV) is
                                ' taken only when SL(16, 3) contains "PI<Nr - 1>=". Otherwise Gr
                                ' stays 0.
                                Z = InStr(SelnoDor.GeneralFunctions.SL(16, 3), "PI" & SelnoDor.GeneralFunctions.DoubleToString(Nr - 1) & "=")
                                SelnoDor.GeneralFunctions.Fase = 175
                                If Z > 0 Then
                                    SelnoDor.GeneralFunctions.Fase = 176
                                    Gr = GpGrsl(1, EN, GTV)
                                End If
                                SelnoDor.GeneralFunctions.Fase = 178
                                ' An eight-digit value holds a birth-year range as two four-digit
                                ' years, with 0 meaning open. Val(Right(Emp(10), 4)) is compared
                                ' as the birth year. With "19502000", years 1950 to 1999 pass, and
                                ' 1949 or 2000 set Fout = 1.
                                If Len(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 14)) = 8 Then
                                    stu = Strings.Left(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 14), 4)
                                    If Val(stu) = 0 Then stu = "0000"
                                    stm = Strings.Right(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 14), 4)
                                    If Val(stm) = 0 Then stm = "9999"
                                    If Val(Strings.Right(SelnoDor.GeneralFunctions.Emp(10), 4)) < Val(stu) Or Val(Strings.Right(SelnoDor.GeneralFunctions.Emp(10), 4)) >= Val(stm) Then SelnoDor.GeneralFunctions.Fout = 1
                                End If
                                SelnoDor.GeneralFunctions.Fase = 180
                                BAow = False
                                AowHJMMOW = False
                                ' A four-character value holds a minimum age in the first two
                                ' characters and a maximum age, or "AG", in the last two. With
                                ' "2167", an age of 67 or more excludes the product. If Gr > 0,
                                ' BAow is also set so the end date becomes the previous period's
                                ' month end. An age under 21 also excludes it.
                                If Len(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13)) = 4 Then
                                    'pensioenleeftijd in AG
                                    SelnoDor.GeneralFunctions.Fase = 181
                                    If Strings.Right(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13), 2) = "AG" And Aower Then
                                        SelnoDor.GeneralFunctions.Fout = 1
                                    ElseIf Not Strings.Right(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13), 2) = "AG" And SelnoDor.GeneralFunctions.Leeftijd >= Val(Strings.Right(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13), 2)) Then
                                        SelnoDor.GeneralFunctions.Fout = 1
                                        If Gr > 0 Then
                                            BAow = True
                                        Else
                                            BAow = False
                                        End If
                                    ElseIf (Not Strings.Right(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13), 2) = "AG" And l = Val(Strings.Right(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13), 2))) Then
                                        If Not LaTV(GTV, 0).Substring(0, 2) = "01" Then
                                            If Mid(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 15), 2, 1) = "B" Then
                                                If SelnoDor.GeneralFunctions.Emp(10).Substring(3, 2) = LaTV(GTV, 1).Substring(3, 2) Then BAow = True
                                            End If
                                        End If
                                    ElseIf (SelnoDor.GeneralFunctions.Leeftijd < Val(Strings.Left(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13), 2))) Then
                                        SelnoDor.GeneralFunctions.Fout = 1
                                    End If
                                End If   '.......................
                                ' This runs whether or not the scheme was excluded above.
                                ' AowHJMMOW is set under these conditions: l equals the first two
                                ' digits of the age value, the "B" flag is present, the period
                                ' does not start on day "01", and the birth month matches the
                                ' period-end month. This later moves DatAanv to the start of the
                                ' next period.
                                If Not LaTV(GTV, 0).Substring(0, 2) = "01" Then
                                    If Len(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13)) >= 4 Then
                                        If Mid(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 15), 2, 1) = "B" Then
                                            If l = Val(Strings.Left(SelnoDor.GeneralFunctions.WG(Nr * 30 + 20 + 13), 2)) Then
                                                If SelnoDor.GeneralFunctions.Emp(10).Substring(3, 2) = LaTV(GTV, 1).Substring(3, 2) Then
                                                    AowHJMMOW = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next Nr
                End If
                SelnoDor.GeneralFunctions.Fase = 190
                ' Codes shorter than four non-blank characters are dropped.
                If ProductCode(RadPer).Trim.Length < 4 Then SelnoDor.GeneralFunctions.Fout = 1
                ' A nonzero pension base in PA overrides every exclusion above, including the
                ' code-length check.
                If SelnoDor.GeneralFunctions.Fout = 1 Then If PA(RadPer, 2, EN, GTV) <> 0 Then SelnoDor.GeneralFunctions.Fout = 0
                If SelnoDor.GeneralFunctions.Fout = 0 Then
                    If ProductCode(RadPer) = "TKP-U0117-1094" And EN = 13 Then SelnoDor.GeneralFunctions.Fase = 11
                    Pcd = ProductCode(RadPer)
                    DecL1 = PA(RadPer, 1, EN, GTV)
                    DecL = PA(RadPer, 2, EN, GTV)
                    ' A product admitted through a scheme but with no base in PA reports the
                    ' scheme base Gr. Gr is reset for each product, so BDat carried over from an
                    ' earlier product adds nothing when no scheme matched.
                    If BDat And DecL = 0 Then
                        DecL = Gr
                    End If
                    ' With zero premium and zero base, TKP-S0017-1035 reuses the base of the
                    ' product written just before it. Gr1035Onthouden is updated for every written
                    ' product, not only this code. For example, a preceding base of 2500 gives
                    ' PgLn 2500 here.
                    If Pcd = "TKP-S0017-1035" And DecL1 = 0 And DecL = 0 Then
                        DecL = Gr1035Onthouden
                    End If
                    Gr1035Onthouden = DecL
                    SelnoDor.GeneralFunctions.Fase = 200                 'Pensioengegevens
                    X = vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "<Pensioengegevens>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    SelnoDor.GeneralFunctions.Fase = 206
                    ' BPeriode is True only when Did(EN, GTV) lies within the period, from
                    ' LaTV(GTV, 0) to LaTV(GTV, 1) inclusive. In that case Did becomes the start
                    ' date, and otherwise the period start does. Datman keeps the chosen start for
                    ' the end-date test.
                    BPeriode = True
                    SelnoDor.GeneralFunctions.Getal = DateDiff(DateInterval.Day, SelnoDor.GeneralFunctions.CDatum(Did(EN, GTV), "00/00/0000"), SelnoDor.GeneralFunctions.CDatum(LaTV(GTV, 0), "00/00/0000"))
                    If SelnoDor.GeneralFunctions.Getal > 0 Then BPeriode = False
                    If BPeriode Then
                        SelnoDor.GeneralFunctions.Getal = DateDiff(DateInterval.Day, SelnoDor.GeneralFunctions.CDatum(Did(EN, GTV), "00/00/0000"), SelnoDor.GeneralFunctions.CDatum(LaTV(GTV, 1), "00/00/0000"))
                        If SelnoDor.GeneralFunctions.Getal < 0 Then BPeriode = False
                    End If
                    If BPeriode Then
                        SelnoDor.GeneralFunctions.Oude = Strings.Right(Did(EN, GTV), 4) & "-" & Mid(Did(EN, GTV), 4, 2) & "-" & Strings.Left(Did(EN, GTV), 2)
                        Datman = SelnoDor.GeneralFunctions.CDatum(Did(EN, GTV), "00/00/0000")
                    Else
                        SelnoDor.GeneralFunctions.Oude = Strings.Right(LaTV(GTV, 0), 4) & "-" & Mid(LaTV(GTV, 0), 4, 2) & "-" & Strings.Left(LaTV(GTV, 0), 2)
                        Datman = SelnoDor.GeneralFunctions.CDatum(LaTV(GTV, 0), "00/00/0000")
                    End If
                    ' The start date becomes day 01 of the month of the next period's start date,
                    ' LaTV(GTV + 1, 0).
                    If AowHJMMOW Then SelnoDor.GeneralFunctions.Oude = Strings.Right(LaTV(GTV + 1, 0), 4) & "-" & Mid(LaTV(GTV + 1, 0), 4, 2) & "-01"
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "<DatAanv>" & SelnoDor.GeneralFunctions.Oude & "</DatAanv>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    SelnoDor.GeneralFunctions.Fase = 208
                    ' DuitD is used as the end date only when it falls on or after Datman and
                    ' strictly before the period end. Otherwise the period end is used. BAow is
                    ' consulted only when DuitD is not a valid date.
                    If SelnoDor.GeneralFunctions.IsDatum(DuitD(EN, GTV)) Then
                        SelnoDor.GeneralFunctions.Fase = 209
                        If DateDiff(DateInterval.Day, SelnoDor.GeneralFunctions.CDatum(DuitD(EN, GTV), "00/00/0000"), SelnoDor.GeneralFunctions.CDatum(LaTV(GTV, 1), "00/00/0000")) > 0 And DateDiff(DateInterval.Day, SelnoDor.GeneralFunctions.CDatum(DuitD(EN, GTV), "00/00/0000"), Datman) <= 0 Then
                            SelnoDor.GeneralFunctions.Oude = Strings.Right(DuitD(EN, GTV), 4) & "-" & Mid(DuitD(EN, GTV), 4, 2) & "-" & Strings.Left(DuitD(EN, GTV), 2)
                        Else
                            SelnoDor.GeneralFunctions.Oude = Strings.Right(LaTV(GTV, 1), 4) & "-" & Mid(LaTV(GTV, 1), 4, 2) & "-" & Strings.Left(LaTV(GTV, 1), 2)
                        End If
                    ElseIf BAow Then
                        SelnoDor.GeneralFunctions.Fase = 210
                        ' The month of the previous period's end is kept and its day is replaced
                        ' by that month's last day. For example, "15/02/2024" gives "2024-02-29",
                        ' and "10/04/2023" gives "2023-04-30".
                        SelnoDor.GeneralFunctions.Oude = Strings.Right(LaTV(GTV - 1, 1), 4) & "-" & Mid(LaTV(GTV - 1, 1), 4, 2) & "-"
                        If SelnoDor.GeneralFunctions.Oude.Substring(5, 2) = "04" Or SelnoDor.GeneralFunctions.Oude.Substring(5, 2) = "06" Or SelnoDor.GeneralFunctions.Oude.Substring(5, 2) = "09" Or SelnoDor.GeneralFunctions.Oude.Substring(5, 2) = "11" Then
                            SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.Oude & "30"
                        ElseIf SelnoDor.GeneralFunctions.Oude.Substring(5, 2) = "02" Then
                            Dim Jaar As Double = Val(SelnoDor.GeneralFunctions.Oude.Substring(0, 4))
                            ' The year range check keeps Date.IsLeapYear within the years it
                            ' accepts, 1 to 9999. A nonnumeric year gives 0 and falls to "28".
                            If Jaar >= 1 AndAlso Jaar <= 9999 AndAlso Date.IsLeapYear(CInt(Jaar)) Then
                                SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.Oude & "29"
                            Else
                                SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.Oude & "28"
                            End If
                        Else
                            SelnoDor.GeneralFunctions.Oude = SelnoDor.GeneralFunctions.Oude & "31"
                        End If
                    Else
                        SelnoDor.GeneralFunctions.Fase = 213
                        SelnoDor.GeneralFunctions.Oude = Strings.Right(LaTV(GTV, 1), 4) & "-" & Mid(LaTV(GTV, 1), 4, 2) & "-" & Strings.Left(LaTV(GTV, 1), 2)
                    End If
                    SelnoDor.GeneralFunctions.Fase = 220
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "<DatEind>" & SelnoDor.GeneralFunctions.Oude & "</DatEind>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    SelnoDor.GeneralFunctions.Fase = 301
                    ' Drops the first six characters of the product code, so "TKP-S0017-1035"
                    ' gives "017-1035". A code of six characters or fewer gives an empty value.
                    Pcd = Mid(Pcd, 7)
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "<PrdctKnmrk>" & Pcd & "</PrdctKnmrk>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    SelnoDor.GeneralFunctions.Fase = 311
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "<PgLn>" & Mooigetal(DecL) & "</PgLn>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    SelnoDor.GeneralFunctions.Fase = 321
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "<Premie>" & Mooigetal(DecL1) & "</Premie>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    SelnoDor.GeneralFunctions.Fase = 322
                    ' Hours are only taken when an employer scheme carries this product code. X799
                    ' is cleared for each product, so a product without such a scheme writes 0.
                    X799 = 0
                    For Nr = 1 To 30 '(30 looptjes: niet herhalen voor de verzekeringen van de werkgever .. t/m TPongevallenZkt)
                        If Nr < 11 Or Nr > 19 Then
                            ' Only the product code is matched here, not the employee flags or "J"
                            ' used in the scan above, and the first matching scheme wins.
                            If SelnoDor.GeneralFunctions.WG(Nr * 30 + 22) = ProductCode(RadPer) Then
                                X799 = SelnoDor.GeneralFunctions.AfrondXDec(UrenInclOU(EN, GTV), 2)
                                Exit For
                            End If
                        End If
                    Next Nr
                    SelnoDor.GeneralFunctions.Fase = 331
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "<AantVerlUPens>" & Mooigetal(X799) & "</AantVerlUPens>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    SelnoDor.GeneralFunctions.Fase = 276
                    X = vbTab + vbTab + vbTab + vbTab + vbTab
                    X = X & "</Pensioengegevens>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            Next RadPer
        Catch ex As Exception
            ' Any exception ends the whole product loop. Blocks already written stay in the
            ' stream, possibly including a half-written <Pensioengegevens>.
            SelnoDor.GeneralFunctions.ErModule = "PaSaTkp - FrmLog3 - Sub PensGeg"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

End Class
