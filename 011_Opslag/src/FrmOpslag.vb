' Runs a pay increase over either every employee or a single one, multiplying each stored amount
' by the factor Perc and writing it back. START calls DoeOpslag, which routes on the shared Keuze
' value: 0 loops over the employee index in VeelPrint, and 1 handles the one current employee in
' PrintEen. Both paths call VoorElkeSlip for each employee and then Klaar, which enables the print
' button. Progress, report rows (Toev) and the list box lines are built as each employee is
' handled.
Imports SelnoDor

Public Class FrmOpslag

    Private Wloos As String

    Private Sub FrmOpslag_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0 : Erbnaam = ""

            ' Enter is turned into a Tab keystroke so it moves focus to the next field. Marking it
            ' handled stops the form from also acting on the Enter key itself.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/loonverhoging")
            End If

        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - Form_KeyDown" : ErPres()
        End Try
    End Sub
    Private Sub FrmOpslag_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Fase = 0 : Erbnaam = ""
            Dim tekst As String
            ' The text shows which amount will be raised: the scale salary, or the wage code
            ' LoonK.
            If SchaalSalVerh = True Then
                tekst = "U heeft gekozen voor Schaalsalaris"
            Else
                tekst = "U heeft gekozen voor loonkode " + LoonK.ToString
            End If

            Fase = 9
            tekst = tekst + vbCr
            tekst = tekst + "U gaat verhogen met de volgende factor: " + Perc.ToString
            tekst = tekst + vbCr
            tekst = tekst + "Deze bewerking kan niet ongedaan gemaakt worden. Maak dus eerst een kopie."
            LA2.Text = tekst

            Me.Text = "loonsverhoging " + WgNaam

            Fase = 13
            ' The progress bar is shown only for a run over all employees. Its maximum is
            ' EmpLaatste + 3, so with 10 employees the loop reaches 10 of 13, and Klaar then fills
            ' the bar to 13.
            If Keuze = 1 Then
                ToolStripProgressBar1.Visible = False
            Else
                ToolStripStatusLabel1.Visible = False
                ToolStripProgressBar1.Visible = True
                ToolStripProgressBar1.Width = Me.Size.Width - 100
                ToolStripProgressBar1.Maximum = EmpLaatste + 3
                ToolStripProgressBar1.Value = 0
            End If
            LL.Items.Add("Klik op START om te beginnen.")

        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - Formload" : ErPres()
        End Try
    End Sub

    Private Sub DoeOpslag()
        Try
            Fase = 0 : Erbnaam = ""
            ' Keuze 0 is changed to 2 before the loop starts. Any value other than 0 or 1 does
            ' nothing.
            If Keuze = 0 Then
                Keuze = 2
                VeelPrint()
            ElseIf Keuze = 1 Then
                PrintEen()
            End If
        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - DoeOpslag" : ErPres()
        End Try
    End Sub
    Sub VeelPrint()
        Try
            Fase = 0 : Erbnaam = ""

            Fase = 24
            For EmpNr As Integer = 1 To EmpLaatste
                ToolStripProgressBar1.Value += 1
                Me.Refresh()
                ' The loop variable hides the shared EmpNr, so the shared one is named in full. It
                ' gets the first four characters of the index entry, which VoorElkeSlip then uses
                ' as the employee key.
                GeneralFunctions.EmpNr = Strings.Left(EmpDex(EmpNr), 4)
                EmpNaam = EmpDex(EmpNr)
                VoorElkeSlip()
            Next EmpNr

            Fase = 28
            Klaar()

        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - VeelActief" : ErPres()
        End Try
    End Sub
    Sub PrintEen()
        Try
            Fase = 0 : Erbnaam = ""
            ToolStripStatusLabel1.Text = "Opslag 1 werknemer wordt berekend"
            Fase = 51
            VoorElkeSlip()
            Klaar()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - PrintEen" : ErPres()
        End Try
    End Sub
    Sub Klaar()
        Try
            Me.Cursor = Cursors.Default
            LL.Items.Add("De loonsverhogingen zijn berekend.")
            LL.Items.Add("U kunt een verslag printen.")
            lblKlaar.Visible = True
            ToolStripProgressBar1.Value = ToolStripProgressBar1.Maximum
            CmdPrint.Enabled = True
        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - Klaar" : ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Handles one employee, using the shared EmpNr. It adds a Toev row holding the label, the old
    ''' value and the new value, changes and saves the chosen amount, and adds one line to the list
    ''' box.
    ''' </summary>
    Sub VoorElkeSlip()
        Try
            Fase = 0 : Erbnaam = ""
            Dim tekst As String
            Dim WlP As Integer
            Dim Post As Integer
            Dim verslagRegel As String
            Dim gevonden As Boolean = False
            Fase = 61

            ' ToevNr is never reset here, so every call, including a second run, adds a new row.
            ToevNr += 1
            LeesEmpStam()

            tekst = Trim(Emp(1))
            Fase = 65
            Toev(ToevNr, 1) = EmpNr + " " + tekst
            verslagRegel = Toev(ToevNr, 1)
            Fase = 67
            If SchaalSalVerh = True Then
                Fase = 71
                Getal = Val(Emp(91))
                ' A scale salary of zero or less is left unchanged. gevonden is still set, so that
                ' employee gets no "not found" line.
                If Getal > 0 Then
                    Toev(ToevNr, 2) = Emp(91)
                    verslagRegel = verslagRegel + "  " + Emp(91) + " wordt "
                    Getal *= Perc
                    If afrondenHeleEuros = False Then
                        ' Rounding to 4 and then 2 decimals. Round without a mode rounds to even,
                        ' so a whole-euro 2050.5 becomes 2050. With 1999 × 1.03 = 2058.97, the
                        ' standard option gives 2059, Ceiling gives 2059 and Floor gives 2058. If
                        ' none of the three flags is set, the value stays unrounded.
                        Getal = Math.Round(Getal, 4)
                        Getal = Math.Round(Getal, 2)
                    Else
                        If afrondenStandaard Then
                            Getal = Math.Round(Getal, 0)
                        ElseIf afrondenBoven Then
                            Getal = Math.Ceiling(Getal)
                        ElseIf afrondenBeneden Then
                            Getal = Math.Floor(Getal)
                        End If
                    End If
                    ' Str puts a leading space before positive numbers and always uses a period as
                    ' the decimal separator, so Val can read the value back.
                    Toev(ToevNr, 3) = Str(Getal)
                    ' The new value is put into Emp(91) before SchrijfEmpStam, because that call
                    ' saves the contents of Emp.
                    Emp(91) = Str(Getal)
                    SchrijfEmpStam()
                    verslagRegel = verslagRegel + Emp(91)
                End If
                gevonden = True
            Else
                Fase = 82
                LeesEmployeeLoonCodes()
                Post = 0
                ' The loop does not stop at the first match, so if a code appears twice the last
                ' matching entry is changed. Post 0 means no match.
                For WlP = 1 To WlkLaatste
                    If Val(Wlk(1, WlP)) = LoonK Then
                        Post = WlP
                    End If
                Next WlP
                Fase = 88
                If Post <> 0 Then
                    Toev(ToevNr, 2) = Wlk(2, Post)
                    verslagRegel = verslagRegel + " " + Wlk(2, Post) + " wordt "
                    Getal = Val(Wlk(2, Post))
                    Getal *= Perc
                    If afrondenHeleEuros = False Then
                        Getal = Math.Round(Getal, 2)
                    Else
                        If afrondenStandaard Then
                            Getal = Math.Round(Getal, 0)
                        ElseIf afrondenBoven Then
                            Getal = Math.Ceiling(Getal)
                        ElseIf afrondenBeneden Then
                            Getal = Math.Floor(Getal)
                        End If
                    End If
                    ' The value is changed inside Wlk before SchrijfLooncodesWn, because that call
                    ' writes out the wage codes.
                    Wlk(2, Post) = Str(Getal)
                    Toev(ToevNr, 3) = Wlk(2, Post)
                    verslagRegel = verslagRegel + Wlk(2, Post)
                    Oude = "LKemp"
                    SchrijfLooncodesWn()
                    gevonden = True
                End If
            End If
            If gevonden = False Then
                verslagRegel = verslagRegel + " loonkode niet gevonden"
            End If

            LL.Items.Add(verslagRegel)
        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - VoorElkeSlip" : ErPres()
        End Try
    End Sub
    Private Sub Cmdeind_Click(sender As Object, e As EventArgs) Handles Cmdeind.Click
        ' The flag is set before closing so that the close and quit routines can see the
        ' application is ending.
        quitingApplication = True
        SluitOpslag()
        QuitApplication()
    End Sub

#Region "Rapportage"

    Private Sub CmdDoe_Click(sender As Object, e As EventArgs) Handles CmdDoe.Click
        Try
            ' START stays disabled after a run so the factor is not applied twice. KnoppenAan
            ' turns it on again, and another run would multiply the already raised values once
            ' more.
            CmdDoe.Enabled = False
            Cursor = Cursors.WaitCursor
            Refresh()
            DoeOpslag()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - CmdDoeClick" : ErPres()
        End Try
    End Sub
    Private Sub CmdPrint_Click(sender As Object, e As EventArgs) Handles CmdPrint.Click
        Try
            Cursor = Cursors.WaitCursor
            CmdDoe.Enabled = False
            CmdPrint.Enabled = False
            Cmdeind.Enabled = False
            ToolStripStatusLabel1.Text = "Uw print wordt samengesteld.  Moment a.u.b."
            ToolStripStatusLabel1.Visible = True
            Refresh()
            ' All buttons are disabled while the report form opens. They are enabled again by
            ' KnoppenAan, both on success and in the Catch block.
            My.Forms.FrmPrOpslag.Show()
            KnoppenAan()
            Me.Hide()
        Catch ex As Exception
            KnoppenAan()
            ErModule = "OpslagDN - FrmOpslag - CdmPrint Click" : ErPres()
        End Try
    End Sub
    Sub KnoppenAan()
        Try
            Cursor = Cursors.Default
            CmdDoe.Enabled = True
            CmdPrint.Enabled = True
            Cmdeind.Enabled = True
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = False
            Refresh()
        Catch ex As Exception
            ErModule = "OpslagDN - FrmOpslag - KnoppenAan" : ErPres()
        End Try
    End Sub

#End Region
End Class
