' Writes one pay period's employee data as indented XML lines to myStreamWriter for employee EN
' and period GTV. It writes a Werknemersgegevens element holding the gross wage and eight
' formatted amounts, then an optional Sector element whose dates are clamped to the period. After
' that it calls PensGeg and writes the closing income-relationship tag. Every line is built in the
' shared field X before it is written. Fase is set between steps, so after a failure it holds the
' last step reached.
Imports C1.C1Excel
Imports C1.C1Report
Imports C1.C1Pdf
Imports C1.Win.C1Report
Imports LogiSal.ADODB
Imports SelnoDor.GeneralFunctions
Partial Public Class Frm5Log3
    Inherits System.Windows.Forms.Form


    Public Sub LaNominatief(GTV As Integer)
        Try

            Fase = 18
            ' Tab counts give the nesting depth: five for Werknemersgegevens and Sector, six for
            ' their children, and four for the closing Inkomstenverhouding tag.
            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X += "<Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 19
            Oude = Uurl(EN, GTV)
            ' An empty result becomes "0", so LnUBruto is never empty; unlike the amounts below,
            ' this value is not passed through Mooigetal.
            If Oude = "" Then Oude = "0"
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnUBruto>" & Oude & "</LnUBruto>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 20
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnLbPh>" & Mooigetal(LnLbPh(1, EN, GTV)) & "</LnLbPh>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 22
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnSV>" & Mooigetal(LnSV(1, EN, GTV)) & "</LnSV>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 24
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnTabBB>" & Mooigetal(LnTabBB(1, EN, GTV)) & "</LnTabBB>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 26
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<VakBsl>" & Mooigetal(VakBsl(1, EN, GTV)) & "</VakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 28
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpgRchtVakBsl>" & Mooigetal(OpgRchtVakbsl(1, EN, GTV)) & "</OpgRchtVakBsl>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 30
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<ExtrSal>" & Mooigetal(ExtrSal(1, EN, GTV)) & "</ExtrSal>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 32
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<OpgRchtExtrSal>" & Mooigetal(OpgRchtExtrSal(1, EN, GTV)) & "</OpgRchtExtrSal>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 34
            X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
            X = X & "<LnInGld>" & Mooigetal(LnInGld(1, EN, GTV)) & "</LnInGld>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 72
            Fase = 751
            Fase = 751
            Fase = 76

            X = vbTab & vbTab & vbTab & vbTab & vbTab
            X += "</Werknemersgegevens>"
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 771

            Dim GelopenAls As Boolean = False
            ' The Sector block is written when any of characters 5, 6 or 7 of DivCod is "J", or
            ' when PrWAOAof is nonzero.
            If Mid(DivCod(1, EN, GTV), 5, 1) = "J" Or Mid(DivCod(1, EN, GTV), 6, 1) = "J" Or Mid(DivCod(1, EN, GTV), 7, 1) = "J" Then 'Automatisch
                GelopenAls = True
            ElseIf PrWAOAof(1, EN, GTV) <> 0 Then
                GelopenAls = True
            End If
            If GelopenAls Then
                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X += "<Sector>"
                myStreamWriter.WriteLine(X)

                Fase = 6
                Dim IsGetal As Boolean = True
                IsGetal = True
                ' Getal is the period start minus the employment start in days. A positive value
                ' means employment began before the period, so the period start is used.
                Getal = DateDiff("d", CDatum(DIDEmp(EN), "00/00/0000"), CDatum(LaTV(GTV, 0), "00/00/0000"))
                If Getal > 0 Then IsGetal = False
                If IsGetal Then
                    ' A negative value means employment begins after the period end. IsGetal stays
                    ' True only when the employment start lies inside the period, ends included.
                    Getal = DateDiff("d", CDatum(DIDEmp(EN), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000"))
                    If Getal < 0 Then IsGetal = False
                End If
                Dim DatAanvSect As String
                ' Example: for a period covering days 1 to 31 and an employment start on day 15,
                ' the start is day 15. With a start on day 0 or day 40, it is day 1.
                If IsGetal Then
                    Oude = ConvDdNaarXml(DIDEmp(EN))
                    DatAanvSect = DIDEmp(EN)
                Else
                    Oude = ConvDdNaarXml(LaTV(GTV, 0))
                    DatAanvSect = LaTV(GTV, 0)
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<DatAanvSect>" & Oude & "</DatAanvSect>"
                myStreamWriter.WriteLine(X)

                Fase = 8
                If IsDatum(DUDEmp(EN)) Then
                    Getal = DateDiff("d", CDatum(DUDEmp(EN), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000"))
                    getal1 = DateDiff("d", CDatum(DUDEmp(EN), "00/00/0000"), CDatum(LaTV(GTV, 0), "00/00/0000"))

                    ' The employment end is used only when it comes strictly before the period end
                    ' and not before DatAanvSect. Otherwise, or when DUDEmp is not a date, the
                    ' period end is used. Example: for days 1 to 31 with an end on day 20, the end
                    ' is day 20.
                    If DateDiff("d", CDatum(DUDEmp(EN), "00/00/0000"), CDatum(LaTV(GTV, 1), "00/00/0000")) > 0 And DateDiff("d", CDatum(DUDEmp(EN), "00/00/0000"), CDatum(DatAanvSect, "00/00/0000")) <= 0 Then
                        Oude = ConvDdNaarXml(DUDEmp(EN))
                    Else
                        Oude = ConvDdNaarXml(LaTV(GTV, 1))
                    End If
                Else
                    Oude = ConvDdNaarXml(LaTV(GTV, 1))
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<DatEindSect>" & Oude & "</DatEindSect>"
                myStreamWriter.WriteLine(X)

                Dim SectNumber As String = "000"
                ' The first three characters are used only when WG(14) has at least three. Any
                ' other value gives "000".
                If WG(14).Length >= 3 Then
                    SectNumber = WG(14).Substring(0, 3)
                End If
                X = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab
                X = X & "<Sect>" & SectNumber & "</Sect>"
                myStreamWriter.WriteLine(X)

                X = vbTab & vbTab & vbTab & vbTab & vbTab
                X += "</Sector>"
                myStreamWriter.WriteLine(X)
            End If

            Fase = 79
            Getal = AangifteTijdvak
            Getal = GTV
            ' Oude is shared state and is cleared when GTV is not AangifteTijdvak, before PensGeg
            ' runs for this period.
            If GTV <> AangifteTijdvak Then Oude = ""
            PensGeg(GTV)
            Fase = 778
            X = vbTab & vbTab & vbTab & vbTab
            ' The Correctie closing tag is chosen only in correction mode when TeKorrigerenTV for
            ' this period is not 4. No opening tag for it is written here, so it must already be
            ' open in the stream.
            If JeZitInCorr And TeKorrigerenTV(GTV) <> 4 Then
                X += "</InkomstenverhoudingCorrectie>"
            Else
                X += "</InkomstenverhoudingInitieel>"
            End If
            myStreamWriter.WriteLine(X)
            CheckIso8859()
            Fase = 290
        Catch ex As Exception
            ErModule = "PaSaTkp - FrmLog3 - Sub LaNominatief"
            ErPres()
        End Try
    End Sub


End Class
