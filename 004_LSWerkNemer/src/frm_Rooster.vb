' A form for editing a weekly schedule of hours per day, Monday to Sunday, kept in Emp(86) as
' seven fixed four-character fields. Load splits that string into the seven day controls, and each
' day control's Leave handler recalculates the totals. BerekenTotalen puts the weekly hours and
' the number of working days into the two total controls and copies them into roosterUren and
' roosterDagen. cmd_Einde joins the seven days back into Emp(86) and closes the form. Every
' handler first clears ErBnaam and Fase; on an exception it sets ErModule to its own location and
' calls ErPres.
Imports SelnoDor.GeneralFunctions

Public Class frm_Rooster
    Dim urenWeek As Decimal
    Dim dagenWeek As Integer

    Private Sub lgs_UrenMaandag_Leave(sender As Object, e As EventArgs) Handles lgs_UrenMaandag.Leave
        Try
            ' The same reset runs at the start of every handler, so ErPres sees only the ErBnaam
            ' and Fase values set during this call.
            ErBnaam = ""
            Fase = 0
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-lgs_UrenMaandag-Leave"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Called on Load and after leaving any day, so the totals and roosterUren/roosterDagen stay
    ''' current as the user edits.
    ''' </summary>
    Private Sub BerekenTotalen()
        Try
            ErBnaam = ""
            Fase = 0
            lgs_UrenPerWeek.AddValue(lgs_UrenMaandag.GetalAsDouble + lgs_UrenDinsdag.GetalAsDouble + lgs_UrenWoensdag.GetalAsDouble + lgs_UrenDonderdag.GetalAsDouble + lgs_UrenVrijdag.GetalAsDouble + lgs_UrenZaterdag.GetalAsDouble + lgs_UrenZondag.GetalAsDouble)
            Dim dagenwk As Integer
            ' Monday sets the count to 1 rather than adding 1; since dagenwk starts at 0, the
            ' result is the same.
            If lgs_UrenMaandag.GetalAsDouble > 0 Then dagenwk = 1
            If lgs_UrenDinsdag.GetalAsDouble > 0 Then dagenwk = dagenwk + 1
            If lgs_UrenWoensdag.GetalAsDouble > 0 Then dagenwk = dagenwk + 1
            If lgs_UrenDonderdag.GetalAsDouble > 0 Then dagenwk = dagenwk + 1
            If lgs_UrenVrijdag.GetalAsDouble > 0 Then dagenwk = dagenwk + 1
            If lgs_UrenZaterdag.GetalAsDouble > 0 Then dagenwk = dagenwk + 1
            If lgs_UrenZondag.GetalAsDouble > 0 Then dagenwk = dagenwk + 1
            ' The day count is capped at five. For example, hours on Monday through Saturday give
            ' 6, which is stored as 5, while the hours total still includes Saturday.
            If dagenwk > 5 Then dagenwk = 5
            lgs_DagenPerWeek.AddValue(dagenwk)
            ' These values are read back from the total controls rather than from the local sum,
            ' so they reflect whatever those controls hold after AddValue.
            roosterUren = lgs_UrenPerWeek.GetalAsDouble
            roosterDagen = lgs_DagenPerWeek.GetalAsInteger
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-BerekenTotalen"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Rooster_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so it moves to the next field. Suppressing the key press
            ' stops the control from also handling Enter.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.payroll-vendor.example/kennisbank/rooster-logisal")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Empl - frm_Rooster - frm_Rooster_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Rooster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            ' The string is parsed only when it is exactly 28 characters (7 days × 4). Any other
            ' length, including empty, leaves the controls as they are, and the totals are still
            ' calculated.
            If Emp(86).Length = 28 Then
                ' Each field holds hundredths of an hour. For example, "0750" gives Val 750, and
                ' 750 / 100 = 7.5 hours. Val returns 0 for non-numeric text.
                lgs_UrenMaandag.AddValue(Val(Emp(86).Substring(0, 4)) / 100)
                lgs_UrenDinsdag.AddValue(Val(Emp(86).Substring(4, 4)) / 100)
                lgs_UrenWoensdag.AddValue(Val(Emp(86).Substring(8, 4)) / 100)
                lgs_UrenDonderdag.AddValue(Val(Emp(86).Substring(12, 4)) / 100)
                lgs_UrenVrijdag.AddValue(Val(Emp(86).Substring(16, 4)) / 100)
                lgs_UrenZaterdag.AddValue(Val(Emp(86).Substring(20, 4)) / 100)
                lgs_UrenZondag.AddValue(Val(Emp(86).Substring(24, 4)) / 100)
            End If
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-frm_RoosterLoad"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        Try
            ErBnaam = ""
            Fase = 0
            Dim rstring As String
            ' The fields are concatenated in the same Monday-to-Sunday order that Load reads them.
            ' Load parses them again only if the result is 28 characters long.
            rstring = lgs_UrenMaandag.GetalAsFilledNoDecimalSign(4) & lgs_UrenDinsdag.GetalAsFilledNoDecimalSign(4) & lgs_UrenWoensdag.GetalAsFilledNoDecimalSign(4) & lgs_UrenDonderdag.GetalAsFilledNoDecimalSign(4) & lgs_UrenVrijdag.GetalAsFilledNoDecimalSign(4) & lgs_UrenZaterdag.GetalAsFilledNoDecimalSign(4) & lgs_UrenZondag.GetalAsFilledNoDecimalSign(4)
            ' Emp(86) is overwritten only when the form is closed with this button.
            Emp(86) = rstring
            Close()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Like the other day Leave handlers, this one recalculates the totals.
    ''' </summary>
    Private Sub lgs_UrenDinsdag_Leave(sender As Object, e As EventArgs) Handles lgs_UrenDinsdag.Leave
        Try
            ErBnaam = ""
            Fase = 0
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-lgs_UrenDinsdag_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_UrenDonderdag_Leave(sender As Object, e As EventArgs) Handles lgs_UrenDonderdag.Leave
        Try
            ErBnaam = ""
            Fase = 0
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-lgs_UrenDonderdag_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_UrenVrijdag_Leave(sender As Object, e As EventArgs) Handles lgs_UrenVrijdag.Leave
        Try
            ErBnaam = ""
            Fase = 0
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-lgs_UrenVrijdag_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_UrenZaterdag_Leave(sender As Object, e As EventArgs) Handles lgs_UrenZaterdag.Leave
        Try
            ErBnaam = ""
            Fase = 0
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-lgs_UrenZaterdag_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_UrenZondag_Leave(sender As Object, e As EventArgs) Handles lgs_UrenZondag.Leave
        Try
            ErBnaam = ""
            Fase = 0
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-lgs_UrenZondag_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_UrenWoensdag_Leave(sender As Object, e As EventArgs) Handles lgs_UrenWoensdag.Leave
        Try
            ErBnaam = ""
            Fase = 0
            BerekenTotalen()
        Catch ex As Exception
            ErModule = "Empl-frm_Rooster-lgs_UrenWoensdag_Leave"
            ErPres()
        End Try
    End Sub
End Class
