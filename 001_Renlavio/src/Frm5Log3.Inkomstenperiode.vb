' Writes one <inkomstenperiode> element of a payroll declaration through the shared Writer, for
' employee index EN and period Gtv, taking its values from form-level arrays and settings such as
' SL, Emp, olpInformatie, instellingen and SectorID. The children are written in a fixed order:
' start and end date, the verbijzondering code, soort, CAO and beroep codes, deeltijdfactor,
' codeMeetelling, and the wage, hour and day figures. No check stops the output; a failed check
' lists a message in LL, sets FataalFout and is counted in Pft. The start and end just written are
' kept in VorigeIpDatumAanvang and VorigeIpDatumEinde, so the next call can check its start
' against them.
Imports C1.C1Pdf
Imports System.Data.OleDb
Imports System.DateTime
Imports SelnoDor.GeneralFunctions
Imports System.Reflection.Emit
Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form
#Region "Subroutines"

#Region "primaire sub's"
    ''' <summary>
    ''' Gtv picks the period column in the per-employee arrays. With Lege set, the end date comes
    ''' from LaTV(Gtv, 1) or Emp(19), and uren and dagen are written as 0. Vuller only forces
    ''' codeMeetelling to nee. AantalInDezePeriode matters only for the early exit.
    ''' </summary>
    Sub RenlavioRubriek7Inkomstenperiode(Gtv As Integer, Optional ErIsIetsAanTeLeveren As Boolean = True, Optional AantalInDezePeriode As Integer = 0, Optional Lege As Boolean = False, Optional Vuller As Boolean = False)
        Try
            ' When there is nothing to deliver and the period already holds at least one element,
            ' nothing is written, not even the opening tag.
            If (ErIsIetsAanTeLeveren = False And AantalInDezePeriode >= 1) Then
                Oude = ""
                Exit Sub
            End If
            DatEersteDag = ""
            ' Ct is reset so that under keuzeMenu 81, where no beroep code is read, the
            ' codeMeetelling rules below see 0 rather than a value left from an earlier call.
            Ct = 0
            ' The opening tag goes out before any check, so a fatal finding below still leaves an
            ' element in the output.
            Writer.WriteLine(Tabs(4) & "<inkomstenperiode>")

            ' Both values are parsed as yyyy-MM-dd further on, so this text comparison follows
            ' date order. A start of employment after the period start is fatal, but the element
            ' is still written.
            If DatumAanvangInkVerhoudingEmp(EN, Gtv) > DatumAanvangInkomstenPeriode(EN, Gtv) Then
                Oude = ""
                LTe = "FATAAL: Datum aanvang Inkomstenverhouding is " & DatumAanvangInkVerhoudingEmp(EN, Gtv)
                LL.Items.Add(LTe)
                LTe = "Datum aanvang Inkomstenperiode is " & DatumAanvangInkomstenPeriode(EN, Gtv)
                LL.Items.Add(LTe)
                LTe = "Vermoedelijk is de datum in dienst in de boeking anders dan bij Werknemer. "
                LL.Items.Add(LTe)
                ' This pattern recurs throughout: FataalFout marks the run as failed, Pft counts
                ' every message, and only the first 20 are kept in PrFouten next to the employee's
                ' EmpDex entry.
                FataalFout = True
                Pft = Pft + 1
                If Pft <= 20 Then
                    PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                End If
                Refresh()
            End If
            ' Fase is raised as each step begins, so when an exception reaches the Catch block its
            ' value shows the last step that was started.
            Fase = 4

            Dim ja As Integer
            ja = 0
            ' ParseExact throws if the stored text is not exactly yyyy-MM-dd; that exception ends
            ' the method in the Catch block with the element left open.
            Dim df As DateTime = DateTime.ParseExact(DatumAanvangInkomstenPeriode(EN, Gtv), "yyyy-MM-dd", Nothing)
            Dim dfx As Integer
            If (ja = 0 Or AangifteTijdvak <> 0) Then
                dfx = 0
            ElseIf (AangifteTijdvak = 0 And df.Year = 2023) Then
                dfx = 1
            Else
                dfx = 0
            End If
            df = df.AddDays(dfx)
            Dim dv As DateTime = DateTime.ParseExact(DatumAanvangInkVerhoudingEmp(EN, Gtv), "yyyy-MM-dd", Nothing)
            ' dc is 10 January of the period's year and bounds the window in which the start may
            ' be moved.
            Dim dc As DateTime = DateTime.ParseExact(df.Year.ToString & "-01-10", "yyyy-MM-dd", Nothing)
            ' With AangifteTijdvak 0, a start of employment from the period start up to 10 January
            ' of the same year becomes the period start; e.g. period 2024-01-01 and employment
            ' 2024-01-08 gives 2024-01-08. Otherwise a start on days 1 to 9 of January is pulled
            ' back to day 1 plus dfx.
            If AangifteTijdvak = 0 And df.Year = dv.Year And dv >= df And dv < dc Then
                df = dv
            Else
                If (df.Month = 1) And df.Day < 10 Then df = New DateTime(df.Year, 1, 1 + dfx)
            End If
            Dim DatAanvangPeriode As String = df.ToString("yyyy-MM-dd")
            Writer.WriteLine(Tabs(5) & "<datumAanvang>{0}</datumAanvang>", DatAanvangPeriode)
            CheckIso8859()

            Fase = 5
            'ophalen Inkomstenperiodegegevens
            IPDatumAanvang = DatEersteDag
            DatumEindVoorgaandeBoeking = ""
            Dim DatEindePeriode As String = ""
            ' For Lege the end is the period end from LaTV; Emp(19) replaces it when that is a
            ' date within DatAanvTv..DatEindTv, both bounds inclusive, as DateDiff in days is >= 0
            ' from the start and <= 0 from the end.
            If Lege Then
                DatEindePeriode = LaTV(Gtv, 1)
                If IsDatum(Emp(19)) Then
                    If DateDiff("d", CDatum(DatAanvTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) >= 0 And
                        DateDiff("d", CDatum(DatEindTv, "00/00/0000"), CDatum(Emp(19), "00/00/0000")) <= 0 Then
                        DatEindePeriode = Emp(19)
                    End If
                End If
            Else
                ' SL(1,3) is read as day-first: the last 4 characters are the year, characters 4-5
                ' the month and 1-2 the day, so 31/01/2024 becomes 2024-01-31 for
                ' DatumEindVoorgaandeBoeking.
                DatEindePeriode = SL(1, 3)
                DatumEindVoorgaandeBoeking = Strings.Right(SL(1, 3), 4) & "-" & Mid(SL(1, 3), 4, 2) & "-" & Strings.Left(SL(1, 3), 2)
                ' A DuitD date strictly after LaTV(Gtv, 0) and on or before the current end
                ' shortens the period to that date; a date outside that range is ignored.
                If IsDatum(DuitD(EN, Gtv)) Then
                    If CDatum(DuitD(EN, Gtv), "00/00/0000") > CDatum(LaTV(Gtv, 0), "00/00/0000") And
                        CDatum(DuitD(EN, Gtv), "00/00/0000") <= CDatum(DatEindePeriode, "00/00/0000") Then
                        DatEindePeriode = DuitD(EN, Gtv)
                    End If
                End If
            End If
            ' IPDatumEinde keeps the day-first form with dashes; the next line reorders it, e.g.
            ' 31/03/2024 becomes 31-03-2024 here and 2024-03-31 for the XML.
            DatEindePeriode = DatEindePeriode.Replace("/", "-")
            IPDatumEinde = DatEindePeriode
            DatEindePeriode = (Strings.Right(DatEindePeriode, 4) & "-" & Mid(DatEindePeriode, 4, 2) & "-" & Strings.Left(DatEindePeriode, 2))
            ' When VorigeIpDatumEinde is not a date this check is skipped. One finding here counts
            ' two messages in Pft.
            If IsDatum(VorigeIpDatumEinde) Then
                If CDatum(DatAanvangPeriode, "00/00/0000") < CDatum(VorigeIpDatumEinde, "00/00/0000") Then
                    LTe = "FATAAL: Datum begin Inkomstenperiode " & DatAanvangPeriode & " ligt voor datum einde vorige Inkomstenperiode " & VorigeIpDatumEinde
                    LL.Items.Add(LTe)
                    FataalFout = True
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If
                    LTe = "uitleg: Dit kan komen omdat u 2 boekingen in dezelfde periode gebruikt (dat mag niet van RENLAVIO) "
                    LL.Items.Add(LTe)
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If
                    Refresh()
                End If
            End If
            ' AEddAanvTijdv is the lower bound for the period start; a start before it is fatal.
            If IsDatum(AEddAanvTijdv) Then
                If CDatum(DatAanvangPeriode, "00/00/0000") < CDatum(AEddAanvTijdv, "00/00/0000") Then
                    LTe = "FATAAL: " & DatAanvangPeriode & " Datum begin Inkomstenperiode ligt voor datum aanvang tijdvak administratieve eenheid. "
                    LL.Items.Add(LTe)
                    FataalFout = True
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If
                    Refresh()
                End If
            End If
            ' Two specific late-December end dates of that year are written as the last day of
            ' that year instead.
            If DatEindePeriode = "2018-12-30" Or DatEindePeriode = "2018-12-29" Then DatEindePeriode = "2018-12-31"
            Fase = 711
            Writer.WriteLine(Tabs(5) & "<datumEinde>{0}</datumEinde>", DatEindePeriode)
            ' Saved after the checks, so the next call compares its start with this period and not
            ' an earlier one.
            VorigeIpDatumEinde = DatEindePeriode
            VorigeIpDatumAanvang = DatAanvangPeriode

            Fase = 712
            If (CDatum(IPDatumEinde, "00/00/0000") < CDatum(IPDatumAanvang, "00/00/0000")) Then
                LTe = "FATAAL: Datum einde boeking ligt voor datum aanvang. Controleer de boekingsdatums."
                LL.Items.Add(LTe)
                FataalFout = True
                Pft = Pft + 1
                If Pft <= 20 Then
                    PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                End If
                Refresh()
            End If
            Fase = 715
            ' The returned code is reused below: OPK and ZLF affect codeBeroep, and WNE, ULK, ZKG,
            ' DGA, BBL, LLR and UVL steer codeMeetelling.
            Dim Vbi As String = VerbiInkVerh(ErIsIetsAanTeLeveren)
            Writer.WriteLine(Tabs(5) & "<verbijzonderingInkomstenverhouding>{0}</verbijzonderingInkomstenverhouding>", Vbi)
            Fase = 717
            Dim Scr As Integer = ConvertToInt32(Emp(70))
            Oude = IntegerToString(Scr)
            Fase = 719
            ' Fout starts at 1 and is cleared by any listed code; an unlisted value, e.g. 99,
            ' falls back to 15 below.
            Fout = 1
            If Oude = "11" Then Fout = 0
            If Oude = "13" Then Fout = 0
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
            If Oude = "45" Then Fout = 0
            If Oude = "46" Then Fout = 0
            If Oude = "50" Then Fout = 0 ' + 07 03 2018
            If Oude = "50" Then Fout = 0
            If Oude = "52" Then Fout = 0
            If Oude = "53" Then Fout = 0
            If Oude = "54" Then Fout = 0
            If Oude = "55" Then Fout = 0
            If Oude = "56" Then Fout = 0
            If Oude = "57" Then Fout = 0
            If Oude = "58" Then Fout = 0
            If Oude = "59" Then Fout = 0
            If Oude = "60" Then Fout = 0
            If Oude = "61" Then Fout = 0
            If Oude = "62" Then Fout = 0
            If Oude = "63" Then Fout = 0
            Fase = 721
            ' Fout ends at 0 here in every case, which the beroep lookup below relies on when it
            ' skips its search.
            If Fout = 1 Then
                Oude = "15"
                Fout = 0
            End If

            If SectorID <> "018" Then
                Writer.WriteLine(Tabs(5) & "<soortInkomstenverhouding>{0}</soortInkomstenverhouding>", Oude)
            Else
                Writer.WriteLine(Tabs(5) & "<soortInkomstenverhouding>{0}</soortInkomstenverhouding>", Oude)
            End If
            If instellingen.keuzeMenu <> "81" Then ' behalve Uitkering
                Fase = 727
                Dim CaCo As String = ""
                ' Sector 018 always uses CAO code 0018 without reading olpInformatie.
                If SectorID = "018" Then
                    CaCo = "0018"
                Else
                    Oude = olpInformatie.caoCode
                    ' Codes are left-padded to four digits, e.g. 18 becomes 0018, before matching
                    ' the list; an unlisted code becomes 0099 with a warning that does not set
                    ' FataalFout.
                    While Oude.Length < 4
                        Oude = "0" & Oude ' VOORLOOPNULLEN
                    End While
                    If Not (Oude = "0001" Or
                               Oude = "0002" Or
                               Oude = "0003" Or
                               Oude = "0004" Or
                               Oude = "0005" Or
                               Oude = "0006" Or
                               Oude = "0009" Or
                               Oude = "0017" Or
                               Oude = "0099" Or
                               Oude = "0092" Or
                               Oude = "0093" Or
                               Oude = "0094" Or
                               Oude = "0018" Or
                               Oude = "0019") Then
                        Oude = "0099"
                        LL.Items.Add("Code Cao klopt niet: op 0099 gezet")
                    End If
                    CaCo = Oude
                End If

                Writer.WriteLine(Tabs(5) & "<codeCAO>{0}</codeCAO>", CaCo)
                Fase = 733
                Dim Bc As String = ""
                Dim V138018 As Boolean = False
                ' CAO codes 0018 and 0019 use a fixed beroep range instead of the BBc table.
                If CaCo = "0018" Or CaCo = "0019" Then V138018 = True

                If V138018 Then
                    Ct = ConvertToInt32(olpInformatie.beroepenCode)
                    ' Accepted are 690 and 600 through 681 inclusive; anything else is fatal. With
                    ' Vbi OPK the written code is 690 whatever was entered.
                    If Val(olpInformatie.beroepenCode) <> 690 AndAlso (Val(olpInformatie.beroepenCode) < 600 Or Val(olpInformatie.beroepenCode) > 681) Then
                        LTe = "FATAAL: Code beroep =" & Ct.ToString & " maar moet zijn van 600 tm 681."
                        LL.Items.Add(LTe)
                        FataalFout = True
                        Pft = Pft + 1
                        If Pft <= 20 Then
                            PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                        End If
                        Refresh()
                    End If
                    If Vbi = "OPK" Then
                        Bc = "690"
                    Else
                        Bc = olpInformatie.beroepenCode.ToString
                    End If
                Else
                    Ct = ConvertToInt32(olpInformatie.beroepenCode)
                    Fase = 736
                    ' A beroep code of zero or less skips the lookup; Fout is then still 0, so the
                    ' code is written as is without a message.
                    If Not Ct <= 0 Then
                        Fout = 1
                        Dim J As Integer = 0
                        ' BBc is searched from row 1 to BBcLaatste, matching when column 2 equals
                        ' the CAO code and column 0 the beroep code, both compared as numbers so
                        ' 0018 matches 18.
                        While J < BBcLaatste
                            J = J + 1
                            If Val(BBc(J, 2)) = Val(CaCo) And Ct = Val(BBc(J, 0)) Then
                                Fout = 0
                                Exit While
                            End If
                        End While
                    End If
                    If Fout = 0 Then
                        ' With Vbi ZLF only 693 and 694 are accepted; another code is fatal but
                        ' still written.
                        If Vbi = "ZLF" Then
                            If Not (Ct.ToString = "693" Or Ct.ToString = "694") Then
                                LTe = "FATAAL: 129 Code beroep = " & Ct.ToString & " combineert niet met Code Verbijzondering Inkomstenverhouding."
                                LL.Items.Add(LTe)
                                FataalFout = True
                                Pft = Pft + 1
                                If Pft <= 20 Then
                                    PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                                End If
                                Refresh()
                            End If
                        End If
                        Bc = Ct.ToString
                    Else
                        ' When no row matches, Bc stays empty, so codeBeroep is written as an
                        ' empty element.
                        LTe = "FATAAL: Code beroep = " & Ct.ToString & " combineert niet met Caocode " & CaCo & "."
                        LL.Items.Add(LTe)
                        FataalFout = True
                        Pft = Pft + 1
                        If Pft <= 20 Then
                            PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                        End If
                        Refresh()
                    End If
                End If
                Writer.WriteLine(Tabs(5) & "<codeBeroep>{0}</codeBeroep>", Bc)
            End If
            Fase = 741
            ' In the Week case the factor comes from SL(15,3). For VAD it is scaled by 100/90,
            ' e.g. 0.9 becomes 1, and the scaled value is also stored in DeeltijdSl153(EN, TN).
            If SL(2, 3) = "Week" Then
                If ErIsIetsAanTeLeveren = False Then
                    Oude = "0"
                ElseIf Val(SL(15, 3)) = 0 Then
                    Oude = "0"
                Else
                    Dim SldeeltijdVTW As Double = 0
                    If SL(10, 10) = "VAD" Then
                        DeeltijdSl153(EN, TN) = DoubleToString(Val(SL(15, 3)) * 100 / 90)
                        SldeeltijdVTW = Val(SL(15, 3)) * 100 / 90
                    Else
                        SldeeltijdVTW = Val(SL(15, 3))
                    End If
                    ' Rounded to 4 decimals; the replace turns a comma decimal separator into the
                    ' dot the XML needs.
                    Oude = AfrondXDec(SldeeltijdVTW, 4).ToString  'secupdec
                    Oude = Oude.Replace(",", ".")
                End If
            Else
                ' Outside the Week case the factor is read from DeeltijdSl153(EN, Gtv); only this
                ' branch reports a negative value, which is still written, and zeroes the factor
                ' for Lege.
                If ErIsIetsAanTeLeveren = False Then
                    Oude = "0"
                ElseIf DeeltijdSl153(EN, Gtv) = Nothing Then
                    Oude = "0"
                ElseIf Val(DeeltijdSl153(EN, Gtv)) = 0 Then
                    Oude = "0"
                Else
                    Oude = AfrondXDec(Val(DeeltijdSl153(EN, Gtv)), 4).ToString  'secupdec
                    Oude = Oude.Replace(",", ".")
                End If
                If Val(Oude) < 0 Then
                    LTe = "FATAAL: Deeltijdfactor = negatief " & Oude
                    LL.Items.Add(LTe)
                    FataalFout = True
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If
                    Refresh()
                End If

                If Lege Then Oude = "0"
            End If
            If instellingen.keuzeMenu = "64" Then
                ' Under keuzeMenu 64 the factor is capped at 1.
                If Val(Oude) > 1 Then Oude = "1"
            End If
            Writer.WriteLine(Tabs(5) & "<deeltijdfactor>{0}</deeltijdfactor>", Oude)

            Fase = 743
            If (ErIsIetsAanTeLeveren = False And Val(Oude) > 0) Then
                LTe = "FATAAL: Deeltijdfactor =" & Oude & " maar er is niets aan te leveren."
                LL.Items.Add(LTe)
                FataalFout = True
                Pft = Pft + 1
                If Pft <= 20 Then
                    PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                End If
                Refresh()
            End If
            Fase = 745

            ' The rules run in order and a later one overrides an earlier one: beroep 900, 901,
            ' 902 or 910 give nee, but outside sector 018 a Vbi of WNE, ULK, ZKG, DGA or BBL turns
            ' it back to ja; e.g. Ct 900 with WNE ends as ja.
            CodeMeetelling = "ja"
            If Ct = 900 Or Ct = 901 Or Ct = 902 Or Ct = 910 Then
                CodeMeetelling = "nee"
            End If
            If SectorID = "018" Then
                If Vbi = "WNE" Or Vbi = "ZKG" Or Vbi = "LLR" Then
                    CodeMeetelling = "ja"
                ElseIf Vbi = "UVL" Then
                    CodeMeetelling = "nee"
                End If
            Else
                If Vbi = "WNE" Or Vbi = "ULK" Or Vbi = "ZKG" Or Vbi = "DGA" Or Vbi = "BBL" Then
                    CodeMeetelling = "ja"
                End If
            End If
            ' With nothing to deliver the codes no longer matter: ja under keuzeMenu 81, nee
            ' otherwise. Vuller, and Lege outside keuzeMenu 81, then force nee.
            If (ErIsIetsAanTeLeveren = False) Then
                If instellingen.keuzeMenu = "81" Then
                    CodeMeetelling = "ja"
                Else
                    CodeMeetelling = "nee"
                End If

            End If
            If Vuller Then CodeMeetelling = "nee"

            If Lege = True And instellingen.keuzeMenu <> "81" Then CodeMeetelling = "nee"
            Writer.WriteLine(Tabs(5) & "<codeMeetelling>{0}</codeMeetelling>", CodeMeetelling)

            If instellingen.keuzeMenu <> "81" Then ' Behalve bij uitkering
                If SectorID <> "018" Then
                    Fase = 748
                    ' A negative uurloon is written as 0 without a fatal message, unlike uren
                    ' below.
                    If ErIsIetsAanTeLeveren = False Then
                        Oude = "0"
                    ElseIf SL(18, 1) = Nothing Then
                        Oude = "0"
                    ElseIf Val(SL(18, 1)) = 0 Then
                        Oude = "0"
                    Else
                        Oude = SL(18, 1)
                        If Val(SL(18, 1)) < 0 Then Oude = "0"
                    End If
                    Writer.WriteLine(Tabs(5) & "<brutoUurloon>{0}</brutoUurloon>", Oude)
                End If


                Fase = 751
                ' Sector 018 reads uren from SL(5,4), others from SL(15,2); for VAD the hours are
                ' scaled by 100/90 and rounded to 2 decimals, e.g. 36 becomes 40.
                If SectorID = "018" Then
                    If ErIsIetsAanTeLeveren = False Then
                        Oude = "0"
                    ElseIf SL(5, 4) = Nothing Then
                        Oude = "0"
                    ElseIf Val(SL(5, 4)) = 0 Then
                        Oude = "0"
                    Else
                        Oude = SL(5, 4)
                    End If
                Else
                    If ErIsIetsAanTeLeveren = False Then
                        Oude = "0"
                    ElseIf SL(15, 2) = Nothing Then
                        Oude = "0"
                    ElseIf Val(SL(15, 2)) = 0 Then
                        Oude = "0"
                    Else
                        Oude = SL(15, 2)
                    End If
                    If (SL(10, 10) = "VAD" And Val(Oude) > 0) Then
                        Oude = DoubleToString(AfrondXDec(Val(SL(15, 2)) * 100 / 90, 2))
                    End If
                End If
                ' A negative hour count is fatal; with Lege set it is still reported but then
                ' written as 0.
                If Val(Oude) < 0 Then
                    LTe = "FATAAL: Uren = negatief " & Oude
                    LL.Items.Add(LTe)
                    FataalFout = True
                    Pft = Pft + 1
                    If Pft <= 20 Then
                        PrFouten(Pft) = EmpDex(EmpT) & "  " & LTe
                    End If
                    Refresh()
                End If
                If Lege Then Oude = "0"
                Writer.WriteLine(Tabs(5) & "<uren>{0}</uren>", Oude)

                Fase = 753
                ' dagen is written only outside sector 018 and, like uren, comes out as 0 for
                ' Lege.
                If SectorID <> "018" Then
                    Fase = 754
                    If ErIsIetsAanTeLeveren = False Then
                        Oude = "0"
                    ElseIf SL(3, 3) = Nothing Then
                        Oude = "0"
                    ElseIf Val(SL(3, 3)) = 0 Then
                        Oude = "0"
                    Else
                        Oude = SL(3, 3)
                    End If
                    If Lege Then Oude = "0"
                    Writer.WriteLine(Tabs(5) & "<dagen>{0}</dagen>", Oude)
                End If
            End If

            If EN = 11 Then Fase = 123
            ' Under keuzeMenu 81 the pension element always follows; otherwise only when there is
            ' something to deliver and Lege is not set.
            If instellingen.keuzeMenu = "81" Then
                RenlavioPensVerzVerhouding(Gtv)
            Else
                If ErIsIetsAanTeLeveren = True And Not Lege Then
                    RenlavioPensVerzVerhouding(Gtv)
                End If
            End If

            ' Only with Lege is the element closed here; in every other case the method returns
            ' with <inkomstenperiode> still open, so output written after it must close it.
            If Lege Then Writer.WriteLine(Tabs(4) & "</inkomstenperiode>")

        Catch ex As Exception
            ' The exception is reported through ErModule and ErPres and not rethrown, so the
            ' caller carries on with whatever part of the element was written.
            ErModule = "APGolp - FrmLog3 - Sub RenlavioRubriek7Inkomstenperiode"
            ErPres()
        End Try
    End Sub

#End Region '# primair
#End Region ' #Subroutines
End Class
