' Turns fields of Emp and WG into codes held in Oude and resets a large set of shared arrays. The
' OK handler builds Oude from AangifteTijdvak, then opens Frm3Log2 and closes this form.
' LbTabZoeken picks a code for Oude from Emp, setting Byzertje to show whether it took a fixed
' code or built one. TellerNul zeroes or blanks every cell its loops reach, across many arrays.
' Each routine catches its own exceptions, stores a label in ErModule and calls ErPres.
Imports SelnoDor.GeneralFunctions
Imports System.Math
Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Try

            ' Val yields 0 both for a leading "0" and for a non-digit or empty first character, so
            ' all of these take the two-digit branch.
            If Val(Strings.Left(WG(21), 1)) = 0 Then
                Oude = CStr(AangifteTijdvak + 1)
                If Len(Oude) = 1 Then Oude = "0" & Oude
            Else
                ' Here the number is shifted by 40 before conversion, so AangifteTijdvak 4 passes
                ' 45 to IntegerToString.
                Dim JaarWrk As Integer = AangifteTijdvak + 1
                JaarWrk = JaarWrk + 40
                Oude = IntegerToString(JaarWrk)
            End If

            ' Oude must be set before Frm3Log2 is shown.
            Frm3Log2.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "PensioenAangifte - FrmLog1 - SubLog1Actief"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in order and the first match wins, so an employee matching both Emp(72) and
    ''' Emp(71) = "6" gets "220", not "226".
    ''' </summary>
    Public Sub LbTabZoeken()
        Try
            Oude = "999"
            Fase = 41
            Byzertje = True
            If Val(Emp(72)) = 1 Then
                Oude2 = "220"
            ElseIf Val(Emp(78)) = 1 Then
                Oude2 = "220"               ' postdoc
            ElseIf Val(Emp(75)) = 1 Then
                Oude2 = "210"
            ElseIf Val(Emp(76)) = 1 Then
                Oude2 = "221"
            ElseIf Val(Emp(79)) = 1 Then
                Oude2 = "221"               ' postdoc
            ElseIf Emp(71) = "6" Then
                Oude2 = "226"
            ElseIf Emp(71) = "5" Then
                Oude2 = "228"
            ElseIf Emp(71) = "9" Then
                Oude2 = "227"
            ElseIf Emp(71) = "12" Then
                Oude2 = "226"               ' postdoc
            ElseIf Emp(71) = "11" Then
                Oude2 = "227"               ' postdoc
            ElseIf Mid(Emp(58), 12, 1) = "1" Then
                Oude2 = "940"
            ElseIf Mid(Emp(58), 15, 1) = "1" Then
                Oude2 = "950"
            ElseIf Val(Emp(56)) = 2 Then
                Oude2 = "999"
            Else
                ' Byzertje False marks a code built from three single characters instead of a
                ' fixed three-character code.
                Byzertje = False
                If Emp(71) = "1" Or Emp(71) = "7" Then
                    Oude2 = "3"
                ElseIf Emp(71) = "2" Or Emp(71) = "8" Then
                    Oude2 = "5"
                ElseIf Emp(71) = "3" Then
                    Oude2 = "6"
                ElseIf Emp(71) = "10" Or Emp(71) = "4" Then
                    Oude2 = "7"
                Else
                    Oude2 = "0"
                End If

                ' The second character is "1" when Emp(68) is zero or not numeric, otherwise "2".
                If Val(Emp(68)) = 0 Then
                    Oude2 = Oude2 & "1"
                Else
                    Oude2 = Oude2 & "2"
                End If

                ' Oude serves here only as scratch for the third character. For example, Emp(71) =
                ' "2", Emp(68) = 0 and Emp(90) = 3 give "5" & "1" & "1" = "511".
                If Val(Emp(90)) = 1 Then
                    Oude = "3"
                ElseIf Val(Emp(90)) = 2 Then
                    Oude = "4"
                ElseIf Val(Emp(90)) = 3 Then
                    Oude = "1"
                ElseIf Val(Emp(90)) = 4 Then
                    Oude = "5"
                ElseIf Val(Emp(77)) = 1 Then
                    Oude = "1"
                Else
                    Oude = "2"
                End If
                Oude2 = Oude2 & Oude
            End If

            Oude = Oude2

            Exit Sub

        Catch ex As Exception
            ErModule = "PensioenAangifte - FrmLog1 - SubLbTabZoeken"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The loops assume every array is at least as large as the ranges they walk; an out-of-range
    ''' index jumps to the handler and leaves later arrays uncleared.
    ''' </summary>
    Public Sub TellerNul()
        Try
            Dim TellerT, Teller As Integer
            Dim TellerL, Teller50 As Integer
            Fase = 4

            ' Each of these arrays has 2 × 10,000 × 13 = 260,000 cells cleared.
            For TellerT = 0 To 1
                For TellerL = 0 To 9999
                    For Teller = 0 To 12
                        LnLbPh(TellerT, TellerL, Teller) = 0
                        LnSV(TellerT, TellerL, Teller) = 0
                        LnTabBB(TellerT, TellerL, Teller) = 0
                        VakBsl(TellerT, TellerL, Teller) = 0
                        OpgRchtVakbsl(TellerT, TellerL, Teller) = 0
                        ExtrSal(TellerT, TellerL, Teller) = 0
                        VerstrAanv(TellerT, TellerL, Teller) = 0
                        OpgRchtExtrSal(TellerT, TellerL, Teller) = 0
                        LnInGld(TellerT, TellerL, Teller) = 0
                        WrdLn(TellerT, TellerL, Teller) = 0
                        LnOwrk(TellerT, TellerL, Teller) = 0
                        IngLbPh(TellerT, TellerL, Teller) = 0
                        PrWAOAof(TellerT, TellerL, Teller) = 0
                        PrWgaWhk(TellerT, TellerL, Teller) = 0
                        PrAwf(TellerT, TellerL, Teller) = 0
                        GrWAOAof(TellerT, TellerL, Teller) = 0
                        GrPMA(TellerT, TellerL, Teller) = 0
                        GrWgaWhk(TellerT, TellerL, Teller) = 0
                        GrAwf(TellerT, TellerL, Teller) = 0

                        ' PrWgf and GrWgf carry a fourth index, 0 to 3, so each has four cells per
                        ' combination of the outer three.
                        For Teller50 = 0 To 3
                            PrWgf(TellerT, TellerL, Teller, Teller50) = 0
                            GrWgf(TellerT, TellerL, Teller, Teller50) = 0
                        Next Teller50

                        PrUFO(TellerT, TellerL, Teller) = 0
                        GrUFO(TellerT, TellerL, Teller) = 0
                        BijdrZvw(TellerT, TellerL, Teller) = 0
                        GrBijdrZvw(TellerT, TellerL, Teller) = 0
                        WghZvw(TellerT, TellerL, Teller) = 0
                        PkA(TellerT, TellerL, Teller) = 0
                        Pk50(TellerT, TellerL, Teller) = 0
                        LvLpReg(TellerT, TellerL, Teller) = 0
                        LvLpRegToeg(TellerT, TellerL, Teller) = 0
                        PrGebrAut(TellerT, TellerL, Teller) = 0
                        Reisk(TellerT, TellerL, Teller) = 0
                        VerrArbKrt(TellerT, TellerL, Teller) = 0
                        AantSV(TellerT, TellerL, Teller) = 0
                        AantVerlU(TellerT, TellerL, Teller) = 0
                        CtrctLn(TellerT, TellerL, Teller) = 0
                        AantCtrctUrenPWk(TellerT, TellerL, Teller) = 0
                    Next Teller
                Next TellerL
            Next TellerT
            ' Fase moves to 6 only after the three-dimensional block is done; it does not change
            ' again in this routine.
            Fase = 6

            For TellerT = 0 To 1
                For Teller = 0 To 12
                    EHlnBestKar(TellerT, Teller) = 0
                    EHLnNat(TellerT, Teller) = 0
                    EHFeest(TellerT, Teller) = 0
                    EHBmVerg(TellerT, Teller) = 0
                    EHVUT(TellerT, Teller) = 0
                    EHwerk(TellerT, Teller) = 0
                    EHPublUitk(TellerT, Teller) = 0
                    EHGebrAuto(TellerT, Teller) = 0
                    PsehHgLn(TellerT, Teller) = 0
                    AVZeev(TellerT, Teller) = 0
                    VrlAVSO(TellerT, Teller) = 0
                Next Teller
            Next TellerT

            ' The Intrek arrays use a different first range, 0 to 13, and are blanked with empty
            ' strings, not zeros.
            For TellerT = 0 To 13
                For Teller = 0 To 100
                    IntrekP(TellerT, Teller) = ""
                    IntrekS(TellerT, Teller) = ""
                    IntrekN(TellerT, Teller) = ""
                Next Teller

                ' IntrekTeller is reset once per first index, after that row's three string arrays
                ' are blanked.
                IntrekTeller(TellerT) = 0
            Next TellerT
            ' These arrays have no leading 0 to 1 index, so they are cleared once over 10,000 × 13
            ' cells.
            For TellerL = 0 To 9999
                For Teller = 0 To 12
                    UrenInclOU(TellerL, Teller) = 0
                    UrenExclOU(TellerL, Teller) = 0
                    GewerkteUren(TellerL, Teller) = 0
                Next Teller
            Next TellerL

        Catch ex As Exception
            ErModule = "PensioenAangifte - FrmLog1 - SubTellerNul"
            ErPres()
        End Try
    End Sub

End Class
