' Builds the NatuurlijkPersoon block of a UPA XML delivery for the current employee, and works out
' the start date of an income relation. UpaNatuurlijkPersoon reads fields from the shared Emp
' array, trims, splits and reformats them, and writes one tagged line at a time to myStreamWriter,
' calling CheckIso8859 after each write. Problems raise Pft, and the first 100 are kept in
' PrFouten. DatumAanvangInkomstenPeriode uses GetDatumInDienst, the period bounds in LaTV and
' booking data to choose a start date, and leaves that date in DatEersteDag. Each routine handles
' exceptions by setting ErModule and calling ErPres.
Imports System.Data.OleDb
Imports SelnoDor.GeneralFunctions
Imports C1.Win.C1Report
Imports System.Runtime.InteropServices
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the start date chosen by the last DatumAanvangInkomstenPeriode run that got past its
    ''' date choice. It keeps the day-first form of its source, not the year-month-day form that
    ''' function returns.
    ''' </summary>
    Dim DatEersteDag As String


    ''' <summary>
    ''' Writes the person element between opening and closing NatuurlijkPersoon tags. Optional child
    ''' elements are left out when their source field is empty or invalid. If an exception occurs,
    ''' the Catch skips the rest of the block, including the closing tag.
    ''' </summary>
    Public Sub UpaNatuurlijkPersoon()
        Try
            ' Fase is set before each section, so its value shows which section was running when
            ' an exception occurred.
            Fase = 1200

            ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab
            ModLA.X = ModLA.X & "<NatuurlijkPersoon>"
            myStreamWriter.WriteLine(ModLA.X)
            CheckIso8859()

            Fase = 1206
            Dim BSN As String = PuntenWeg(Emp(9))
            Oude = BSN
            ' An empty BSN passes this check without an error. A
            ' leading 8 or 9 sets FataalFout, but the number is still written below.
            If Strings.Left(Oude, 1) = "8" Or Strings.Left(Oude, 1) = "9" Then    'Bsn mag niet beginnen met 8 of 9.
                LTe = "BSN mag niet beginnen met 8 of 9. Dit wordt vanaf 2021 afgekeurd." & Oude
                FataalFout = True
                LL.Items.Add(LTe) : Pft = Pft + 1
                If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                Me.Refresh()
            End If
            ' The number is written only when it has exactly 9 characters after PuntenWeg and is
            ' not all zeros. Any other length is dropped without a message.
            If BSN.Length = 9 And BSN <> "000000000" Then
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<SofiNr>" & BSN & "</SofiNr>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
            End If

            Fase = 1212
            'UPA - Voorletters                of rpte 083 ?
            Fase = 14
            ' Initials come from the first 6 characters of Emp(2). The value is padded first so
            ' that Left always sees 6 characters, and then spaces and hyphens are removed. For
            ' example, "A B-C" gives "ABC".
            Oude = Emp(2)
            Do Until Len(Oude) >= 6
                Oude = Oude & " "
            Loop
            Oude = Strings.Left(Oude, 6)
            Oude = PuntenWeg(Oude)
            Oude = Trim(Oude)
            Oude2 = ""
            For i As Integer = 1 To Len(Oude)
                If Mid(Oude, i, 1) <> " " Then Oude2 = Oude2 & Mid(Oude, i, 1)
            Next
            Oude = Oude2
            Oude2 = ""
            For i As Integer = 1 To Len(Oude)
                If Mid(Oude, i, 1) <> "-" Then Oude2 = Oude2 & Mid(Oude, i, 1)
            Next
            If Len(Oude2) > 6 Then Oude2 = Strings.Left(Oude2, 6)
            ' With no initials left, no Voorl element is written. The problem is recorded as a
            ' suspected error (VermoedFout), not a fatal one.
            If Len(Oude2) = 0 Then
                LTe = "FOUT: Geen voorletters. " & Oude2
                VermoedFout = True : Pft = Pft + 1
                If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                Me.Refresh()
            Else
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<Voorl>"
                ModLA.X = ModLA.X & UCase(Oude2)
                ModLA.X = ModLA.X & "</Voorl>"
                ModLA.X = TekenCheck(ModLA.X, 6) 'begeleidende functie voor UPA aanlevering. 
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
            End If
            'UPA - Voorvoegsel(s)             of rpte 084 ?
            Fase = 16
            Oude = ""
            ' The default prefix is whatever follows the tenth character of Emp(2). Emp(39)
            ' overrides it when Emp(39) is longer than 25 characters: a non-blank tail after
            ' character 25 becomes the prefix, and a blank tail clears the prefix.
            If Len(Emp(2)) > 10 Then Oude = Strings.Right(Emp(2), Len(Emp(2)) - 10)
            If Len(Trim(Emp(39))) > 0 And Len(Emp(39)) > 25 Then
                If Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25)) <> "" Then
                    Oude = Trim(Strings.Right(Emp(39), Len(Emp(39)) - 25))
                Else : Oude = ""
                End If
            End If
            Oude = PuntenWeg(Oude)
            Oude = Trim(Oude)
            If Len(Oude) > 0 Then
                If Len(Oude) > 10 Then Oude = Strings.Left(Oude, 10)
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<Voorv>"
                ModLA.X = ModLA.X & Oude
                ModLA.X = ModLA.X & "</Voorv>"
                ModLA.X = TekenCheck(ModLA.X, 10) 'begeleidende functie voor UPA aanlevering. 
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
            End If
            'UPA - Werknemersnaam             of rpte 085 ?
            Fase = 1208
            Oude = ""
            ' Emp(39) is padded in place to at least 25 characters, so the change is visible to
            ' anything that reads Emp afterwards. The first 25 characters hold the surname. If
            ' they are blank, Emp(1) is used instead. The result is cut to 35 characters.
            If Len(Emp(39)) < 25 Then Emp(39) = Strings.Left(Emp(39) & Space(25), 25)
            If Trim(Strings.Left(Emp(39), 25)) <> "" Then Oude = Trim(Strings.Left(Emp(39), 25)) Else Oude = Trim(Emp(1))
            If Len(Oude) > 35 Then Oude = Strings.Left(Oude, 35)
            ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ModLA.X = ModLA.X & "<SignNm>" & Oude & "</SignNm>"
            myStreamWriter.WriteLine(ModLA.X)
            CheckIso8859()
            'UPA - Geboortedatum              of rpte 087 ?
            Fase = 1214
            ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ModLA.X = ModLA.X & "<Gebdat>"
            ' Emp(10) is read as a fixed-position day-first date and reordered. For example,
            ' "25-12-1980" becomes "1980-12-25". The character used as separator does not matter,
            ' because only positions are read.
            ModLA.X = ModLA.X & Strings.Right(Emp(10), 4) & "-"
            ModLA.X = ModLA.X & Mid(Emp(10), 4, 2) & "-"
            ModLA.X = ModLA.X & Strings.Left(Emp(10), 2)
            ModLA.X = ModLA.X & "</Gebdat>"
            myStreamWriter.WriteLine(ModLA.X)
            CheckIso8859()
            'UPA - Codering nationaliteit     of rpte 088 ?
            Fase = 1216
            ' Characters 3 to 6 of Emp(11) give the nationality code. The code is "1" when Emp(11)
            ' has 6 or fewer characters, or when those four characters have a numeric value of 0.
            If Len(Emp(11)) > 6 Then
                Oude = Mid(Emp(11), 3, 4) : If Val(Oude) = 0 Then Oude = "1"
            Else
                Oude = "1"
            End If
            ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ModLA.X = ModLA.X & "<Nat>" & Oude & "</Nat>"
            myStreamWriter.WriteLine(ModLA.X)
            CheckIso8859()
            'UPA - Codering geslacht          of rpte 089 ?
            Fase = 1218
            ' The second character of Emp(11) gives the gender code: V gives 2 and M gives 1, in
            ' either case, and any other character gives 0. A value of 1 character or less gives
            ' 9.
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
            ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            ModLA.X = ModLA.X & "<Gesl>" & Oude & "</Gesl>"
            myStreamWriter.WriteLine(ModLA.X)
            CheckIso8859()
            'UPA - E-mailadres                of rpte 096 ?
            Fase = 1219
            Dim OokEmailZakelijk As Boolean = True
            ' Emp(58) must have at least 25 characters, or Substring throws and control goes to
            ' the Catch. A "1" in position 25 turns off the email element.
            If Emp(58).Substring(24, 1) = "1" Then OokEmailZakelijk = False
            Fase = 1220
            If OokEmailZakelijk AndAlso CheckEmail(Emp(26).Trim, False) Then
                Oude = Emp(26).Trim
                If InStr(Emp(26).Trim, ";") > 1 Then Oude = Emp(26).Trim.Substring(0, (InStr(Emp(26).Trim, ";") - 1))
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<Email>" & Oude & "</Email>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
            End If
            'UPA - Rekeningnummer             of rpte 097 ?
            Dim IbanNL As String = ""
            ' The IBAN is taken from the first 34 characters of Emp(16), and only when Emp(16) is
            ' longer than 34. It is checked with CheckIban but not written in this block.
            If Emp(16).Length > 34 Then 'IBAN vanuit iban-veld in LoonTaken
                IbanNL = Emp(16).Substring(0, 34)
                IbanNL = IbanNL.Trim
                If IbanNL <> "" Then
                    CheckIban(IbanNL, True)
                End If

            End If
            'UPA - Adres(sen)                 of rpte 106 - selectie 101 ?
            If InStr(UCase(Emp(7)), "NEDERLAND") > 0 Or InStr(UCase(Emp(7)), "NL -") > 0 Then
                Fase = 1240
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<AdresBinnenland>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                Fase = 1241
                Oude = Emp(3)
                If Len(Oude) > 24 Then Oude = Strings.Left(Oude, 24)
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<Str>" & Oude & "</Str>"
                ModLA.X = TekenCheck(ModLA.X, 24) 'begeleidende functie voor UPA aanlevering. 
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                Fase = 1241
                ' Emp(4) is trimmed in place. It is then split at the first "-", or failing that
                ' the first space, or failing that the first "/". The part before the separator is
                ' the house number and the part after it is the addition. A separator in the first
                ' position is ignored, so the whole value is treated as the number.
                Emp(4) = Trim(Emp(4))
                Dim i As Integer = InStr(Emp(4), "-")
                If i < 1 Then i = InStr(Emp(4), " ")
                If i < 1 Then i = InStr(Emp(4), "/")
                Oude = Emp(4) : Oude2 = ""
                If i > 1 Then
                    Oude = Strings.Left(Emp(4), i - 1)
                    Oude2 = Strings.Right(Emp(4), Len(Emp(4)) - i)
                End If
                Dim Cijfers As String = ""
                Dim Letters As String = ""
                ' Only the digits of the number part are kept. Its other characters become the
                ' addition when no separator gave one. For example, "12a" gives 12 and "a", while
                ' "12-B" gives 12 and "B". The loop reuses i, which has already served as the
                ' separator position.
                For i = 1 To Len(Oude)
                    If Asc(Mid$(Oude, i, 1)) >= 48 And Asc(Mid$(Oude, i, 1)) <= 57 Then Cijfers = Cijfers & Mid$(Oude, i, 1) Else Letters = Letters & Mid$(Oude, i, 1)
                Next
                Oude = Cijfers
                If Oude2 = "" Then Oude2 = Letters

                ' HuisNr
                Fase = 30
                If Len(Oude) > 5 Then Oude = Strings.Left(Oude, 5)

                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<HuisNr>" & Oude & "</HuisNr>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                ' The addition element is written only when there is an addition. It goes through
                ' TekenCheck with limit 4 without being cut to length first.
                If Len(Oude2) > 0 Then
                    ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                    ModLA.X = ModLA.X & "<HuisNrToev>" & Oude2 & "</HuisNrToev>"
                    ModLA.X = TekenCheck(ModLA.X, 4)
                    myStreamWriter.WriteLine(ModLA.X)
                    CheckIso8859()
                End If
                Fase = 1241
                ' Pc
                Oude2 = ""
                ' The postcode has all spaces removed and is then padded or cut to exactly 6
                ' characters. For example, "1234 AB" gives "1234AB", and "123" gives "123"
                ' followed by three spaces.
                For i = 1 To Len(Emp(5))
                    If Mid(Emp(5), i, 1) <> " " Then Oude2 = Oude2 & Mid(Emp(5), i, 1)
                Next
                Oude2 = Oude2 & "      "
                Oude2 = Strings.Left(Oude2, 6)
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<Pc>" & Oude2 & "</Pc>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()

                'Woonpl
                Dim Stad As String = Emp(6).Trim

                If Stad.Length > 24 Then Stad = Stad.Substring(0, 24)
                Fase = 1241
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<Woonpl>" & Stad & "</Woonpl>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                Fase = 1249
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "</AdresBinnenland>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
            Else
                Fase = 40
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<AdresBuitenland>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                Oude = Emp(3)
                If Len(Oude) > 24 Then Oude = Strings.Left(Oude, 24)
                ModLA.X = ModLA.X & "<Str>" & Oude & "</Str>"
                ModLA.X = TekenCheck(ModLA.X, 24) 'begeleidende functie voor UPA aanlevering. 
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                ' In the foreign layout, house number and postcode are copied as they are, apart
                ' from being cut to 9 characters. They are not split or stripped of spaces.
                Oude = Emp(4) : If Len(Oude) > 9 Then Oude = Strings.Left(Oude, 9)
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<HuisNr>" & Oude & "</HuisNr>"
                ModLA.X = TekenCheck(ModLA.X, 9) 'begeleidende functie voor UPA aanlevering. 
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                Fase = 42
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                Oude = Emp(5) : If Len(Oude) > 9 Then Oude = Strings.Left(Oude, 9)
                ModLA.X = ModLA.X & "<Pc>" & Oude & "</Pc>"
                ModLA.X = TekenCheck(ModLA.X, 9) 'begeleidende functie voor UPA aanlevering. 
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                Fase = 44
                Oude = Emp(6) : If Len(Oude) > 24 Then Oude = Strings.Left(Oude, 24)
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<Woonpl>" & Oude & "</Woonpl>"
                ModLA.X = TekenCheck(ModLA.X, 24) 'begeleidende functie voor UPA aanlevering. 
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                ' The country code is the first two characters of Emp(7) in upper case. Two spaces
                ' are appended first so that Left still gets two characters from a short field. AN
                ' is replaced by BQ.
                Oude = UCase(Strings.Left(Emp(7) & "  ", 2))
                If Oude = "AN" Then Oude = "BQ"
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "<LandCd>" & UCase(Oude) & "</LandCd>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
                ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                ModLA.X = ModLA.X & "</AdresBuitenland>"
                myStreamWriter.WriteLine(ModLA.X)
                CheckIso8859()
            End If
            Fase = 1299
            ModLA.X = vbTab & vbTab & vbTab & vbTab & vbTab
            ModLA.X = ModLA.X & "</NatuurlijkPersoon>"
            myStreamWriter.WriteLine(ModLA.X)
            CheckIso8859()

        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - Sub UpaNatuurlijkPersoon"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Looks up the in-service date through DIDEmp for employeeNo, and falls back to Emp(14) when
    ''' IsDatum rejects that value. The chosen day-first date is rearranged by position into
    ''' year-month-day. On an exception the result is an empty string.
    ''' </summary>
    Public Function GetDatumInDienst() As String
        Dim DatumInDienstMetOutFlow As String = ""
        Try
            Dim DatumID As String
            DatumID = DIDEmp(employeeNo)
            If IsDatum(DatumID) = False Then DatumID = Emp(14)
            DatumInDienstMetOutFlow = Strings.Right(DatumID, 4) + "-" + Mid(DatumID, 4, 2) + "-" + Strings.Left(DatumID, 2)
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - DatumAanvangInkVerhoudingEmp"
            ErPres()
        End Try
        Return DatumInDienstMetOutFlow
    End Function

    ''' <summary>
    ''' Returns the start date as year-month-day, or an empty string on an exception.
    ''' </summary>
    Public Function DatumAanvangInkomstenPeriode(ByVal daEN As Integer, ByVal Gtv As Integer) As String
        'Datum aanvang inkomstenverhouding = de datum in dienst als die binnen het tijdvak valt
        '(vanaf de eerste dag), anders de eerste dag.
        Dim Datum As String = ""
        Try
            Fase = 701
            Dim Kander As Boolean = False
            Dim DatumInDienstMetOutFlow As String = ""
            If EmpNr = "0020" Then Oude = ""

            ' The reference day starts as the first period bound, LaTV(Gtv, 0). A non-blank valid
            ' date in SL(11, 1) takes priority over it. Next in priority is the day after the
            ' previous booking ended.
            Dim ForDag As String = LaTV(Gtv, 0)
            If SL(11, 1).Trim <> "" And IsDate(SL(11, 1)) Then     'Eindboeking
                ForDag = SL(11, 1)
            ElseIf DatumEindVoorgaandeBoeking <> "" Then
                'Dag na het einde van de voorgaande boeking
                ForDag = DatumEindVoorgaandeBoeking
                Dim Dag As DateTime = CDatum(ForDag, "00/00/0000")
                ' Adding one day lets the date roll over into the next month or year. The day and
                ' month are zero-padded to build a day-first string. For example, a booking that
                ' ends on the last day of a month gives the first day of the following month.
                Dag = Dag.AddDays(1)
                ForDag = Dag.Day.ToString
                If ForDag.Length = 1 Then ForDag = "0" + ForDag
                If Dag.Month.ToString.Length = 1 Then
                    ForDag = ForDag + "-0" + Dag.Month.ToString
                Else
                    ForDag = ForDag + "-" + Dag.Month.ToString
                End If
                ForDag = ForDag + "-" + Dag.Year.ToString
            Else
                '   Check bij dienstverband dat de ForDag niet voor de dienstingangsdatum zit.
                Dim DatumInDienstMetOutFlow2 As String = GetDatumInDienst()
                ' DateDiff returns the second date minus the first. A negative value means the
                ' reference day is earlier than the in-service date, so the reference day moves
                ' forward to the in-service date. That date is rebuilt in day/month/year form from
                ' the year-month-day string.
                Getal = DateDiff("d", CDatum(DatumInDienstMetOutFlow2, "00/00/0000"), ForDag)
                If Getal < 0 Then
                    ForDag = DatumInDienstMetOutFlow2.Substring(8, 2) + "/" + DatumInDienstMetOutFlow2.Substring(5, 2) + "/" + DatumInDienstMetOutFlow2.Substring(0, 4)
                End If
            End If

            DatumInDienstMetOutFlow = ""

            Fase = 702
            Kander = True
            ' The in-service date of this relation is used only if it is on or after the reference
            ' day. The next step also requires it to be on or before the closing bound LaTV(Gtv,
            ' 1). In every other case the reference day is used.
            Getal = DateDiff("d", CDatum(datumInDienst(daEN, Gtv), "00/00/0000"), CDatum(ForDag, "00/00/0000"))
            If Getal > 0 Then Kander = False


            Fase = 703
            If Kander Then
                Getal = DateDiff("d", CDatum(datumInDienst(daEN, Gtv), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
                If Getal < 0 Then Kander = False
            End If

            Fase = 705
            If Kander Then
                ' The chosen date is rearranged by fixed positions, so both sources must be
                ' day-first with separators in positions 3 and 6. DatEersteDag keeps the
                ' unconverted form.
                DatumInDienstMetOutFlow = Strings.Right(datumInDienst(daEN, Gtv), 4) + "-" + Mid$(datumInDienst(daEN, Gtv), 4, 2) + "-" + Strings.Left(datumInDienst(daEN, Gtv), 2)
                DatEersteDag = datumInDienst(daEN, Gtv)
            Else
                DatumInDienstMetOutFlow = Strings.Right(ForDag, 4) + "-" + Mid$(ForDag, 4, 2) + "-" + Strings.Left(ForDag, 2)
                DatEersteDag = ForDag
            End If
            Datum = DatumInDienstMetOutFlow.Replace("/", "-")

        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - DatumAanvangInkomstenPeriode"
            ErPres()
            Datum = ""
        End Try

        Return Datum
    End Function


End Class
