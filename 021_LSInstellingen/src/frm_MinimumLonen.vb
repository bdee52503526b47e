' Shows the minimum wages held in the MinLoon array, filled by LeesMinLoonFix on load, as two
' lists of ages 15 to 23, for either regular or BBL employees. Which set is on screen is kept in
' NuGewoon, and btn_BBL switches between the two views. Each handler resets Fase and ErBnaam
' first. On an exception, each handler sets ErModule to its own name and calls ErPres.
Imports SelnoDor

Public Class frm_MinimumLonen
    ''' <summary>
    ''' Starts True because Load always shows the regular set first.
    ''' </summary>
    Dim NuGewoon As Boolean = True

    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        Try
            Fase = 0
            ErBnaam = ""

            QuitApplication()

        Catch ex As Exception
            ErModule = "Instellingen - frm_MinimumLonen - cmd_Ok_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_MinimumLonen_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.Enter Then
                ' Enter acts like Tab and moves focus to the next control.
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                ' F1 and F2 both open the same help page.
                Help.ShowHelp(Me, "https://support.example/kennisbank/minimumlonen-logisal")
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_MinimumLonen - frm_MinimumLonen_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_MinimumLonen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            Fase = 0
            ErBnaam = ""

            Application.EnableVisualStyles()

            'lees de minimumlonen uit de db
            LeesMinLoonFix()

            ' toon de waarden
            ToonGewoon()

        Catch ex As Exception
            ErModule = "Instellingen - frm_MinimumLonen - frm_MinimumLonen_Load"
            ErPres()
        End Try
    End Sub

    Private Sub ToonGewoon()
        Try
            Fase = 0
            ErBnaam = ""

            lst_MinimumLoon1.Items.Clear()
            lbl_Keuze.Text = "Gewone werknemers"

            Dim mm As String
            For k As Integer = 5 To 13
                ' Each row reads three slots, 10 apart: day at k, week at k+10, month at k+20. For
                ' k=5 that is age 15 from MinLoon(5), MinLoon(15) and MinLoon(25).
                mm = "Leeftijd " & k + 10 & ":    " & "Dag € " & FormatNumber(MinLoon(k), 2, False, False, False, 0) & "     Week € " & FormatNumber(MinLoon(k + 10), 2, False, False, False, 0) & "     Maand € " & FormatNumber(MinLoon(k + 20), 2, False, False, False, 0)
                lst_MinimumLoon1.Items.Add(mm)
            Next

            lst_MinimumLoon2.Items.Clear()

            ' A second block of slots for the same ages 15 to 23. For k=45 the age is 15, from
            ' MinLoon(45), (55) and (65).
            For k As Integer = 45 To 53
                mm = "Leeftijd " & k - 30 & ":    " & "Dag € " & FormatNumber(MinLoon(k), 2, False, False, False, 0) & "     Week € " & FormatNumber(MinLoon(k + 10), 2, False, False, False, 0) & "     Maand € " & FormatNumber(MinLoon(k + 20), 2, False, False, False, 0)
                lst_MinimumLoon2.Items.Add(mm)
            Next

            NuGewoon = True

        Catch ex As Exception
            ErModule = "Instellingen - frm_MinimumLonen - ToonGewoon"
            ErPres()
        End Try
    End Sub

    Private Sub ToonBBL()

        Try
            Fase = 0
            ErBnaam = ""

            lst_MinimumLoon1.Items.Clear()
            lbl_Keuze.Text = "BBL werknemers"

            Dim mm As String
            ' The BBL slots are the regular ones shifted by 100. For k=105 the age is
            ' 105+10-100=15, with day, week and month at 105, 115 and 125.
            For k As Integer = 105 To 113
                mm = "Leeftijd " & k + 10 - 100 & ":    " & "Dag € " & FormatNumber(MinLoon(k), 2, False, False, False, 0) & "     Week € " & FormatNumber(MinLoon(k + 10), 2, False, False, False, 0) & "     Maand € " & FormatNumber(MinLoon(k + 20), 2, False, False, False, 0)
                lst_MinimumLoon1.Items.Add(mm)
            Next

            lst_MinimumLoon2.Items.Clear()

            For k As Integer = 145 To 153
                ' For k=145 the age is 145-30-100=15.
                mm = "Leeftijd " & k - 30 - 100 & ":    " & "Dag € " & FormatNumber(MinLoon(k), 2, False, False, False, 0) & "     Week € " & FormatNumber(MinLoon(k + 10), 2, False, False, False, 0) & "     Maand € " & FormatNumber(MinLoon(k + 20), 2, False, False, False, 0)
                lst_MinimumLoon2.Items.Add(mm)
            Next
            NuGewoon = False

        Catch ex As Exception
            ErModule = "Instellingen - frm_MinimumLonen - ToonBBL"
            ErPres()
        End Try
    End Sub

    Private Sub btn_BBL_Click(sender As Object, e As EventArgs) Handles btn_BBL.Click
        Try
            ' The button caption always names the view it will switch to, and & sets its access
            ' key.
            If NuGewoon = True Then
                ToonBBL()
                btn_BBL.Text = "&Gewoon"

            Else
                ToonGewoon()
                btn_BBL.Text = "&BBL"
            End If
        Catch ex As Exception
            ErModule = "Instellingen - frm_MinimumLonen - btn_BBL"
            ErPres()
        End Try
    End Sub

End Class
