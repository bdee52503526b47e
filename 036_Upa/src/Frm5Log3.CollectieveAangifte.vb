' Writes parts of a tab-indented XML declaration file through the shared myStreamWriter, building
' each line in the shared X before writing it. DoeEmpSector writes an employee's sector period,
' UPAIntrekkingen writes one withdrawal element per HInw row, UpaCollectieveAangifte writes
' per-product totals, and VerbiInkVerh picks a three-letter code for the caller to use. Each
' method nests its elements at a fixed number of tabs, so it has to be called while the writer
' sits at the matching depth of the surrounding document. Fase is set to step numbers as the code
' runs, and every failure is passed to ErPres with ErModule naming the method.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-product totals indexed by product number, read in this file only by
    ''' UpaCollectieveAangifte for indexes 1 to PCodelaatste, where they decide whether a product
    ''' gets a TotaalRegelingen block and supply its amounts; index 0 is not read here.
    ''' </summary>
    Dim PaProdloonTot(200) As Double
    Dim PaGrondslagTot(200) As Double
    Dim PaUrenTot(200) As Double

    ''' <summary>
    ''' Writes nothing unless at least one of characters 5, 6 or 7 of the employee's DivCod entry
    ''' for period Gtv is "J". The start date is Emp(14) when it falls inside LaTV(Gtv, 0) to
    ''' LaTV(Gtv, 1), otherwise the period start. The end date is Emp(19) when valid and within
    ''' range, otherwise the period end.
    ''' </summary>
    Public Sub DoeEmpSector(Gtv As Integer)
        Try
            Fase = 771

            Dim wrs As Boolean = False
            If Mid(DivCod(1, employeeNo, Gtv), 5, 1) = "J" Or
                    Mid(DivCod(1, employeeNo, Gtv), 6, 1) = "J" Or
                    Mid(DivCod(1, employeeNo, Gtv), 7, 1) = "J" Then wrs = True
            If wrs Then
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<Sector>"
                myStreamWriter.WriteLine(X)

                Fase = 6
                Dim dze As Boolean = True
                dze = True
                ' DateDiff("d", a, b) is b minus a, so a positive result means Emp(14) lies before
                ' the period start. For example, ten days early gives 10, and the period start is
                ' used instead.
                Getal = DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(LaTV(Gtv, 0), "00/00/0000"))
                If Getal > 0 Then dze = False
                If dze Then
                    ' A negative result here means Emp(14) lies after the period end, which also
                    ' falls back to the period start.
                    Getal = DateDiff("d", CDatum(Emp(14), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
                    If Getal < 0 Then dze = False
                End If
                Dim DAT As String
                If dze Then
                    Oude = ConvDdNaarXml(Emp(14))
                    DAT = Emp(14)
                Else
                    Oude = ConvDdNaarXml(LaTV(Gtv, 0))
                    DAT = LaTV(Gtv, 0)
                End If

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<DatAanvSect>" & Oude & "</DatAanvSect>"
                myStreamWriter.WriteLine(X)

                Fase = 8
                ' The "00/00/0000" check keeps an empty end date from being used, so the period
                ' end is written.
                If IsDatum(Emp(19)) And Emp(19) <> "00/00/0000" Then
                    Getal = DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000"))
                    getal1 = DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(Gtv, 0), "00/00/0000"))
                    ' Emp(19) is used only when it is strictly before the period end and on or
                    ' after the start date chosen above (DAT). An end date before that start date
                    ' falls back to the period end, so the end is never written before the start.
                    If DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(LaTV(Gtv, 1), "00/00/0000")) > 0 And DateDiff("d", CDatum(Emp(19), "00/00/0000"), CDatum(DAT, "00/00/0000")) <= 0 Then
                        Oude = ConvDdNaarXml(Emp(19))
                    Else
                        Oude = ConvDdNaarXml(LaTV(Gtv, 1))
                    End If
                Else
                    Oude = ConvDdNaarXml(LaTV(Gtv, 1))
                End If

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<DatEindSect>" & Oude & "</DatEindSect>"
                myStreamWriter.WriteLine(X)

                Dim worden As String = "000"
                ' Only a value of at least three characters supplies the sector code, namely its
                ' first three characters. Anything shorter is written as
                ' "000".
                If WG(14).Length >= 3 Then worden = WG(14).Substring(0, 3)
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<Sect>" & worden & "</Sect>"
                myStreamWriter.WriteLine(X)

                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "</Sector>"
                myStreamWriter.WriteLine(X)
            End If
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - DoeEmpSector"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' For each row, NumIV comes from column 0. If column 2 is filled, it is written as SofiNr and
    ''' column 1 follows as PersNr only when that is filled too. Otherwise PersNr is written from
    ''' column 1 even if empty. For example, column 0 "5", empty column 2 and column 1 "12" list
    ''' "Intrekking 5 / 12" in LL.
    ''' </summary>
    Public Sub UPAIntrekkingen()
        Try
            ' With no rows, not even an opening tag is written.
            If HInwteller = 0 Then Exit Sub
            Fase = 6
            Fase = 8
            For t = 1 To HInwteller
                Dim beschr As String = ""

                Fase = 9
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<InkomstenverhoudingIntrekking>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                Fase = 10
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "<NumIV>"
                X = X & HInw(t, 0)
                X = X & "</NumIV>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()
                beschr = beschr & HInw(t, 0)

                Fase = 12
                If HInw(t, 2) <> "" Then
                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<SofiNr>"
                    X = X & HInw(t, 2)
                    X = X & "</SofiNr>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    beschr = beschr & " / " & HInw(t, 2)
                    If HInw(t, 1) <> "" Then
                        X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                        X = X & "<PersNr>"
                        X = X & HInw(t, 1)
                        X = X & "</PersNr>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                        beschr = beschr & " / " & HInw(t, 1)
                    End If
                Else
                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<PersNr>"
                    X = X & HInw(t, 1)
                    X = X & "</PersNr>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                    beschr = beschr & " / " & HInw(t, 1)
                End If

                Fase = 14
                X = Chr(9) & Chr(9) & Chr(9) & Chr(9)
                X = X & "</InkomstenverhoudingIntrekking>"
                myStreamWriter.WriteLine(X)
                CheckIso8859()

                LL.Items.Add("Intrekking " & beschr)
            Next
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - UPAIntrekkingen"
            ErPres()
        End Try

    End Sub

    ''' <summary>
    ''' The CollectieveAangifte wrapper is always written, so it stays empty when no product
    ''' qualifies.
    ''' </summary>
    Public Sub UpaCollectieveAangifte()
        Try
            X = Chr(9) & Chr(9) & Chr(9) & Chr(9)
            X = X & "<CollectieveAangifte>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()

            For pp = 1 To PCodelaatste
                ' A product is reported only when the sum of its wage, basis, premium and hours
                ' figures is nonzero. Figures that cancel out, such as 5 and -5, also skip it.
                If PaProdloonTot(pp) + PaGrondslagTot(pp) + PA(pp, 1, 0, AangifteTijdvak) + PaUrenTot(pp) <> 0 Then
                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<TotaalRegelingen>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    ' The relation number is the same for every product block.
                    Dim worden As String = RelatienummerInWg
                    ' Strips leading zeros but stops once one character is left, so "000123"
                    ' becomes "123" and "0000" becomes "0". An empty relation number stays empty.
                    Do While worden.StartsWith("0")
                        worden = worden.Substring(1)
                        If worden.Length < 2 Then Exit Do
                    Loop

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<RelNrAansl>" & worden & "</RelNrAansl>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    Fase = 206
                    Dim _REGELING As String = ProductCode(pp)
                    Dim _RegKenmerk As String = ""
                    Dim _REGvariant As String = ""
                    ' InStr positions are 1-based and Substring is 0-based, so Substring(hyfen1)
                    ' starts just after the first hyphen.
                    Dim hyfen1 As Integer = InStr(_REGELING, "-")
                    Dim hyfen2 As Integer = InStr(hyfen1 + 1, _REGELING, "-")
                    Dim hyfen3 As Integer = If(hyfen2 > 0, InStr(hyfen2 + 1, _REGELING, "-"), 0)

                    ' With three or more hyphens, the kenmerk is the text between the first and
                    ' third hyphen, and everything after the third hyphen becomes the uppercase
                    ' variant. For example, "A-B-C-D" has hyphens at 2, 4 and 6, so Substring(2,
                    ' 3) gives "B-C" and the variant is "D".
                    If hyfen3 > 0 Then
                        _RegKenmerk = _REGELING.Substring(hyfen1, hyfen3 - hyfen1 - 1)
                        _REGvariant = _REGELING.Substring(hyfen3).ToUpper()
                    ElseIf hyfen2 > 0 Then
                        _RegKenmerk = Mid(_REGELING, hyfen1 + 1)
                        Fase = 2061
                    Else
                        ' With one hyphen, "A-B" gives "B". With none, hyfen1 is 0 and the whole
                        ' code becomes the kenmerk.
                        _RegKenmerk = _REGELING.Substring(hyfen1)
                    End If
                    Fase = 2062

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<RegKnmrk>" & _RegKenmerk & "</RegKnmrk>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    ' RegVrnt is written only when the product code had a third hyphen with text
                    ' after it.
                    If _REGvariant <> "" Then
                        X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                        X = X & "<RegVrnt>" & _REGvariant & "</RegVrnt>"
                        myStreamWriter.WriteLine(X)
                        CheckIso8859()
                    End If

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<TotRegLn>" & Mooigetal(PaProdloonTot(pp)) & "</TotRegLn>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<TotGrslPremie>" & Mooigetal(PaGrondslagTot(pp)) & "</TotGrslPremie>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<TotPremieReg>" & Mooigetal(PA(pp, 1, 0, AangifteTijdvak)) & "</TotPremieReg>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "<TotAantVerlUReg>" & Mooigetal(PaUrenTot(pp)) & "</TotAantVerlUReg>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    ' Unlike the amounts, this count is written with plain ToString rather than
                    ' formatted through Mooigetal.
                    X = X & "<TotIkvReg>" & PATotIkvReg(pp).ToString() & "</TotIkvReg>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()

                    X = Chr(9) & Chr(9) & Chr(9) & Chr(9) & Chr(9)
                    X = X & "</TotaalRegelingen>"
                    myStreamWriter.WriteLine(X)
                    CheckIso8859()
                End If
            Next

            X = Chr(9) & Chr(9) & Chr(9) & Chr(9)
            X = X & "</CollectieveAangifte>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - Sub UPACollectieveAangifte"
            ErPres()
        End Try
    End Sub

    'Als ingevuld dan de verbijzondering naar buiten brengen, anders DGA of OPK
    Public Function VerbiInkVerh(ErIsIetsAanTeLeveren As Boolean) As String
        ' "WNE" is both the fallback code and the value returned when an exception is caught.
        Dim RetVal As String = "WNE"
        Try
            Fase = 715
            Dim resu As String = ""
            resu = "WNE"
            Dim gevonden As Boolean = False

            ' Without anything to deliver, only the olpInformatie code counts. It is used as
            ' stored, without uppercasing, when it is exactly three characters and not "NVT" in
            ' any case.
            If ErIsIetsAanTeLeveren = False Then
                If olpInformatie.verbijzonderingIkvCode.Length = 3 And olpInformatie.verbijzonderingIkvCode.ToUpper <> "NVT" Then
                    resu = olpInformatie.verbijzonderingIkvCode
                    gevonden = True
                End If
            Else
                ' The SL(10, 10) code wins when it is three characters and not "NVT", and it is
                ' returned uppercased.
                If SL(10, 10) <> Nothing AndAlso SL(10, 10).Length = 3 And SL(10, 10).ToUpper <> "NVT" Then
                    resu = SL(10, 10).ToUpper
                    gevonden = True
                End If
                If gevonden = False Then
                    ' Without such a code, SL(11, 7) decides: numeric value 3 gives "DGA", 4 or 5
                    ' gives "OPK", and anything else, including a blank where Val yields 0, keeps
                    ' "WNE".
                    If Val(SL(11, 7)) = 3 Then resu = "DGA"
                End If
                If gevonden = False Then
                    If Val(SL(11, 7)) = 4 Or Val(SL(11, 7)) = 5 Then resu = "OPK"
                End If
            End If
            Fase = 7166
            RetVal = resu
        Catch ex As Exception
            ErModule = "UPA - FrmLog3 - Function VerbiInkVerh"
            ErPres()
        End Try
        Return RetVal
    End Function

End Class
