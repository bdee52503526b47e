' Event handlers for the employee form that check entered values and write them into the
' per-employee string array Emp, and in one case into the employer table WG. Each handler clears
' ErBnaam and Fase on entry, then moves Fase through step markers. On any exception it puts its
' own name in ErModule and calls ErPres, so the last Fase value shows how far it got. Several
' handlers look for a slip file through Pad, WgNr and EmpNr, or for slip records through
' SlipService. If slips exist, they warn that a change may affect work already done. Leave
' handlers commit a control's value to Emp when focus moves on, while CheckedChanged handlers
' adjust related controls immediately.
Imports System.IO
Imports C1.Win
Imports SelnoDor
Imports LogiSal.DataClasses
Imports SelnoDor.Services
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    Private Sub cmd_LoonCodeCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_LoonCodeCancel.Click
        Try
            ErBnaam = ""
            Fase = 0

            ' Restores the button state through KnoppenAanExtra before the pay-code panel is
            ' hidden, so the rest of the form is usable again once the panel is gone.
            KnoppenAanExtra()
            pnl_LoonVergoedingen.Visible = False
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_LoonCodeCancel_Click"
            ErPres()
        End Try
    End Sub
#Region "Financieel"
    Private Sub lgs_DatumInDienst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_DatumInDienst.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' An empty date leaves Emp(14) and the tax-period start untouched, so clearing the box
            ' never erases a stored start date.
            If lgs_DatumInDienst.IsEmpty Then Exit Sub
            ' A True result from ControleOpJaar is treated as out of range. The upper limit is one
            ' year past the bookkeeping year, so with boekJaar "2024" a start year of 2026 is
            ' rejected. Integer.Parse throws on a non-numeric boekJaar, which lands in the Catch.
            If lgs_DatumInDienst.ControleOpJaar(Integer.Parse(instellingen.boekJaar) + 1, SelnoDor.SelnoDorDateBox.CheckOpties.Bovengrens) Then
                MessageBox.Show("Datum in dienst jaartal klopt niet.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' After a rejected date the box is reset and refocused, and the handler exits
                ' before Emp(14) is written, so the stored value keeps its previous date.
                lgs_DatumInDienst.Reset(False)
                lgs_DatumInDienst.Select()
                Exit Sub
            ElseIf lgs_DatumInDienst.ControleOpJaar(1900, SelnoDor.SelnoDorDateBox.CheckOpties.Ondergrens) Then
                MessageBox.Show("Datum in dienst kan niet eerder dan 1900 zijn", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                lgs_DatumInDienst.Reset(False)
                lgs_DatumInDienst.Select()
                Exit Sub
            End If

            ' The warning appears only when the date really changed and the slip file for this
            ' employer and employee already exists. Either way the new date is stored just below.
            If lgs_DatumInDienst.DatumAsForFile <> Emp(14) Then
                If File.Exists(Pad & WgNr & "\" & WgNr & "SL" & EmpNr & ".dat") Then
                    Messbody = "U wijzigt datum in dienst. Houdt u rekening mee dat als u al pensioenaangiften heeft gedaan u deze overnieuw moet samenstellen en indienen. "

                    MessageBox.Show(Messbody, "Datum in dienst", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            Emp(14) = lgs_DatumInDienst.DatumAsForFile
            ' The first tax period starts at the start date's day and month only when its year
            ' equals AP(33). For example, a start of 15/03 in that year gives "15/03", and any
            ' other year gives "01/01".
            If lgs_DatumInDienst.DatumAsJaar = AP(33) Then
                lgs_LoonHeffingTijdvak1.AddValue(lgs_DatumInDienst.DatumAsDagMaand, False)
            Else
                lgs_LoonHeffingTijdvak1.AddValue("01/01", False)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_DatumInDienst_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_LoonLHVorigJaar_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_LoonLHVorigJaar.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Runs on every leave, so Emp(108) always holds the box's formatted text, even when
            ' nothing was edited.
            Emp(108) = lgs_LoonLHVorigJaar.GetalAsFormatted
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lgs_LoonLHVorigJaar_Leave"
            ErPres()
        End Try
    End Sub
#End Region

#Region "Aangifte inhoudingsplichtige"
    Private Sub chk_ProstitutieRegeling_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ProstitutieRegeling.CheckedChanged
        Dim PensioenWG As String = ""
        Dim PensioenWN As String = ""
        Dim Index As Integer

        Dim i As Integer = 0

        Dim vRowWgLHVV As Integer = 0
        Try
            ErBnaam = ""
            Fase = 0
            ' FormLoad stops this logic while the form is filling its controls from stored data,
            ' so loading an employee never triggers the dialog or changes WG.
            If FormLoad Then Exit Sub
            ' Only ticking the box does anything. Unticking it leaves Emp, WG and the checkboxes
            ' as they are, and answering No also exits with no changes.
            If chk_ProstitutieRegeling.Checked = True Then
                Fase = 653
                If MessageBox.Show("U heeft deze werknemer prostitutie opting In gemaakt." & Environment.NewLine &
                    "LogiSal regelt dat het SWVloon op nul wordt gesteld." & Environment.NewLine &
                    "Voor de prostitutieregeling is de zvw-bijdrage van toepassing." & Environment.NewLine & "Wilt u dat LogiSal nu de zvw-bijdrage aktiveert en de zvw-wg uitzet?" &
                    Environment.NewLine & "Druk op F2 voor meer informatie over het instellen van Zvw laag.", "Zvw", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then Exit Sub
                ' Builds two new 30-digit flag strings for the employer (Emp(94)) and employee
                ' (Emp(95)) shares, one digit per WG row. WG keeps 30 fields per row, and the code
                ' for row Index+1 sits at 52 + Index*30. For example, Index 2 reads WG(112). A row
                ' coded "WNSZVW*" gets "0" in both strings, a row coded "WNSZVWV*" gets "1", and
                ' any other row keeps its current digit. Emp(94) and Emp(95) must be at least 30
                ' characters long, or Substring throws.
                For Index = 0 To 29
                    If WG(52 + Index * 30) = "WNSZVW*" Then
                        PensioenWG = PensioenWG & "0"
                        PensioenWN = PensioenWN & "0"

                    ElseIf WG(52 + Index * 30 + 0) = "WNSZVWV*" Then
                        PensioenWG = PensioenWG & "1"
                        PensioenWN = PensioenWN & "1"

                    Else
                        PensioenWG = PensioenWG & Emp(94).Substring(Index, 1)
                        PensioenWN = PensioenWN & Emp(95).Substring(Index, 1)
                    End If
                Next
                Emp(94) = PensioenWG
                Emp(95) = PensioenWN
                Fase = 72
                ' Refreshes the tick boxes from the new strings. Digits 0–9 drive the pension
                ' boxes, 10–19 the insurance boxes, and 20–29 the social-fund boxes.
                ' Convert.ToBoolean turns a non-zero digit into a tick.
                chk_PensioenWgDeel1.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(0, 1)))
                chk_PensioenWgDeel2.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(1, 1)))
                chk_PensioenWgDeel3.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(2, 1)))
                chk_PensioenWgDeel4.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(3, 1)))
                chk_PensioenWgDeel5.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(4, 1)))
                chk_PensioenWgDeel6.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(5, 1)))
                chk_PensioenWgDeel7.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(6, 1)))
                chk_PensioenWgDeel8.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(7, 1)))
                chk_PensioenWgDeel9.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(8, 1)))
                chk_PensioenWgDeel10.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(9, 1)))

                chk_PensioenWnDeel1.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(0, 1)))
                chk_PensioenWnDeel2.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(1, 1)))
                chk_PensioenWnDeel3.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(2, 1)))
                chk_PensioenWnDeel4.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(3, 1)))
                chk_PensioenWnDeel5.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(4, 1)))
                chk_PensioenWnDeel6.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(5, 1)))
                chk_PensioenWnDeel7.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(6, 1)))
                chk_PensioenWnDeel8.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(7, 1)))
                chk_PensioenWnDeel9.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(8, 1)))
                chk_PensioenWnDeel10.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(9, 1)))

                chk_VerzekeringToepassen11.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(10, 1)))
                chk_VerzekeringToepassen12.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(11, 1)))
                chk_VerzekeringToepassen13.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(12, 1)))
                chk_VerzekeringToepassen14.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(13, 1)))
                chk_VerzekeringToepassen15.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(14, 1)))
                chk_VerzekeringToepassen16.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(15, 1)))
                chk_VerzekeringToepassen17.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(16, 1)))
                chk_VerzekeringToepassen18.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(17, 1)))
                chk_VerzekeringToepassen19.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(18, 1)))
                chk_VerzekeringToepassen20.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(19, 1)))

                chk_VerzekeringWnDeel11.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(10, 1)))
                chk_VerzekeringWnDeel12.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(11, 1)))
                chk_VerzekeringWnDeel13.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(12, 1)))
                chk_VerzekeringWnDeel14.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(13, 1)))
                chk_VerzekeringWnDeel15.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(14, 1)))
                chk_VerzekeringWnDeel16.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(15, 1)))
                chk_VerzekeringWnDeel17.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(16, 1)))
                chk_VerzekeringWnDeel18.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(17, 1)))
                chk_VerzekeringWnDeel19.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(18, 1)))
                chk_VerzekeringWnDeel20.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(19, 1)))

                chk_SocialeFondsenWgDeel21.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(20, 1)))
                chk_SocialeFondsenWgDeel22.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(21, 1)))
                chk_SocialeFondsenWgDeel23.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(22, 1)))
                chk_SocialeFondsenWgDeel24.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(23, 1)))
                chk_SocialeFondsenWgDeel25.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(24, 1)))
                chk_SocialeFondsenWgDeel26.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(25, 1)))
                chk_SocialeFondsenWgDeel27.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(26, 1)))
                chk_SocialeFondsenWgDeel28.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(27, 1)))
                chk_SocialeFondsenWgDeel29.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(28, 1)))
                chk_SocialeFondsenWgDeel30.Checked = Convert.ToBoolean(ConvertToInt32(Emp(94).Substring(29, 1)))

                chk_SocialeFondsenWnDeel21.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(20, 1)))
                chk_SocialeFondsenWnDeel22.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(21, 1)))
                chk_SocialeFondsenWnDeel23.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(22, 1)))
                chk_SocialeFondsenWnDeel24.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(23, 1)))
                chk_SocialeFondsenWnDeel25.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(24, 1)))
                chk_SocialeFondsenWnDeel26.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(25, 1)))
                chk_SocialeFondsenWnDeel27.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(26, 1)))
                chk_SocialeFondsenWnDeel28.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(27, 1)))
                chk_SocialeFondsenWnDeel29.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(28, 1)))
                chk_SocialeFondsenWnDeel30.Checked = Convert.ToBoolean(ConvertToInt32(Emp(95).Substring(29, 1)))
                ' Unticks the Zvw-insured box after the flags are reloaded.
                chk_ZwVerzekerd.Checked = False

                Fase = 271 ' Set dervingsregelingactie op "J"
                ' Looks up the first WG row from 1 to 20 coded "WNSZVWV*". WG(i * 30 + 22) is the
                ' same code field read in the loop above, because 52 + Index*30 equals
                ' (Index+1)*30 + 22. A result of 0 means no such row was found, and WG is then
                ' left alone.
                For i = 1 To 20
                    If WG(i * 30 + 22) = "WNSZVWV*" Then
                        vRowWgLHVV = i
                        Exit For
                    End If
                Next
                ' Field 21 of that row is changed only when it holds "N". The employer data is
                ' then written back through SchrijfWgStam and the tab settings are refreshed
                ' through SetTabInstelling, so the change outlives this form.
                If vRowWgLHVV <> 0 AndAlso WG(vRowWgLHVV * 30 + 21) = "N" Then
                    WG(vRowWgLHVV * 30 + 21) = "J"
                    SchrijfWgStam()
                    SetTabInstelling()
                End If
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ProstitutieRegeling_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_AnoniemTarief_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_AnoniemTarief.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0

            If FormLoad Then Exit Sub
            If chk_AnoniemTarief.Checked = True Then
                ' Ticking the anonymous rate unticks chk_Nedeco, so the two are never both ticked
                ' by this handler.
                chk_Nedeco.Checked = False
                MessageBox.Show("U vraagt om toepassing van het anoniemtarief." & Environment.NewLine &
                                    "Wij adviseren u de boodschap onderaan de slip in te vullen. Zie tab EXTRA.", "Anoniementarief", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Unticking checks SlipService for any slips of this employee, passing 0 as the second
            ' argument. It only warns about them: the slips themselves are left unchanged.
            If Not chk_AnoniemTarief.Checked Then
                If New SlipService(Pad, WgNr).GetEmployeeSlips(EmpNr, 0).Any() Then
                    MessageBox.Show("U zet het anoniementarief uit, terwijl er salarisberekeningen zijn gemaakt. U mag deze corrigeren (Bereken > Historie > Wijzigen) zodat de reguliere loonheffing berekend wordt.", "Anoniementarief", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_AnoniemTarief_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_ArtiestBinnenland_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ArtiestBinnenland.CheckedChanged
        Try
            ErBnaam = ""
            Fase = 0
            ' Ticking this status clears and disables the foreign-sports fee and unticks the
            ' foreign-artist, student and foreign-sports boxes. These statuses are treated as
            ' mutually exclusive.
            If chk_ArtiestBinnenland.Checked = True Then
                lgs_SporterBuitenlandGage.AddValue("0")
                lgs_SporterBuitenlandGage.Enabled = False
                chk_ArtiestBuitenland.Checked = False
                chk_Student.Checked = False
                chk_SporterBuitenland.Checked = False
                lgs_ArtiestGage.Enabled = True
                cbo_AardArbVerh.SelectedIndex = 3 'bij zowel besloten als onbesloten
            Else
                lgs_ArtiestGage.Enabled = False
            End If
            Fase = 10
            ' A ticked box fills an empty or "0.00" artist fee with the default from AP(25), while
            ' an existing fee is kept. An unticked box sets the fee to 0. This handler has no
            ' FormLoad check, so it also runs while the form is loading.
            If chk_ArtiestBinnenland.Checked Then
                If lgs_ArtiestGage.IsEmpty Or lgs_ArtiestGage.Text = "0.00" Then
                    lgs_ArtiestGage.AddValue(AP(25))
                End If
            Else
                lgs_ArtiestGage.AddValue(0)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBinnenland_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub chk_ArtiestBinnenland_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_ArtiestBinnenland.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Compares the box with the value stored in Emp(72), which holds "1" or "0". Leaving
            ' the box unchanged skips the question, but Emp(72) is still rewritten and the setting
            ' actions below still run.
            If Convert.ToInt32(chk_ArtiestBinnenland.Checked) <> ConvertToInt32(Emp(72)) Then
                ' The question is asked only when a slip file already exists for this employee.
                ' Without one, the change is stored without asking.
                If SlipCheck() Then
                    If MessageBox.Show("U wijzigt ARTIEST BINNENLAND terwijl er al salarisspecificaties zijn." & Environment.NewLine &
                        "Bij wijziging van deze status adviseren wij u een nieuwe werknemer te maken." & Environment.NewLine & "Wilt u deze wijziging to doorzetten", "Controle", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.No Then
                        ' Declining restores the stored tick and returns before Emp(72) is written. The
                        ' resulting CheckedChanged also updates the gage.
                        chk_ArtiestBinnenland.Checked = Not chk_ArtiestBinnenland.Checked
                        Exit Sub
                    End If
                End If
            End If
            ' Convert.ToInt32 maps True to 1, so the stored text is "1" or "0". The comparison
            ' above depends on that format.
            Emp(72) = Convert.ToInt32(chk_ArtiestBinnenland.Checked).ToString
            Fase = 10
            ' Repeats the default fee fill at leave time, comparing against "0" rather than the
            ' "0.00" used in CheckedChanged.
            If chk_ArtiestBinnenland.Checked AndAlso (lgs_ArtiestGage.IsEmpty Or lgs_ArtiestGage.Text = "0") Then
                lgs_ArtiestGage.AddValue(AP(25))
            End If
            Fase = 20
            ' The same two codes are passed in both branches, with False when the status is ticked
            ' and True when it is not, so ArtiestBinnenlandInstellingActies receives the opposite
            ' of the tick.
            If chk_ArtiestBinnenland.Checked Then
                ArtiestBinnenlandInstellingActies("WNSZVW*", False)
                ArtiestBinnenlandInstellingActies("WNSZVWV*", False)
            Else
                ArtiestBinnenlandInstellingActies("WNSZVW*", True)
                ArtiestBinnenlandInstellingActies("WNSZVWV*", True)
            End If
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-chk_ArtiestBinnenland_Leave"
            ErPres()
        End Try
    End Sub

    Private Function SlipCheck() As Boolean
        Try
            ErBnaam = ""
            Fase = 0

            ' The path is put in ErBnaam before the file check, so that if File.Exists throws, the
            ' path is still held when ErPres runs.
            ErBnaam = Pad & WgNr & "\" & WgNr & "sl" & EmpNr & ".dat"
            Return File.Exists(ErBnaam)
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-SlipCheck"
            ErPres()
            ' Any exception counts as "no slips", so callers carry on as if no slip file exists.
            Return False
        End Try
    End Function

#End Region

End Class
