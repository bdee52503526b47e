' Divides two numbers, rounding the quotient up to whole hundredths when it has more than two
' decimals, and checks a product code for a fixed marker. The division stores a phase number
' before each step and reports failures through the shared error fields.
Imports SelnoDor

Partial Module ModBereek

    Public Function DelingMetAfrondenOmhoog(ByVal Teller As Double, ByVal Noemer As Double) As Double
        Try
            GeneralFunctions.ErBnaam = ""
            GeneralFunctions.Fase = 4
            Dim TweeCijfersNaDeKomma = False
            Dim Deling As Double = Teller / Noemer
            GeneralFunctions.Fase = 6
            ' Val reads only a period as the decimal separator, so a comma is swapped before
            ' counting decimals and parsing.
            Dim StringDeling = Deling.ToString.Replace(",", ".")
            GeneralFunctions.Fase = 8
            Dim _P = StringDeling.IndexOf(".")
            GeneralFunctions.Fase = 10
            If _P > 0 Then
                GeneralFunctions.Fase = 12
                Dim AantalCijfersNaDeKomma = StringDeling.Substring(_P + 1).Length
                GeneralFunctions.Fase = 14
                If AantalCijfersNaDeKomma > 2 Then
                    TweeCijfersNaDeKomma = True
                End If
            End If
            GeneralFunctions.Fase = 20
            If TweeCijfersNaDeKomma Then
                GeneralFunctions.Fase = 22
                ' Scaling by 100 before Ceiling rounds up to cents, e.g. 10/3: Ceiling(333.33) =
                ' 334, giving 3.34.
                DelingMetAfrondenOmhoog = Math.Ceiling(Teller * 100 / Noemer) / 100
            Else
                GeneralFunctions.Fase = 24
                DelingMetAfrondenOmhoog = Val(StringDeling)
            End If
            GeneralFunctions.Fase = 99
        Catch ex As Exception
            GeneralFunctions.ErModule = "JalleToN - ModBereek - Functie DelingMetAfrondenOmhoog"
            GeneralFunctions.ErPres()
        End Try
    End Function


    Public Function CheckOfPfMeubel(nrInh As Integer) As Boolean

        ' InStr returns 0 when the marker is absent anywhere in InhProdCode.
        Return InStr(InhProdCode, "TKP-U0140") > 0

    End Function
End Module
