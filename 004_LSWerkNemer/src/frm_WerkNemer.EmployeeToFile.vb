' Checks and saves the employee record edited in this form. ControleZvwAan and RoosterCheck check
' the in-memory Emp fields against employer data in WG and against the weekly schedule.
' EmployeeToFile compares Emp and Wlk with their OriEmp/OriWlk snapshots and writes only when the
' rules below call for it. The other two routines save the notes box and prepare a VPmeld export.
' Each routine sets Fase as a progress marker and, on any exception, stores its name in ErModule
' and calls ErPres instead of passing the error on.
Imports SelnoDor.GeneralFunctions
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub ControleZvwAan()
        Try
            Fase = 383
            Dim I As Integer = 0
            Dim Zvwaan As Boolean = False
            ' The Zvw check runs only for selections 1 to 3 of the insurance combo.
            If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 Or cbo_InvloedVerzekeringsPlicht.SelectedIndex = 2 Or cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                Fase = 3831
                For J As Integer = 50 To 920 Step 30
                    If WG(J + 2).IndexOf("ZVW") >= 0 And WG(J + 1) = "J" And Emp(94).Substring(I, 1) = "1" Then
                        Zvwaan = True
                        Exit For
                    End If
                    I += 1
                Next
                Fase = 3832
                ' The warning is informational only, and the save continues either way.
                If Zvwaan = False Then
                    MessageBox.Show("Er staat GEEN Zvw aan." & Environment.NewLine _
                                    & "In de meeste gevallen is dit niet goed." & Environment.NewLine _
                                    & "De werknemer wordt nu eerst wel afgesloten. " & Environment.NewLine _
                                    & "Open de werknemer opnieuw en ga naar de tab instelling en controleer of er een Zvw aan staat" & Environment.NewLine _
                                    & "U kunt bij Werkgever tab inhoudingen Zvw hoog of laag aan/uit zetten", "LogiSal Controle", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            ErModule = "frm_Werknemer - ControleZvwAan"
            ErPres()
        End Try
    End Sub
    Private Sub RoosterCheck()
        Dim Uren As Double = 0
        Dim Dagen As Integer = 0
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 1
            ' Emp(86) holds up to seven 4-digit fields, each giving hours times 100, so a
            ' non-empty value needs at least four characters. For example, "080008000400" gives 8
            ' + 8 + 4 = 20 hours and 3 days.
            If Emp(86).Length = 0 Then Exit Sub
            Uren = Val(Emp(86).Substring(0, 4)) / 100
            If Uren > 0 Then Dagen += 1
            If Emp(86).Length >= 8 Then
                Uren += Val(Emp(86).Substring(4, 4)) / 100
                If (Val(Emp(86).Substring(4, 4)) / 100) > 0 Then Dagen += 1
            End If
            If Emp(86).Length >= 12 Then
                Uren += Val(Emp(86).Substring(8, 4)) / 100
                If (Val(Emp(86).Substring(8, 4)) / 100) > 0 Then Dagen += 1
            End If
            If Emp(86).Length >= 16 Then
                Uren += Val(Emp(86).Substring(12, 4)) / 100
                If (Val(Emp(86).Substring(12, 4)) / 100) > 0 Then Dagen += 1
            End If
            If Emp(86).Length >= 20 Then
                Uren += Val(Emp(86).Substring(16, 4)) / 100
                If (Val(Emp(86).Substring(16, 4)) / 100) > 0 Then Dagen += 1
            End If
            If Emp(86).Length >= 24 Then
                Uren += Val(Emp(86).Substring(20, 4)) / 100
                If (Val(Emp(86).Substring(20, 4)) / 100) > 0 Then Dagen += 1
            End If
            If Emp(86).Length >= 28 Then
                Uren += Val(Emp(86).Substring(24, 4)) / 100
                If (Val(Emp(86).Substring(24, 4)) / 100) > 0 Then Dagen += 1
            End If
            ' Days are capped at five even when six or seven fields are non-zero.
            If Dagen > 5 Then Dagen = 5
            ' Fout is reset, and the totals are added to the controls, only when the schedule has
            ' content; otherwise Fout keeps its earlier value.
            If Uren > 0 Or Dagen > 0 Then
                Fase = 2
                Fout = 0
                If Dagen <> Val(Emp(92)) Then
                    lgs_LoonDagenWeek.AddValue(Dagen.ToString)
                    Fout = 1
                End If
                If Uren <> Val(Emp(93)) Then
                    lgs_UrenWeek.AddValue(Uren.ToString)
                    Fout = 1
                End If
            End If
        Catch ex As Exception
            ErModule = "frm_Werknemer - RoosterCheck"
            ErPres()
        End Try
    End Sub

    Private Sub EmployeeToFile()
        Dim Afsluiten As Boolean = False
        Dim RewriteEmp As Boolean = False
        Try
            ErBnaam = ""
            Fase = 0
            ' A short options string falls back to "1111", and its fourth character decides
            ' whether saving asks first.
            If instellingen.opties.Length < 4 Then instellingen.opties = "1111"
            If instellingen.opties = "4" Then
                instellingen.opties = instellingen.opties + "0"
            End If
            ' A "0" in position four saves without comparing, while any other value saves only
            ' after a detected change.
            If instellingen.opties.Substring(3, 1) = "0" Then
                Afsluiten = True
            Else
                ' Fields are compared trimmed, so differences in whitespace alone do not count as
                ' changes.
                For I As Integer = 1 To 211
                    If OriEmp(I).Trim <> Emp(I).Trim Then
                        RewriteEmp = True
                        Exit For
                    End If
                Next
                If RewriteEmp = False Then
                    For I As Integer = 1 To 2
                        For J As Integer = 1 To 30
                            ' Exit For leaves only the inner loop, so the outer loop keeps
                            ' running, but RewriteEmp stays True.
                            If OriWlk(I, J).Trim <> Wlk(I, J).Trim Then
                                RewriteEmp = True
                                Exit For
                            End If
                        Next
                    Next
                End If
                If RewriteEmp = True Then
                    ' A newly stored employee is saved without a prompt, and the flag is cleared.
                    If OpslNweEmp = True Then
                        OpslNweEmp = False
                        Afsluiten = True
                    ElseIf MessageBox.Show("U heeft gewijzigd.  Wilt u de wijzigingen opslaan?", "LogiSal Werknemer", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        Afsluiten = True
                    Else : Afsluiten = False
                    End If
                End If
            End If
            If Afsluiten = True Then
                ' Writing stops when the employee number is not exactly four characters, and the
                ' snapshots are then left untouched.
                If EmpNr.Length <> 4 Then
                    MessageBox.Show("Werknemer schrijf fout fase 77122. Waarschuw de helpdesk.", "logiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                SchrijfEmpStam()
                ' Copies ErBnaam into Bnaam between the two writes.
                Bnaam = ErBnaam
                SchrijfLooncodesWn()
                ' Refreshing the snapshots after writing makes the next call see no changes, so
                ' the user is not asked again.
                For I As Integer = 1 To 211
                    OriEmp(I) = Emp(I)
                Next
                For I As Integer = 1 To 2
                    For J As Integer = 1 To 30
                        OriWlk(I, J) = Wlk(I, J)
                    Next
                Next
            End If
            ' NweEmp is cleared whether or not anything was written.
            NweEmp = False
        Catch ex As Exception
            ErModule = "frm_Werknemer - EmployeeToFile"
            ErPres()
        End Try
    End Sub
    Private Sub SaveOmschrijvingToFile()
        Try
            ErBnaam = ""
            Fase = 0
            Fase = 52
            ' The path is kept in ErBnaam so ErPres can report it. For example, WgNr "0012" and
            ' EmpNr "0005" give Pad & "0012\0012te0005.dat". RichTextBox.SaveFile called with only
            ' a path writes rich text format.
            ErBnaam = Pad + WgNr + "\" + WgNr + "te" + EmpNr + ".dat"
            rtb_Notities.SaveFile(ErBnaam)
        Catch ex As Exception
            ErModule = "frm_Werknemer - SaveOmschrijvingToFile"
            ErPres()
        End Try
    End Sub
    Private Sub VPMeldActions()
        Try
            ErBnaam = ""
            Fase = 0
            ' Modes 1 and 3 of WG(44) export to the directory in WG(45). A missing directory
            ' returns early with Changed still set, so the export is offered again on the next
            ' call.
            If Val(WG(44)) = 3 Or Val(WG(44)) = 1 Then
                If Not IO.Directory.Exists(WG(45)) Then
                    MessageBox.Show("De opgegeven directory " & WG(45) & " bestaat niet (meer)." + Environment.NewLine _
                                    + "U kunt via Werkgever, tab Export een nieuwe directory opgeven.", "Export VPmeld", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            ' Mode 3 asks first and mode 1 writes without asking. Changed is cleared for every
            ' mode, including when the user declines.
            If Changed = True Then
                If Val(WG(44)) = 3 Then
                    If MessageBox.Show("Wilt u een importbestand voor VPmeld/Plato klaarzetten?", "U heeft gewijzigd.", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        VPMeldSchrijven(False, False)
                    End If
                ElseIf Val(WG(44)) = 1 Then
                    VPMeldSchrijven(False, False)
                End If
                Changed = False
            End If
        Catch ex As Exception
            ErModule = "frm_Werknemer - VPMeldActions"
            ErPres()
        End Try
    End Sub

End Class
