' Writes the opening part of one income-relationship XML element for the current employee and pay
' period as tab-indented lines to myStreamWriter, calling CheckIso8859 after each line.
' LaInkVerhInit writes a start tag, the relationship number, start and end dates, a personnel
' number, a natural-person block (social number, initials, prefix, name, birth date, gender, and a
' domestic or foreign address), then an Inkomstenperiode block with start date, kind codes, CAO
' code, indicators, hours and a part-time percentage. Input comes from the shared arrays Emp, Did,
' DuitD, DivCod, LaTV and WG, indexed by EN and Gtv. Validation problems are listed in LL unless
' LaSerie is set, counted in Pft, and raise FataalFout or VermoedFout. The start tag written first
' is not closed in this method.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gtv selects the pay period: LaTV(Gtv, 0) is read as its first day and LaTV(Gtv, 1) as its
    ''' last day, both as dd/mm/yyyy strings. EN is used unchanged as the first index into Did,
    ''' DuitD, DivCod, ArbDuur and GewerkteUren.
    ''' </summary>
    Sub LaInkVerhInit(Gtv As Integer)
' An exception stops the method at that point; the lines already written stay in the stream, and
' the Catch only records the module name and calls ErPres.
Try
        Dim D1aanv As Date
        Dim SrtIV, Sector, CdAard, AardArbVerh, CdIno, WGG As String
        Dim OudeSrtIv, OudeYYYWG, IncCod, IncCodA, Oudettmm, CaoInfo As String
        Dim AntMnd As Double
        Dim Absoluut As Boolean
        Dim OudeVorig, xID, Huisnr, Postcd, Landcd As String
        Dim OudeTvaan As Double
        Dim FoutCAO, PrlOpv, TusDienst As Boolean
        Dim DRekTyd As Long
        Dim FoutSofi, IncAanv, IncBerm As Boolean
        Dim OudeVersie, IndSex, LandBuiten, OudeH, OudeH2 As String
        Dim I, J, K, L, M, XN, XNr, XVal, Aant, T As Integer
        Dim SoMi, UtMi, XHeleenhden As Double
        Dim tegevoegentime As String
        Dim PuntSoort As String
        Dim jaar, maand, dag As String                          '20220304
        Dim datum_met_streepjes As String
        Dim LaatsteCaoData As Double
        Dim CodSier As String
        Dim jTHU As Double
        Dim Dbl1 As Double

        CaoInfo = ""
        ' Reset on entry, so every later test of JeZitInCorr in this method reads False and takes
        ' the Initieel tag, the date checks and the full person block.
        JeZitInCorr = False

        '>>>>> Selecteer ISZ-ambten zonder aanvang
        Fase = 2

        ' Each output line begins with a run of tab characters, one per nesting level of the XML;
        ' four tabs here, five for children, six and seven deeper down.
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9)
        If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then
            X += "<InkomstenverhoudingCorrectie>"
        Else
            X += "<InkomstenverhoudingInitieel>"
        End If
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Fase = 3
        Oude = ""
        ' A blank Emp(37) is filled with EmpDex(EmpT) and saved through SchrijfEmpStam, so later
        ' files reuse it. That new value is written without its leading zeros, as the cut below
        ' writes it in those files.
        If Trim(Emp(37)) = "" Then
            Emp(37) = EmpDex(EmpT)
            SchrijfEmpStam()
            Oude = CStr(Val(Emp(37)))
        Else
            Oude = Trim(Emp(37))
            ' Keeps the last four characters and strips leading zeros but always leaves one
            ' character, so "000123" becomes "0123" and then "123", while "0000" becomes "0".
            If Len(Oude) > 4 Then Oude = Microsoft.VisualBasic.Right(Oude, 4)
            Do While Microsoft.VisualBasic.Left(Oude, 1) = "0" And Len(Oude) > 1
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - 1)
            Loop
        End If
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<NumIV>"
        X += Oude
        X += "</NumIV>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        ' In correction mode this jump skips the age calculation and every date element and check,
        ' resuming at the personnel number.
        If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then GoTo NaDatum   'nog onder testen!!!!

        ' The age is taken on the earlier of the period end and Emp(19): when Emp(19) is a date
        ' and lies before LaTV(Gtv, 1), K is positive and Emp(19) replaces the end date.
        Dim DatTo As String = LaTV(Gtv, 1)
        If IsDatum(Emp(19)) Then
            K = ConvertToInt32(DateDiff(DateInterval.Day, CDatum(Emp(19), "00/00/0000"), CDatum(DatTo, "00/00/0000")))
            If K > 0 Then DatTo = Emp(19)
        End If

        Leeftijd = LeeftijdOpDatum(Emp(10), DatTo)
        LftInMnd = AgeInMnd(CDatum(Emp(10), "00/00/0000"), CDatum(DatTo, "00/00/0000"))

        Fase = 6
        ' A start date that is not a valid date is replaced by Emp(14) and written back into Did,
        ' so the Inkomstenperiode start date further down uses the same value.
        If IsDatum(Did(EN, Gtv)) Then
        Else
            Did(EN, Gtv) = Emp(14)
        End If
        ' Turns dd/mm/yyyy into the XML form yyyy-mm-dd by slicing: "15/03/2021" gives "2021" +
        ' "-" + "03" + "-" + "15".
        Oude = Microsoft.VisualBasic.Right(Did(EN, Gtv), 4) + "-" + Mid(Did(EN, Gtv), 4, 2) + "-" + Microsoft.VisualBasic.Left(Did(EN, Gtv), 2)
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<DatAanv>"
        X += Oude
        X += "</DatAanv>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Fase = 63
        ' This check runs after DatAanv has already been written, so the flagged value still
        ' appears in the output.
        If Did(EN, Gtv) = "00/00/0000" Then
            LTe = "FATAAL: DATUM IN DIENST KLOPT NIET: " + Oude
            ' Error reporting follows one pattern: the message goes to LL only in interactive use
            ' (LaSerie False), Pft counts every problem, PrFouten keeps only the first 20 prefixed
            ' with the employee key, and Me.Refresh repaints the form.
            If Not LaSerie Then LL.Items.Add(LTe)
            FataalFout = True
            Pft += 1
            If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
            Me.Refresh()
        End If

        Fase = 67
        If IsDatum(Did(EN, Gtv)) Then
            ' DRekTyd is the number of days from the start date to the period end; a negative
            ' result means employment starts after the period and is only a suspected error.
            DRekTyd = DateDiff(DateInterval.Day, CDatum(Did(EN, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
            If DRekTyd < 0 Then
                LTe = "FOUT: DATUM IN DIENST LIGT NA DATUM EINDE TIJDVAK"
                If Not LaSerie Then LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
            End If
        End If

        Fase = 7
        If IsDatum(DuitD(EN, Gtv)) Then
            Fase = 71
            ' DatEind is written only when the leave date is on or before the period end (DRekTyd
            ' zero or more); a later leave date is left out of this period.
            DRekTyd = DateDiff(DateInterval.Day, CDatum(DuitD(EN, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
            Fase = 72
            If DRekTyd >= 0 Then
                LTe = "Datum uit dienst opnemen " + DuitD(EN, Gtv)
                If Not LaSerie Then LL.Items.Add(LTe)
                Oude = Microsoft.VisualBasic.Right(DuitD(EN, Gtv), 4) + "-" + Mid(DuitD(EN, Gtv), 4, 2) + "-" + Microsoft.VisualBasic.Left(DuitD(EN, Gtv), 2)
                X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                X += "<DatEind>"
                X += Oude
                X += "</DatEind>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                If IsDatum(Did(EN, Gtv)) Then
                    Fase = 76
                    ' Days from the leave date to the start date; a positive count means the start
                    ' lies after the leave date, which is fatal, although DatEind has already been
                    ' written.
                    DRekTyd = DateDiff(DateInterval.Day, CDatum(DuitD(EN, Gtv), "00/00/0000"), CDatum(Did(EN, Gtv), "00/00/0000"))
                    If DRekTyd > 0 Then
                        LTe = "FATAAL: DATUM UITDIENST LIGT VOOR DATUM IN DIENST: "
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        Me.Refresh()
                    End If
                End If
            End If
        End If
NaDatum:
        Fase = 8
        ' The personnel number is WgNr, the literal "EM" and the employee key, cut to 35
        ' characters.
        Oude = WgNr + "EM" + EmpDex(EmpT)
        If Len(Oude) > 35 Then Oude = Microsoft.VisualBasic.Left(Oude, 35)
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<PersNr>"
        X += Oude
        X += "</PersNr>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        ' CodSier holds three characters of DivCod(1, EN, Gtv) from position 2; the value "940"
        ' loosens several later checks, and "221", "224", "225" suppress the social-number
        ' warning.
        CodSier = Mid(DivCod(1, EN, Gtv), 2, 3)

        ' In this branch the person block is written as an empty NatuurlijkPersoon element with
        ' nothing between its tags.
        If CodSier = "apekop" Then
            LTe = "Anoniem: " + Oude
            If Not LaSerie Then LL.Items.Add(LTe)
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<NatuurlijkPersoon>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "</NatuurlijkPersoon>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Else
            If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then              '20220318
                Fout = 0
                ' PuntenWeg and SofiLeeg normalise the number; an eight-character result not
                ' starting with 0 is padded to nine, so "12345678" becomes "012345678".
                Oude = PuntenWeg(Emp(9))
                Oude = SofiLeeg(Oude)
                If Len(Oude) = 8 And Microsoft.VisualBasic.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
                ' Appending "000" makes an empty value compare as "000", so both an empty number
                ' and one starting with three zeros set Fout to 1; otherwise the value of Fout
                ' after sofiCheck decides.
                If Microsoft.VisualBasic.Left(Oude + "000", 3) = "000" Then
                    Fout = 1
                Else
                    sofiCheck(Oude)
                End If
                If Fout Then
                    CodSier = Mid(DivCod(1, EN, Gtv), 2, 3)
                    ' For these codes the warning is skipped, but Fout stays 1, so SofiNr is still
                    ' left out.
                    If CodSier = "221" Or CodSier = "224" Or CodSier = "225" Or CodSier = "940" Then GoTo Nasofi

                    LTe = "WAARSCHUWING: SOFINUMMER KLOPT NIET: " + Oude
                    If Not LaSerie Then LL.Items.Add(LTe)
                    LTe = "SOFINUMMER WORDT NIET OPGENOMEN." + Oude
                    If Not LaSerie Then LL.Items.Add(LTe)
                    VermoedFout = True
                    Pft += 1
                    If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    Me.Refresh()
                End If
Nasofi:
                If Fout <> 1 Then
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "<SofiNr>"
                    X += Oude
                    X += "</SofiNr>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            End If


NatuurlijKPersoon:
            ' In correction mode the whole person block, including its closing tag at the end, is
            ' skipped, so the open and close tags stay paired.
            If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then GoTo GewijzKerk
            Fase = 10
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<NatuurlijkPersoon>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 12
            ' Same social-number steps as the correction branch above, but the SofiNr line is
            ' indented one level deeper because it sits inside NatuurlijkPersoon.
            Fout = 0
            Oude = PuntenWeg(Emp(9))
            Oude = SofiLeeg(Oude)
            If Len(Oude) = 8 And Microsoft.VisualBasic.Left(Oude, 1) <> "0" Then Oude = "0" + Oude
            If Microsoft.VisualBasic.Left(Oude + "000", 3) = "000" Then
                Fout = 1
            Else
                sofiCheck(Oude)
            End If
            If Fout Then
                CodSier = Mid(DivCod(1, EN, Gtv), 2, 3)

                If CodSier = "221" Or CodSier = "224" Or CodSier = "225" Or CodSier = "940" Then GoTo NaSofiNr

                LTe = "WAARSCHUWING: SOFINUMMER KLOPT NIET: " + Oude
                If Not LaSerie Then LL.Items.Add(LTe)
                LTe = "SOFINUMMER WORDT NIET OPGENOMEN." + Oude
                If Not LaSerie Then LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                Me.Refresh()
            End If
NaSofiNr:
            If Fout <> 1 Then
                X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                X += "<SofiNr>"
                X += Oude
                X += "</SofiNr>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 14
            ' The initials are the first ten characters of Emp(2), padded so the cut cannot fail,
            ' then with PuntenWeg applied, trimmed, and every space and hyphen removed; "A B-C"
            ' gives "ABC", kept to at most six characters and written in upper case.
            Oude = Emp(2)
            Do While Len(Oude) < 10
                Oude = Oude + " "
            Loop
            Oude = Microsoft.VisualBasic.Left(Oude, 10)
            Oude = PuntenWeg(Oude)
            Oude = Trim(Oude)
            Oude2 = ""
            For L = 1 To Len(Oude)
                If Mid(Oude, L, 1) <> " " Then
                    Oude2 += Mid(Oude, L, 1)
                End If
            Next
            Oude = Oude2
            Oude2 = ""
            For L = 1 To Len(Oude)
                If Mid(Oude, L, 1) <> "-" Then
                    Oude2 += Mid(Oude, L, 1)
                End If
            Next
            If Len(Oude2) > 6 Then Oude2 = Microsoft.VisualBasic.Left(Oude2, 6)
            ' Missing initials are a suspected error except for code 940; nothing is written in
            ' either case.
            If Len(Oude2) = 0 Then
                If CodSier <> "940" Then
                    LTe = "FOUT: Geen voorletters. " + Oude2
                    If Not LaSerie Then LL.Items.Add(LTe)
                    VermoedFout = True
                    Pft += 1
                    If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    Me.Refresh()
                End If
            Else
                X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                X += "<Voorl>"
                X += UCase(Oude2)
                X += "</Voorl>"
                X = TekenCheck(X, 6)
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 16
            Oude = ""
            ' The prefix is the part of Emp(2) after character 10, but when Emp(39) is longer than
            ' 25 characters its tail overrides it, and a blank tail clears the prefix even if
            ' Emp(2) had one.
            If Len(Emp(2)) > 10 Then Oude = Microsoft.VisualBasic.Right(Emp(2), Len(Emp(2)) - 10)

            If Len(Trim(Emp(39))) > 0 And Len(Emp(39)) > 25 Then
                If Trim(Microsoft.VisualBasic.Right(Emp(39), Len(Emp(39)) - 25)) <> "" Then
                    Oude = Trim(Microsoft.VisualBasic.Right(Emp(39), Len(Emp(39)) - 25))
                Else
                    Oude = ""
                End If
            End If

            Oude = PuntenWeg(Oude)
            Oude = Trim(Oude)
            If Len(Oude) > 0 Then
                If Len(Oude) > 10 Then Oude = Microsoft.VisualBasic.Left(Oude, 10)
                X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                X += "<Voorv>"
                X += Oude
                X += "</Voorv>"
                X = TekenCheck(X, 10)
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 18
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<SignNm>"
            Oude = ""
            ' Emp(39) is padded to 25 characters and stored back; the prefix step above ran on the
            ' unpadded value, which is unaffected because padding only happens when it is shorter
            ' than 25.
            If Len(Emp(39)) < 25 Then Emp(39) = Microsoft.VisualBasic.Left(Emp(39) + Microsoft.VisualBasic.Space(25), 25)
            ' The name is the first 25 characters of Emp(39) when not blank, otherwise Emp(1),
            ' limited to 200 characters.
            If Trim(Microsoft.VisualBasic.Left(Emp(39), 25)) <> "" Then
                Oude = Trim(Microsoft.VisualBasic.Left(Emp(39), 25))
            Else
                Oude = Trim(Emp(1))
            End If
            If Len(Oude) > 200 Then Oude = Microsoft.VisualBasic.Left(Oude, 200)
            ' A missing name is fatal unless the code is 940, yet the empty SignNm element is
            ' still written.
            If Len(Oude) = 0 And CodSier <> "940" Then
                LTe = "FATAAL: GEEN NAAM "
                If Not LaSerie Then LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
            End If
            X += Oude
            X += "</SignNm>"
            X = TekenCheck(X, 200)
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 20
            IncAanv = True
            ' IncAanv is reused here as a flag: Gebdat is written unless Emp(10) is not a date and
            ' the code is 940; for other codes an invalid birth date is still passed to
            ' ConvDdNaarXml.
            If IsDatum(Emp(10)) Then
            ElseIf CodSier = "940" Then
                IncAanv = False
            End If
            If IncAanv Then
                X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                X += "<Gebdat>"
                Oude = ConvDdNaarXml(Emp(10))
                X += Oude
                X += "</Gebdat>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 22

            Fase = 24
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<Gesl>"
            ' Gender comes from the second character of Emp(11): V gives 2, M gives 1, any other
            ' character 0, and a value of one character or less gives 9; "xV" is written as 2.
            If Len(Emp(11)) > 1 Then
                Oude = Mid(Emp(11), 2, 1)
                If UCase(Oude) = "V" Then
                    Oude = "2"
                ElseIf UCase(Oude) = "M" Then
                    Oude = "1"
                Else
                    Oude = "0"
                End If
            Else
                Oude = "9"
            End If
            Fase = 26
            X += Trim(Oude)
            X += "</Gesl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' The address counts as domestic when Emp(7), in upper case, contains "NEDERLAND" or
            ' "NL -"; everything else goes to the foreign address branch.
            If InStr(UCase(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase(Emp(7)), "NL -") > 0 Then
                PuntSoort = ""
                Absoluut = True
                ' Only for code 940 does an empty street, house number, postcode or town drop the
                ' address block; for other codes the block is written and the gaps are reported as
                ' errors further on.
                If Trim(Emp(3)).Length = 0 And CodSier = "940" Then Absoluut = False
                If Trim(Emp(4)).Length = 0 And CodSier = "940" Then Absoluut = False
                If Trim(Emp(5)).Length = 0 And CodSier = "940" Then Absoluut = False
                If Trim(Emp(6)).Length = 0 And CodSier = "940" Then Absoluut = False

                ' For code 940 the postcode must also pass the format test, otherwise the address
                ' is left out without a message; the same test is fatal for other codes below.
                If Absoluut And CodSier = "940" Then
                    Oude2 = ""
                    For L = 1 To Len(Emp(5))
                        If Mid(Emp(5), L, 1) <> " " Then
                            Oude2 += Mid(Emp(5), L, 1)
                        End If
                    Next
                    Oude2 += "      "
                    Oude2 = Microsoft.VisualBasic.Left(Oude2, 6)
                    Fout = 0
                    If Microsoft.VisualBasic.Left(Oude2, 1) = "0" Then Fout = 1
                    For L = 1 To 4
                        ' The postcode after removing spaces must have six characters: a first
                        ' character other than 0, four digits by ASCII 48 to 57, then two letters
                        ' A to Z after upper-casing; "1234ab" passes, "0123AB" and "123ABC" fail.
                        If Asc(Mid(Oude2, L, 1)) < 48 Or
                            Asc(Mid(Oude2, L, 1)) > 57 Then
                            Fout = 1
                        End If
                    Next
                    For L = 5 To 6
                        If Asc(UCase(Mid(Oude2, L, 1))) < 65 Or
                            Asc(UCase(Mid(Oude2, L, 1))) > 90 Then
                            Fout = 1
                        End If
                    Next
                    If Fout = 1 Then Absoluut = False
                End If

                If Absoluut Then
                    Fase = 28
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "<AdresBinnenland>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    ' The street is cut to 24 characters with a notice, while the fatal and
                    ' suspected checks below test the untruncated Emp(3).
                    Oude = Emp(3)
                    If Len(Oude) > 24 Then
                        LTe = "<Str> te lang (max 24). " + Oude
                        Oude = Microsoft.VisualBasic.Left(Oude, 24)
                        If Not LaSerie Then LL.Items.Add(LTe)
                    End If
                    X += "<Str>" + Oude + "</Str>"
                    X = TekenCheck(X, 24)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    If Len(Emp(3)) = 0 Then
                        LTe = "FATAAL: GEEN STRAAT " + Emp(3)
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    ElseIf Len(Emp(3)) < 2 Then
                        LTe = "VERMOEDELIJK FOUT <Str> " + Emp(3)
                        If Not LaSerie Then LL.Items.Add(LTe)
                        VermoedFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If

                    Emp(4) = Trim(Emp(4))
                    ' The house number is split at the first "-", else the first space, else the
                    ' first "/"; K > 1 means a separator after at least one character, so "12-A"
                    ' gives number "12" and addition "A".
                    K = InStr(Emp(4), "-")
                    If K < 1 Then
                        K = InStr(Emp(4), " ")
                        If K < 1 Then
                            K = InStr(Emp(4), "/")
                        End If
                    End If
                    Oude = Emp(4)
                    Oude2 = ""
                    If K > 1 Then
                        Oude = Microsoft.VisualBasic.Left(Emp(4), K - 1)
                        Oude2 = Microsoft.VisualBasic.Right(Emp(4), Len(Emp(4)) - K)
                    End If

                    OudeH = ""
                    OudeH2 = ""
                    ' Digits stay in the number and other characters are collected apart; they
                    ' become the addition only when no separator gave one, so "12a" gives "12" and
                    ' "a".
                    For K = 1 To Len(Oude)
                        If Asc(Mid(Oude, K, 1)) >= 48 And Asc(Mid(Oude, K, 1)) <= 57 Then
                            OudeH += Mid(Oude, K, 1)
                        Else
                            OudeH2 += Mid(Oude, K, 1)
                        End If
                    Next
                    Oude = OudeH
                    If Oude2 = "" Then Oude2 = OudeH2
                    Fase = 30
                    If Len(Oude) > 5 Then
                        LTe = "<Huisnr> te lang (max 5). " + Oude
                        Oude = Microsoft.VisualBasic.Left(Oude, 5)
                        If Not LaSerie Then
                            LL.Items.Add(LTe)
                        End If
                    End If

                    Fase = 31
                    ' A number part with no numeric value is written as LocOms (the trimmed
                    ' Emp(4), up to 35 characters) instead of HuisNr; only an empty Emp(4) gives
                    ' the warning and writes nothing.
                    If Val(Oude) = 0 Then
                        If Len(Emp(4)) > 0 Then
                            Oude = Emp(4)
                            If Len(Oude) > 35 Then Oude = Microsoft.VisualBasic.Left(Oude, 35)
                            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                            X += "<LocOms>" + Oude + "</LocOms>"
                            X = TekenCheck(X, 35)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                        Else
                            LTe = "<Huisnr> heeft waarde NUL. Wordt overgeslagen. " + Oude
                            If Not LaSerie Then LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft += 1
                            If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                        End If
                    Else
                        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                        X += "<HuisNr>" + Oude + "</HuisNr>"
                        X = TekenCheck(X, 4)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()

                        Fase = 31
                        ' The addition is cut to four characters and written only when not empty.
                        If Len(Oude2) > 4 Then
                            LTe = "<HuisNrToev> te lang (max 4). " + Oude2
                            Oude2 = Microsoft.VisualBasic.Left(Oude2, 4)
                            If Not LaSerie Then LL.Items.Add(LTe)
                        End If
                        If Len(Oude2) > 0 Then
                            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                            X += "<HuisNrToev>" + Oude2 + "</HuisNrToev>"
                            X = TekenCheck(X, 4)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                        End If
                    End If

                    Fase = 32
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    Oude2 = ""
                    ' The postcode is written after spaces are removed and padded or cut to six
                    ' characters, before it is checked, so a fatal postcode still appears in the
                    ' output.
                    For M = 1 To Len(Emp(5))
                        If Mid(Emp(5), M, 1) <> " " Then
                            Oude2 += Mid(Emp(5), M, 1)
                        End If
                    Next
                    Oude2 += "      "
                    Oude2 = Microsoft.VisualBasic.Left(Oude2, 6)
                    X += "<Pc>" + UCase(Oude2) + "</Pc>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 33
                    Fout = 0
                    If Microsoft.VisualBasic.Left(Oude2, 1) = "0" Then Fout = 1
                    For L = 1 To 4
                        If Asc(Mid(Oude2, L, 1)) < 48 Or
                            Asc(Mid(Oude2, L, 1)) > 57 Then
                            Fout = 1
                        End If
                    Next
                    For L = 5 To 6
                        If Asc(UCase(Mid(Oude2, L, 1))) < 65 Or
                            Asc(UCase(Mid(Oude2, L, 1))) > 90 Then
                            Fout = 1
                        End If
                    Next
                    If Fout = 1 Then
                        LTe = "FATAAL: Postcode = " + Oude2
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If

                    Fase = 34
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    Oude = Emp(6)
                    If Len(Oude) > 24 Then
                        LTe = "<Woonpl> te lang (max 24). " + Oude
                        Oude = Microsoft.VisualBasic.Left(Oude, 24)
                        If Not LaSerie Then LL.Items.Add(LTe)
                    End If
                    ' An empty town is fatal, but the empty Woonpl element is still written.
                    If Len(Oude) = 0 Then
                        LTe = "FATAAL: GEEN WOONPLAATS "
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If

                    Fase = 35
                    X += "<Woonpl>" + Oude + "</Woonpl>"
                    X = TekenCheck(X, 24)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 36
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "</AdresBinnenland>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If

            Else
' The foreign address applies the same code 940 rule for dropping the block, but keeps the house
' number and postcode as entered, each cut to nine characters.
SplitMontenegro:
                LandBuiten = ""
                Absoluut = True
                If Trim(Emp(3)).Length = 0 And CodSier = "940" Then Absoluut = False
                If Trim(Emp(4)).Length = 0 And CodSier = "940" Then Absoluut = False
                If Trim(Emp(5)).Length = 0 And CodSier = "940" Then Absoluut = False
                If Trim(Emp(6)).Length = 0 And CodSier = "940" Then Absoluut = False
                If Absoluut Then
                    Fase = 40
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "<AdresBuitenland>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()


                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    Oude = Emp(3)
                    If Len(Oude) > 24 Then
                        LTe = "<Str> te lang (max 24). " + Oude
                        Oude = Microsoft.VisualBasic.Left(Oude, 24)
                        If Not LaSerie Then LL.Items.Add(LTe)
                    End If
                    If Len(Emp(3)) = 0 Then
                        LTe = "FATAAL: GEEN STRAAT " + Emp(3)
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If
                    X += "<Str>" + Oude + "</Str>"
                    X = TekenCheck(X, 24)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Oude = Emp(4)
                    If Len(Oude) > 9 Then
                        LTe = "<Huisnr> te lang (max 9). " + Oude
                        Oude = Microsoft.VisualBasic.Left(Oude, 9)
                        If Not LaSerie Then LL.Items.Add(LTe)
                    End If
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "<HuisNr>" + Oude + "</HuisNr>"
                    X = TekenCheck(X, 9)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 42
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    Oude = Emp(5)
                    If Len(Oude) > 9 Then
                        LTe = "<Pc> te lang (max 9). " + Oude
                        Oude = Microsoft.VisualBasic.Left(Oude, 9)
                        If Not LaSerie Then LL.Items.Add(LTe)
                    End If
                    X += "<Pc>" + Oude + "</Pc>"
                    X = TekenCheck(X, 9)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 44
                    Oude = Emp(6)
                    If Len(Oude) > 24 Then
                        LTe = "<Woonpl> te lang (max 24). " + Oude
                        Oude = Microsoft.VisualBasic.Left(Oude, 24)
                        If Not LaSerie Then LL.Items.Add(LTe)
                    End If
                    If Len(Emp(6)) = 0 Then
                        LTe = "FATAAL: GEEN WOONPLAATS " + Emp(6)
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If
                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "<Woonpl>" + Oude + "</Woonpl>"
                    X = TekenCheck(X, 24)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    ' The country code is the first two characters of Emp(7) in upper case, padded
                    ' so a short value still gives two characters; "CS" is only warned about and
                    ' "AN" is written as "BQ".
                    Oude = UCase(Microsoft.VisualBasic.Left(Emp(7) + "  ", 2))
                    If Oude = "CS" Then
                        LTe = "FOUT <LandCd> " + Oude + " Servie en Montenegro gesplitst"
                        If Not LaSerie Then LL.Items.Add(LTe)
                        VermoedFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If
                    If Oude = "AN" Then Oude = "BQ"
                    ' A blank country code is fatal but is still written as two spaces inside
                    ' LandCd.
                    If Len(Oude) <> 2 Or Oude = "  " Then
                        LTe = "FATAAL: FOUTE OF GEEN LANDCODE " + Oude
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If

                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "<LandCd>" + UCase(Oude) + "</LandCd>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
                    X += "</AdresBuitenland>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                End If

NaAdresBuitenland:
            End If
            Fase = 50
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "</NatuurlijkPersoon>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        End If      ' IF GEWIJZ rondom persoonsgegevens onderdeuken

        '<Inkomstenperiode>
GewijzKerk:

        ' The Inkomstenperiode block is written in both initial and correction mode.
        Fase = 52
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<Inkomstenperiode>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        '<DatAanv>
        Fase = 54
        IncAanv = True
        ' The period start date is the start of employment when that falls within the period, else
        ' the period's first day; with period 01/01/2023 to 31/01/2023, a start on 15/01/2023
        ' gives 2023-01-15 and a start on 01/06/2020 gives 2023-01-01.
        Getal = DateDiff(DateInterval.Minute, CDatum(Did(EN, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 0), "00/00/0000"))
        If Getal > 0 Then IncAanv = False
        If IncAanv Then
            Getal = DateDiff(DateInterval.Minute, CDatum(Did(EN, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
            If Getal < 0 Then IncAanv = False
        End If
        If IncAanv Then
            Oude = Microsoft.VisualBasic.Right(Did(EN, Gtv), 4) + "-" + Mid(Did(EN, Gtv), 4, 2) + "-" + Microsoft.VisualBasic.Left(Did(EN, Gtv), 2)
        Else
            Oude = Microsoft.VisualBasic.Right(LaTV(Gtv, 0), 4) + "-" + Mid(LaTV(Gtv, 0), 4, 2) + "-" + Microsoft.VisualBasic.Left(LaTV(Gtv, 0), 2)
        End If
        Fase = 56
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<DatAanv>" + Oude + "</DatAanv>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        '<IncCod>Gtv
        K = ConvertToInt32(Emp(70))
        Oude = IntegerToString(K)
        If Oude = "12" Then Oude = "15"
        IncCodA = IntegerToString(K)
        If IncCodA = "12" Then IncCodA = "15"

        Fase = 58
        ' Fout starts at 1 and is cleared for each accepted code; since Oude and IncCodA are equal
        ' here, the accepted set includes 62 and 63 as well.
        Fout = 1
        If Oude = "11" Then Fout = 0
        If Oude = "13" Then Fout = 0
        If Oude = "14" Then Fout = 0
        If Oude = "15" Then Fout = 0
        If Oude = "17" Then Fout = 0
        If Oude = "18" Then Fout = 0
        If Oude = "22" Then Fout = 0
        If Oude = "23" Then Fout = 0
        If Oude = "24" Then Fout = 0
        If Oude = "31" Then Fout = 0
        If Oude = "32" Then Fout = 0
        If Oude = "33" Then Fout = 0
        If Oude = "34" Then Fout = 0
        If Oude = "35" Then Fout = 0
        If Oude = "36" Then Fout = 0
        If Oude = "37" Then Fout = 0
        If Oude = "38" Then Fout = 0
        If Oude = "39" Then Fout = 0
        If Oude = "40" Then Fout = 0
        If Oude = "42" Then Fout = 0
        If Oude = "43" Then Fout = 0
        If Oude = "44" Then Fout = 0
        If Oude = "45" Then Fout = 0
        If Oude = "46" Then Fout = 0
        If Oude = "50" Then Fout = 0
        If Oude = "52" Then Fout = 0
        If Oude = "62" Then Fout = 0
        If Oude = "54" Then Fout = 0
        If Oude = "55" Then Fout = 0
        If Oude = "56" Then Fout = 0
        If Oude = "57" Then Fout = 0
        If Oude = "58" Then Fout = 0
        If Oude = "59" Then Fout = 0
        If Oude = "60" Then Fout = 0
        If Oude = "61" Then Fout = 0
        If IncCodA = "62" Then Fout = 0
        If IncCodA = "63" Then Fout = 0

        Fase = 56
        ' An income code outside the accepted set is silently replaced by 15 without any message.
        If Fout = 1 Then
            Oude = "15"
            Fout = 0
        End If
        ' IncBerm records income code 17 for the check on the insurance-obligation code below.
        If ConvertToInt32(Oude) = 17 Then
            IncBerm = True
        Else
            IncBerm = False
        End If

        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<SrtIV>" + Oude + "</SrtIV>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Fase = 58
        CdAard = "1"
        ' The employment kind is the first two characters of Emp(40) trimmed, with leading zeros
        ' dropped for 01, 04, 06 and 07; "04 x" gives "4". Any value outside the list is written
        ' as 1 with a suspected-error message.
        AardArbVerh = Microsoft.VisualBasic.Left(Emp(40), 2).Trim()
        If AardArbVerh = "01" Then AardArbVerh = "1"
        If AardArbVerh = "04" Then AardArbVerh = "4"
        If AardArbVerh = "06" Then AardArbVerh = "6"
        If AardArbVerh = "07" Then AardArbVerh = "7"
        If AardArbVerh = "1" Or AardArbVerh = "4" Or AardArbVerh = "6" Or AardArbVerh = "7" Or
          AardArbVerh = "10" Or AardArbVerh = "11" Or AardArbVerh = "18" _
          Or AardArbVerh = "79" Or AardArbVerh = "81" Or AardArbVerh = "82" Or AardArbVerh = "83" Then
            CdAard = AardArbVerh
        Else
            LTe = "FOUT <CdAardArbVerh> klopt niet. Op 1 gezet. U dient dit wel op te lossen."
            If Not LaSerie Then LL.Items.Add(LTe)
            VermoedFout = True
            Pft += 1
            If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
            CdAard = "1"
        End If

        Fase = 60
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<CdAard>" + CdAard + "</CdAard>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Fase = 62
        ' Values 1, 2, 4 and 5 map to A, B, D and E; 3 and any other value give X, which means
        ' CdInvlVpl is not written at all.
        K = sociaalInformatie.invloedVerzekeringsPlicht
        Oude = ""
        If K = 1 Then
            Oude = "A"
        ElseIf K = 2 Then
            Oude = "B"
        ElseIf K = 3 Then
            Oude = "X"
        ElseIf K = 4 Then
            Oude = "D"
        ElseIf K = 5 Then
            Oude = "E"
        Else
            Oude = "X"
        End If
        Fase = 64
        If Oude <> "X" Then
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<CdInvlVpl>" + Oude + "</CdInvlVpl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        End If
        ' Code D is only allowed together with income code 17; any other income code makes this
        ' fatal.
        If Oude = "D" And Not IncBerm Then
            LTe = "FATAAL: CODE INVLOED VERZPLICHT IS DGA MAAR INKOMENSCODE IS GEEN 17."
            LL.Items.Add(LTe)
            FataalFout = True
            Pft += 1
            If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
        End If

        '<CAO>
        Fase = 72
        Oude = Emp(45)        '20220304
        Oude2 = "9999"

        ' The CAO number is read up to the first hyphen: for "1234 - Name", K is 6, Oude2 becomes
        ' "1234 -" and Oude "1234", dropping the character before the hyphen. No hyphen after
        ' position 2 gives 9999.
        K = InStr(Emp(45), "-")
        If K > 2 Then
            Oude2 = Microsoft.VisualBasic.Left(Emp(45), K)
            Oude = Microsoft.VisualBasic.Left(Oude, K - 2)
        Else
            Oude = Oude2
        End If
        ' A number with no positive value or longer than four characters is replaced by 9999 and
        ' not looked up.
        If Val(Oude) <= 0 Then
            Oude = "9999"
            Oude2 = "9999 -"
        End If

        If Len(Oude) > 4 Then
            Oude = "9999"
            Oude2 = "9999 -"
        End If

        If Oude <> "9999" Then
            K = 0
            Fout = 1
            ' The number is looked up by prefix in Cao(1) through Cao(CaoLaatste); when none
            ' starts with Oude2 it is written as 9999 with a warning, and VermoedFout is not set.
            Do While K < CaoLaatste
                K += 1
                If Microsoft.VisualBasic.Left(Cao(K), Len(Oude2)) = Oude2 Then
                    Fout = 0
                    Exit Do
                End If
            Loop
            If Fout = 1 Then
                LTe = "WAARSCHUWING: Code CAO bestaat niet (meer). Gezet op 9999."
                If Not LaSerie Then LL.Items.Add(LTe)
                Pft += 1
                If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                Oude = "9999"
            End If
        End If

        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<CAO>" + Oude + "</CAO>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Fase = 66

        ' For income codes 11, 13, 15, 54 and 62 two J/N indicators are written: J when character
        ' 31 of DivCod is "0", and, next, J when character 33 is "1".
        If IncCodA = "11" Or IncCodA = "13" Or IncCodA = "15" Or IncCodA = "54" Or IncCodA = "62" Then
            TusDienst = False
            If Mid(DivCod(1, EN, Gtv), 31, 1) = "0" Then TusDienst = True
            Oude = "N"
            If TusDienst Then Oude = "J"
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<IndArbovOnbepTd>" + Oude + "</IndArbovOnbepTd>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        End If

        If IncCodA = "11" Or IncCodA = "13" Or IncCodA = "15" Or IncCodA = "54" Or IncCodA = "62" Then
            TusDienst = False
            If Mid(DivCod(1, EN, Gtv), 33, 1) = "1" Then TusDienst = True
            Oude = "N"
            If TusDienst Then Oude = "J"
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<IndOprov>" + Oude + "</IndOprov>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        End If

        ' Character 9 of DivCod is written as CdIncInkVerm unless it is "-".
        If Mid(DivCod(1, EN, Gtv), 9, 1) <> "-" Then
            Oude = Mid(DivCod(1, EN, Gtv), 9, 1)
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<CdIncInkVerm>" + Oude + "</CdIncInkVerm>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Else
            Oude = ""
        End If

        Fase = 104
        ' The norm hours per week come from WG(18), else from AantUNormWk(EN, Gtv), else 40; this
        ' value is also the divisor of the percentage below.
        SoMi = Val(WG(18))
        If SoMi = 0 Then SoMi = AantUNormWk(EN, Gtv)
        If SoMi = 0 Then SoMi = 40
        Oude = CStr(SoMi)
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "<AantUNormWk>" + Mooigetal(SoMi) + "</AantUNormWk>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        If EN = 36 Then Oude = ""
        Absoluut = False
        ' Exactly one line is built into X and written after this chain: zero contract hours for
        ' codes 4 and 5, else ArbDuur, else Emp(93), else WG(18) when no hours were worked, and
        ' only when hours were worked with none of these set is PtPerc written instead.
        If sociaalInformatie.invloedVerzekeringsPlicht = 4 Or
           sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<AantUCntrWk>0</AantUCntrWk>"
            Absoluut = False
        ElseIf ArbDuur(EN, Gtv) > 0 Then
            Getal = ArbDuur(EN, Gtv)
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<AantUCntrWk>" + Mooigetal(Getal) + "</AantUCntrWk>"
            Absoluut = False
        ElseIf Val(Emp(93)) > 0 Then
            Getal = Val(Emp(93))
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<AantUCntrWk>" + Mooigetal(Getal) + "</AantUCntrWk>"
        ElseIf GewerkteUren(EN, Gtv) = 0.00 Then
            Getal = Val(WG(18))
            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<AantUCntrWk>" + Mooigetal(Getal) + "</AantUCntrWk>"
            Absoluut = False
        Else
            Absoluut = True
        End If
        If Absoluut Then
            ' The first digit of WG(21) selects how worked hours become weekly hours: code 0 turns
            ' 130 hours into 130 * 12 / 261 * 5 = 29.885; codes 1, 2 and 3 divide by 4 or scale by
            ' 2 / 261 * 5 or 1 / 261 * 5. Any other digit leaves jTHU at 0.
            If Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 0 Then
                jTHU = GewerkteUren(EN, Gtv) * 12 / 261 * 5
            ElseIf Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 1 Then
                jTHU = GewerkteUren(EN, Gtv) / 4
            ElseIf Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 2 Then
                jTHU = GewerkteUren(EN, Gtv) * 2 / 261 * 5
            ElseIf Val(Microsoft.VisualBasic.Left(WG(21), 1)) = 3 Then
                jTHU = GewerkteUren(EN, Gtv) / 261 * 5
            End If
            ' This is the percentage of the norm week, rounded to two decimals: 29.885 * 100 / 40
            ' = 74.71. The divisor is SoMi, the AantUNormWk value written above.
            Dbl1 = AfrondXDec((jTHU * 100) / SoMi, 2)

            Fase = 609

            X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
            X += "<PtPerc>" + Mooigetal(Dbl1) + "</PtPerc>"
        End If
        ' This single write outputs whichever AantUCntrWk or PtPerc line the branches above left
        ' in X.
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Fase = 106
        X = Chr(9) + Chr(9) + Chr(9) + Chr(9) + Chr(9)
        X += "</Inkomstenperiode>"
        myStreamWriter.WriteLine(X)
        CheckIso8859()

        Exit Sub

Catch ex As Exception
        ' On an exception the method name is stored in ErModule and ErPres is called; the
        ' Inkomstenperiode block may then be left open.
        ErModule = "PaSaTkp - FrmLog3 - Sub LaInkVerhInit"
        ErPres()
End Try
    End Sub

End Class
