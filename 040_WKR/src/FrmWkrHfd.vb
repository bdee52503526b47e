Imports SelnoDor
Imports SelnoDor.GeneralFunctions

''' <summary>
''' Main screen of the WKR module for the chosen employer (WgNr). On load it reads the employer,
''' its wage codes, WKR.DAT and EINDH.DAT, totals per period the wages (white and green table) and
''' the amounts of the wage codes marked "R" (LK row 4, char 28) from the payslips, the extra
''' bookings and the free space, and shows them. It opens the bookings, the report and the reset.
''' </summary>
Public Class FrmWkrHfd

    Private AantalPer As Integer

    Private Sub FrmWkrHfd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            LeesWgStam()
            WGnaam = WG(1)
            Me.Text = "Werkkostenregeling " & ditJaar.ToString & " Werkgever " & WgNr & "  " & WGnaam
            If Microsoft.VisualBasic.Left(WG(21), 1) = "0" Then AantalPer = 12 Else AantalPer = 13
            Fase = 3
            LeesLoonKode(WgNr)
            LeesWkr(WgNr)
            ' rows 1 to 10 are reserved, bookings start at row 11
            If BoeT < 10 Then BoeT = 10
            LeesEindheffing(WgNr)
            Fase = 5
            VulTijdvakken()
            TelLoon()
            TelEindheffing()
            TelBoekingen()
            ErIsGeteld = True
            Toon()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - FrmWkrHfd_Load"
            ErPres()
        End Try
    End Sub

    Private Sub FrmWkrHfd_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            If Not Visible Then Exit Sub
            ' back from FrmBoek: save and recount the bookings
            If ErIsGewijzigd Then
                SchrijfWkr(WgNr)
                ErIsGewijzigd = False
            End If
            If Not ErIsGeteld Then
                TelBoekingen()
                ErIsGeteld = True
                Toon()
            End If
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - FrmWkrHfd_VisibleChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>Period dates from WG(21): blocks of ten characters "DD/MMDD/MM" per period.</summary>
    Private Sub VulTijdvakken()
        For X As Integer = 0 To 13
            LaTV(X, 0) = Mid(WG(21), 2 + X * 10, 5) & "/" & ditJaar.ToString
            LaTV(X, 1) = Mid(WG(21), 7 + X * 10, 5) & "/" & ditJaar.ToString
        Next X
    End Sub

    ''' <summary>Wages and WKR wage codes of every payslip of every employee.</summary>
    Public Sub TelLoon()
        Try
            Fase = 10
            LeesEmpDex()
            For M As Integer = 1 To EmpLaatste
                EmpNr = Microsoft.VisualBasic.Left(EmpDex(M), 4)
                If Not LeesSlipFile(WgNr, EmpNr) Then Continue For
                Dim n As Integer = 0
                BoeknEind = False
                Do
                    n += 1
                    LeesBoeking(n)
                    If SL(1, 1) <> "STARTSLIP" Then Exit Do
                    TelSlip(M)
                Loop Until BoeknEind
            Next
            TotLoonn = 0 : LhlNuWit = 0 : LhlNuGr = 0
            For p As Integer = 1 To 13
                TotLoonn += WkT(p)
                LhlNuWit += LNuWit(p)
                LhlNuGr += LNuGr(p)
            Next
            BepaalVrijeRuimte()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - TelLoon"
            ErPres()
        End Try
    End Sub

    Private Sub TelSlip(M As Integer)
        Dim p As Integer = CInt(Val(SL(1, 2)))
        If p < 1 Or p > 13 Then Exit Sub
        ' loon SL(6,5) + SL(8,5); the 4th char of SL(2,1) = "2" is the green table
        Dim loon As Double = Val(SL(6, 5)) + Val(SL(8, 5))
        If Mid(SL(2, 1), 4, 1) = "2" Then LNuGr(p) += loon Else LNuWit(p) += loon
        For t As Integer = 20 To SlLaatste
            Dim k As Integer = CInt(Val(SL(t, 1))) - 100
            If k >= 1 And k <= 99 AndAlso Mid(LK(4, k), 28, 1) = "R" Then
                Wk(M, p, k) += Val(SL(t, 3))
                WkT(p) += Val(SL(t, 3))
                WkLk(k) += Val(SL(t, 3))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Free space over the wages: AP(24)% up to AP(12) and AP(22)% above. Green-table wages count
    ''' as in the report. The year figure extrapolates the wages to all periods.
    ''' </summary>
    Public Sub BepaalVrijeRuimte()
        Dim loon As Double = LhlNuWit
        If LhlNuGr > 0 AndAlso LhlNuGr < (LhlNuWit + LhlNuGr) / 10 Then loon += LhlNuGr
        Dim hoogste As Integer = 0
        For p As Integer = 1 To 13
            If LNuWit(p) + LNuGr(p) <> 0 Then hoogste = p
        Next
        VrijeRuimteNu = Int(VrijeRuimte(loon))
        VrijeRuimteJaar = If(hoogste = 0, 0, Int(VrijeRuimte(loon / hoogste * AantalPer)))
    End Sub

    Public Shared Function VrijeRuimte(loon As Double) As Double
        If loon <= AP(12) Then Return loon * AP(24) / 100
        Return AP(12) * AP(24) / 100 + (loon - AP(12)) * AP(22) / 100
    End Function

    ''' <summary>Final levy already booked from the WKR (code 2L), base amount per period.</summary>
    Private Sub TelEindheffing()
        For i As Integer = 1 To EHBLaatste
            Dim p As Integer = CInt(Val(EHB(i, 1)))
            If Microsoft.VisualBasic.Left(EHB(i, 6), 2) = "2L" And p >= 1 And p <= 13 Then EHReeds(p) += Val(EHB(i, 5))
        Next
    End Sub

    ''' <summary>Extra bookings (rows 11 to BoeT) per period by their date DD/MM.</summary>
    Public Sub TelBoekingen()
        Totboekn = 0
        For p As Integer = 1 To 13
            WkB(p) = 0
        Next
        For i As Integer = 11 To BoeT
            Dim p As Integer = PeriodeVanDatum(Boekingen(i, 1))
            If p > 0 Then WkB(p) += Val(Boekingen(i, 2))
            Totboekn += Val(Boekingen(i, 2))
        Next
    End Sub

    Public Shared Function PeriodeVanDatum(datum As String) As Integer
        Dim sleutel As String = Microsoft.VisualBasic.Right(datum, 2) & Microsoft.VisualBasic.Left(datum, 2)
        For p As Integer = 1 To 13
            Dim van As String = Mid(LaTV(p - 1, 0), 4, 2) & Microsoft.VisualBasic.Left(LaTV(p - 1, 0), 2)
            Dim tot As String = Mid(LaTV(p - 1, 1), 4, 2) & Microsoft.VisualBasic.Left(LaTV(p - 1, 1), 2)
            If van <> "0000" AndAlso sleutel >= van AndAlso sleutel <= tot Then Return p
        Next
        Return 0
    End Function

    Private Sub Toon()
        LL.Items.Clear()
        For p As Integer = 1 To AantalPer
            LL.Items.Add(p.ToString.PadLeft(3) & FormatNumber(LNuWit(p), 2).PadLeft(14) & FormatNumber(LNuGr(p), 2).PadLeft(13) &
                         FormatNumber(WkT(p), 2).PadLeft(12) & FormatNumber(WkB(p), 2).PadLeft(12))
        Next
        LblTotaal.Text = "Loon t/m nu: wit " & FormatNumber(LhlNuWit, 2) & ", groen " & FormatNumber(LhlNuGr, 2) & vbCrLf &
                         "Vrije ruimte jaar: " & FormatNumber(VrijeRuimteJaar, 2) & ", t/m nu: " & FormatNumber(VrijeRuimteNu, 2) & vbCrLf &
                         "Kosten loonkodes: " & FormatNumber(TotLoonn, 2) & ", boekingen: " & FormatNumber(Totboekn, 2) & vbCrLf &
                         "Overschrijding t/m nu: " & FormatNumber(Math.Max(0, TotLoonn + Totboekn - VrijeRuimteNu), 2)
    End Sub

    Private Sub CmdBoek_Click(sender As Object, e As EventArgs) Handles CmdBoek.Click
        Try
            FrmBoek.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - CmdBoek_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        Try
            ' a new report each time: the report adds up its totals once, on load
            Dim rapport As New FrmPrint
            rapport.Show()
            Me.Hide()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - CmdPrint_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmdReset_Click(sender As Object, e As EventArgs) Handles cmdReset.Click
        FrmBoek.cmdReset_Click(sender, e)
    End Sub

    Private Sub CmdTerug_Click(sender As Object, e As EventArgs) Handles CmdTerug.Click
        Me.Close()
    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Try
            If ErIsGewijzigd Then SchrijfWkr(WgNr)
            ErIsGewijzigd = False
            QuitApplication()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - CmdExit_Click"
            ErPres()
        End Try
    End Sub

    Private Sub FrmWkrHfd_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If ErIsGewijzigd Then SchrijfWkr(WgNr)
            ErIsGewijzigd = False
            If Not quitingApplication Then frmWgKies.Show()
        Catch ex As Exception
            ErModule = "WKR - FrmWkrHfd - FrmWkrHfd_FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub FrmWkrHfd_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/werkkostenregeling")
            e.SuppressKeyPress = True
        End If
    End Sub

End Class
