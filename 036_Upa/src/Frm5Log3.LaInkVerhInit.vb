' Writes the Inkomstenverhouding block of an XML document for the current employee, one line at a
' time through myStreamWriter, and calls CheckIso8859 after every write. Its data comes from the
' shared Emp string array, the period table LaTV and the DivCod and datumInDienst values, all
' selected by Gtv together with shared fields such as employeeNo and EmpT. Problems found along
' the way are added as text to LL, counted in Pft, kept in PrFouten and flagged through
' VermoedFout or FataalFout. The element concerned is still written wherever the code allows. Fase
' is advanced as each section starts, so its value when an exception hits marks the section
' reached, and the Catch hands the error to ErPres.
Imports SelnoDor

Partial Public Class Frm5Log3
    Inherits Form

    ''' <summary>
    ''' Gtv selects the period row used in LaTV, TeKorrigerenTV, DivCod and datumInDienst. The
    ''' elements come out in a fixed order: the opening tag, NumIV, personeelsnummer, the person
    ''' data, then Inkomstenperiode with DatAanv.
    ''' </summary>
    Public Sub LaInkVerhInit(Gtv As Integer)
        Try
            ' JeZitInCorr is a shared flag and is set here before any of the correction tests
            ' below read it.
            JeZitInCorr = False
            '                                        '97-102
            Fase = 2
            ' Indentation is built from tab characters: four tabs for the Inkomstenverhouding tag,
            ' five for its direct children, six for the fields inside NatuurlijkPersoon and seven
            ' for address lines.
            X = "" + vbTab + vbTab + vbTab + vbTab

            ' VB's And does not short-circuit, so TeKorrigerenTV(Gtv) is evaluated even when
            ' JeZitInCorr is False. The Correctie tag needs both conditions to hold, and every
            ' other case gets the Initieel tag.
            If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then
                X += "<InkomstenverhoudingCorrectie>"

            Else
                X += "<InkomstenverhoudingInitieel>"
            End If

            ' Every element line goes out through WriteLine followed by CheckIso8859, a pairing
            ' the whole method keeps.
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            '                                        '103-106
            Fase = 3

            Oude = ""
            ' NumIV comes from Emp(37). A blank field is first filled from EmpDex(EmpT), and
            ' SchrijfEmpStam is called only after the new number is in Emp.
            If Trim(Emp(37)) = "" Then
                Emp(37) = EmpDex(EmpT)
                SchrijfEmpStam()
                ' Val reads only the leading numeric part, so '0012' becomes '12' and a value
                ' without leading digits becomes '0'.
                Oude = CStr(Val(Emp(37)))
            Else
                Oude = Trim(Emp(37))
                ' A stored value keeps only its last four characters and then loses leading zeros
                ' while more than one character is left. For example, '000123' gives '0123' and
                ' then '123', and '0000' ends as '0'.
                If Len(Oude) > 4 Then Oude = Strings.Right(Oude, 4)
                While Strings.Left(Oude, 1) = "0" And Len(Oude) > 1
                    Oude = Strings.Right(Oude, Len(Oude) - 1)

                End While
            End If

            '                                        '107-209
            X = vbTab + vbTab + vbTab + vbTab + vbTab

            X += "<NumIV>"
            X += Oude
            X += "</NumIV>"

            myStreamWriter.WriteLine(X)
            CheckIso8859()
            '                                        '107-209

            Dim watdoetIekoop As String
            Dim a As Integer
            Dim Waardedag As String


            ' Outside the correction case, the age on the reference date is worked out and stored
            ' in the shared fields Leeftijd and LftInMnd.
            If Not (JeZitInCorr And TeKorrigerenTV(Gtv) <> 4) Then

                ' Waardedag starts as the LaTV date at index 1 of this period. Dates are handled
                ' as dd/mm/yyyy text, the layout the slicing at Gebdat and DatAanv relies on.
                Waardedag = LaTV(Gtv, 1)
                '                                        '102-102

                If IsDatum(Emp(19)) And Emp(19) <> "00/00/0000" Then
                    ' a counts the days from Emp(19) to Waardedag. A positive count means Emp(19)
                    ' is earlier, and then Emp(19) becomes Waardedag: Emp(19) 01/03/2020 against
                    ' 31/03/2020 gives a = 30 and the age date 01/03/2020. The text '00/00/0000'
                    ' is excluded explicitly.
                    a = ConvertToInt32(DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(Waardedag, "00/00/0000")))

                    If a > 0 Then Waardedag = Emp(19)
                End If
                '                                        '112-152
                Leeftijd = LeeftijdOpDatum(Emp(10), Waardedag)
                ' Emp(10) is the value also written as Gebdat below, so the two calls give the age
                ' on Waardedag in years and in months.
                LftInMnd = AgeInMnd(CDatum(Emp(10), "00/00/0000"), CDatum(Waardedag, "00/00/0000"))

            End If
            '                                          '171-204
            Fase = 8

            ' The personnel number joins WgNr, the literal 'EM' and EmpDex(EmpT), and is then cut
            ' from the left to at most 35 characters.
            Oude = WgNr + "EM" + EmpDex(EmpT)
            If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)

            X = vbTab + vbTab + vbTab + vbTab + vbTab

            X += "<personeelsnummer>"
            X += Oude
            X += "</personeelsnummer>"

            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' watdoetIekoop takes characters 2 to 4 of the DivCod code for this employee and
            ' period. The value '940' selects the anonymous form.
            watdoetIekoop = Mid(DivCod(1, employeeNo, Gtv), 2, 3)

            ' An anonymous person gets a log line with the personnel number and an empty
            ' NatuurlijkPersoon element, with no SofiNr, name, birth date or address.
            If watdoetIekoop = "940" Then
                '                                        Als natuurlijk persoon Anoniem is
                LTe = "Anoniem: " + Oude
                LL.Items.Add(LTe)

                X = vbTab + vbTab + vbTab + vbTab + vbTab
                X += "<NatuurlijkPersoon>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                X = vbTab + vbTab + vbTab + vbTab + vbTab
                X += "</NatuurlijkPersoon>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

            Else
                '                                       14/05/2019 Cor 2019.03.02
                If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then
                    '                                        '179-183
                    Fout = 0

                    ' In the correction case, the SofiNr is written beside NatuurlijkPersoon at
                    ' five tabs instead of inside it. Fout was reset just before, so only the
                    ' checks that follow decide its value.
                    Oude = PuntenWeg(Emp(9))

                    '                                       heeft sofinummer voorloopkommas verwijderd
                    '                                       14/05/2019 Cor 2019.03.02
                    Oude = SofiLeeg(Oude)

                    ' An eight-character number that does not start with '0' gets a leading zero,
                    ' so '12345678' becomes '012345678'. An eight-character number already
                    ' starting with '0' is left as it is.
                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
                    ' Appending '000' lets the test work on short input: an empty number becomes
                    ' '000' and gets Fout = 1, as does any number that starts with three zeros.
                    ' Only other numbers reach sofiCheck.
                    If Strings.Left(Oude + "000", 3) = "000" Then
                        Fout = 1
                    Else
                        sofiCheck(Oude)

                    End If

                    ' A nonzero Fout logs the two warning lines and counts a suspected error,
                    ' except for the DivCod codes 221, 224, 225 and 940, which stay silent.
                    If Fout <> 0 Then     '                                            235-247
                        watdoetIekoop = Mid(DivCod(1, employeeNo, Gtv), 2, 3)
                        If watdoetIekoop <> "221" And watdoetIekoop <> "224" And watdoetIekoop <> "225" And watdoetIekoop <> "940" Then
                            LTe = "WAARSCHUWING: SOFINUMMER KLOPT NIET: " + Oude
                            LL.Items.Add(LTe)
                            LTe = "SOFINUMMER WORDT NIET OPGENOMEN." + Oude
                            LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft += 1
                            ' Pft counts every reported problem, but PrFouten keeps only the first
                            ' 100, each prefixed with EmpDex(EmpT).
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                            ' Refresh redraws the form so the new LL lines show while processing
                            ' continues.
                            Refresh()
                        End If
                        '                                        236-260
                    End If
                    '                                        250-274
                    If Fout <> 1 Then
                        ' The SofiNr is left out only when Fout is exactly 1, as set for the
                        ' three-zero case.
                        X = vbTab + vbTab + vbTab + vbTab + vbTab
                        X += "<SofiNr>"
                        X += Oude
                        X += "</SofiNr>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If
                End If

                ' Outside the correction case, the full NatuurlijkPersoon block follows: SofiNr,
                ' initials, prefix, signing name, birth date, sex code and one of the two address
                ' forms.
                If Not (JeZitInCorr And TeKorrigerenTV(Gtv) <> 4) Then
                    '                                        '277-290
                    Fase = 10
                    X = vbTab + vbTab + vbTab + vbTab + vbTab
                    X += "<NatuurlijkPersoon>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    '                                        '289-292
                    Fase = 12
                    Fout = 0

                    ' These SofiNr steps repeat those of the correction branch, but the element is
                    ' nested one tab deeper, inside NatuurlijkPersoon.
                    Oude = PuntenWeg(Emp(9))

                    '                                       heeft sofinummer voorloopkommas verwijderd
                    '                                       14/05/2019 Cor 2019.03.02
                    Oude = SofiLeeg(Oude)

                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
                    If Strings.Left(Oude + "000", 3) = "000" Then
                        Fout = 1
                    Else

                        sofiCheck(Oude)
                    End If

                    If Fout <> 0 Then     '                                            235-247
                        watdoetIekoop = Mid(DivCod(1, employeeNo, Gtv), 2, 3)
                        If watdoetIekoop <> "221" And watdoetIekoop <> "224" And watdoetIekoop <> "225" And watdoetIekoop <> "940" Then
                            LTe = "WAARSCHUWING: SOFINUMMER KLOPT NIET: " + Oude
                            LL.Items.Add(LTe)
                            LTe = "SOFINUMMER WORDT NIET OPGENOMEN." + Oude
                            LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                            Refresh()
                        End If
                        '                                        236-260
                    End If
                    '                                        250-274
                    If Fout <> 1 Then
                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                        X += "<SofiNr>"
                        X += Oude
                        X += "</SofiNr>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If
                    '                                        '278-302
                    Fase = 14

                    '                                        Neem de volledige naam
                    Oude = Emp(2)
                    ' Only the first ten characters of Emp(2) count as initials: the value is
                    ' padded with spaces to ten and cut to ten before cleaning.
                    While Len(Oude) < 10
                        Oude = Oude + Chr(32)
                    End While
                    If Len(Oude) > 10 Then Oude = Strings.Left(Oude, 10)

                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)

                    '                                        '280-302
                    Oude2 = ""

                    ' Spaces and then hyphens are stripped, and the result is cut to six
                    ' characters. A trimmed 'a b-c' becomes 'abc' and is written as 'ABC'.
                    For a = 1 To Len(Oude)
                        If Mid(Oude, a, 1) <> Chr(32) Then Oude2 = Oude2 + Mid(Oude, a, 1)
                    Next
                    Oude = Oude2

                    '                                        '281-304   
                    Oude2 = ""
                    For a = 1 To Len(Oude)
                        If Mid(Oude, a, 1) <> "-" Then Oude2 = Oude2 + Mid(Oude, a, 1)
                    Next
                    If Len(Oude2) > 6 Then Oude2 = Strings.Left(Oude2, 6)

                    ' When no initials are left after stripping, a suspected error is logged and
                    ' the Voorl element is skipped rather than written empty.
                    If Len(Oude2) = 0 Then
                        LTe = "FOUT: Geen voorletters. " + Oude2
                        LL.Items.Add(LTe)
                        VermoedFout = True
                        Pft += 1
                        If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        Refresh()
                    Else
                        '                                        '289-294
                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "<Voorl>"
                        X += UCase(Oude2)
                        X += "</Voorl>"
                        ' TekenCheck receives the built line and the field's maximum length, here
                        ' 6, and its result is the line that gets written.
                        X = TekenCheck(X, 6)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    '                                        Achternaam
                    Fase = 16

                    Oude = ""
                    ' The prefix is taken from Emp(2) beyond its tenth character. If Emp(39) holds
                    ' text and is longer than 25 characters, its part after position 25 wins, and
                    ' a blank part there clears the value taken from Emp(2).
                    If Len(Emp(2)) > 10 Then Oude = Strings.Right(Emp(2), Len(Emp(2)) - 10)
                    If Len(Trim(Emp(39))) > 0 And Len(Emp(39)) > 25 Then
                        If Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25)) <> "" Then
                            Oude = Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25))
                        Else
                            Oude = ""
                        End If
                    End If

                    '                                        '281-304   
                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)
                    ' An empty prefix writes no Voorv element, and a longer one is cut to ten
                    ' characters.
                    If Len(Oude) > 0 Then
                        If Len(Oude) > 10 Then Oude = Strings.Left(Oude, 10)

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "<Voorv>"
                        X += Oude
                        X += "</Voorv>"
                        X = TekenCheck(X, 10)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    Fase = 18

                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                    X += "<SignNm>"

                    Oude = ""
                    ' Emp(39) is padded to 25 characters in place in the shared array, so anything
                    ' reading it afterwards sees the padded value.
                    If Len(Emp(39)) < 25 Then Emp(39) = Strings.Left(Emp(39) + Space(25), 25)

                    ' The signing name is the first 25 characters of Emp(39) when they hold text,
                    ' and otherwise the trimmed Emp(1).
                    If Trim(Strings.Left(Emp(39), 25)) <> "" Then
                        Oude = Trim(Strings.Left(Emp(39), 25))
                    Else
                        Oude = Trim(Emp(1))
                    End If

                    ' The 200 limit matters only for the Emp(1) fallback, since the Emp(39) part
                    ' is at most 25 characters.
                    If Len(Oude) > 200 Then Oude = Strings.Left(Oude, 200)
                    ' An empty name is reported as fatal, yet the empty SignNm element is still
                    ' written.
                    If Len(Oude) = 0 Then
                        LTe = "FATAAL: GEEN NAAM "
                        LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                    End If

                    X += Oude
                    X += "</SignNm>"
                    X = TekenCheck(X, 200)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    '                                        '                                        
                    Fase = 20

                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                    X += "<Gebdat>"

                    ' Emp(10) is read as dd/mm/yyyy and rewritten as yyyy-mm-dd, so '15/07/1980'
                    ' gives '1980-07-15'.
                    Oude = Strings.Right(Emp(10), 4) + "-" + Mid(Emp(10), 4, 2) + "-" + Strings.Left(Emp(10), 2)
                    X += Oude
                    X += "</Gebdat>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    '                                        '                                        
                    Fase = 22
                    Fase = 24

                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                    X += "<Gesl>"

                    ' Only the second character of Emp(11) is read, case-insensitively. 'V' maps
                    ' to 2, 'M' to 1 and any other character to 0, while a value of one character
                    ' or none gives 9. For example, '1M' gives '1'.
                    If Len(Emp(11)) > 1 Then
                        Oude = Mid(Emp(11), 2, 1)
                        If UCase(Oude) = "V" Then
                            Oude = "2"
                        Else
                            If UCase(Oude) = "M" Then
                                Oude = "1"
                            Else
                                Oude = "0"
                            End If
                        End If
                    Else
                        Oude = "9"
                    End If

                    Fase = 26
                    X += Trim(Oude)
                    X += "</Gesl>"

                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    ' An address counts as domestic when Emp(7), upper-cased, contains 'NEDERLAND'
                    ' or 'NL -'. Everything else, including a bare 'NL', takes the foreign branch.
                    If InStr(UCase(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase(Emp(7)), "NL -") > 0 Then
                        '                                        Binnenlands adres
                        Fase = 28

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "<AdresBinnenland>"

                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        ' The street is cut to 24 characters and the shortened value is logged. An
                        ' empty street is written as an empty Str element before it is reported.
                        Oude = Emp(3)   '                        '                                        335-460
                        If Len(Oude) > 24 Then
                            Oude = Strings.Left(Oude, 24)
                            LTe = "<Str> te lang (max 24). " + Oude
                            LL.Items.Add(LTe)
                        End If

                        X += "<Str>" + Oude + "</Str>"

                        X = TekenCheck(X, 24)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                        ' These checks read the uncut Emp(3): empty is fatal, and a single
                        ' character counts as a suspected error.
                        If Len(Emp(3)) = 0 Then
                            LTe = "FATAAL: GEEN STRAAT " + Emp(3)
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        Else
                            If Len(Emp(3)) < 2 Then
                                LTe = "VERMOEDELIJK FOUT <Str> " + Emp(3)
                                LL.Items.Add(LTe)
                                VermoedFout = True
                                Pft += 1
                                If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                                '                                                '402-430

                            End If
                        End If

                        '                                        Huisnummer en toevoeging apart extraheren
                        Emp(4) = Trim(Emp(4))

                        ' Emp(4) has just been trimmed in place. It is split at the first '-',
                        ' failing that at the first space, and failing that at the first '/'.
                        a = InStr(Emp(4), "-", CompareMethod.Binary)

                        If a < 1 Then
                            a = InStr(Emp(4), " ", CompareMethod.Binary)
                            If a < 1 Then a = InStr(Emp(4), "/", CompareMethod.Binary)
                        End If

                        Oude = Emp(4)
                        Oude2 = ""        '                       408-427

                        ' A separator at position 1 counts as none, so the whole value stays in
                        ' Oude. Otherwise Oude is the part before the separator and Oude2 the part
                        ' after it, so '12-A' gives '12' and 'A'.
                        If a > 1 Then
                            Oude = Strings.Left(Emp(4), a - 1)

                            Oude2 = Strings.Right(Emp(4), Len(Emp(4)) - a)
                        End If

                        Dim nummer As String
                        Dim [char] As String
                        nummer = ""
                        [char] = ""
                        '                                enkel nummer in oude uitlezen
                        For a = 1 To Len(Oude)
                            ' Digits (ASCII 48 to 57) in Oude form the house number, and all other
                            ' characters collect in [char]. [char] becomes the addition only when
                            ' no separator supplied one, so '12A' gives number '12' and addition
                            ' 'A', while '12-A' drops any letters left of the dash.
                            If Asc(Mid(Oude, a, 1)) >= 48 And Asc(Mid(Oude, a, 1)) <= 57 Then
                                nummer = nummer & Mid(Oude, a, 1)
                            Else
                                [char] = [char] & Mid(Oude, a, 1)
                            End If
                        Next
                        Oude = nummer
                        If Oude2 = "" Then
                            Oude2 = [char]
                        End If
                        Fase = 30   '                            422-450
                        ' The log line records the number before it is cut to five digits.
                        If Len(Oude) > 5 Then
                            LTe = "<Huisnr> te lang (max 5). " + Oude
                            Oude = Strings.Left(Oude, 5)
                            LL.Items.Add(LTe)
                        End If
                        Fase = 31

                        ' Val of an empty or all-zero number is 0. In that case the whole Emp(4),
                        ' up to 35 characters, goes into LocOms instead of HuisNr, and an empty
                        ' Emp(4) only logs a suspected error and writes neither element.
                        If Val(Oude) = 0 Then
                            '                                        '428-456
                            If Len(Emp(4)) > 0 Then
                                Oude = Emp(4)
                                If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)

                                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                                X += "<LocOms>" + Oude + "</LocOms>"
                                X = TekenCheck(X, 35)
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                            Else
                                LTe = "<Huisnr> heeft waarde NUL. Wordt overgeslagen. " + Oude
                                LL.Items.Add(LTe)
                                VermoedFout = True
                                Pft += 1
                                If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                                '                                                '429-435

                            End If

                        Else

                            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                            X += "<HuisNr>" + Oude + "</HuisNr>"
                            X = TekenCheck(X, 5)

                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            Fase = 31              '                461-497
                            ' The addition is written only together with a nonzero house number,
                            ' cut to four characters and logged if it was longer.
                            If Len(Oude2) > 4 Then
                                LTe = "<HuisNrToev> te lang (max 4). " + Oude2
                                Oude2 = Strings.Left(Oude2, 4)
                                LL.Items.Add(LTe)
                            End If
                            If Len(Oude2) > 0 Then
                                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                                X += "<HuisNrToev>" + Oude2 + "</HuisNrToev>"
                                X = TekenCheck(X, 4)
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                            End If
                        End If
                        '                                               '329-357
                        Fase = 32

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        Oude2 = ""
                        ' Spaces are removed from Emp(5), and the result is padded or cut to
                        ' exactly six characters. '1234 ab' becomes '1234ab' and is written as
                        ' '1234AB'.
                        For a = 1 To Len(Emp(5))
                            If Mid(Emp(5), a, 1) <> " " Then Oude2 = Oude2 + Mid(Emp(5), a, 1)
                        Next
                        Oude2 = Oude2 + "      "
                        Oude2 = Strings.Left(Oude2, 6)

                        X += "<Pc>" + UCase(Oude2) + "</Pc>"
                        X = TekenCheck(X, 6)

                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        '                                               '330-381
                        Fase = 33
                        Fout = 0

                        ' A valid postcode has a first digit other than 0, then four digits and
                        ' two letters. '0123AB' or a short '123' (padded to '123   ', whose fourth
                        ' character is a space) is fatal, although the Pc element is already
                        ' written. The padding also keeps Mid from returning an empty string, on
                        ' which Asc would throw.
                        If Strings.Left(Oude2, 1) = "0" Then Fout = 1

                        For a = 1 To 4             '                 356-381 A
                            If Asc(Mid(Oude2, a, 1)) < 48 Or Asc(Mid(Oude2, a, 1)) > 57 Then Fout = 1
                        Next
                        For a = 5 To 6             '                 356-381 B
                            If Asc(UCase(Mid(Oude2, a, 1))) < 65 Or Asc(UCase(Mid(Oude2, a, 1))) > 90 Then Fout = 1
                        Next
                        If Fout = 1 Then

                            LTe = "FATAAL: Postcode = " + Oude2
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        End If
                        Fase = 34

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        ' The town is cut to 24 characters without a log line. An empty town is
                        ' fatal but is still written as an empty Woonpl.
                        Oude = Emp(6)   '                        '                                        468-490

                        If Len(Oude) > 24 Then Oude = Strings.Left(Oude, 24)
                        If Len(Oude) = 0 Then
                            '                                        '416-424
                            LTe = "FATAAL: GEEN WOONPLAATS "
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        End If
                        Fase = 35
                        X += "<Woonpl>" + Oude + "</Woonpl>"

                        X = TekenCheck(X, 24)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        '                                               '484-516
                        Fase = 36

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "</AdresBinnenland>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                    Else
                        '                                        '471-548' Met buitenlands adres
                        Fase = 40

                        ' The foreign address uses its own limits: 24 characters for the street
                        ' and 9 each for the house number and postcode. These values are kept
                        ' whole, without splitting or format checks, and each cut is logged.
                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "<AdresBuitenland>"

                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                        '                                        '474-550
                        '                                        '296-406

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        Oude = Emp(3)   '                        '                                        335-460
                        If Len(Oude) > 24 Then
                            Oude = Strings.Left(Oude, 24)
                            LTe = "<Str> te lang (max 24). " + Oude
                            LL.Items.Add(LTe)
                        End If

                        ' Here the empty-street check runs before the write, and there is no
                        ' single-character check.
                        If Len(Emp(3)) = 0 Then
                            LTe = "FATAAL: GEEN STRAAT " + Emp(3)
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        End If
                        X += "<Str>" + Oude + "</Str>"

                        X = TekenCheck(X, 24)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                        '                                        '296-406
                        Oude = Emp(4)   '                        '                                        335-460
                        If Len(Oude) > 9 Then
                            Oude = Strings.Left(Oude, 9)
                            LTe = "<HuisNr> te lang (max 9). " + Oude
                            LL.Items.Add(LTe)
                        End If

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "<HuisNr>" + Oude + "</HuisNr>"
                        X = TekenCheck(X, 6)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        Fase = 42

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        Oude = Emp(5)   '                        '                                        335-460
                        If Len(Oude) > 9 Then
                            Oude = Strings.Left(Oude, 9)
                            LTe = "<Pc> te lang (max 9). " + Oude
                            LL.Items.Add(LTe)
                        End If

                        X += "<Pc>" + Oude + "</Pc>"
                        X = TekenCheck(X, 9)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        '                                               '330-381
                        Fase = 44
                        Oude = Emp(6)   '                        '                                        535-548
                        If Len(Oude) > 24 Then
                            Oude = Strings.Left(Oude, 24)
                            LTe = "<Woonpl> te lang (max 24). " + Oude
                            LL.Items.Add(LTe)
                        End If
                        If Len(Emp(6)) = 0 Then
                            LTe = "FATAAL: GEEN WOONPLAATS " + Emp(6)
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        End If

                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "<Woonpl>" + Oude + "</Woonpl>"
                        X = TekenCheck(X, 35)

                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        ' The country code is the first two characters of Emp(7), padded with two
                        ' spaces first. A blank Emp(7) therefore yields '  ', which is reported
                        ' fatal.
                        Oude = UCase(Strings.Left(Emp(7) + "  ", 2))
                        ' 'CS' is reported as a suspected error but still written, and 'AN' is
                        ' replaced by 'BQ' before the remaining checks.
                        If Oude = "CS" Then
                            LTe = "FOUT <LandCd> " + Oude + " Servie en Montenegro gesplitst"
                            LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        End If

                        If Oude = "AN" Then
                            Oude = "BQ"
                        End If
                        If Len(Oude) <> 2 Or Oude = "  " Then
                            LTe = "FATAAL: FOUTE OF GEEN LANDCODE " + Oude
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        End If
                        ' 'NL' is fatal here because a Dutch address is written as
                        ' AdresBinnenland. It reaches this branch when Emp(7) starts with 'NL' but
                        ' contains neither 'NEDERLAND' nor 'NL -'.
                        If UCase(Oude) = "NL" Then
                            LTe = "FATAAL: LANDCODE NL mag niet bij buitenlands adres "
                            LL.Items.Add(LTe)
                            FataalFout = True
                            Pft += 1
                            If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe

                        End If
                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "<LandCd>" + UCase(Oude) + "</LandCd>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        '                                               '508-523
                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

                        X += "</AdresBuitenland>"

                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                    End If

                    '                                               '531-532
                    Fase = 50
                    X = vbTab + vbTab + vbTab + vbTab + vbTab
                    X += "</NatuurlijkPersoon>"

                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            End If

            Fase = 52

            X = vbTab + vbTab + vbTab + vbTab + vbTab

            ' Inkomstenperiode is opened here and is still open when the method returns. Only its
            ' DatAanv child is written in this method.
            X += "<Inkomstenperiode>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Dim BeginIV As Boolean
            BeginIV = True


            '                                               '533-537   
            Fase = 54
            ' DatAanv is the employment start date when that date lies between LaTV(Gtv, 0) and
            ' LaTV(Gtv, 1), both ends included, and LaTV(Gtv, 0) otherwise. Getal holds the
            ' difference in minutes from the start date to each bound.
            Getal = DateDiff("n", CDatum(datumInDienst(employeeNo, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 0), "00/00/0000"))

            ' A positive first difference means employment began before the period, and a negative
            ' second one means it began after the period. If the first test already cleared
            ' BeginIV, Getal is still positive at the second test and leaves it false.
            If Getal > 0 Then BeginIV = False
            If BeginIV Then

                Getal = DateDiff("n", CDatum(datumInDienst(employeeNo, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))

            End If
            If Getal < 0 Then BeginIV = False
            If BeginIV Then
                ' For a period of 01/03/2020 to 31/03/2020, a start date of 15/03/2020 gives
                ' 2020-03-15, while 10/01/2019 gives 2020-03-01.
                Oude = Strings.Right(datumInDienst(employeeNo, Gtv), 4) + "-" + Mid(datumInDienst(employeeNo, Gtv), 4, 2) + "-" + Strings.Left(datumInDienst(employeeNo, Gtv), 2)
            Else
                ' LaTV dates are sliced like the birth date: the year from the last four
                ' characters, the month from characters 4 and 5, and the day from the first two.
                Oude = Strings.Right(LaTV(Gtv, 0), 4) + "-" + Mid(LaTV(Gtv, 0), 4, 2) + "-" + Strings.Left(LaTV(Gtv, 0), 2)
            End If
            '                                               '520-538
            Fase = 56

            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab

            X += "<DatAanv>" + Oude + "</DatAanv>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 199

        Catch ex As Exception
            ' Lines written before the exception stay in the stream. ErModule names this method
            ' for ErPres.
            ErModule = "UPA - FrmLog3 - Sub LaInkVerhInit"

            ErPres()

        End Try
    End Sub
End Class
