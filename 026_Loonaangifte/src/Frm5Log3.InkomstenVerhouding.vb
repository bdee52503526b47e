' Writes one income-relationship section of an XML wage return for employee wNemerNr and period
' Gtv, and checks values as it writes them. Data come from the master record Emp, the dates in
' DIDEmp, DUDEmp and LaTV, and the per-period code string DivCod(1, wNemerNr, Gtv). The character
' positions of that string hold the table, insurance flags, Zvw code and indicator bits. Each
' problem is listed in LL unless LaSerie is set, counted in Pft and PrFouten, and raises
' FataalFout or VermoedFout. Some steps write back: Emp is saved through SchrijfEmpStam, and
' DivCod positions 23 to 26 can be cleared.
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Gtv indexes the period. LaTV(Gtv, 0) serves as the period start and LaTV(Gtv, 1) as its end,
    ''' and the same index selects the DivCod, LnOwrk, VerrArbKrt, BijdrZvw, WghZvw and PrGebrAut
    ''' entries. The method opens the Inkomstenverhouding element and writes the person part and the
    ''' Inkomstenperiode part inside it, but it does not write the outer closing tag. It returns
    ''' nothing and reports only through the shared flags, LL and PrFouten.
    ''' </summary>
    Public Sub LaInkVerhInit(Gtv As Integer)
        ' Every step sits in this one Try. An exception skips all remaining elements and leaves
        ' the lines already written in the stream. The handler then stores the method name in
        ' ErModule and calls ErPres.
        Try
            Dim i As Integer
            Dim j As Integer
            Dim GoedeInkVerh As Boolean
            Dim Dd As String
            Dim SrtIV As String = ""
            ' VoegLu gathers three facts for the L1906 check near the end. Index 0 is set when
            ' CdInvlVpl is written, index 1 when SrtIV is 11 or 15, and index 2 when CdAard is
            ' written with a value other than 7 or 79.
            Dim VoegLu(0 To 2) As Boolean
            ' JeZitInCorr is reset before the tag choice. With it False, the element is written as
            ' InkomstenverhoudingInitieel, and every block guarded by Not (JeZitInCorr And
            ' TeKorrigerenTV(Gtv) <> 4) runs.
            JeZitInCorr = False
            ' Fase is updated at the start of each section. When the Catch block runs, it still
            ' holds the last step that was entered.
            Fase = 2
            ' The number of leading tabs sets the nesting depth of each XML line: four for this
            ' element, five for its direct children, six inside NatuurlijkPersoon and
            ' Inkomstenperiode, and seven inside the address elements.
            X = vbTab & vbTab & vbTab & vbTab
            If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then
                X &= "<InkomstenverhoudingCorrectie>"
            Else
                X &= "<InkomstenverhoudingInitieel>"
            End If
            ' Each element goes to myStreamWriter as a separate line and is followed by a call to
            ' CheckIso8859. Every write in this method keeps that pairing.
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 3
            Oude = EmpNr
            Oude = ""
            ' An empty NumIV is filled from EmpDex and stored in the master record, so later
            ' returns reuse the same number. A freshly filled value is written without its leading
            ' zeros, as those returns write it.
            If Trim(Emp(37)) = "" Then
                Emp(37) = EmpDex(wNemrTeller)
                SchrijfEmpStam()
                Oude = CStr(Val(Emp(37)))
            Else
                Oude = Trim(Emp(37))
                ' A stored number keeps at most its last four characters and then loses its
                ' leading zeros, but always keeps one character. For example, "000120" becomes
                ' "0120" and then "120", and "0000" becomes "0".
                If Len(Oude) > 4 Then Oude = Strings.Right(Oude, 4)
                Do Until Strings.Left(Oude, 1) <> "0" Or Len(Oude) = 1
                    Oude = Strings.Right(Oude, Len(Oude) - 1)
                Loop
            End If
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<NumIV>"
            X &= Oude
            X &= "</NumIV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()


            ' The DatAanv, DatEind and end-reason elements are written only outside correction
            ' mode, and in that mode only NumIV precedes PersNr.
            If Not (JeZitInCorr And TeKorrigerenTV(Gtv) <> 4) Then
                ' Dd starts as the period end. DateDiff("d", a, b) counts the days from a to b, so
                ' a positive i means Emp(19) lies before the period end. For example, if Emp(19)
                ' is day 15 and the period ends on day 31, then i is 16 and Dd becomes Emp(19).
                Dd = LaTV(Gtv, 1)
                If IsDatum(Emp(19)) Then
                    i = ConvertToInt32(DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(Dd, "00/00/0000")))
                    If i > 0 Then
                        Dd = Emp(19)
                    End If
                End If

                ' Leeftijd is the age, from the date in Emp(10), on the earlier of Emp(19) and the
                ' period end. It is stored in a shared field and not used further here.
                Leeftijd = LeeftijdOpDatum(Emp(10), Dd)

                Fase = 6
                ' Fase 6 writes the employee's start date as DatAanv, converted to XML date form
                ' by ConvDdNaarXml.
                Oude = ConvDdNaarXml(DIDEmp(wNemerNr))
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<DatAanv>"
                X &= Oude    ' Begindatum IVB, CcYyMmDd
                X &= "</DatAanv>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 63
                ' An unreadable start date is fatal. The message carries the employee number, the
                ' period index and the raw value so the record can be found.
                If Not IsDatum(DIDEmp(wNemerNr)) Then
                    LTe = "FATAAL: DATUM IN DIENST KLOPT NIET: " & wNemerNr.ToString & "/" & Gtv.ToString & "/" & DIDEmp(wNemerNr)
                    If Not LaSerie Then LL.Items.Add(LTe)
                    FataalFout = True
                    Pft += 1
                    ' Pft keeps counting past Mprf, but PrFouten only stores the first Mprf
                    ' messages, which keeps the index inside the array. For example, with Mprf at
                    ' 50, the 51st problem raises Pft to 51 and is not stored.
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                    ' Refresh redraws the form so the newly listed message shows while the run
                    ' continues.
                    Refresh()
                End If

                Fase = 67
                If IsDatum(DIDEmp(wNemerNr)) Then
                    ' Here i is the number of days from the start date to the period end. A
                    ' negative value means the employee starts after the period ends. That is only
                    ' marked as a suspected error, so the return is still produced.
                    i = ConvertToInt32(DateDiff("d", CDatum(DIDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000")))
                    If i < 0 Then
                        LTe = "FOUT: DATUM IN DIENST LIGT NA DATUM EINDE TIJDVAK"
                        If Not LaSerie Then LL.Items.Add(LTe)
                        VermoedFout = True
                        Pft += 1
                        If Pft <= Mprf Then
                            PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                        End If
                    End If
                End If


                Fase = 7
                ' IVIDatumEinde records whether DatEind was written for this period. The FsIndFZ
                ' element later in the method is skipped when it is True.
                IVIDatumEinde = False
                If IsDatum(DUDEmp(wNemerNr)) Then
                    Fase = 71
                    ' A non-negative i means the leave date falls on or before the period end, so
                    ' DatEind is written. For example, leaving on day 20 of a period that ends on
                    ' day 31 gives 11. Leaving after the period end gives a negative value and no
                    ' DatEind.
                    i = ConvertToInt32(DateDiff("d", CDatum(DUDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000")))
                    Fase = 72
                    If i >= 0 Then
                        LTe = "Datum uit dienst opnemen " & DUDEmp(wNemerNr)
                        If Not LaSerie Then LL.Items.Add(LTe)

                        Oude = ConvDdNaarXml(DUDEmp(wNemerNr))
                        X = vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<DatEind>"
                        X &= Oude    ' Einddatum IVB naar de inspecteur
                        X &= "</DatEind>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        IVIDatumEinde = True


                        ' Emp(58) is padded with 21 spaces so that Substring(20, 1) cannot fail on
                        ' a short value. Character 21 is set to "1", and the master record is
                        ' saved only when that character is not already "1", so repeated runs do
                        ' not rewrite it.
                        If (Emp(58) & Space(21)).Substring(20, 1) <> "1" Then
                            Emp(58) = VervangDeelString(Emp(58), 21, "1")
                            Oude = EmpNr
                            SchrijfEmpStam()
                        End If

                        If IsDatum(DUDEmp(wNemerNr)) Then
                            Fase = 76
                            ' Here i counts the days from the leave date to the start date. A
                            ' positive value means the employee left before starting, which is
                            ' fatal.
                            i = ConvertToInt32(DateDiff("d", CDatum(DUDEmp(wNemerNr), "00/00/0000"), CDatum(DIDEmp(wNemerNr), "00/00/0000")))
                            If i > 0 Then
                                LTe = "FATAAL: DATUM UITDIENST LIGT VOOR DATUM IN DIENST: "
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                                Refresh()
                            End If
                        End If


                        Dim IndicatieUit As Boolean = False
                        ' The income code is read from characters 27 and 28 of DivCod (Substring
                        ' is zero-based). It is turned back into text so it can be compared with
                        ' the two-digit code strings.
                        i = ConvertToInt32(DivCod(1, wNemerNr, Gtv).Substring(26, 2))
                        SrtIV = IntegerToString(i)
                        CdAardArbVerh = AardArbeidsverhouding(Emp(40))
                        ' A two-character code with a leading zero is cut to one character, so
                        ' "01" becomes "1" and matches the single-digit comparisons, while "10"
                        ' stays as it is.
                        If CdAardArbVerh.Substring(0, 1) = "0" And CdAardArbVerh.Length = 2 Then CdAardArbVerh = CdAardArbVerh.Substring(1)
                        ' IndicatieUit holds for the same code pairs that later give i = 1 at Fase
                        ' 745: SrtIV 11, 13 or 15 combined with an arrangement code of 1, 10, 11,
                        ' 82 or 83.
                        If (SrtIV = "11" Or SrtIV = "13" Or SrtIV = "15") = True _
                        AndAlso (CdAardArbVerh = "1" Or CdAardArbVerh = "10" Or CdAardArbVerh = "11" Or CdAardArbVerh = "82" Or CdAardArbVerh = "83") Then
                            IndicatieUit = True
                        End If

                        If IndicatieUit Then    ' Alleen geldig als code uitschrijving aanwezig in tijdvak
                            ' The end reason comes from olpInformatie. Codes 80 and 81 are written
                            ' as 02. Any value that is not exactly two characters long after that
                            ' mapping writes no element and is fatal.
                            Dim Reden As String = olpInformatie.redenEindeIkvCode
                            If Reden = "80" Or Reden = "81" Then Reden = "02"
                            If Reden.Length = 2 Then
                                X = vbTab & vbTab & vbTab & vbTab & vbTab
                                X &= "<CdRdnEindArbov>"
                                X &= Reden
                                X &= "</CdRdnEindArbov>"
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()
                            Else
                                LTe = "FATAAL: Uit dienst maar geen reden einde AO "
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                                Refresh()
                            End If
                        End If

                    End If
                End If
            End If


            Fase = 8
            ' PersNr joins WgNr, the literal "EM" and this employee's EmpDex entry, and is cut to
            ' 35 characters. It is written in every mode, including for anonymous employees.
            Oude = WgNr & "EM" & EmpDex(wNemrTeller)        ' Unieke code per werknemer
            If Len(Oude) > 35 Then
                Oude = Strings.Left(Oude, 35)
            End If
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<PersNr>"
            X &= Oude
            X &= "</PersNr>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' LbTab takes the three characters at positions 2 to 4 of DivCod. Several checks
            ' further down use it, and it is read again before it is written as the LbTab element.
            LbTab = Mid(DivCod(1, wNemerNr, Gtv), 2, 3)
            If LbTab = "apekop" Then    ' Anoniem
                LTe = "Anoniem: " & Oude
                If Not LaSerie Then LL.Items.Add(LTe)


                ' The anonymous branch writes an empty NatuurlijkPersoon element and skips every
                ' person and address field.
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<NatuurlijkPersoon>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "</NatuurlijkPersoon>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

            Else

                ' In correction mode this block writes only SofiNr, after the same normalisation
                ' and warning used in the main branch.
                If JeZitInCorr And TeKorrigerenTV(Gtv) <> 4 Then
                    Fout = 0
                    Oude = PuntenWeg(Emp(9))    ' SoFiNr
                    Oude = SofiLeeg(Oude)
                    ' A value of eight characters without a leading zero gets one prepended, so
                    ' "12345678" becomes "012345678".
                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" & Oude
                    ' Appending "000" makes an empty value read as "000", so an empty BSN, like
                    ' one that starts with three zeros, sets Fout to 1 and skips sofiCheck.
                    If Strings.Left(Oude & "000", 3) = "000" Then
                        Fout = 1
                    Else
                        ' Fout is set to 0 beforehand and tested after this call, so the result of
                        ' sofiCheck reaches the code through the shared Fout.
                        sofiCheck(Oude)
                    End If
                    If Fout <> 0 Then
                        LbTab = Mid(DivCod(1, wNemerNr, Gtv), 2, 3)
                        ' For tables 221, 224, 225, 940 and 999, a failed BSN check gives no
                        ' warning. For any other table it gives two list lines and a suspected
                        ' error.
                        If Not (LbTab = "221" Or LbTab = "224" Or LbTab = "225" Or LbTab = "940" Or LbTab = "999") Then
                            If Oude.Trim = "" Then
                                Oude = "veld is leeg"
                            End If
                            LTe = "WAARSCHUWING: BSN KLOPT NIET: " & Oude
                            If Not LaSerie Then LL.Items.Add(LTe)
                            LTe = $"Voor belastingtabel {LbTab} is een BSN verplicht en die mist."
                            If Not LaSerie Then LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft += 1
                            If Pft <= Mprf Then
                                PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                            End If
                            Refresh()
                        End If
                    End If
                    ' Only Fout = 1 suppresses SofiNr. Any other non-zero Fout value gives the
                    ' warning above and still writes the number.
                    If Fout <> 1 Then
                        X = vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<SofiNr>"
                        X &= Oude
                        X &= "</SofiNr>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If
                End If

                ' The main branch writes the full NatuurlijkPersoon element: BSN, name parts,
                ' birth date, nationality, gender and either a domestic or a foreign address.
                If Not (JeZitInCorr And TeKorrigerenTV(Gtv) <> 4) Then
                    Fase = 10
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<NatuurlijkPersoon>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 12
                    ' The BSN is normalised and checked the same way as in the correction branch.
                    ' Here the result also feeds the leading-digit and required-BSN checks that
                    ' follow.
                    Fout = 0
                    Oude = PuntenWeg(Emp(9))    ' SoFiNr
                    Oude = SofiLeeg(Oude)
                    If Len(Oude) = 8 And Strings.Left(Oude, 1) <> "0" Then Oude = "0" & Oude
                    If Strings.Left(Oude & "000", 3) = "000" Then
                        Fout = 1
                    Else
                        sofiCheck(Oude)
                    End If
                    If Fout <> 0 Then
                        LbTab = Mid(DivCod(1, wNemerNr, Gtv), 2, 3)
                        If Not (LbTab = "221" Or LbTab = "224" Or LbTab = "225" Or LbTab = "940" Or LbTab = "999") Then
                            If Oude.Trim = "" Then
                                Oude = "veld is leeg"
                            End If
                            LTe = "WAARSCHUWING: BSN KLOPT NIET: " & Oude
                            If Not LaSerie Then LL.Items.Add(LTe)
                            LTe = $"Voor belastingtabel {LbTab} is een BSN verplicht en die mist."
                            If Not LaSerie Then LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft += 1
                            If Pft <= Mprf Then
                                PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                            End If
                            Refresh()
                        End If
                    End If
                    If Fout <> 1 Then
                        Fase = 5832    'Nieuw: BSN mag niet beginnen met 8 of 9.  Dit wordt sinds 2021 afgekeurd.
                        ' When Fout is not 1, Oude cannot be empty, because an empty value would
                        ' already have set Fout to 1, so Substring(0, 1) always has a character to
                        ' read.
                        If Oude.Substring(0, 1) = "8" Or Oude.Substring(0, 1) = "9" Then
                            LTe = "BSN mag niet beginnen met 8 of 9. Dit wordt sinds 2021 afgekeurd." & Oude
                            If Not LaSerie Then LL.Items.Add(LTe)
                            ' A leading 8 or 9 is only a suspected error when ditJaar is below the
                            ' year in the comparison. From that year on it is fatal.
                            If ditJaar < 2021 Then
                                VermoedFout = True
                            Else
                                FataalFout = True
                            End If
                            Pft += 1
                            If Pft <= Mprf Then
                                PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                            End If
                            Refresh()
                        End If
                    End If
                    Dim Tabel As String = LbTab
                    Dim TabellenZonderBsn As New List(Of String)({"221", "224", "225", "940", "999"})
                    Dim BsnVerplicht As Boolean = Not TabellenZonderBsn.Contains(Tabel)
                    ' BsnLeeg is True when the value holds only zeros and spaces or still carries
                    ' the "veld is leeg" placeholder. For example, "000000000" with table 010
                    ' makes the return fatal.
                    Dim BsnLeeg As Boolean = Oude.Replace("0", "").Trim.Length = 0 Or Oude = "veld is leeg"
                    If BsnVerplicht And BsnLeeg Then
                        LTe = $"Voor belastingtabel {Tabel} is een BSN verplicht en die mist."
                        ' This message goes to LL even when LaSerie is set, and it is not counted
                        ' in Pft or PrFouten. Only FataalFout records it.
                        LL.Items.Add(LTe)
                        FataalFout = True
                    End If
                    If Fout <> 1 Then
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<SofiNr>"
                        X &= Oude
                        X &= "</SofiNr>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    Fase = 14
                    ' Emp(2) holds the initials in its first ten characters and any name prefix
                    ' after them. The value is padded to ten and cut there, so only the initials
                    ' part is used here.
                    Oude = Emp(2)    ' Voorletters
                    Do Until Len(Oude) >= 10
                        Oude &= " "
                    Loop
                    Oude = Strings.Left(Oude, 10)
                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)
                    Oude2 = ""
                    ' Spaces and then hyphens are removed, and the result is cut to six
                    ' characters. For example, "A B-C     de" gives "A B-C", then "AB-C", then
                    ' "ABC".
                    For i = 1 To Len(Oude)
                        If Mid(Oude, i, 1) <> " " Then
                            Oude2 &= Mid(Oude, i, 1)
                        End If
                    Next
                    Oude = Oude2
                    Oude2 = ""
                    For i = 1 To Len(Oude)
                        If Mid(Oude, i, 1) <> "-" Then
                            Oude2 &= Mid(Oude, i, 1)
                        End If
                    Next
                    If Len(Oude2) > 6 Then Oude2 = Strings.Left(Oude2, 6)
                    ' Missing initials are a suspected error except for table 940, where the Voorl
                    ' element is simply left out.
                    If Len(Oude2) = 0 Then
                        If LbTab <> "940" Then
                            LTe = "FOUT: Geen voorletters. " & Oude2
                            If Not LaSerie Then LL.Items.Add(LTe)
                            VermoedFout = True
                            Pft += 1
                            If Pft <= Mprf Then
                                PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                            End If
                            Refresh()
                        End If
                    Else
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<Voorl>"
                        X &= UCase(Oude2)
                        X &= "</Voorl>"
                        X = TekenCheck(X, 6)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    Fase = 16    ' Tussenvoegsel
                    Oude = ""
                    ' The prefix is the part of Emp(2) after column 10. If Emp(39) is longer than
                    ' 25 characters, its tail after column 25 replaces that prefix, and a blank
                    ' tail clears it.
                    If Len(Emp(2)) > 10 Then
                        Oude = Strings.Right(Emp(2), Len(Emp(2)) - 10)
                    End If
                    If Len(Trim(Emp(39))) > 0 And Len(Emp(39)) > 25 Then
                        If Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25)) <> "" Then
                            Oude = Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25))
                        Else
                            Oude = ""
                        End If
                    End If
                    Oude = PuntenWeg(Oude)
                    Oude = Trim(Oude)
                    If Len(Oude) > 0 Then
                        If Len(Oude) > 10 Then Oude = Strings.Left(Oude, 10)
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<Voorv>"
                        X &= Oude
                        X &= "</Voorv>"
                        X = TekenCheck(X, 10)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    Fase = 18
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<SignNm>"
                    Oude = ""
                    ' Emp(39) is padded to 25 characters in the shared record itself, so the
                    ' Left(25) below is always safe. Its first 25 characters are the surname, and
                    ' Emp(1) is used when they are blank.
                    If Len(Emp(39)) < 25 Then Emp(39) = Strings.Left(Emp(39) & Space(25), 25)
                    If Trim(Strings.Left(Emp(39), 25)) <> "" Then
                        Oude = Trim(Strings.Left(Emp(39), 25))
                    Else
                        Oude = Trim(Emp(1))
                    End If
                    If Len(Oude) > 200 Then Oude = Strings.Left(Oude, 200)
                    ' An empty name is fatal unless the table is 940. The SignNm element is
                    ' written in both cases, empty when no name was found.
                    If Len(Oude) = 0 And LbTab <> "940" Then
                        LTe = "FATAAL: GEEN NAAM "
                        If Not LaSerie Then LL.Items.Add(LTe)
                        FataalFout = True
                        Pft += 1
                        If Pft <= Mprf Then
                            PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                        End If
                    End If
                    X &= Oude
                    X &= "</SignNm>"
                    X = TekenCheck(X, 200)
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 20
                    GoedeInkVerh = True
                    ' The birth date is left out only when it is not a valid date and the table is
                    ' 940. For any other table it is written even if it is invalid.
                    If Not IsDatum(Emp(10)) AndAlso LbTab = "940" Then
                        GoedeInkVerh = False
                    End If
                    If GoedeInkVerh Then
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<Gebdat>"
                        Oude = ConvDdNaarXml(Emp(10))
                        X &= Oude   ' Geboortedatum
                        X &= "</Gebdat>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    Fase = 22    ' Nationaliteit
                    GoedeInkVerh = True
                    ' Characters 3 to 6 of Emp(11) hold the nationality code. With table 940 and a
                    ' code of "0000", the Nat element is omitted.
                    If Len(Emp(11)) > 6 Then
                        Oude = Mid(Emp(11), 3, 4)
                        If Oude = "0000" And LbTab = "940" Then
                            GoedeInkVerh = False
                        End If
                    End If
                    If GoedeInkVerh Then
                        X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                        X &= "<Nat>"
                        If Len(Emp(11)) > 6 Then
                            Oude = Mid(Emp(11), 3, 4)
                            ' A zero or missing code is written as 1, so Nat is always filled when
                            ' it is written.
                            If Val(Oude) = 0 Then
                                Oude = "1"
                            End If
                        Else
                            Oude = "1"
                        End If
                        X &= Trim(Oude)    ' Nationaliteit   Anders waarde 1 (Nederland)
                        X &= "</Nat>"
                        X = TekenCheck(X, 4)
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    Fase = 24    ' Geslacht, bij afwezigheid waarde 9 (niet bekend)
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<Gesl>"
                    ' Character 2 of the same Emp(11) value gives the gender. A value shorter than
                    ' two characters falls through to 9.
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
                    X &= Trim(Oude)    ' Geslacht   Mannelijk=1, Vrouwelijk=2, NietTeBepalen=0,  Niet bekend = 9 = Waarde O
                    X &= "</Gesl>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    ' The address is treated as domestic when Emp(7) contains "NEDERLAND" or "NL
                    ' -", ignoring case. Any other value, including an empty one, takes the
                    ' foreign-address branch.
                    If InStr(UCase(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase(Emp(7)), "NL -") > 0 Then
                        GoedeInkVerh = True

                        ' For table 940, a blank street, house number, postcode or town leaves out
                        ' the whole address block instead of reporting errors.
                        If Emp(3).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If Emp(4).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If Emp(5).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If Emp(6).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If GoedeInkVerh Then
                            ' For table 940 the postcode is checked before anything is written,
                            ' and a bad one silently drops the address. For other tables the same
                            ' test runs after the Pc line at Fase 33 and is fatal.
                            If LbTab = "940" Then
                                Oude2 = ""
                                For i = 1 To Len(Emp(5))
                                    If Mid(Emp(5), i, 1) <> " " Then
                                        Oude2 = Oude2 & Mid(Emp(5), i, 1)
                                    End If
                                Next
                                Oude2 &= "      "
                                Oude2 = Strings.Left(Oude2, 6)
                                Fout = 0
                                If Strings.Left(Oude2, 1) = "0" Then Fout = 1
                                For j = 1 To 4
                                    ' The value is padded to six characters, so Mid always returns
                                    ' one character and Asc never gets an empty string. Padding
                                    ' spaces (code 32) therefore fail both the digit and the
                                    ' letter ranges.
                                    If Asc(Mid(Oude2, j, 1)) < 48 Or Asc(Mid(Oude2, j, 1)) > 57 Then
                                        Fout = 1
                                    End If
                                Next
                                For j = 5 To 6
                                    If Asc(UCase(Mid(Oude2, j, 1))) < 65 Or Asc(UCase(Mid(Oude2, j, 1))) > 90 Then
                                        Fout = 1
                                    End If
                                Next
                                If Fout = 1 Then
                                    GoedeInkVerh = False
                                End If
                            End If

                        End If
                        If GoedeInkVerh Then

                            Fase = 28    ' Adres binnenland
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X &= "<AdresBinnenland>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            Oude = Emp(3)
                            If Len(Oude) > 24 Then
                                LTe = "<Str> te lang (max 24). " & Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not LaSerie Then LL.Items.Add(LTe)
                            End If
                            X &= "<Str>" & Oude & "</Str>"
                            X = TekenCheck(X, 24)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                            ' A missing street is fatal and a one-character street is a suspected
                            ' error. Both tests use the untrimmed Emp(3), after the Str line has
                            ' already been written.
                            If Len(Emp(3)) = 0 Then
                                LTe = "FATAAL: GEEN STRAAT " & Emp(3)
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            ElseIf Len(Emp(3)) < 2 Then
                                LTe = "VERMOEDELIJK FOUT <Str> " & Emp(3)
                                If Not LaSerie Then LL.Items.Add(LTe)
                                VermoedFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            End If

                            Emp(4) = Trim(Emp(4))
                            ' The first hyphen, or failing that a space, or failing that a slash,
                            ' separates the number from its suffix. For example, "12-A" splits at
                            ' position 3 into "12" and "A", and "12 bis" splits into "12" and
                            ' "bis".
                            i = InStr(Emp(4), "-", CompareMethod.Binary)
                            If i < 1 Then i = InStr(Emp(4), " ", CompareMethod.Binary)
                            If i < 1 Then i = InStr(Emp(4), "/", CompareMethod.Binary)
                            Oude = Emp(4)
                            Oude2 = ""
                            ' The split needs the separator at position 2 or later. A value that
                            ' starts with a separator, such as "-5", stays whole and goes through
                            ' the digit filter below.
                            If i > 1 Then
                                Oude = Strings.Left(Emp(4), i - 1)
                                Oude2 = Strings.Right(Emp(4), Len(Emp(4)) - i)
                            End If
                            Dim CijfersDeel As String = ""
                            Dim LettersDeel As String = ""
                            ' When there is no separator, the digits and other characters are
                            ' pulled apart. For example, "12B" gives the number "12" and, since no
                            ' suffix was split off, the suffix "B".
                            For i = 1 To Len(Oude)
                                If Asc(Mid(Oude, i, 1)) >= 48 And Asc(Mid(Oude, i, 1)) <= 57 Then
                                    CijfersDeel = CijfersDeel & Mid(Oude, i, 1)
                                Else
                                    LettersDeel = LettersDeel & Mid(Oude, i, 1)
                                End If
                            Next
                            Oude = CijfersDeel
                            If Oude2 = "" Then Oude2 = LettersDeel
                            Fase = 30
                            If Len(Oude) > 5 Then
                                LTe = "<Huisnr> te lang (max 5). " & Oude
                                Oude = Strings.Left(Oude, 5)
                                If Not LaSerie Then
                                    LL.Items.Add(LTe)
                                End If
                            End If
                            Fase = 31
                            ' When the number part has no numeric value, the whole trimmed Emp(4),
                            ' cut to 35 characters, is written as LocOms instead of HuisNr. For
                            ' example, "Woonboot" becomes a location description. An empty Emp(4)
                            ' writes nothing and is a suspected error.
                            If Val(Oude) = 0 Then
                                If Len(Emp(4)) > 0 Then
                                    Oude = Emp(4)
                                    If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)
                                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                    X &= "<LocOms>" & Oude & "</LocOms>"
                                    X = TekenCheck(X, 35)
                                    myStreamWriter.WriteLine(X)
                                    CheckIso8859()
                                Else
                                    LTe = "<Huisnr> heeft waarde NUL. Wordt overgeslagen. " & Oude
                                    If Not LaSerie Then LL.Items.Add(LTe)
                                    VermoedFout = True
                                    Pft += 1
                                    If Pft <= Mprf Then
                                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                    End If
                                End If

                            Else
                                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                X &= "<HuisNr>" & Oude & "</HuisNr>"
                                X = TekenCheck(X, 4)
                                myStreamWriter.WriteLine(X)
                                CheckIso8859()

                                Fase = 31
                                ' The suffix is cut to four characters and is written only when a
                                ' numeric house number was written before it.
                                If Len(Oude2) > 4 Then
                                    LTe = "<HuisNrToev> te lang (max 4). " & Oude2
                                    Oude2 = Strings.Left(Oude2, 4)
                                    If Not LaSerie Then LL.Items.Add(LTe)
                                End If
                                If Len(Oude2) > 0 Then
                                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                                    X &= "<HuisNrToev>" & Oude2 & "</HuisNrToev>"
                                    X = TekenCheck(X, 4)
                                    myStreamWriter.WriteLine(X)
                                    CheckIso8859()
                                End If
                            End If

                            Fase = 32
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            Oude2 = ""
                            ' For the postcode, spaces are removed, the value is padded or cut to
                            ' six characters and written in upper case. For example, "1234 ab"
                            ' becomes "1234AB", and "123AB" becomes "123AB " with a trailing
                            ' space.
                            For i = 1 To Len(Emp(5))
                                If Mid(Emp(5), i, 1) <> " " Then
                                    Oude2 = Oude2 & Mid(Emp(5), i, 1)
                                End If
                            Next
                            Oude2 &= "      "
                            Oude2 = Strings.Left(Oude2, 6)
                            X &= "<Pc>" & UCase(Oude2) & "</Pc>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                            Fase = 33
                            Fout = 0
                            ' A valid domestic postcode has a non-zero first digit, four digits
                            ' and then two letters. A failure here is fatal even though the Pc
                            ' line was already written.
                            If Strings.Left(Oude2, 1) = "0" Then Fout = 1
                            For j = 1 To 4
                                If Asc(Mid(Oude2, j, 1)) < 48 Or Asc(Mid(Oude2, j, 1)) > 57 Then
                                    Fout = 1
                                End If
                            Next
                            For j = 5 To 6
                                If Asc(UCase(Mid(Oude2, j, 1))) < 65 Or Asc(UCase(Mid(Oude2, j, 1))) > 90 Then
                                    Fout = 1
                                End If
                            Next
                            If Fout = 1 Then
                                LTe = "FATAAL: Postcode = " & Oude2
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            End If

                            Fase = 34
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            Oude = Emp(6)    ' Woonplaats
                            If Len(Oude) > 24 Then
                                LTe = "<Woonpl> te lang (max 24). " & Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not LaSerie Then LL.Items.Add(LTe)
                            End If
                            ' The town test uses the value after it has been cut to 24 characters,
                            ' so only a truly empty Emp(6) counts as missing.
                            If Len(Oude) = 0 Then
                                LTe = "FATAAL: GEEN WOONPLAATS "
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            End If
                            Fase = 35
                            X &= "<Woonpl>" & Oude & "</Woonpl>"
                            X = TekenCheck(X, 24)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                            Fase = 36
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X &= "</AdresBinnenland>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                        End If
                    Else

                        ' The foreign branch uses the same table-940 rule to omit the whole
                        ' address. Its fields are only cut to length, without splitting the house
                        ' number or checking the postcode pattern.
                        GoedeInkVerh = True

                        If Emp(3).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If Emp(4).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If Emp(5).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If Emp(6).Trim.Length = 0 And LbTab = "940" Then GoedeInkVerh = False
                        If GoedeInkVerh Then

                            Fase = 40    ' Adres buitenland
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X &= "<AdresBuitenland>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()


                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            Oude = Emp(3)
                            If Len(Oude) > 24 Then
                                LTe = "<Str> te lang (max 24). " & Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not LaSerie Then LL.Items.Add(LTe)
                            End If
                            If Len(Emp(3)) = 0 Then
                                LTe = "FATAAL: GEEN STRAAT " & Emp(3)
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            End If
                            X &= "<Str>" & Oude & "</Str>"
                            X = TekenCheck(X, 24)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            ' Abroad, the whole Emp(4) up to nine characters goes into HuisNr,
                            ' with no number or suffix split.
                            Oude = Emp(4)    ' Huisnr
                            If Len(Oude) > 9 Then
                                LTe = "<Huisnr> te lang (max 9). " & Oude
                                Oude = Strings.Left(Oude, 9)
                                If Not LaSerie Then LL.Items.Add(LTe)
                            End If
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X &= "<HuisNr>" & Oude & "</HuisNr>"
                            X = TekenCheck(X, 9)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()


                            Fase = 42
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            Oude = Emp(5)    ' Postcode
                            If Len(Oude) > 9 Then
                                LTe = "<Pc> te lang (max 9). " & Oude
                                Oude = Strings.Left(Oude, 9)
                                If Not LaSerie Then LL.Items.Add(LTe)
                            End If
                            X &= "<Pc>" & Oude & "</Pc>"
                            X = TekenCheck(X, 9)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()


                            Fase = 44
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            Oude = Emp(6)    ' Woonplaats
                            If Len(Oude) > 24 Then
                                LTe = "<Woonpl> te lang (max 24). " & Oude
                                Oude = Strings.Left(Oude, 24)
                                If Not LaSerie Then LL.Items.Add(LTe)
                            End If
                            If Len(Emp(6)) = 0 Then
                                LTe = "FATAAL: GEEN WOONPLAATS " & Emp(6)
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            End If
                            X &= "<Woonpl>" & Oude & "</Woonpl>"
                            X = TekenCheck(X, 24)
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            ' The country code is the first two characters of Emp(7) in upper
                            ' case. Padding with two spaces makes a blank Emp(7) read as two
                            ' spaces.
                            Oude = UCase(Strings.Left(Emp(7) & "  ", 2))    ' Land
                            If Oude = "CS" Then
                                LTe = "FOUT <LandCd> " & Oude & " Servie en Montenegro gesplitst"
                                If Not LaSerie Then LL.Items.Add(LTe)
                                VermoedFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            End If
                            ' CS is only warned about and still written. AN is replaced by BQ
                            ' before the blank test and before writing.
                            If Oude = "AN" Then Oude = "BQ"

                            ' Because of the padding the length is always 2, so in practice only
                            ' the all-blank value is fatal. The LandCd line is written in either
                            ' case.
                            If Not Len(Oude) = 2 Or Oude = "  " Then
                                LTe = "FATAAL: FOUTE OF GEEN LANDCODE " & Oude
                                If Not LaSerie Then LL.Items.Add(LTe)
                                FataalFout = True
                                Pft += 1
                                If Pft <= Mprf Then
                                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                                End If
                            End If
                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X &= "<LandCd>" & UCase(Oude) & "</LandCd>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()

                            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                            X &= "</AdresBuitenland>"
                            myStreamWriter.WriteLine(X)
                            CheckIso8859()
                        End If
                    End If

                    Fase = 50
                    X = vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "</NatuurlijkPersoon>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            End If

            ' Inkomstenperiode is written in every mode, including anonymous and correction runs,
            ' after the person part.
            Fase = 52
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<Inkomstenperiode>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 54    ' DatumAanvang
            Dim IndAanvang As Boolean = True
            ' DateDiff("n") counts the minutes from the start date to the period start. A positive
            ' count means the employee started before this period, so the period start is used
            ' instead.
            Getal = DateDiff("n", CDatum(DIDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(Gtv, 0), "00/00/0000"))
            If Getal > 0 Then IndAanvang = False
            Fase = 55
            If IndAanvang Then
                ' A start date after the period end also falls back to the period start. For
                ' example, in a period running from day 1 to day 31, a start on day 15 keeps the
                ' start date, while a start in an earlier month gives day 1.
                Getal = DateDiff("n", CDatum(DIDEmp(wNemerNr), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
                If Getal < 0 Then IndAanvang = False
            End If
            Fase = 551
            If IndAanvang Then
                Oude = ConvDdNaarXml(DIDEmp(wNemerNr))
            Else
                Oude = ConvDdNaarXml(LaTV(Gtv, 0))
            End If
            Fase = 56
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<DatAanv>" & Oude & "</DatAanv>"    ' Begindatum IVB
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            i = ConvertToInt32(Emp(70))
            ' SrtIV is read again from DivCod characters 27 and 28. The value read from Emp(70)
            ' just before is overwritten straight away.
            i = ConvertToInt32(DivCod(1, wNemerNr, Gtv).Substring(26, 2))
            If wNemerNr = 3 Then Fase = 123
            SrtIV = IntegerToString(i)    ' Inkomensverhouding

            ' Code 12 is written as 15.
            If SrtIV = "12" Then
                SrtIV = "15"
            End If

            Fase = 581
            ' Any code not in this list is replaced by 15. For example, a stored 19 is sent as 15
            ' with no message.
            Fout = 1
            If SrtIV = "11" Then Fout = 0
            If SrtIV = "13" Then Fout = 0
            If SrtIV = "14" Then Fout = 0
            If SrtIV = "15" Then Fout = 0
            If SrtIV = "17" Then Fout = 0
            If SrtIV = "18" Then Fout = 0
            If SrtIV = "21" Then Fout = 0
            If SrtIV = "22" Then Fout = 0
            If SrtIV = "23" Then Fout = 0
            If SrtIV = "24" Then Fout = 0
            If SrtIV = "31" Then Fout = 0
            If SrtIV = "32" Then Fout = 0
            If SrtIV = "33" Then Fout = 0
            If SrtIV = "34" Then Fout = 0
            If SrtIV = "35" Then Fout = 0
            If SrtIV = "36" Then Fout = 0
            If SrtIV = "37" Then Fout = 0
            If SrtIV = "38" Then Fout = 0
            If SrtIV = "39" Then Fout = 0
            If SrtIV = "40" Then Fout = 0
            If SrtIV = "42" Then Fout = 0
            If SrtIV = "43" Then Fout = 0
            If SrtIV = "44" Then Fout = 0
            If SrtIV = "45" Then Fout = 0
            If SrtIV = "46" Then Fout = 0
            If SrtIV = "50" Then Fout = 0
            If SrtIV = "52" Then Fout = 0
            If SrtIV = "54" Then Fout = 0
            If SrtIV = "55" Then Fout = 0
            If SrtIV = "56" Then Fout = 0
            If SrtIV = "57" Then Fout = 0
            If SrtIV = "58" Then Fout = 0
            If SrtIV = "59" Then Fout = 0
            If SrtIV = "60" Then Fout = 0
            If SrtIV = "61" Then Fout = 0
            If SrtIV = "62" Then Fout = 0
            If SrtIV = "63" Then Fout = 0
            Fase = 56
            If Fout = 1 Then
                SrtIV = "15"
                Fout = 0
            End If

            Fase = 571    ' Contraheren
            ' Conditie1512 and Conditie1513 are set for the listed codes. Conditie1512 decides
            ' below whether CdAard is written at all.
            If SrtIV = "17" Or SrtIV = "22" Or SrtIV = "23" Or SrtIV = "24" Or SrtIV = "31" Or SrtIV = "32" Or SrtIV = "34" _
            Or SrtIV = "35" Or SrtIV = "36" Or SrtIV = "37" Or SrtIV = "38" Or SrtIV = "39" Or SrtIV = "40" Or SrtIV = "42" _
            Or SrtIV = "43" Or SrtIV = "45" Or SrtIV = "46" Or SrtIV = "50" Or SrtIV = "52" Or SrtIV = "55" Or SrtIV = "56" _
            Or SrtIV = "57" Or SrtIV = "58" Or SrtIV = "59" Or SrtIV = "60" Or SrtIV = "61" Or SrtIV = "63" Then
                Conditie1512 = True
                Conditie1513 = True
            Else
                Conditie1512 = False
                Conditie1513 = False
            End If
            Fase = 572
            ' Conditie1514 covers the same codes as Conditie1512 except 17. It decides whether the
            ' CAO element is written. So for SrtIV 17, CdAard is omitted but CAO is still written.
            If SrtIV = "22" Or SrtIV = "23" Or SrtIV = "24" Or SrtIV = "31" Or SrtIV = "32" Or SrtIV = "34" _
            Or SrtIV = "35" Or SrtIV = "36" Or SrtIV = "37" Or SrtIV = "38" Or SrtIV = "39" Or SrtIV = "40" Or SrtIV = "42" _
            Or SrtIV = "43" Or SrtIV = "45" Or SrtIV = "46" Or SrtIV = "50" Or SrtIV = "52" Or SrtIV = "55" Or SrtIV = "56" _
            Or SrtIV = "57" Or SrtIV = "58" Or SrtIV = "59" Or SrtIV = "60" Or SrtIV = "61" Or SrtIV = "63" Then
                Conditie1514 = True
            Else
                Conditie1514 = False
            End If

            Fase = 573
            ' Overtime in this period is fatal for any income code other than 11, 13, 15 or 17.
            ' Conditie1704 is set True here and is not reset to False anywhere in this method.
            If LnOwrk(1, wNemerNr, Gtv) > 0 _
            AndAlso Not (SrtIV = "11" Or SrtIV = "13" Or SrtIV = "15" Or SrtIV = "17") Then
                Conditie1704 = True
                LTe = "FATAAL. Er is overwerk bij Inkomenscode  " & SrtIV
                If Not LaSerie Then LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If


            ' L0070
            Fase = 574
            Dim IndicatieW070 As Boolean = False
            ' IndicatieW070 marks the codes for which the WAO, WW and ZW flags below produce the
            ' L0057, L0058 and L0059 warnings.
            If SrtIV = "17" Or SrtIV = "34" Or SrtIV = "36" Or SrtIV = "37" Or SrtIV = "42" Or SrtIV = "43" Or SrtIV = "45" Or SrtIV = "52" _
            Or SrtIV = "21" Or SrtIV = "22" Or SrtIV = "23" Or SrtIV = "24" Or SrtIV = "55" Or SrtIV = "56" Or SrtIV = "57" Or SrtIV = "59" _
            Or SrtIV = "60" Or SrtIV = "61" _
                Then IndicatieW070 = True
            Fase = 575
            ' A labour-discount amount is only allowed with codes 11, 13, 15, 17, 31 and 33. Any
            ' other code with a positive amount gives a suspected error.
            If VerrArbKrt(1, wNemerNr, Gtv) > 0 AndAlso Not (SrtIV = "11" Or SrtIV = "13" Or SrtIV = "15" Or SrtIV = "17" Or SrtIV = "31" Or SrtIV = "33") Then
                LTe = "WAARSCHUWING C1730: Combinatie Inkomenscode (" & SrtIV & ") en arbeidskorting (" & Mooigetal(VerrArbKrt(1, wNemerNr, Gtv)) & ") mag niet. Dit wordt binnenkort afgekeurd."
                If Not LaSerie Then
                    LL.Items.Add(LTe)
                    VermoedFout = True
                End If
                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If


            Fase = 579
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<SrtIV>" & SrtIV & "</SrtIV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' VoegLu(1) is set for income codes 11 and 15. It takes part in the L1906 test.
            If ConvertToInt32(SrtIV) = 11 Or ConvertToInt32(SrtIV) = 15 Then VoegLu(1) = True
            If wNemerNr = 3 Then Fase = 123
            Fase = 58
            ' CdAardArbVerh starts at "0". When Conditie1512 is True it stays "0", so the later
            ' FsIndFZ, CdCaoInl and Fase 745 checks all see that value.
            CdAardArbVerh = "0"
            If Not Conditie1512 Then
                CdAardArbVerh = AardArbeidsverhouding(Emp(40))
                ' Characters 29 and 30 of DivCod hold the arrangement code of the booking. When it
                ' is non-empty and differs from Emp(40), the booking wins and a note is added to
                ' LL.
                Oude = AardArbeidsverhouding(DivCod(1, wNemerNr, Gtv).Substring(28, 2))
                If Oude <> CdAardArbVerh And Oude <> "" Then
                    CdAardArbVerh = Oude    ' Bij tov stapsgewijze opbouw hier ook eenmalig geschikt
                    LL.Items.Add(EmpDex(wNemrTeller) & " Code Aard arbeidsverhouding in boeking wijkt af en wordt meegenomen.")
                End If
                If CdAardArbVerh.Substring(0, 1) = "0" And CdAardArbVerh.Length = 2 Then CdAardArbVerh = CdAardArbVerh.Substring(1)
                Fase = 59
                ' Codes 17 and 13 both force the arrangement code to 1, with a message.
                If SrtIV = "17" And CdAardArbVerh <> "1" Then
                    LTe = "Fout. Voor een directeur mag alleen Code Aard Arbeidsverhouding 1 aangegeven worden.  Dit wordt aangepast."
                    If Not LaSerie Then LL.Items.Add(LTe)
                    CdAardArbVerh = "1"
                End If
                Fase = 61
                If SrtIV = "13" And CdAardArbVerh <> "1" Then
                    LTe = "Fout. Voor een directeur mag alleen Code Aard Arbeidsverhouding 1 aangegeven worden.  Dit wordt aangepast."
                    If Not LaSerie Then LL.Items.Add(LTe)
                    CdAardArbVerh = "1"
                End If
                ' A remaining code of 0 or 00 is fatal, yet the CdAard element is still written
                ' with that value.
                If CdAardArbVerh = "0" Or CdAardArbVerh = "00" Then
                    LTe = "Afkeuring: Code Aard arbeidsverhouding staat op " & CdAardArbVerh & ". Zie Werknemer tab Sociaal."
                    If Not LaSerie Then
                        LL.Items.Add(LTe)
                        FataalFout = True
                    End If
                    FataalFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                End If


                Fase = 60
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<CdAard>" & CdAardArbVerh & "</CdAard>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                ' VoegLu(2) is set when the written code is neither 7 nor 79. It stays False when
                ' CdAard is not written because Conditie1512 is set.
                If ConvertToInt32(CdAardArbVerh) <> 7 And ConvertToInt32(CdAardArbVerh) <> 79 Then VoegLu(2) = True
            End If

            Fase = 62
            i = sociaalInformatie.invloedVerzekeringsPlicht
            Oude = ""


            ' Values 1, 2, 4 and 5 of invloedVerzekeringsPlicht map to A, B, D and E. Any other
            ' value writes no CdInvlVpl element and clears VoegLu(0).
            Dim CdInvlVerzPl As String = "X"
            If i = 1 Then CdInvlVerzPl = "A"
            If i = 2 Then CdInvlVerzPl = "B"
            If i = 4 Then CdInvlVerzPl = "D"
            If i = 5 Then CdInvlVerzPl = "E"

            If Not CdInvlVerzPl = "X" Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<CdInvlVpl>" & CdInvlVerzPl & "</CdInvlVpl>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                VoegLu(0) = True
            Else
                VoegLu(0) = False
            End If
            ' L1906 fails when CdInvlVpl was written but either SrtIV is not 11 or 15, or CdAard
            ' was not written with a value other than 7 or 79. For example, SrtIV 13 with code A
            ' is fatal.
            If VoegLu(0) Then
                If Not (VoegLu(1) And VoegLu(2)) Then
                    LTe = "Afkeuring: L1906: deze conditie faalt:" & Environment.NewLine
                    LTe &= "ALS de Code invloed verzekeringsplicht is gevuld en ongelijk aan DGA (Werknemer > tab Sociaal)" & Environment.NewLine
                    LTe &= "DAN moet de Code soort inkomstenverhouding gelijk zijn aan 11 of 15 (Werknemer > tab Fiscaal)" & Environment.NewLine
                    LTe &= "EN de Code aard arbeidsverhouding moet ongelijk aan 7 en 79 (Werknemer > tab Sociaal)." & Environment.NewLine
                    LTe &= "https://www.loonhulp.example/foutcode-l1906-invloed-verzekeringsplicht-en-code-soort-ikv-niet-11-of-15/."
                    If Not LaSerie Then
                        LL.Items.Add(LTe)
                        FataalFout = True
                    End If
                    FataalFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                    ' L1906WwwGetoond limits the Process.Start call to the first failure while the
                    ' flag is False. Any exception from that call is caught and cleared so the
                    ' export continues.
                    If Not L1906WwwGetoond Then
                        L1906WwwGetoond = True
                        Try
                            Process.Start("https://www.loonhulp.example/foutcode-l1906-invloed-verzekeringsplicht-en-code-soort-ikv-niet-11-of-15/.")
                        Catch ex As Exception
                            Err.Clear()
                        End Try
                    End If
                End If
            End If

            Fase = 66

            Fase = 68
            ' FsIndFZ is written only for arrangement code 11 when no DatEind was written. Emp(42)
            ' values 1 to 12 are mapped to the codes in this table, and any other value gives 0.
            If CdAardArbVerh = "11" And Not IVIDatumEinde Then
                i = ConvertToInt32(Emp(42))
                j = 0
                If i <= 0 Then j = 0
                If i = 1 Then j = 1
                If i = 2 Then j = 3
                If i = 3 Then j = 4
                If i = 4 Then j = 5
                If i = 5 Then j = 6
                If i = 6 Then j = 17
                If i = 7 Then j = 18
                If i = 8 Then j = 19
                If i = 9 Then j = 38
                If i = 10 Then j = 40
                If i = 11 Then j = 41
                If i = 12 Then j = 43
                Oude = IntegerToString(j)
                ' A zero result is fatal, but FsIndFZ is still written with the zero. For example,
                ' Emp(42) = 2 gives 3, while Emp(42) = 13 gives 0.
                If Val(Oude) = 0 Then
                    LTe = "FATAAL. CODE Fase Indeling F&Z is 0.  "
                    LTe &= "Vul bij werknemer deze waarde in. "
                    If Not LaSerie Then LL.Items.Add(LTe)
                    FataalFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<FsIndFZ>" & Oude & "</FsIndFZ>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            If Not Conditie1514 Then
                Fase = 72
                Dim CaoActief As String = Trim(Emp(45))
                j = InStr(CaoActief, "-", CompareMethod.Binary)
                ' A CAO entry of the form "code - name" keeps the text up to two characters before
                ' the hyphen. For example, "1234 - Bouw" has its hyphen at position 6 and gives
                ' "1234". An empty entry becomes "9999".
                If j > 2 Then CaoActief = Strings.Left(CaoActief, j - 2)
                If CaoActief.Length = 0 Then CaoActief = "9999"
                If CaoActief <> "9999" Then
                    j = 0
                    Fout = 1
                    ' Cao(1) to Cao(CaoLaatste) are scanned in order, and the first entry that
                    ' starts with the code counts as a match. With CaoLaatste at 0 the loop does
                    ' not run and the code is reported as unknown.
                    Do Until j >= CaoLaatste
                        j = j + 1
                        If Strings.Left(Cao(j), Len(CaoActief)) = CaoActief Then
                            Fout = 0
                            Exit Do
                        End If
                    Loop
                    ' An unknown code only gives a warning, counted in Pft, and is replaced by
                    ' "9999". Neither FataalFout nor VermoedFout is set.
                    If Fout = 1 Then
                        LTe = "WAARSCHUWING: Code CAO bestaat niet (meer). Gezet op 9999."
                        If Not LaSerie Then LL.Items.Add(LTe)
                        Pft += 1
                        If Pft <= Mprf Then
                            PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                        End If
                        CaoActief = "9999"
                    End If
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<CAO>" & CaoActief & "</CAO>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If


            Fase = 741
            ' The hirer's CAO is written only for arrangement code 82. It is read from Emp(46) and
            ' parsed and looked up the same way as the CAO code above.
            If CdAardArbVerh = "82" Then
                Dim CAOUitzendkrachten As String = Trim(Emp(46))
                j = InStr(CAOUitzendkrachten, "-", CompareMethod.Binary)
                If j > 2 Then CAOUitzendkrachten = Strings.Left(CAOUitzendkrachten, j - 2)
                If CAOUitzendkrachten.Length = 0 Then CAOUitzendkrachten = "9999"
                Fase = 742
                If CAOUitzendkrachten <> "9999" Then
                    j = 0
                    Fout = 1
                    Do Until j >= CaoLaatste
                        j = j + 1
                        If Strings.Left(Cao(j), Len(CAOUitzendkrachten)) = CAOUitzendkrachten Then
                            Fout = 0
                            Exit Do
                        End If
                    Loop
                    If Fout = 1 Then
                        LTe = "WAARSCHUWING: Code CAO-Inlener bestaat niet (meer). Gezet op 9999."
                        If Not LaSerie Then LL.Items.Add(LTe)
                        Pft += 1
                        If Pft <= Mprf Then
                            PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                        End If
                        CAOUitzendkrachten = "9999"
                    End If
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<CdCaoInl>" & CAOUitzendkrachten & "</CdCaoInl>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If


            Fase = 745

            ' The variable i is reused as a class. 1 means SrtIV 11, 13 or 15 with an arrangement
            ' code of 1, 10, 11, 82 or 83; 2 means one of the excluded arrangement codes; 0 means
            ' neither.
            i = 0
            If (SrtIV = "11" Or SrtIV = "13" Or SrtIV = "15") _
            AndAlso (CdAardArbVerh = "1" Or CdAardArbVerh = "10" Or CdAardArbVerh = "11" Or CdAardArbVerh = "82" Or CdAardArbVerh = "83") _
                Then i = 1
            Fase = 747
            If i = 0 _
            AndAlso (CdAardArbVerh = "4" Or CdAardArbVerh = "6" Or CdAardArbVerh = "7" Or CdAardArbVerh = "18" Or CdAardArbVerh = "79" Or CdAardArbVerh = "81") _
                Then i = 2

            Fase = 749
            ' When neither arrangement test applied, the listed income codes and the ranges 31 to
            ' 40 and 55 to 61 also give class 2. For example, SrtIV 54 with code 2 stays at 0.
            If i = 0 Then
                If SrtIV = "17" Or SrtIV = "18" Or SrtIV = "22" Or SrtIV = "23" Or SrtIV = "24" Or SrtIV = "42" Or SrtIV = "43" Or SrtIV = "45" _
                Or SrtIV = "46" Or SrtIV = "50" Or SrtIV = "63" Then i = 2
                If Val(SrtIV) >= 31 And Val(SrtIV) <= 40 Then i = 2
                If Val(SrtIV) >= 55 And Val(SrtIV) <= 61 Then i = 2
            End If

            Fase = 751
            ' The contract indicators are written for classes 0 and 1 only. For example, SrtIV 15
            ' with code 1 writes them, while SrtIV 15 with code 4 (class 2) does not.
            If i <= 1 Then
                Oude = "N"
                ' DivCod position 31 is inverted: "0" gives J. Positions 32 and 33 give J when
                ' they hold "1". Any other character gives N.
                If Mid(DivCod(1, wNemerNr, Gtv), 31, 1) = "0" Then Oude = "J"
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndArbovOnbepTd>" & Oude & "</IndArbovOnbepTd>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Oude = "N"
                If Mid(DivCod(1, wNemerNr, Gtv), 32, 1) = "1" Then Oude = "J"
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndSchriftArbov>" & Oude & "</IndSchriftArbov>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 5711
            If i <= 1 Then
                Oude = "N"
                If Mid(DivCod(1, wNemerNr, Gtv), 33, 1) = "1" Then Oude = "J"
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndOprov>" & Oude & "</IndOprov>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 5721    'JRuren

            ' IndJrurennrm is written only for the listed codes, and only when position 34 holds
            ' "1". An N is never written.
            If SrtIV = "11" Or SrtIV = "13" Or SrtIV = "15" Or SrtIV = "54" Or SrtIV = "62" Then
                Oude = "N"
                If Mid(DivCod(1, wNemerNr, Gtv), 34, 1) = "1" Then Oude = "J"
                If Oude = "J" Then
                    X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    X &= "<IndJrurennrm>" & Oude & "</IndJrurennrm>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            End If

            Fase = 5782
            ' This element reads the same position 31 as IndArbovOnbepTd. With arrangement code
            ' 18, class 2 applies, so this element is written instead of the other one, and only
            ' when ditJaar has reached the year in the comparison.
            If ditJaar >= 2021 AndAlso (SrtIV = "11" Or SrtIV = "13" Or SrtIV = "15") AndAlso Val(CdAardArbVerh) = 18 Then
                Oude = "N"
                If Mid(DivCod(1, wNemerNr, Gtv), 31, 1) = "0" Then Oude = "J"
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndPubAanOnbepTd>" & Oude & "</IndPubAanOnbepTd>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If


            Fase = 104    ' Indicatie AOW-er
            ' Positions 23 to 26 of DivCod hold the four flags written as the IndAvrLkv elements
            ' below. This block clears all four in place, so the later writes, and later readers
            ' of the shared array, see the cleared value.
            If InStr(Mid(DivCod(1, wNemerNr, Gtv), 23, 4), "1") > 0 Then
                Fase = 1829
                ' The flags are cleared when the income code is not 11, 13, 15 or 31 and none of
                ' positions 5, 6 and 7 (WAO, WW, ZW) holds J.
                If SrtIV <> "11" And SrtIV <> "13" And SrtIV <> "15" And SrtIV <> "31" _
                AndAlso Mid(DivCod(1, wNemerNr, Gtv), 7, 1) <> "J" And Mid(DivCod(1, wNemerNr, Gtv), 6, 1) <> "J" And Mid(DivCod(1, wNemerNr, Gtv), 5, 1) <> "J" Then
                    DivCod(1, wNemerNr, Gtv) = VervangDeelString(DivCod(1, wNemerNr, Gtv), 23, "0000")
                    LTe = "CONTROLE L1829 zet loonkostenvoordeel uit."
                    LL.Items.Add(LTe)
                End If
                Fase = 1830
                ' AowerBijInDienst is called first with an empty date and then with the period
                ' start. Either True result clears all four flags and adds a note to LL even in
                ' series mode.
                If AowerBijInDienst("") Then
                    DivCod(1, wNemerNr, Gtv) = VervangDeelString(DivCod(1, wNemerNr, Gtv), 23, "0000")
                    LTe = "CONTROLE L1830 zet loonkostenvoordeel uit: Aower op datum in dienst."
                    LL.Items.Add(LTe)
                End If
                Fase = 1831
                If AowerBijInDienst(LaTV(Gtv, 0)) Then
                    DivCod(1, wNemerNr, Gtv) = VervangDeelString(DivCod(1, wNemerNr, Gtv), 23, "0000")
                    LTe = "CONTROLE L1831 zet loonkostenvoordeel uit: Aower op datum aanvang tijdvak."
                    LL.Items.Add(LTe)
                End If
            End If

            Fase = 108
            ' Only position 23 is cleared here, when the age on the date in Emp(14) is below 56.
            ' It runs after the block above, so it only acts on a flag that survived that block.
            If Mid(DivCod(1, wNemerNr, Gtv), 23, 1) = "1" And LeeftijdOpDatum(Emp(10), Emp(14)) < 56 Then
                DivCod(1, wNemerNr, Gtv) = VervangDeelString(DivCod(1, wNemerNr, Gtv), 23, "0")
                LTe = "CONTROLE L1828 zet loonkostenvoordeel uit: leeftijd bij indiensttreding < 56."
                LL.Items.Add(LTe)
            End If

            Fase = 154
            ' Each of positions 23 to 26 that still holds "1" writes its IndAvrLkv element with J.
            ' Any other character writes nothing.
            If Mid(DivCod(1, wNemerNr, Gtv), 23, 1) = "1" Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndAvrLkvOudrWn>J</IndAvrLkvOudrWn>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 156
            If Mid(DivCod(1, wNemerNr, Gtv), 24, 1) = "1" Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndAvrLkvAgWn>J</IndAvrLkvAgWn>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 158
            If Mid(DivCod(1, wNemerNr, Gtv), 25, 1) = "1" Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndAvrLkvDgBafSb>J</IndAvrLkvDgBafSb>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 160
            If Mid(DivCod(1, wNemerNr, Gtv), 26, 1) = "1" Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<IndAvrLkvHpAgWn>J</IndAvrLkvHpAgWn>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If


            Fase = 76
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' The first character of DivCod gives IndLhKort: "1" or "J" gives J, and everything
            ' else gives N.
            If Strings.Left(DivCod(1, wNemerNr, Gtv), 1) = "1" Or Strings.Left(DivCod(1, wNemerNr, Gtv), 1) = "J" Then
                Oude = "J"
            Else
                Oude = "N"
            End If
            X &= "<IndLhKort>" & Oude & "</IndLhKort>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()


            ' Eerste positie bepaald de CdRdnGnBijt.
            Fase = 80

            ' The first character of Emp(58) gives CdRdnGnBijt. The 5 to 7 step runs before the 4
            ' to 5 step, so a 4 ends as 5 and is not taken on to 7.
            Oude = Strings.Left(Emp(58), 1)
            If Oude = "5" Then Oude = "7"
            If Oude = "4" Then Oude = "5"
            ' The code is written only for values 1 to 7 and only when PrGebrAut for this period
            ' is zero. For example, "4" writes 5, "5" writes 7, and "0", blank or "8" write
            ' nothing.
            If Val(Oude) > 0 _
            And Val(Oude) <> 4 _
            And Val(Oude) < 8 And PrGebrAut(1, wNemerNr, Gtv) = 0 Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<CdRdnGnBijt>" & Oude & "</CdRdnGnBijt>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 82    ' Loonbelastingtabellen

            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            LbTab = Mid(DivCod(1, wNemerNr, Gtv), 2, 3)
            X &= "<LbTab>" & LbTab & "</LbTab>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' EmpIsVerz is reset here and set True by any J in positions 5, 6 or 7 while those
            ' elements are written.
            EmpIsVerz = False

            Fase = 84
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' The IndWAO line is built first, and the warnings about it are raised before it is
            ' written. The character is copied as it stands, without case conversion.
            X &= "<IndWAO>" & Mid(DivCod(1, wNemerNr, Gtv), 5, 1) & "</IndWAO>"

            If Mid(DivCod(1, wNemerNr, Gtv), 5, 1) = "J" And IndicatieW070 Then
                LTe = "WAARSCHUWING L0057: Inkomenscode " & SrtIV & " en wel verzekerd WAO mag niet. Dit wordt binnenkort afgekeurd."
                If Not LaSerie Then
                    LL.Items.Add(LTe)
                    VermoedFout = True
                End If
                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If
            ' Position 22 holding "A" together with J for WAO gives only a warning, because the
            ' message allows that combination in the month someone reaches that state.
            If Mid(DivCod(1, wNemerNr, Gtv), 5, 1) = "J" And Mid(DivCod(1, wNemerNr, Gtv), 22, 1) = "A" Then
                LTe = "WAARSCHUWING: Aower en verzekerd Wao staat aan. (kan goed zijn in maand waarin aow-er wordt)"
                If Not LaSerie Then
                    LL.Items.Add(LTe)
                    VermoedFout = True
                End If

                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If
            If Mid(DivCod(1, wNemerNr, Gtv), 5, 1) = "J" Then EmpIsVerz = True
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 87
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<IndWW>" & Mid(DivCod(1, wNemerNr, Gtv), 6, 1) & "</IndWW>"
            If Mid(DivCod(1, wNemerNr, Gtv), 6, 1) = "J" And IndicatieW070 Then
                LTe = "WAARSCHUWING L0058: Inkomenscode " & SrtIV & " en wel verzekerd mag niet. Dit wordt binnenkort afgekeurd."
                If Not LaSerie Then
                    LL.Items.Add(LTe)
                    VermoedFout = True
                End If
                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If
            If Mid(DivCod(1, wNemerNr, Gtv), 6, 1) = "J" And Mid(DivCod(1, wNemerNr, Gtv), 22, 1) = "A" Then
                LTe = "WAARSCHUWING: Aower en verzekerd Awf staat aan. (kan goed zijn in maand waarin aow-er wordt)"
                If Not LaSerie Then LL.Items.Add(LTe)

                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If
            If Mid(DivCod(1, wNemerNr, Gtv), 6, 1) = "J" Then EmpIsVerz = True
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            ' The period in the message is shown as Gtv + 1 because Gtv counts from zero.
            If Mid(DivCod(1, wNemerNr, Gtv), 6, 1) = "J" And Mid(DivCod(1, wNemerNr, Gtv), 5, 1) = "J" And Mid(DivCod(1, wNemerNr, Gtv), 7, 1) = "N" Then
                LTe = "WAARSCHUWING: Periode " & (Gtv + 1).ToString & " Wao en Awf (ww) staan aan en ZW staat uit.  Dat kan haast niet goed zijn. Controleer bij Werknemer > Instelling > Werknemersverz. En doe de boeking over. "
                If Not LaSerie Then LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If


            Fase = 88
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<IndZW>" & Mid(DivCod(1, wNemerNr, Gtv), 7, 1) & "</IndZW>"
            If Mid(DivCod(1, wNemerNr, Gtv), 7, 1) = "J" And IndicatieW070 Then
                LTe = "WAARSCHUWING L0059: Inkomenscode " & SrtIV & " en wel verzekerd ZW mag niet. Dit wordt binnenkort afgekeurd."
                If Not LaSerie Then
                    LL.Items.Add(LTe)
                    VermoedFout = True
                End If
                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If
            If Mid(DivCod(1, wNemerNr, Gtv), 7, 1) = "J" Then EmpIsVerz = True
            myStreamWriter.WriteLine(X)
            CheckIso8859()


            Fase = 88

            Fase = 90    ' ZVW
            ' The Zvw code at position 8 is upper-cased for the checks. A letter outside the
            ' accepted set is a suspected error and is still written below.
            Oude = Mid(DivCod(1, wNemerNr, Gtv), 8, 1)
            Oude = UCase(Oude)
            If Oude <> "A" And Oude <> "B" And Oude <> "G" And Oude <> "H" And Oude <> "I" And Oude <> "K" And Oude <> "K" And Oude <> "L" And Oude <> "M" And Oude <> "N" Then
                LTe = "WAARSCHUWING. CODE ZVW IS ONGELDIG: " & Oude
                If Not LaSerie Then LL.Items.Add(LTe)
                VermoedFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If

            ' Zvw code G is only accepted with tables 221, 224 or 225, and H only with table 220.
            ' Any other pairing is fatal.
            If Oude = "G" Then
                LbTab = Mid(DivCod(1, wNemerNr, Gtv), 2, 3)
                If LbTab <> "221" And LbTab <> "224" And LbTab <> "225" Then
                    LTe = "FATAAL. CODE ZVW-M IN COMBINATIE MET CODE TABEL IS ONGELDIG:  " & LbTab
                    LTe &= "DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                    If Not LaSerie Then LL.Items.Add(LTe)
                    FataalFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                End If
            ElseIf Oude = "H" Then
                LbTab = Mid(DivCod(1, wNemerNr, Gtv), 2, 3)
                If LbTab <> "220" Then
                    LTe = "FATAAL. CODE ZVW-N IN COMBINATIE MET CODE TABEL IS ONGELDIG:  " & LbTab
                    LTe &= "DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                    If Not LaSerie Then LL.Items.Add(LTe)
                    FataalFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                End If
            End If
            ' A Zvw contribution needs code M, an employer levy rules out M, and both amounts
            ' together are fatal. Each of the three tests reports separately, so one period can
            ' add several messages.
            If Mid(UCase(DivCod(1, wNemerNr, Gtv)), 8, 1) <> "M" AndAlso BijdrZvw(1, wNemerNr, Gtv) <> 0 Then
                LTe = "FATAAL. BIJ CODE ZVW ONGELIJK AAN M KAN GEEN BIJDRAGE ZVW (bijv DGA met WgHeffingZvw)" & BijdrZvw(1, wNemerNr, Gtv)
                LTe &= "  DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                If Not LaSerie Then LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If

            If Mid(UCase(DivCod(1, wNemerNr, Gtv)), 8, 1) = "M" AndAlso WghZvw(1, wNemerNr, Gtv) <> 0 Then
                LTe = "FATAAL. BIJ CODE ZVW-M KAN GEEN WGHEFFING ZVW (bijv DGA kan geen WgHeffingZvw)" & WghZvw(1, wNemerNr, Gtv)
                LTe &= "  DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                If Not LaSerie Then LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If

            If WghZvw(1, wNemerNr, Gtv) <> 0 AndAlso BijdrZvw(1, wNemerNr, Gtv) <> 0 Then
                LTe = "FATAAL. Tegelijk ZvwBijdrage " & BijdrZvw(1, wNemerNr, Gtv)
                LTe &= "  en Wgdeel Zvw kan niet. " & WghZvw(1, wNemerNr, Gtv)
                If Not LaSerie Then LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If

            Fase = 901
            Dim CdZvw As String = Mid(DivCod(1, wNemerNr, Gtv), 8, 1)
            ' Codes K, L, M and N need a table whose first digit is 0, 3 or 7, or one of the
            ' tables listed. The test reads position 8 without upper-casing it.
            If (CdZvw = "K" Or CdZvw = "L" Or CdZvw = "M" Or CdZvw = "N") _
            AndAlso Not (LbTab.Substring(0, 1) = "0" Or LbTab.Substring(0, 1) = "3" Or LbTab.Substring(0, 1) = "7" Or LbTab = "210" Or LbTab = "226" Or LbTab = "250" Or LbTab = "940" Or LbTab = "950" Or LbTab = "999") Then
                LTe = "FATAAL. Code Zvw = K of L of M of N en dat combineert niet met de Code LBtabel (foutcode 0019):  Lbtab= " & LbTab & " Emp=" & wNemerNr.ToString & " Periode= " & (Gtv + 1).ToString
                LTe &= " Advies: controleer Werknemer > Fiscaal > Bijz Instellingen > Bijz Categorien. Bij B mag geen Zvw."
                If Not LaSerie Then LL.Items.Add(LTe)
                FataalFout = True
                Pft += 1
                If Pft <= Mprf Then
                    PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                End If
            End If


            Fase = 91
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ' CdZvw is written with the raw character from DivCod, not the upper-cased value used
            ' in the checks.
            X &= "<CdZvw>" & Mid(DivCod(1, wNemerNr, Gtv), 8, 1) & "</CdZvw>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 92
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            ' IndDeelnTijdspf, IndSA71 and IndSA72 are always sent as N.
            X &= "<IndDeelnTijdspf>N</IndDeelnTijdspf>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 94
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            X &= "<IndSA71>N</IndSA71>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 96
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab

            X &= "<IndSA72>N</IndSA72>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 100
            ' IndSA03 copies DivCod position 16 as it stands, with no check.
            Oude = Mid(DivCod(1, wNemerNr, Gtv), 16, 1)
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "<IndSA03>" & Oude & "</IndSA03>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            Fase = 102
            ' Position 9 is skipped when it holds "-" or "B". Any other character is written as
            ' CdIncInkVerm, and a blank passes the check and is written as a space.
            Dim IncVm As String = Mid(DivCod(1, wNemerNr, Gtv), 9, 1)
            If Not IncVm = "-" And IncVm <> "B" Then
                Oude = Mid(DivCod(1, wNemerNr, Gtv), 9, 1)
                ' A filled position 9 is fatal unless SrtIV is 11, 13, 15 or 17. The element is
                ' still written.
                If Oude.Trim.Length > 0 _
                AndAlso SrtIV <> "11" AndAlso SrtIV <> "13" AndAlso SrtIV <> "15" AndAlso SrtIV <> "17" Then
                    LTe = "Fatale fout bij werknemer " & wNemerNr & ": Incidentele lage loon mag niet gevuld zijn bij inkomenscodes anders dan: 11, 13, 15 en 17."
                    If Not LaSerie Then LL.Items.Add(LTe)
                    FataalFout = True
                    Pft += 1
                    If Pft <= Mprf Then
                        PrFouten(Pft) = EmpDex(wNemrTeller) & "  " & LTe
                    End If
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X &= "<CdIncInkVerm>" & Oude & "</CdIncInkVerm>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            Else
                Oude = ""
            End If

            Fase = 199
            ' Only Inkomstenperiode is closed here. The Inkomstenverhouding element opened at the
            ' start stays open when the method returns.
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X &= "</Inkomstenperiode>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Catch ex As Exception
            ' ErModule names the method so that ErPres can report where the exception came from.
            ErModule = "LA(dn) - FrmLog3 - Sub LaInkVerhInit"
            ErPres()
        End Try
    End Sub


End Class
