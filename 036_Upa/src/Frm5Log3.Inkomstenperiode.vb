' Writes one tab-indented Inkomstenperiode XML block for the current employee and wage period Gtv
' to the shared myStreamWriter: an opening tag, child elements, then a closing tag. Each element
' is written as soon as its value is known, so the element order in the output follows the
' statement order here. Values come from employee fields (Emp), employer fields (WG), the
' per-period code string DivCod(1, employeeNo, Gtv) read by character position, and lookup
' functions such as LaTV, ArbDuur and GewerkteUren. Working values pass through the shared fields
' X, Oude and Fase. Results are left for other code in IPDatumAanvang, IPDatumEinde,
' DatumEindVoorgaandeBoeking, Conditie1512–1514 and ffGrafUren. Validation messages go to LL and
' PrFouten, fatal ones also set FataalFout, and exceptions go to ErPres.
Option Explicit On

Imports SelnoDor

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gtv selects the period in every period-indexed lookup. ErIsIetsAanTeLeveren and
    ''' AantalInDezePeriode together decide whether the block is skipped. ErIsIetsAanTeLeveren also
    ''' decides whether the previous booking's end date in SL(1, 3) may shorten the end date.
    ''' </summary>
    Private Sub UpaInkomstenperiode(ByVal Gtv As Integer, Optional ByVal ErIsIetsAanTeLeveren As Boolean = True, Optional ByVal AantalInDezePeriode As Integer = 0)
        Dim Trcd As String
        Dim lI As Integer
        Dim CdAardId As Integer

        Try
            Trcd = ""
            '..............................................................................
            ' Wnp201 - COMMENTAAR 
            '    Ten opzichte van het oude dossier (Wnp200) waar je de Aard arbeidsverhouding bij het werkgever/tijdvak opgaf, geldt deze nu per loonaangifte-wg / eenheid / tijdvak  (zie blz. 25 van leveringsspecificatie)
            '..............................................................................
            If Not ErIsIetsAanTeLeveren And AantalInDezePeriode >= 1 Then
                ' The block is skipped only when there is nothing to deliver and the period
                ' already has at least one block. With AantalInDezePeriode 0, a period with
                ' nothing to deliver still gets a block.
                Oude = ""
                Exit Sub
            End If

            ' Vooraf clear global variables
            DatEersteDag = ""
            ' Fase records which step is running when an exception reaches the Catch. The numbers
            ' are labels, not an order; for example, 709 follows 710.
            Fase = 3

            '..............................................................................
            ' Regel 1
            '..............................................................................
            X = vbTab + vbTab + vbTab + vbTab + vbTab
            ' The opening and closing tags use five tabs and every child element uses six, so the
            ' block nests one level below its parent.
            X = X + "<" + "Inkomstenperiode" + ">"
            myStreamWriter.WriteLine(X)

            '..............................................................................
            ' Regel 2 Datum begin inkomstenperiode
            '..............................................................................
            Fase = 700

            ' The start date is first fetched only for the PZW check, which compares it as a date
            ' against DdAanvInkVerh when that value is a valid date.
            Oude = DatumAanvangInkomstenPeriode(employeeNo, Gtv)

            Fase = 701
            If UitvoerderKorteNaam = "PZW" AndAlso IsDatum(DdAanvInkVerh) Then
                ' A start date earlier than DdAanvInkVerh is logged as fatal but does not stop the
                ' block; DatAanv is still written below.
                If CDatum(Oude, "00/00/0000") < CDatum(DdAanvInkVerh, "00/00/0000") Then
                    LTe = "FATAAL: " + Oude + " Datum begin Inkomstenperiode ligt voor datum aanvang tijdvak administratieve eenheid. "
                    LL.Items.Add(LTe)
                    FataalFout = True
                    Pft = Pft + 1
                    ' Pft counts every error, but only the first 20 are stored in PrFouten at this
                    ' check, while later checks store up to 100.
                    If Pft <= 20 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    Refresh()
                End If
            End If

            Fase = 710
            ' Oude is fetched again because it may have been reused since the first call; the
            ' written DatAanv is this value as returned.
            Oude = DatumAanvangInkomstenPeriode(employeeNo, Gtv)
            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<" + "DatAanv" + ">" + Oude + "</" + "DatAanv" + ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' DatEersteDag was reset at the start, so IPDatumAanvang receives only a value set
            ' during this call, or the empty string if none was set.
            IPDatumAanvang = DatEersteDag

            '..............................................................................
            ' Regel 3 Datum einde inkomstenperiode
            '..............................................................................
            Dim DatumEindeBoeking As String
            Fase = 709
            ' LaTV(Gtv, 1) is the default end date. LaTV(Gtv, 0) serves below as the lower bound
            ' for the out-of-service date.
            DatumEindeBoeking = LaTV(Gtv, 1)
            If ErIsIetsAanTeLeveren = True Then
                ' Kan bij vervolg-boekingen (er was geen nieuwe boeking voor de periode)
                If CDatum(SL(1, 3), "00/00/0000") < CDatum(DatumEindeBoeking, "00/00/0000") Then
                    ' The previous booking's end date replaces the default end only when it is
                    ' earlier and there is something to deliver.
                    DatumEindeBoeking = SL(1, 3)
                    ' This reorders day-first text to year-month-day by position. For example,
                    ' "31/03/2024" becomes "2024-03-31".
                    DatumEindVoorgaandeBoeking = Microsoft.VisualBasic.Right(SL(1, 3), 4) + "-" + Mid(SL(1, 3), 4, 2) + "-" + Microsoft.VisualBasic.Left(SL(1, 3), 2)
                End If
            End If

            ' Betreft de uitdienst verklaring.
            ' Pas uitdienst verklaring betrekken bij max. mogelijke einddatum (indien ligt voor einde periode).
            If IsDatum(datumUitDienst(employeeNo, Gtv)) Then
                ' The out-of-service date replaces the end date only when it is strictly after
                ' LaTV(Gtv, 0) and no later than the current end. A date on the start boundary or
                ' beyond the end is ignored.
                If CDatum(datumUitDienst(employeeNo, Gtv), "00/00/0000") > CDatum(LaTV(Gtv, 0), "00/00/0000") And CDatum(datumUitDienst(employeeNo, Gtv), "00/00/0000") <= CDatum(DatumEindeBoeking, "00/00/0000") Then
                    DatumEindeBoeking = datumUitDienst(employeeNo, Gtv)
                End If
            End If

            ' IPDatumEinde keeps the day-first order with dashes, for example "30/06/2024" becomes
            ' "30-06-2024"; the next line turns the local copy into "2024-06-30".
            DatumEindeBoeking = DatumEindeBoeking.Replace("/", "-")
            IPDatumEinde = DatumEindeBoeking
            DatumEindeBoeking = Microsoft.VisualBasic.Right(DatumEindeBoeking, 4) + "-" + Mid(DatumEindeBoeking, 4, 2) + "-" + Microsoft.VisualBasic.Left(DatumEindeBoeking, 2)

            '..............................................................................
            ' Regel n1 SoortInkomstenverhouding
            '..............................................................................
            CdAardId = ConvertToInt32(Emp(70))          ' Aard arbeidsverhouding Idem
            ' Oude and Trcd both start as the Emp(70) code with 12 mapped to 15. Only Oude is
            ' later forced to 15 for an unlisted code, so Trcd keeps the original code for the
            ' checks further down.
            Oude = IntegerToString(CdAardId)
            If Oude = "12" Then Oude = "15"
            Trcd = IntegerToString(CdAardId)
            If Trcd = "12" Then Trcd = "15"

            ' 26-10-2019: Nieuwe verplichte codes.
            Fase = 581
            ' Fout starts at 1 and is cleared when the code matches any listed value. The Oude and
            ' Trcd tests are equivalent here because both still hold the same text.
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
            If Oude = "31" Then Fout = 0 ' Nieuw
            If Oude = "32" Then Fout = 0 ' Nieuw
            If Oude = "33" Then Fout = 0 ' Nieuw
            If Oude = "34" Then Fout = 0 ' Nieuw
            If Oude = "35" Then Fout = 0 ' Nieuw
            If Oude = "36" Then Fout = 0 ' Nieuw
            If Oude = "37" Then Fout = 0 ' Nieuw
            If Oude = "38" Then Fout = 0 ' Nieuw
            If Oude = "39" Then Fout = 0
            If Oude = "40" Then Fout = 0
            If Oude = "42" Then Fout = 0 ' Nieuw
            If Oude = "43" Then Fout = 0 ' Nieuw
            If Oude = "44" Then Fout = 0 ' Nieuw
            If Oude = "45" Then Fout = 0 ' Nieuw
            If Oude = "46" Then Fout = 0 ' Nieuw
            If Oude = "50" Then Fout = 0 ' Nieuw
            If Trcd = "52" Then Fout = 0 ' Nieuw
            If Trcd = "54" Then Fout = 0 ' Nieuw
            If Trcd = "55" Then Fout = 0 ' Nieuw
            If Trcd = "56" Then Fout = 0 ' Nieuw
            If Trcd = "57" Then Fout = 0 ' Nieuw
            If Trcd = "58" Then Fout = 0 ' Nieuw
            If Trcd = "59" Then Fout = 0 ' Nieuw
            If Trcd = "60" Then Fout = 0 ' Nieuw
            If Trcd = "61" Then Fout = 0 ' Nieuw
            If Trcd = "62" Then Fout = 0 ' Nieuw
            If Trcd = "63" Then Fout = 0 ' Nieuw

            Fase = 56
            If Fout = 1 Then
                ' Any code not in the list, including an empty or zero code, is written as SrtIV
                ' 15.
                Oude = "15"
                Fout = 0
            End If

            Fase = 571
            If Oude = "17" Or Oude = "21" Or Oude = "22" Or Oude = "23" Or Oude = "24" Or Oude = "31" Or Oude = "32" Or Oude = "33" Or Oude = "34" Or Oude = "35" Or Oude = "36" Or Oude = "37" Or Oude = "38" Or Oude = "39" Or Oude = "40" Or Oude = "42" Or Oude = "43" Or Oude = "45" Or Oude = "46" Or Oude = "50" Or Oude = "52" Then
                ' Conditie1512 and Conditie1513 are set together from one code list. Conditie1514
                ' uses the same list minus 17. In this routine only Conditie1512 is read, to
                ' suppress CdAard.
                Conditie1512 = True
                Conditie1513 = True
            Else
                Conditie1512 = False
                Conditie1513 = False
            End If

            Fase = 572
            If Oude = "21" Or Oude = "22" Or Oude = "23" Or Oude = "24" Or Oude = "31" Or Oude = "32" Or Oude = "33" Or Oude = "34" Or Oude = "35" Or Oude = "36" Or Oude = "37" Or Oude = "38" Or Oude = "39" Or Oude = "40" Or Oude = "42" Or Oude = "43" Or Oude = "45" Or Oude = "46" Or Oude = "50" Or Oude = "52" Then
                Conditie1514 = True
            Else
                Conditie1514 = False
            End If

            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            ' SrtIV holds the validated code, which can differ from Trcd when an unlisted code
            ' fell back to 15.
            X = X + "<" + "SrtIV" + ">" + Oude + "</" + "SrtIV" + ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            '..............................................................................
            ' Regel 4 Code aard arbeidsverhouding
            '..............................................................................
            Fase = 58
            ' CdAardArbVerh stays "0" when Conditie1512 is set. That also rules out FsIndFZ,
            ' IndOprov and IndPubAanOnbepTd, which require specific non-zero values.
            CdAardArbVerh = "0"
            If Conditie1512 = False Then
                CdAardArbVerh = AardArbeidsverhouding(Emp(40))
                ' A two-character code with a leading zero is shortened, for example "01" becomes
                ' "1".
                If CdAardArbVerh.Length = 2 AndAlso CdAardArbVerh.Substring(0, 1) = "0" Then CdAardArbVerh = CdAardArbVerh.Substring(1)
                ' 2020 Mogelijk Aard arbeidsverhouding in loon overnemen.
                Oude = AardArbeidsverhouding(DivCod(1, employeeNo, Gtv).Substring(28, 2))
                ' The code at characters 29–30 (zero-based offset 28) of the period string
                ' overrides the employee's code when it is non-blank and differs numerically. "01"
                ' and "1" count as equal through Val.
                If Val(Oude) <> Val(CdAardArbVerh) And Oude.Trim <> "" Then
                    CdAardArbVerh = Oude    ' We nemen die over
                    LL.Items.Add(EmpDex(EmpT) + " Code Aard arbeidsverhouding in boeking wijkt af en wordt meegenomen.")
                End If

                Fase = 60
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "CdAard" + ">" + CdAardArbVerh + "</" + "CdAard" + ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 62
            ' CdAardId is reused for the insurance-obligation value. Values 1, 2, 4 and 5 map to
            ' A, B, D and E; any other value, including 3 and 0, maps to the X marker, and then no
            ' CdInvlVpl element is written.
            CdAardId = sociaalInformatie.invloedVerzekeringsPlicht
            Oude = ""
            If CdAardId = 1 Then
                Oude = "A"
            ElseIf CdAardId = 2 Then
                Oude = "B"
            ElseIf CdAardId = 4 Then
                Oude = "D"
            ElseIf CdAardId = 5 Then
                Oude = "E"
            Else
                Oude = "X"
            End If
            Fase = 64
            If Oude <> "X" Then
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "CdInvlVpl" + ">" + Oude + "</" + "CdInvlVpl" + ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 66
            '------------------ Beide soorten finaliteit wnp --------------------
            Fase = 68

            Dim FasenIndelingFzDaba As Integer = 0
            ' FsIndFZ is written only for code "11" and only when IVIDatumEinde is False.
            If CdAardArbVerh = "11" And Not IVIDatumEinde Then
                ' bij einde uit dienst ook bij 2022
                Dim FasenIndelingFz As Integer = ConvertToInt32(Emp(42))
                FasenIndelingFzDaba = 0
                ' The phase number in Emp(42) is translated through a fixed table; for example, 6
                ' becomes 17 and 12 becomes 43. Values of 0 or less, values above 12, and
                ' non-numeric values all give 0.
                If FasenIndelingFz <= 0 Then FasenIndelingFzDaba = 0
                If FasenIndelingFz = 1 Then FasenIndelingFzDaba = 1
                If FasenIndelingFz = 2 Then FasenIndelingFzDaba = 3
                If FasenIndelingFz = 3 Then FasenIndelingFzDaba = 4
                If FasenIndelingFz = 4 Then FasenIndelingFzDaba = 5
                If FasenIndelingFz = 5 Then FasenIndelingFzDaba = 6
                If FasenIndelingFz = 6 Then FasenIndelingFzDaba = 17
                If FasenIndelingFz = 7 Then FasenIndelingFzDaba = 18
                If FasenIndelingFz = 8 Then FasenIndelingFzDaba = 19
                If FasenIndelingFz = 9 Then FasenIndelingFzDaba = 38
                If FasenIndelingFz = 10 Then FasenIndelingFzDaba = 40
                If FasenIndelingFz = 11 Then FasenIndelingFzDaba = 41
                If FasenIndelingFz = 12 Then FasenIndelingFzDaba = 43
                Oude = IntegerToString(FasenIndelingFzDaba)
                ' A result of 0 is fatal, yet the element is still written below with value 0.
                If Val(Oude) = 0 Then
                    LTe = "FATAAL. CODE Fase Indeling F&Z is 0.  "
                    LTe += "Vul bij werknemer deze waarde in. DIT BETEKENT DAT U OOK DE BOEKING DIENT TE VERVANGEN."
                    FataalFout = True
                    Pft = Pft + 1
                    If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                End If
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "FsIndFZ" + ">" + Oude + "</" + "FsIndFZ" + ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            Fase = 72
            Dim CodeCao As String = Trim(Emp(45))
            ' Text after a dash is cut off along with the character before it. For example, "1234
            ' - Bouw" has its dash at position 6 and keeps the first 4 characters, giving "1234".
            lI = InStr(CodeCao, "-")
            If lI > 2 Then CodeCao = Microsoft.VisualBasic.Left(CodeCao, lI - 2)
            If CodeCao.Length = 0 Then CodeCao = "9999"
            If CodeCao <> "9999" Then
                lI = 0
                Fout = 1
                ' Cao(1) to Cao(CaoLaatste) is searched for an entry that starts with the code;
                ' the first prefix match accepts it. With CaoLaatste 0 or less, no entry is
                ' checked and the code is rejected.
                While lI < CaoLaatste
                    lI = lI + 1
                    If Microsoft.VisualBasic.Left(Cao(lI), Len(CodeCao)) = CodeCao Then
                        Fout = 0
                        Exit While
                    End If
                End While
                ' An unknown CAO code only causes a warning and is replaced by 9999; it does not
                ' set FataalFout.
                If Fout = 1 Then
                    LTe = "WAARSCHUWING: Code CAO bestaat niet (meer). Gezet op 9999."
                    Pft = Pft + 1
                    If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    CodeCao = "9999"
                End If
            End If
            If UitvoerderKorteNaam = "PZW" Then
                ' This check uses the raw Emp(70) code, so 12 is not treated as 15 here. It tests
                ' the untrimmed-then-trimmed Emp(45) rather than CodeCao, so a blank field is
                ' fatal even though 9999 is written.
                CdAardId = ConvertToInt32(Emp(70))      ' 20220916 wnp
                Oude = IntegerToString(CdAardId)
                If Oude = "11" Or Oude = "13" Or Oude = "15" Or Oude = "17" Or Oude = "18" Then
                    If Trim(Emp(45)) = "" Then
                        LTe = "FATAAL: CAO code is niet gevuld. Hierop wordt vanaf medio 2019 afgekeurd. Ga naar Wg > Diversen of Werknemer > Sociaal. "
                        LL.Items.Add(LTe)
                        FataalFout = True
                        Pft = Pft + 1
                        If Pft <= 100 Then PrFouten(Pft) = EmpDex(EmpT) + "  " + LTe
                    End If
                End If

            End If
            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<" + "CAO" + ">" + CodeCao + "</" + "CAO" + ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            '..............................................................................
            ' Regel 7 Indicatie inkomstenverhouding betreft arbeidsverhouding zonder VDR
            '..............................................................................
            ' 2020 Sinds ongeveer medio 2019 voor jareinden waar code in moet.  (Sept. 2020)
            If Trcd = "11" Or Trcd = "13" Or Trcd = "15" Or Trcd = "54" Or Trcd = "62" Then
                ' Character 31 of the period string decides the flag: "0" gives J, and anything
                ' else, including a missing character, gives N.
                Oude = "N"
                If Mid(DivCod(1, employeeNo, Gtv), 31, 1) = "0" Then Oude = "J"
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "IndArbovOnbepTd" + ">" + Oude + "</" + "IndArbovOnbepTd" + ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If


            ' 20210301 Dit was niet ok. Je kan niet alleen kijken naar 11 en SrtIV.
            ' Alleen voor 11 en, 13, 15, 54, 62
            Fase = 5711
            ' IndOprov requires both a qualifying Trcd and CdAardArbVerh with numeric value 1, 10,
            ' 11, 82 or 83. The flag itself comes from character 33, where "1" gives J.
            Dim Hb As Boolean = False
            If Trcd = "11" Or Trcd = "13" Or Trcd = "15" Or Trcd = "54" Or Trcd = "62" Then
                If Val(CdAardArbVerh) = 1 Or Val(CdAardArbVerh) = 10 Or Val(CdAardArbVerh) = 11 Or Val(CdAardArbVerh) = 82 Or Val(CdAardArbVerh) = 83 Then
                    Hb = True
                End If
            End If
            If Hb Then

                Oude = "N"
                If Mid(DivCod(1, employeeNo, Gtv), 33, 1) = "1" Then Oude = "J"
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "IndOprov" + ">" + Oude + "</" + "IndOprov" + ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If

            ' 20220918 Wnp export; begin toevoeging
            Fase = 5782
            ' This reads the same character 31 as IndArbovOnbepTd. It applies only from year 2021
            ' and only for CdAardArbVerh 18.
            If ditJaar >= 2021 Then
                If Trcd = "11" Or Trcd = "13" Or Trcd = "15" Then
                    If Val(CdAardArbVerh) = 18 Then
                        Oude = "N"
                        If Mid(DivCod(1, employeeNo, Gtv), 31, 1) = "0" Then Oude = "J"
                        X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                        X = X + "<" + "IndPubAanOnbepTd" + ">" + Oude + "</" + "IndPubAanOnbepTd" + ">"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If
                End If
            End If
            ' 20220918 Wnp export; toevoeging

            '..............................................................................
            ' Regel 8 Loonbelastingtabel
            '..............................................................................
            Fase = 70
            ' LbTab is written unconditionally as characters 2 to 4 of the period string.
            Dim LbTab As String = Mid(DivCod(1, employeeNo, Gtv), 2, 3)
            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<" + "LbTab" + ">" + LbTab + "</" + "LbTab" + ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            '..............................................................................
            ' Regel5 : FunctieOmschrijving 
            '..............................................................................
            Fase = 733
            ' FuncOms is written only when Emp(13) is non-blank. The whole line, tags included, is
            ' passed through TekenCheck with 100.
            If Emp(13).Trim <> "" Then
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "FuncOms" + ">" + Emp(13).Trim + "</" + "FuncOms" + ">"
                X = TekenCheck(X, 100)
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            End If


            '..............................................................................
            ' Regel 9 LoonIndicatie ( Wnp : technisch wordt dit Cd-incidenteel-verminderingen genoemd. )
            '..............................................................................
            Fase = 107
            ' A "-" at character 9 suppresses CdIncInkVerm; any other character is written as is.
            If Mid(DivCod(1, employeeNo, Gtv), 9, 1) <> "-" Then
                Oude = Mid(DivCod(1, employeeNo, Gtv), 9, 1)
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "CdIncInkVerm" + ">" + Oude + "</" + "CdIncInkVerm" + ">"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
            Else
                Oude = ""
            End If

            '..............................................................................
            ' Regel 10 Normaal aantal uren per week. 
            '..............................................................................
            Fase = 104
            Dim AntalNormUren As Double
            ' The norm hours fall back from WG(18) to AantUNormWk and then to 40. This guarantees
            ' a non-zero divisor for PtPerc below.
            AntalNormUren = Val(WG(18))
            If AntalNormUren = 0 Then AntalNormUren = AantUNormWk(employeeNo, Gtv)
            If AntalNormUren = 0 Then AntalNormUren = 40
            Oude = CStr(AntalNormUren)
            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X = X + "<" + "AantUNormWk" + ">" + Mooigetal(Val(Oude)) + "</" + "AantUNormWk" + ">"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            ' ffGrafUren keeps the norm hours as the cap for contract hours in the graphic sector.
            ffGrafUren = Val(Oude)

            '..............................................................................
            ' Regel 11 Aantal contract uren per week.  Percentage.
            '..............................................................................
            Fase = 105
            ' Exactly one of AantUCntrWk or PtPerc is built into X here and written together by
            ' the shared WriteLine after the PtPerc block. RtwUren True selects PtPerc.
            Dim RtwUren As Boolean = False
            If olpInformatie.verbijzonderingIkvCode.Trim = "WIA" Then
                '26 juli 2024: Alleen AantUCntrWk opgeven, IndRtwUren niet meer mtz AntalIKV <> 2.
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X += "<" + "AantUCntrWk" + ">" + "0" + "</" + "AantUCntrWk" + ">"

            ElseIf sociaalInformatie.invloedVerzekeringsPlicht = 4 Or sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
                'wnp 2025
                '26 juli 2024: Alleen AantUCntrWk opgeven, IndRtwUren niet meer mtz AntalIKV <> 2.
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X += "<" + "AantUCntrWk" + ">" + "0" + "</" + "AantUCntrWk" + ">"
                RtwUren = False

            ElseIf (ArbDuur(employeeNo, Gtv) > 0) Then
                ' With SectorGrafi, contract hours above the norm are capped. For example, 42 with
                ' a norm of 38 is written as 38.
                Getal = ArbDuur(employeeNo, Gtv)
                If SectorGrafi Then
                    If Getal > ffGrafUren Then Getal = ffGrafUren
                End If
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "AantUCntrWk" + ">" + Mooigetal(Getal) + "</" + "AantUCntrWk" + ">"
                RtwUren = False

            ElseIf (GewerkteUren(employeeNo, Gtv) = 0) Then    ' Alleen als geen uren gewerkt zijn.
                ' This branch is reached only when ArbDuur is 0 or less and no hours were worked;
                ' it writes the WG(18) value, capped the same way.
                Getal = Val(WG(18))
                If SectorGrafi Then
                    If Getal > ffGrafUren Then Getal = ffGrafUren
                End If
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "AantUCntrWk" + ">" + Mooigetal(Getal) + "</" + "AantUCntrWk" + ">"
                RtwUren = False
            Else
                ' Worked hours without a contract duration lead to a part-time percentage instead
                ' of contract hours.
                RtwUren = True
            End If

            '..............................................................................
            ' Regel 12 Deeltijdpercentage
            '..............................................................................
            Fase = 106
            If RtwUren Then
                ' Contracturen per tijdvak.
                Dim AantalContractUrenPerTijdvak As Double
                If Val(TijdvakcodeDezeAangifte) < 13 Then
                    ' Worked hours are converted to weekly hours using 261 days per year and 5
                    ' days per week, with the factor chosen by period code. For a code below 13,
                    ' 160 hours give 160 × 12 / 261 × 5 ≈ 36.78.
                    AantalContractUrenPerTijdvak = GewerkteUren(employeeNo, Gtv) * 12 / 261 * 5

                ElseIf Val(TijdvakcodeDezeAangifte) < 55 Then
                    AantalContractUrenPerTijdvak = GewerkteUren(employeeNo, Gtv) / 4

                ElseIf Val(TijdvakcodeDezeAangifte) = 90 Then       ' 20191115 Hier nu, denk vanaf 1-1-2020, vermenigvuldigen >< delen.
                    AantalContractUrenPerTijdvak = GewerkteUren(employeeNo, Gtv) / 261 * 5

                Else
                    AantalContractUrenPerTijdvak = GewerkteUren(employeeNo, Gtv) * 2 / 261 * 5
                End If
                ' Betreft arbeidsduur voor percentage van Cao-norm.        
                Dim PercentageContractuur As Double = AfrondXDec(AantalContractUrenPerTijdvak * 100 / AntalNormUren, 2)

                Fase = 609
                ' The percentage is weekly hours over the norm, passed to AfrondXDec with 2. For
                ' example, 36.78 over a norm of 40 gives 91.95.
                X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                X = X + "<" + "PtPerc" + ">" + Mooigetal(PercentageContractuur) + "</" + "PtPerc" + ">"
            End If
            ' This single write outputs whichever element X was set to in the contract-hours or
            ' percentage step.
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            '..............................................................................
            ' Regel 14 Code verbijzondering IKV
            '..............................................................................
            Fase = 735
            ' The CdVerbIkv element is never written for PGB.
            If UitvoerderKorteNaam <> "PGB" Then

                ' The code must be non-blank, not NVT in any letter case, and exactly 3 characters
                ' long before trimming; the trimmed value is what is written.
                If olpInformatie.verbijzonderingIkvCode.Trim <> "" And olpInformatie.verbijzonderingIkvCode.ToUpper <> "NVT" And olpInformatie.verbijzonderingIkvCode.Length = 3 Then
                    Fase = 7161
                    X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
                    ' 20210527 Sinds PZW 1.02.17
                    X = X + "<CdVerbIkv>" + olpInformatie.verbijzonderingIkvCode.Trim + "</CdVerbIkv>"
                    Fase = 7162
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If


            End If

            '..............................................................................
            ' Regel 16 Indicatie Genuanceerd Regime
            '..............................................................................
            Fase = 745

            Dim indGenRegPrin As String
            indGenRegPrin = "N"

            Dim currentWgNummer As Integer = Gtv + 1
            ' The slip lookup uses period number Gtv + 1 together with the employer number and the
            ' employee number as text.
            Dim currentSlip As String = GetSlipValue(WgNr, employeeNo.ToString, currentWgNummer, 2, 7)

            If currentSlip.Length >= 23 Then

                ' The 23rd character (zero-based 22) equal to "1" gives J. A shorter slip or any
                ' other character leaves the default N.
                If currentSlip.Substring(22, 1) = "1" Then
                    indGenRegPrin = "J"
                Else
                    indGenRegPrin = "N"
                End If
            End If

            X = vbTab + vbTab + vbTab + vbTab + vbTab + vbTab
            X += $"<IndGenReg>{indGenRegPrin}</IndGenReg>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            '..............................................................................
            ' Regel 25 Eindtag
            '..............................................................................
            X = vbTab + vbTab + vbTab + vbTab + vbTab
            ' The closing tag is written only if every step above succeeded.
            X = X + "<" + "/" + "Inkomstenperiode" + ">"
            myStreamWriter.WriteLine(X)

        Catch ex As Exception
            ' An exception anywhere above ends the block early without its remaining elements or
            ' closing tag. ErModule names this routine before ErPres is called.
            ErModule = "UPA - FrmLog3 - UPAInkomstenperiode"
            ErPres()
        End Try

    End Sub


End Class
