' Writes one employee's income-relationship section as indented XML lines through Writer. Personal
' fields come from Emp, period and division data from LaTV, Did, DivCod, ArbDuur and GewerkteUren
' (indexed by EN and gtv), and employer and insurance settings from WG and sociaalInformatie. Each
' value is trimmed, cut or mapped to an accepted code before it is written. Problems are logged to
' LL, raise VermoedFout or FataalFout, and are stored in PrFouten. Fase is moved forward as a
' checkpoint, the outer element and Inkomstenperiode are opened without being closed, and Emp(37),
' Emp(39) and Emp(4) may be changed in place.
Imports LogiSalClasses.SocialEnvironmentService.Shared
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gtv picks the period column in LaTV, Did, DivCod, TeKorrigerenTV, ArbDuur and GewerkteUren;
    ''' Visual Basic ignores case, so the body's gtv is this parameter.
    ''' </summary>
    Sub LaInkVerhInit(ByVal Gtv As Integer)

        Try
            Dim Integ As Integer
            Dim Eg As Boolean
            Dim OudeBollean As Boolean
            Dim PeilDatum As String
            Dim CodeDiv As String
            Dim Oude3 As String
            Dim Oude4 As String
            Dim CodeAard As String
            Dim UrenNorm As Double

            JeZitInCorr = False
            ' This test, JeZitInCorr And TeKorrigerenTV(gtv) <> 4, is repeated further down. There
            ' it chooses between the correction layout, with SofiNr only, and the initial layout,
            ' with age calculation and the NatuurlijkPersoon block.
            If JeZitInCorr And TeKorrigerenTV(gtv) <> 4 Then
                Writer.WriteLine(Tabs(4) & "<InkomstenverhoudingCorrectie>")
            Else
                Writer.WriteLine(Tabs(4) & "<InkomstenverhoudingInitieel>")
            End If

            Fase = 3
            Oude = ""
            ' An empty staff number gets EmpDex(EmpT), is saved through SchrijfEmpStam and is
            ' written without its leading zeros. A stored number keeps its last four characters
            ' with leading zeros stripped, leaving at least one: "000045" gives "45", "0000" gives
            ' "0".
            If Trim(Emp(37)) = "" Then
                Emp(37) = EmpDex(EmpT)
                SchrijfEmpStam()
                Oude = CStr(Val(Emp(37)))
            Else
                Oude = Trim(Emp(37))
                ' Only the last four characters count, so "0012345" is first cut to "2345" before
                ' any zeros are stripped.
                If Len(Oude) > 4 Then
                    Oude = Strings.Right(Oude, 4)
                End If
                While Strings.Left(Oude, 1) = "0" And Len(Oude) > 1
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                End While
            End If
            ' NumIV is written in both layouts, ahead of the age and personal data.
            Writer.WriteLine(Tabs(5) & "<NumIV>{0}</NumIV>", Oude)
            ' bepaal leeftijd op einde jaar
            If Not (JeZitInCorr And TeKorrigerenTV(gtv) <> 4) Then

                ' The reference date starts as the period end LaTV(gtv, 1). DateDiff counts days
                ' from Emp(19) to it, so a positive result means Emp(19) is earlier and replaces
                ' it. Age is therefore taken at the earlier of the two dates, and an Emp(19) that
                ' fails IsDatum is ignored.
                PeilDatum = LaTV(gtv, 1)
                If IsDatum(Emp(19)) Then
                    Integ = ConvertToInt32(DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(PeilDatum, "00/00/0000")))
                    If Integ > 0 Then
                        PeilDatum = Emp(19)
                    End If
                End If

                ' Age in years and in months is stored in the form fields Leeftijd and LftInMnd
                ' rather than returned.
                Leeftijd = LeeftijdOpDatum(Emp(10), PeilDatum)
                LftInMnd = AgeInMnd(CDatum(Emp(10), "00/00/0000"), CDatum(PeilDatum, "00/00/0000"))
            End If
            Fase = 8
            'nodig zijn PersNr = WgNr + "EM" + EmpDex(EmpT)
            ' 2007
            Oude = WgNr & "EM" & EmpDex(EmpT)
            ' The staff number is WgNr, then "EM", then the employee index, cut to 35 characters.
            If Len(Oude) > 35 Then
                Oude = Strings.Left(Oude, 35)
            End If
            Writer.WriteLine(Tabs(5) & "<personeelsnummer>{0}</personeelsnummer>", Oude)


            ' Characters 2 to 4 of DivCod(1, EN, gtv) form a division code. Code 940 writes an
            ' empty NatuurlijkPersoon element and logs the staff number as anonymous, so no
            ' citizen number, name or address is written.
            CodeDiv = Mid$(DivCod(1, EN, gtv), 2, 3)
            If CodeDiv = "940" Then
                LTe = "Anoniem: " & Oude
                LL.Items.Add(LTe)
                Writer.WriteLine(Tabs(5) & "<NatuurlijkPersoon>")
                Writer.WriteLine(Tabs(5) & "</NatuurlijkPersoon>")
            Else
                If JeZitInCorr And TeKorrigerenTV(gtv) <> 4 Then
                    Fout = 0
                    Oude = PuntenWeg(Emp(9))
                    Oude = SofiLeeg(Oude)
                    ' An eight-character number that does not start with 0 gets a leading zero,
                    ' e.g. 12345678 becomes 012345678.
                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
                    ' Appending "000" makes an empty or short value compare as "000". An empty
                    ' number, or one starting with 000, therefore sets Fout to 1 and skips
                    ' sofiCheck.
                    If Strings.Left(Oude & "000", 3) = "000" Then Fout = 1 Else sofiCheck(Oude)

                    ' Any non-zero Fout logs a warning unless the division code is 221, 224, 225
                    ' or 940. Only Fout = 1 keeps SofiNr out of the output, so another non-zero
                    ' value still writes the number.
                    If Fout <> 0 Then
                        CodeDiv = Mid$(DivCod(1, EN, gtv), 2, 3)
                        If Not (CodeDiv = "221" Or CodeDiv = "224" Or CodeDiv = "225" Or CodeDiv = "940") Then
                            LTe = "WAARSCHUWING: SOFINUMMER KLOPT NIET: " & Oude
                            LL.Items.Add(LTe)
                            LTe = "SOFINUMMER WORDT NIET OPGENOMEN." & Oude
                            LL.Items.Add(LTe)
                            VermoedFout = True
                            ' Pft counts every logged problem, but PrFouten keeps only the first
                            ' 20, each prefixed with the employee index; later problems are
                            ' counted but not stored.
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                            Me.Refresh()
                        End If
                    End If
                    If Fout <> 1 Then
                        Writer.WriteLine(Tabs(5) & "<SofiNr>{0}</SofiNr>", Oude)
                    End If
                End If

                If Not (JeZitInCorr And TeKorrigerenTV(gtv) <> 4) Then
                    Writer.WriteLine(Tabs(5) & "<NatuurlijkPersoon>")
                    Fase = 12
                    Fout = 0
                    ' The citizen number is prepared and checked the same way as in the correction
                    ' branch, but here the element is nested one level deeper, inside
                    ' NatuurlijkPersoon.
                    Oude = PuntenWeg(Emp(9))
                    Oude = SofiLeeg(Oude)
                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
                    If Strings.Left(Oude & "000", 3) = "000" Then Fout = 1 Else sofiCheck(Oude)

                    If Fout <> 0 Then
                        CodeDiv = Mid$(DivCod(1, EN, gtv), 2, 3)
                        If Not (CodeDiv = "221" Or CodeDiv = "224" Or CodeDiv = "225" Or CodeDiv = "940") Then
                            LTe = "WAARSCHUWING: SOFINUMMER KLOPT NIET: " & Oude
                            LL.Items.Add(LTe)
                            LTe = "SOFINUMMER WORDT NIET OPGENOMEN." & Oude
                            LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                            Me.Refresh()
                        End If
                    End If
                    If Fout <> 1 Then
                        Writer.WriteLine(Tabs(6) & "<SofiNr>{0}</SofiNr>", Oude)
                    End If
                    Fase = 14
                    ' Initials come from the first 10 characters of Emp(2), padded with spaces
                    ' when shorter; anything past character 10 is read later as the name prefix.
                    Oude = Emp(2)
                    ' 2007
                    While Len(Oude) < 10
                        Oude = Oude & " "
                    End While
                    Oude = Strings.Left(Oude, 10)
                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)
                    ' VoorlDef
                    Oude2 = ""
                    ' Spaces are removed first, then hyphens, and the result is capped at six
                    ' characters before it is uppercased for Voorl.
                    For Integ = 1 To Len(Oude)
                        If Mid$(Oude, Integ, 1) <> " " Then Oude2 = Oude2 & Mid$(Oude, Integ, 1)
                    Next
                    Oude = Oude2

                    Oude2 = ""
                    For Integ = 1 To Len(Oude)
                        If Mid$(Oude, Integ, 1) <> "-" Then Oude2 = Oude2 & Mid$(Oude, Integ, 1)
                    Next

                    If Len(Oude2) > 6 Then Oude2 = Strings.Left(Oude2, 6)

                    ' Missing initials only count as a suspected error: the Voorl element is left
                    ' out and the rest of the person is still written.
                    If Len(Oude2) = 0 Then
                        LTe = "FOUT: Geen voorletters. " & Oude2
                        LL.Items.Add(LTe)
                        VermoedFout = True
                        Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        Me.Refresh()
                    Else
                        Writer.WriteLine(Tabs(6) & "<Voorl>{0}</Voorl>", TekenCheck(UCase$(Oude2), 6))
                    End If
                    Fase = 16
                    Oude = ""
                    ' The prefix defaults to what follows character 10 of Emp(2). When Emp(39) is
                    ' longer than 25 characters, its tail replaces that, and a blank tail clears
                    ' the prefix instead of keeping the one from Emp(2).
                    If Len(Emp(2)) > 10 Then Oude = Strings.Right(Emp(2), Len(Emp(2)) - 10)
                    If Len(Trim(Emp(39))) > 0 And Len(Emp(39)) > 25 Then
                        If Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25)) <> "" Then
                            Oude = Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25))
                        Else
                            Oude = ""
                        End If
                    End If

                    ' voorvoegsel eenvoudig weggehaald
                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)
                    ' Voorv is optional and written only when a non-blank prefix remains.
                    If Len(Oude) > 0 Then
                        Writer.WriteLine(Tabs(6) & "<Voorv>{0}</Voorv>", TekenCheck(Oude, 10))
                    End If

                    Fase = 18
                    Oude = ""
                    ' Emp(39) is padded to 25 characters in place, so the shared array changes.
                    ' The surname is its first 25 characters, or Emp(1) when those are blank.
                    If Len(Emp(39)) < 25 Then Emp(39) = Strings.Left(Emp(39) & Space(25), 25)
                    If Trim(Strings.Left(Emp(39), 25)) <> "" Then Oude = Trim(Strings.Left(Emp(39), 25)) Else Oude = Trim(Emp(1))
                    If Len(Oude) > 200 Then Oude = Strings.Left(Oude, 200)
                    ' An empty surname is fatal, but the SignNm element is still written, with no
                    ' content.
                    If Len(Oude) = 0 Then
                        LTe = "FATAAL: GEEN NAAM "
                        LL.Items.Add(LTe)
                        FataalFout = True
                        Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If
                    Writer.WriteLine(Tabs(6) & "<SignNm>{0}</SignNm>", TekenCheck(Oude, 200))
                    ' 2007
                    Oude = Strings.Right(Emp(10), 4) & "-" & Mid$(Emp(10), 4, 2) & "-" & Strings.Left(Emp(10), 2)

                    ' The birth date from Emp(10) is reordered from day-month-year text to year
                    ' first, e.g. 15/03/1980 gives 1980-03-15.
                    Writer.WriteLine(Tabs(6) & "<Gebdat>{0}</Gebdat>", Oude)
                    Fase = 24
                    ' The gender code comes from the second character of Emp(11): V gives 2, M
                    ' gives 1, any other character 0, and a value of one character or less gives
                    ' 9.
                    If Len(Emp(11)) > 1 Then
                        Oude = Mid$(Emp(11), 2, 1)
                        If UCase$(Oude) = "V" Then
                            Oude = "2"
                        ElseIf UCase$(Oude) = "M" Then
                            Oude = "1"
                        Else
                            Oude = "0"
                        End If
                    Else
                        Oude = "9"
                    End If
                    Fase = 26
                    Writer.WriteLine(Tabs(6) & "<Gesl>{0}</Gesl>", Trim(Oude))

                    ' An address counts as domestic when Emp(7) contains NEDERLAND or "NL -" in
                    ' any case. Everything else goes through the foreign branch with a two-letter
                    ' country code.
                    If InStr(UCase$(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase$(Emp(7)), "NL -") > 0 Then
                        Writer.WriteLine(Tabs(6) & "<AdresBinnenland>")
                        Oude = Emp(3)
                        ' The street is cut to 24 characters with a log line, while the empty and
                        ' one-character checks below use the uncut Emp(3).
                        If Len(Oude) > 24 Then
                            Oude = Strings.Left(Oude, 24)
                            LTe = "<Str> te lang (max 24). " & Oude
                            LL.Items.Add(LTe)
                        End If
                        Writer.WriteLine(Tabs(7) & "<Str>{0}</Str>", TekenCheck(Oude, 24))
                        If Len(Emp(3)) = 0 Then
                            LTe = "FATAAL: GEEN STRAAT " & Emp(3)
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        ElseIf Len(Emp(3)) < 2 Then
                            LTe = "VERMOEDELIJK FOUT <Str> " & Emp(3)
                            LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If

                        Emp(4) = Trim(Emp(4))
                        ' House number and suffix are split at the first hyphen, else the first
                        ' space, else the first slash. A separator in position 1, or none at all,
                        ' leaves the whole field as number text.
                        Integ = InStr(Emp(4), "-")
                        If Integ < 1 Then
                            Integ = InStr(Emp(4), " ")
                            If Integ < 1 Then Integ = InStr(Emp(4), "/")
                        End If

                        Oude = Emp(4)
                        ' 2007
                        Oude2 = ""
                        If Integ > 1 Then
                            Oude = Strings.Left(Emp(4), Integ - 1)
                            Oude2 = Strings.Right(Emp(4), Len(Emp(4)) - Integ)
                        End If

                        Oude3 = ""
                        Oude4 = ""
                        ' Digits in the number text become the house number and every other
                        ' character is collected apart. Those others become the suffix only when
                        ' there is no suffix after a separator. Examples: "12a" gives 12 and a;
                        ' "14-2" gives 14 and 2; "14b-2" gives 14 with suffix 2, and b is dropped.
                        For Integ = 1 To Len(Oude)
                            If Asc(Mid$(Oude, Integ, 1)) >= 48 And Asc(Mid$(Oude, Integ, 1)) <= 57 Then
                                Oude3 = Oude3 & Mid$(Oude, Integ, 1)
                            Else
                                Oude4 = Oude4 & Mid$(Oude, Integ, 1)
                            End If
                        Next
                        Oude = Oude3

                        If Oude2 = "" Then Oude2 = Oude4

                        Fase = 30

                        If Len(Oude) > 5 Then
                            LTe = "<Huisnr> te lang (max 5). " & Oude

                            Oude = Strings.Left(Oude, 5)

                            LL.Items.Add(LTe)
                        End If
                        Fase = 31
                        ' Val of an empty or all-zero number is 0. In that case the raw Emp(4) is
                        ' written as a location description, or, when Emp(4) is empty, nothing is
                        ' written and a suspected error is logged.
                        If Val(Oude) = 0 Then
                            If Len(Emp(4)) > 0 Then
                                Writer.WriteLine(Tabs(7) & "<LocOms>{0}</LocOms>", TekenCheck(Emp(4), 35))
                            Else
                                LTe = "<Huisnr> heeft waarde NUL. Wordt overgeslagen. " & Oude
                                LL.Items.Add(LTe)
                                VermoedFout = True
                                Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                            End If
                        Else
                            Writer.WriteLine(Tabs(7) & "<HuisNr>{0}</HuisNr>", TekenCheck(Oude, 5))

                            Fase = 31
                            ' The suffix is cut to four characters and written only when it is
                            ' non-empty and a non-zero house number was written.
                            If Len(Oude2) > 4 Then
                                LTe = "<HuisNrToev> te lang (max 4). " & Oude2
                                Oude2 = Strings.Left(Oude2, 4)
                                LL.Items.Add(LTe)
                            End If
                            If Len(Oude2) > 0 Then
                                Writer.WriteLine(Tabs(7) & "<HuisNrToev>{0}</HuisNrToev>", TekenCheck(Oude2, 4))
                            End If
                        End If
                        Fase = 32
                        Oude2 = ""
                        ' For the postcode, spaces are removed, then spaces are padded on and the
                        ' value is cut to six characters, e.g. "1234 ab" gives "1234ab".
                        For Integ = 1 To Len(Emp(5))
                            If Mid$(Emp(5), Integ, 1) <> " " Then Oude2 = Oude2 & Mid$(Emp(5), Integ, 1)
                        Next
                        Oude2 = Oude2 & "      " ' opvullen
                        Oude2 = Strings.Left(Oude2, 6)
                        ' Validation comes after the write and only logs; it does not change what
                        ' was written.
                        Writer.WriteLine(Tabs(7) & "<Pc>{0}</Pc>", TekenCheck(Oude2, 6))
                        Fase = 33
                        Fout = 0
                        ' The accepted form is four digits, the first not 0, followed by two
                        ' letters A to Z in either case. A short code fails because padding spaces
                        ' are not letters, so "0123AB" and "1234A" are both fatal.
                        If Strings.Left(Oude2, 1) = "0" Then Fout = 1
                        For Integ = 1 To 4
                            If Asc(Mid$(Oude2, Integ, 1)) < 48 Or Asc(Mid$(Oude2, Integ, 1)) > 57 Then Fout = 1
                        Next
                        For Integ = 5 To 6
                            If Asc(UCase$(Mid$(Oude2, Integ, 1))) < 65 Or Asc(UCase$(Mid$(Oude2, Integ, 1))) > 90 Then Fout = 1
                        Next
                        If Fout = 1 Then
                            LTe = "FATAAL: Postcode = " & Oude2
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                        Fase = 34
                        Oude = Emp(6)
                        If Len(Oude) > 24 Then
                            Oude = Strings.Left(Oude, 24)
                            LTe = "<Woonpl> te lang (max 24). " & Oude
                            LL.Items.Add(LTe)
                        End If

                        ' An empty place of residence is fatal, but the element is still written.
                        If Len(Oude) = 0 Then
                            LTe = "FATAAL: GEEN WOONPLAATS "
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                        ' 2007
                        Fase = 35
                        Writer.WriteLine(Tabs(5) & "<Woonpl>{0}</Woonpl>", TekenCheck(Oude, 24))
                        Fase = 36
                        Writer.WriteLine(Tabs(6) & "</AdresBinnenland>")
                    Else
                        Writer.WriteLine(Tabs(6) & "<AdresBuitenland>")
                        ' Foreign addresses allow 24 characters for street and place and nine for
                        ' house number and postcode, each cut with a log line; an empty street or
                        ' place is fatal.
                        Oude = Emp(3)
                        If Len(Oude) > 24 Then
                            Oude = Strings.Left(Oude, 24)
                            LTe = "<Str> te lang (max 24). " & Oude
                            LL.Items.Add(LTe)
                        End If
                        If Len(Emp(3)) = 0 Then
                            LTe = "FATAAL: GEEN STRAAT " & Emp(3)
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                        Writer.WriteLine(Tabs(7) & "<Str>{0}</Str>", TekenCheck(Oude, 24))
                        Oude = Emp(4)
                        If Len(Oude) > 9 Then
                            Oude = Strings.Left(Oude, 9)
                            LTe = "<Str> te lang (max 9). " & Oude
                            LL.Items.Add(LTe)
                        End If
                        Writer.WriteLine(Tabs(7) & "<HuisNr>{0}</HuisNr>", TekenCheck(Oude, 9))
                        Fase = 42
                        Oude = Emp(5)
                        If Len(Oude) > 9 Then
                            Oude = Strings.Left(Oude, 9)
                            LTe = "<Pc> te lang (max 9). " & Oude
                            LL.Items.Add(LTe)
                        End If
                        Writer.WriteLine(Tabs(7) & "<Pc>{0}</Pc>", TekenCheck(Oude, 9))
                        Fase = 44
                        Oude = Emp(6)
                        If Len(Oude) > 24 Then
                            Oude = Strings.Left(Oude, 24)
                            LTe = "<Woonpl> te lang (max 24). " & Oude
                            LL.Items.Add(LTe)
                        End If
                        If Len(Emp(6)) = 0 Then
                            LTe = "FATAAL: GEEN WOONPLAATS " & Emp(6)
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                        Writer.WriteLine(Tabs(7) & "<Woonpl>{0}</Woonpl>", TekenCheck(Oude, 35))
                        ' The country code is the first two characters of Emp(7), padded with
                        ' spaces and uppercased.
                        Oude = UCase$(Strings.Left(Emp(7) & "  ", 2))
                        If Oude = "CS" Then
                            LTe = "FOUT <LandCd> " & Oude & " Servie en Montenegro gesplitst"
                            LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                        ' AN is rewritten to BQ before the checks, whereas CS only logs a
                        ' suspected error and is written unchanged.
                        If Oude = "AN" Then Oude = "BQ"

                        ' A blank code and NL are both fatal for a foreign address, yet the code
                        ' is still written to LandCd.
                        If Len(Oude) <> 2 Or Oude = "  " Then
                            LTe = "FATAAL: FOUTE OF GEEN LANDCODE " & Oude
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                        If UCase$(Oude) = "NL" Then
                            LTe = "FATAAL: LANDCODE NL mag niet bij buitenlands adres "
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                        Writer.WriteLine(Tabs(7) & "<LandCd>{0}</LandCd>", UCase$(Oude))
                        Writer.WriteLine(Tabs(6) & "</AdresBuitenland>")
                    End If
                    Writer.WriteLine(Tabs(5) & "</NatuurlijkPersoon>")
                End If
            End If

            ' begin Inkomstenperiode
            Fase = 52
            Writer.WriteLine(Tabs(5) & "<Inkomstenperiode>")
            Fase = 54
            Eg = True
            ' DateDiff in minutes gives LaTV(gtv, 0) minus Did, so a positive value means Did
            ' falls before the period start. The second test rejects a Did that falls after the
            ' period end LaTV(gtv, 1).
            Getal = DateDiff("n", CDatum(Did(EN, gtv), "00/00/0000"), CDatum(LaTV(gtv, 0), "00/00/0000"))
            If Getal > 0 Then Eg = False
            If Eg Then
                Getal = DateDiff("n", CDatum(Did(EN, gtv), "00/00/0000"), CDatum(LaTV(gtv, 1), "00/00/0000"))
                If Getal < 0 Then Eg = False
            End If
            ' DatAanv is therefore Did when it lies within the period, both ends included, and the
            ' period start otherwise, reordered to year first.
            If Eg Then
                Oude = Strings.Right(Did(EN, gtv), 4) & "-" & Mid$(Did(EN, gtv), 4, 2) & "-" & Strings.Left(Did(EN, gtv), 2)
            Else
                Oude = Strings.Right(LaTV(gtv, 0), 4) & "-" & Mid$(LaTV(gtv, 0), 4, 2) & "-" & Strings.Left(LaTV(gtv, 0), 2)
            End If

            Fase = 56
            Writer.WriteLine(Tabs(6) & "<DatAanv>{0}</DatAanv>", Oude)

            ' Emp(70) is passed through ConvertToInt32 and IntegerToString before it is compared
            ' with the accepted income-relationship codes.
            Integ = ConvertToInt32(Emp(70))
            Oude = IntegerToString(Integ)

            Fase = 58
            ' Fout starts at 1 and each accepted code clears it; any string not in the list is
            ' written as 15.
            Fout = 1
            If Oude = "11" Then Fout = 0 ' 2020 01
            If Oude = "13" Then Fout = 0
            If Oude = "15" Then Fout = 0
            If Oude = "17" Then Fout = 0
            If Oude = "18" Then Fout = 0 ' 2022-01
            If Oude = "22" Then Fout = 0
            If Oude = "23" Then Fout = 0
            If Oude = "24" Then Fout = 0
            If Oude = "31" Then Fout = 0
            If Oude = "32" Then Fout = 0
            If Oude = "33" Then Fout = 0
            If Oude = "34" Then Fout = 0
            If Oude = "35" Then Fout = 0
            If Oude = "36" Then Fout = 0 ' 2018-01
            If Oude = "37" Then Fout = 0 ' 2017-02
            If Oude = "38" Then Fout = 0
            If Oude = "39" Then Fout = 0 ' 2022-01
            If Oude = "40" Then Fout = 0
            If Oude = "42" Then Fout = 0
            If Oude = "43" Then Fout = 0
            If Oude = "44" Then Fout = 0 ' 2019-01
            If Oude = "45" Then Fout = 0 ' 2017-01
            If Oude = "46" Then Fout = 0
            If Oude = "50" Then Fout = 0
            If Oude = "52" Then Fout = 0
            If Oude = "53" Then Fout = 0
            If Oude = "54" Then Fout = 0
            If Oude = "55" Then Fout = 0
            If Oude = "56" Then Fout = 0
            If Oude = "57" Then Fout = 0
            If Oude = "58" Then Fout = 0
            If Oude = "59" Then Fout = 0
            If Oude = "60" Then Fout = 0 ' 2021-01
            If Oude = "61" Then Fout = 0 ' 2023-01
            If Oude = "62" Then Fout = 0 ' 2022-01
            If Oude = "63" Then Fout = 0 ' 2022-01

            Fase = 56
            If Fout = 1 Then
                Oude = "15"
                Fout = 0
            End If
            ' Code 17 is kept in OudeBollean for the DGA consistency check below, and OudeBollean
            ' is reused later for another purpose.
            If ConvertToInt32(Oude) = 17 Then
                OudeBollean = True
            Else
                OudeBollean = False
            End If

            Writer.WriteLine(Tabs(6) & "<SrtIV>{0}</SrtIV>", Oude)

            Fase = 58
            '2015-01 + 2018
            CodeAard = "1"
            ' CdAard uses the trimmed first two characters of Emp(40). Only 1, 4, 6, 7, 10, 11,
            ' 18, 79, 81, 82 and 83 are accepted; anything else gives 1. For example, "18 x" gives
            ' 18, "9" gives 1, and "123" is read as "12" and gives 1.
            Oude3 = Strings.Left(Emp(40), 2).Trim
            If Oude3 = "1" Or Oude3 = "4" Or Oude3 = "6" Or Oude3 = "7" Or Oude3 = "10" Or Oude3 = "11" Or Oude3 = "18" _
              Or Oude3 = "79" Or Oude3 = "81" Or Oude3 = "82" Or Oude3 = "83" Then
                CodeAard = Oude3
            Else
                CodeAard = "1"
            End If
            Fase = 60
            Writer.WriteLine(Tabs(6) & "<CdAard>{0}</CdAard>", CodeAard)

            Fase = 62
            Integ = ConvertToInt32(sociaalInformatie.invloedVerzekeringsPlicht)
            Oude = ""
            'Invloed verzekeringsplicht
            'Enumeratie:
            '1 werknemer
            '2 Freelancer
            '3 GAS
            '4 DGA
            '5 Overig
            'voor Loondienst
            If Integ = 1 Then
                Oude = "A"
            'voor Freelancer
            ElseIf Integ = 2 Then
                Oude = "B"
            'voor Geen Arbeidsverhouding
            ElseIf Integ = 3 Then
                Oude = "X"
            ' 2017-02
            ElseIf Integ = 4 Then
                Oude = "D"
            ' 2023-01
            ElseIf Integ = 5 Then
                Oude = "E"
            'overig
            Else
                Oude = "X"
            End If
            Fase = 64
            ' The value X, used for enumeration 3 and for any unknown value, means CdInvlVpl is
            ' left out.
            If Oude <> "X" Then
                Writer.WriteLine(Tabs(6) & "<CdInvlVpl>{0}</CdInvlVpl>", Oude)
            End If
            ' Enumeration 4 maps to D and needs income-relationship code 17; any other code is
            ' fatal.
            If Oude = "D" And Not OudeBollean Then
                LTe = "FATAAL: CODE INVLOED VERZPLICHT IS DGA MAAR INKOMENSCODE IS GEEN 17."
                LL.Items.Add(LTe)
                FataalFout = True
                Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
            End If

            Fase = 66

            'Contract duur
            If sociaalInformatie.contractDuur = 1 Then
                Oude = "B" ' Bepaalde tijd
            Else
                Oude = "O" ' Onbepaalde tijd
            End If
            ' Only contractDuur 1 gives B; every other value, including 0, gives O.
            Writer.WriteLine(Tabs(6) & "<CdBepTd>{0}</CdBepTd>", Oude)

            Fase = 72
            ' 2007
            Oude = Emp(45)
            ' Emp(45) is read as a number, a space, a hyphen and text. For "1234 - Text" the
            ' hyphen is at position 6, so Oude2 becomes "1234 -" and Oude becomes "1234". Without
            ' a hyphen past position 2, the code becomes 9999.
            Oude2 = "9999"
            Integ = InStr(Emp(45), "-")
            If Integ > 2 Then
                Oude2 = Strings.Left(Emp(45), Integ)
                Oude = Strings.Left(Oude, Integ - 2)
            Else
                Oude = Oude2
            End If
            ' A value that is not positive, or is longer than four characters, also falls back to
            ' 9999.
            If Not (Val(Oude) > 0) Then
                Oude = "9999"
                Oude2 = "9999 -"
            End If
            If Len(Oude) > 4 Then
                Oude = "9999"
                Oude2 = "9999 -"
            End If
            ' Cao(1) to Cao(CaoLaatste) are searched for an entry starting with Oude2, hyphen
            ' included, so "12 -" does not match an entry starting "1234 -". If nothing matches, a
            ' warning is logged and 9999 is written.
            If Oude <> "9999" Then
                Integ = 0
                Fout = 1
                While Integ < CaoLaatste
                    Integ = Integ + 1
                    If Strings.Left(Cao(Integ), Len(Oude2)) = Oude2 Then
                        Fout = 0
                        Exit While
                    End If
                End While
                If Fout = 1 Then
                    LTe = "WAARSCHUWING: Code CAO bestaat niet (meer). Gezet op 9999."
                    LL.Items.Add(LTe)
                    Pft = Pft + 1 : If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    Oude = "9999"
                End If
            End If

            Writer.WriteLine(Tabs(6) & "<CAO>{0}</CAO>", Oude)

            ' Character 9 of DivCod(1, EN, gtv) is written as CdIncInkVerm unless it is a hyphen,
            ' in which case the element is left out.
            If Mid$(DivCod(1, EN, gtv), 9, 1) <> "-" Then
                Oude = Mid$(DivCod(1, EN, gtv), 9, 1)
                Writer.WriteLine(Tabs(6) & "<CdIncInkVerm>{0}</CdIncInkVerm>", Oude)
            Else
                Oude = ""
            End If

            Fase = 104
            ' The weekly norm falls back from WG(18) to AantUNormWk(EN, gtv) and then to 40, so
            ' UrenNorm is never zero when it divides the worked hours below.
            UrenNorm = Val(WG(18))
            If UrenNorm = 0 Then UrenNorm = AantUNormWk(EN, gtv)
            If UrenNorm = 0 Then UrenNorm = 40
            Oude = CStr(UrenNorm)
            ' mooigetal
            Writer.WriteLine(Tabs(6) & "<AantUNormWk>{0}</AantUNormWk>", Mooigetal(Val(Oude)))

            OudeBollean = False
            Fase = 105
            ' AantUCntrWk is chosen in this order: 0 for enumeration 4 or 5, else ArbDuur when
            ' positive, else WG(18) when no hours were worked (read here without the 40-hour
            ' fallback). Only when none of these applies is a part-time percentage computed
            ' instead. X holds the single line written afterwards, with six tab characters in
            ' front.
            If sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
                'dga
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<AantUCntrWk>0</AantUCntrWk>"
                OudeBollean = False
            ElseIf ArbDuur(EN, gtv) > 0 Then
                Getal = ArbDuur(EN, gtv)
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<AantUCntrWk>" & Mooigetal(Getal) & "</AantUCntrWk>"
                OudeBollean = False
            ElseIf GewerkteUren(EN, gtv) = 0 Then
                Getal = Val(WG(18)) ' hetzelfde als aantalUnormwek
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<AantUCntrWk>" & Mooigetal(Getal) & "</AantUCntrWk>"
                OudeBollean = False
            Else
                OudeBollean = True
            End If
            '2021 nieuw hier
            ' 2020 verplicht
            '           <xs:element name="AantUCntrWk" minOccurs="0">
            '   o.a. uren werkelijk gewerkt in kalanderjaar
            ' 2020 verplicht ook voor rest van kalanderjaar, per jaar berekenen
            Fase = 106
            If OudeBollean Then
                Dim UrenWerk As Double
                'vb rekenkundig
                'aant uren werkelijk gewerkt * 12 / 261 * 5 = 23 , *100 / 8 uur week =  52.3 en dus 52.3% reduktie
                ' 2023 nieuw
                If Val(TijdvakcodeDezeAangifte) < 13 Then 'maand
                    ' The period code decides how worked hours become weekly hours: below 13
                    ' counts as monthly, 13 to 54 as quarterly, 90 as yearly, and any other value
                    ' as two-weekly.
                    UrenWerk = GewerkteUren(EN, gtv) * 12 / 261 * 5 ' nieuw vanaf 2021-01-01
                ElseIf Val(TijdvakcodeDezeAangifte) < 55 Then 'kwartaal
                    UrenWerk = GewerkteUren(EN, gtv) / 4 ' nieuw vanaf 2021-01-01
                ElseIf Val(TijdvakcodeDezeAangifte) = 90 Then 'jaarcode
                    UrenWerk = GewerkteUren(EN, gtv) / 261 * 5 ' nieuw vanaf 2021-01-01
                Else ' tweewekelijks
                    UrenWerk = GewerkteUren(EN, gtv) * 2 / 261 * 5 ' nieuw vanaf 2021-01-01
                End If

                Dim PtPerc As Double
                ' With 100 hours in a monthly period, 100 * 12 / 261 * 5 is about 22.99 weekly
                ' hours. Against a 40-hour norm, 22.99 * 100 / 40 is about 57.47, which goes to
                ' AfrondXDec with 2.
                PtPerc = AfrondXDec(UrenWerk * 100 / UrenNorm, 2)
                ' 2021 nieuw , gewerkte uren
                Fase = 609
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<PtPerc>" & Mooigetal(PtPerc) & "</PtPerc>"
            End If
            ' Exactly one of AantUCntrWk or PtPerc is written here, never both.
            Writer.WriteLine(X)

            ' 2019 nieuw toegevoegd
            CheckIso8859()


            Fase = 199
        Catch ex As Exception
            ' When any step throws, the rest of the section is skipped, the module name is set for
            ' ErPres, and Fase still holds the last checkpoint reached.
            ErModule = "APGolp - FrmLog3 - Sub LaInkVerhInit"
            ErPres()
        End Try
    End Sub



End Class
