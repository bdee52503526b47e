' Finds a sample payslip to preview the layout with and handles three of the form's controls: the
' message text colour, the cumulative column widths, and help. GetSlipForLayOut reads the
' employer's employee index, opens each employee's slip file in turn, and returns the ID of the
' first booking it finds. Each handler sets Fase and ErBnaam first, and on an exception sets
' ErModule and calls ErPres.
Imports C1.C1Report
Imports System.Drawing
Imports C1.Win.C1Report
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Windows
Imports SelnoDor.GeneralFunctions

Partial Public Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

    Private Function GetSlipForLayOut(ByVal werkGeverNummer As String, ByRef slipID As String) As Boolean
        Try
            Fase = 0 : ErBnaam = ""

            WgNr = werkGeverNummer
            ' LeesEmpDex fills EmpDex and EmpLaatste, which the loop below depends on.
            LeesEmpDex()
            Dim EmpID As String
            For D As Integer = 1 To EmpLaatste
                ' The first four characters of an index entry are the employee ID, for example
                ' "0012Jansen" gives "0012".
                EmpID = EmpDex(D).Substring(0, 4)
                Dim slipFile As String = Pad & WgNr & "\" & WgNr & "SL" & EmpID & ".dat"
                If LeesSlipFile(WgNr, EmpID) Then

                    Dim vN As Integer = 0
                    Do Until BoeknEind
                        vN += 1
                        LeesBoeking(vN)

                        ' "LEEG" marks an empty booking, so this employee's loop stops and the
                        ' next employee is tried.
                        If SL(1, 1) = "LEEG" Then
                            BoeknEind = True
                        Else
                            ' Keeps the text before the first space, so "A17 week 3" gives "A17";
                            ' with no space Substring throws and the Catch returns False.
                            slipID = SL(1, 4).Substring(0, SL(1, 4).IndexOf(" "))
                            Return True
                        End If
                    Loop
                End If
            Next D
            Return False

        Catch ex As Exception
            ErModule = "LS_LayoutOptions - frm_LayoutOptions - GetSlipForLayOut"
            ErPres() : Return False
        End Try
    End Function

    Private Sub cmd_BoodschapLetterKleur_Click(sender As Object, e As EventArgs) Handles cmd_BoodschapLetterKleur.Click
        Try
            Fase = 0 : ErBnaam = ""

            ' Starts the picker on the current colour, so cancelling leaves the button unchanged.
            clr_KiesKleur.Color = cmd_BoodschapLetterKleur.BackColor
            If clr_KiesKleur.ShowDialog() = DialogResult.OK Then
                cmd_BoodschapLetterKleur.BackColor = clr_KiesKleur.Color
            End If

        Catch ex As Exception
            ErModule = "LS_LayoutOptions - frm_LayoutOptions - cmd_BoodschapLetterKleur_Click"
            ErPres()
        End Try
    End Sub
    Private Sub chk_CumDirectOnderBasis_CheckedChanged(sender As Object, e As EventArgs) Handles chk_CumDirectOnderBasis.CheckedChanged
        Try
            Fase = 0 : ErBnaam = ""

            If chk_CumDirectOnderBasis.Checked Then
                ' When the cumulative columns sit under the basis columns, both widths go back to
                ' their defaults and are locked.
                lgs_CumKolom1Breedte.Reset()
                lgs_CumKolom2Breedte.Reset()
                lgs_CumKolom1Breedte.Enabled = False
                lgs_CumKolom2Breedte.Enabled = False
            Else
                lgs_CumKolom1Breedte.Enabled = True
                lgs_CumKolom2Breedte.Enabled = True
            End If

        Catch ex As Exception
            ErModule = "LS_LayoutOptions - frm_LayoutOptions - chk_CumDirectOnderBasis_CheckedChanged"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Try
            System.Diagnostics.Process.Start("https://support.example/kennisbank/salarisspecificatie-in-eigen-huisstijl-inclusief-logo")
        Catch ex As Exception
            ErModule = "LS_LayoutOptions - frm_LayoutOptions - cmd_Help_Click"
            ErPres()
        End Try

    End Sub
End Class
