' Two helpers for the period form: one builds a label for the chosen period numbers or date range,
' the other caps a deduction. On an exception, each sets ErModule and calls ErPres, then returns
' Nothing or 0.
Imports SelnoDor

Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    Private Function CreatePeriodeString() As String
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' With no period choice made, the caller gets Nothing instead of a label.
            If LoonStaatGeneral.LSperiodeKeuze Then
                If LoonStaatGeneral.keuzePeriode Then
                    Return "Periode van " & lgs_PeriodeVan.GetalAsInteger & " t/m " & lgs_PeriodeTM.GetalAsInteger
                Else
                    ' The booking year is appended after each formatted date.
                    Return "Tijdvak van " & lgs_TijdvakVan.DatumAsFormatted & "-" & GeneralFunctions.instellingen.boekJaar & " t/m " &
                          lgs_TijdvakTM.DatumAsFormatted & "-" & GeneralFunctions.instellingen.boekJaar
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - CreatePeriodeString"
            GeneralFunctions.ErPres()
            Return Nothing
        End Try
    End Function

    Private Function BerekenAftrekPostenArtiest() As Double
        Try
            Dim aftrekpostenArtiest As Double = GeneralFunctions.ConvertToDouble(GeneralFunctions.SL(15, 5))

            ' The deduction is capped at the sum of SL(8,1) and SL(6,1). Example: 500 capped by
            ' 300 + 100 gives 400.
            If Val(GeneralFunctions.SL(8, 1)) + Val(GeneralFunctions.SL(6, 1)) < aftrekpostenArtiest Then
                aftrekpostenArtiest = Val(GeneralFunctions.SL(8, 1)) + Val(GeneralFunctions.SL(6, 1))
            End If

            Return aftrekpostenArtiest
        Catch ex As Exception
            GeneralFunctions.ErModule = "LoonStaat - frm_03KeuzePeriode - BerekenAftrekPostenArtiest"
            GeneralFunctions.ErPres()
            Return 0
        End Try
    End Function

End Class
