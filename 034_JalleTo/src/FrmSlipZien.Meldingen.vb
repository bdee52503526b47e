' Runs checks when the payslip form is first shown and warns the user about likely errors in the
' calculation. It uses the shared arrays SL (calculation rows), Emp (employee fields) and AP
' (percentages). When an employee leaves within two months of starting, it can switch the low AWf
' rate on the WNSWE* rows to the AP(29) rate and mark the calculation HOOG. Zero contract hours
' for certain social-insurance codes disable every booking button. More than one LKV amount only
' produces a notice. Each handler updates Fase before its stages and reports errors through
' ErModule and ErPres.
Imports SelnoDor.GeneralFunctions

Partial Public Class FrmSlipZien
	Inherits System.Windows.Forms.Form

	Private Sub SetToolTips()
		Dim ToolTip1 As New ToolTip()
		Try
			' Resets the shared Fase and ErBnaam values before the tooltips are set.
			Fase = 0 : ErBnaam = ""
			ToolTip1.SetToolTip(CmdControleWaarden, "Klik hierop om meer controlewaarden (links) te zien.")
			ToolTip1.SetToolTip(cmdLHhand, "U kunt de loonheffing handmatig verhogen.")
		Catch ex As Exception
			ErModule = "JalleToN - FrmSlipZien - SetToolTips" : ErPres()
		End Try
	End Sub

	Private Sub GHandMin0_TextChanged(sender As Object, e As EventArgs) Handles GHandMin0.TextChanged
	End Sub

	Private Sub FrmSlipZien_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
		Try
			Fase = 12
			' The revision check runs only while the calculation is still marked LAAG, so it is
			' offered at most once after it has been applied.
			If SL(5, 15) = "LAAG" And SL(5, 11) <> "1" And Not AwfJongOnderGrens Then
				If IsDatum(Emp(19)) Then
					' The cut-off is the date in Emp(14) plus two months. For example, 15-01
					' becomes 15-03, and an Emp(19) date of 01-03 gives -14 days, which triggers
					' the prompt.
					Dim DatVier As DateTime = CDatum(Emp(14), "00/00/0000").AddMonths(2)
					If DateDiff(DateInterval.Day, DatVier, CDatum(Emp(19), "00/00/0000")) < 0 Then
						MessBody = "Werknemer is uit dienst binnen 2 maanden." : MessBody += vbCr
						MessBody += "Nu is AWf laag toegepast, maar dat moet hoogstwaarschijnlijk 'herzien' worden." : MessBody += vbCr
						MessBody += "Wilt u dat nu meteen doorvoeren?" : MessBody += vbCr
						MessBody += "Let op: U moet zelf de boekingen van andere periode(n) herzien (via Historie)."
						MessKop = "AWf herzien"
						Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
						' Any answer except No counts as consent. With a YesNo box, that means
						' Yes.
						If Antw <> DialogResult.No Then
							Fase = 111 : Dim Wg1 As String
							For Teller As Integer = 20 To SLlaatste
								Wg1 = "WNSWE*"
								If SL(Teller, 15) = Wg1 Then
									If SL(Teller, 12) = "AWFVast" Then
										' Recomputes the employer amount as AP(29) percent of
										' column 2, rounded to cents. For example, 7.64 percent of
										' 1000 gives 76.40.
										Dim BedragWerkgever1 As Double = Math.Round((AP(29) / 100) * Val(SL(Teller, 2)), 2)
										' The comma is replaced by a dot so that Val, which reads
										' only a dot as the decimal separator, can parse the value
										' again on any locale.
										SL(Teller, 3) = Format(BedragWerkgever1, "####0.00").Replace(",", ".")
										SL(Teller, 4) = Format(AP(29), "##0.0000").Replace(",", ".")
										SL(Teller, 5) = "AWf-Flex" : SL(Teller, 12) = "AWFHerzien"
									End If
								End If
							Next Teller
							' Marking the calculation HOOG stops the condition above from matching
							' again.
							SL(5, 15) = "HOOG"
							Fase = 113 : LatenZien()
							Try
								' A failure to select the tab or focus the grid is ignored, so the
								' revision still counts as done.
								Fase = 115 : SStab1.SelectedIndex = 1 : FGWG.Focus()
							Catch
								Err.Clear()
							End Try
						End If
					End If
				End If
			End If
			Fase = 19 : Dim SozWerknemer As String = ""
			Try
				' Substring throws when the field is shorter than two characters or Nothing. The
				' fallback of two spaces matches none of the codes tested below.
				SozWerknemer = Emp(40).Substring(0, 2)
			Catch
				Err.Clear() : SozWerknemer = "  "
			End Try
			Dim SozWerkgever As String = ""
			Try
				SozWerkgever = Emp(70).Substring(0, 2)
			Catch
				Err.Clear() : SozWerkgever = "  "
			End Try
			' The check applies only to these employee and employer codes, and only when Emp(19)
			' holds no date.
			If (SozWerknemer = "01" Or SozWerknemer = "10" Or SozWerknemer = "11" _
					Or SozWerknemer = "82" Or SozWerknemer = "83") AndAlso (SozWerkgever = "11" Or _
					SozWerkgever = "13" Or SozWerkgever = "15") AndAlso Not IsDate(Emp(19)) Then
				If Not sociaalInformatie.invloedVerzekeringsPlicht = 4 And Not sociaalInformatie.invloedVerzekeringsPlicht = 5 Then
					Dim AantU As Double = Val(SL(4, 6)) ' Aantal Contracturen.
					' Val of an empty or non-numeric field gives 0, so a missing contract-hours
					' value also blocks booking.
					If AantU = 0 Then
						MessBody = "De belastingdienst schrijft voor dat als Aantal Contracturen = 0 er sprake is van een oproepovereenkomst (en dus AWf-hoog)." : MessBody += vbCr
						MessBody += "U vindt het Aantal Contracturen bij Werknemer tab Loon ED > Aantal uren/week. " : MessBody += vbCr
						MessBody += "U vindt Oproepkracht bij Werknemer tab Sociaal (Invloed verzekeringsplicht aan de rechterkant). " : MessBody += vbCr
						MessBody += "Klik op Help voor complete uitleg. Deze berekening kunt u NIET boeken."
						MessKop = "AWf laag en Contracturen"
						MessageBox.Show(Me, MessBody, MessKop, MessageBoxButtons.OK,
						 MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, 0,
						 "https://support.example/kennisbank/c2041-als-0-contract-uren-dan-moet-indicatie-oproepovereenkomst-op-j")
						' Disabling these buttons is what stops the calculation from being booked
						' or printed.
						CmdVolg.Enabled = False : CmdBenA.Enabled = False
						cmdBoekEnPrint.Enabled = False : CmdBoekEinde.Enabled = False
						cmdLHhand.Enabled = False : CmdProforma.Enabled = False
					End If
				End If
			End If
			Fase = 63 : Dim AantLKV As Integer = 0
			' Counts how many of the four LKV amounts in row 12 are nonzero.
			If Val(SL(12, 6)) <> 0 Then AantLKV += 1
			If Val(SL(12, 7)) <> 0 Then AantLKV += 1
			If Val(SL(12, 8)) <> 0 Then AantLKV += 1
			If Val(SL(12, 9)) <> 0 Then AantLKV += 1
			If AantLKV > 1 Then
				' Switches to the tab and repaints before the modal message, so the LKV amounts
				' are visible while the user reads it.
				SStab1.SelectedIndex = 1 : Refresh()
				MessBody = "Er wordt in deze berekening meer dan 1 LKV toegepast. Zie tab Kostprijs." : MessBody += vbCr
				MessBody += "Dat kan goed zijn maar is niet waarschijnlijk. Wilt u dat controleren? " : MessBody += vbCr
				MessBody += "Dit werkt door in het journaal en de loonaangifte." : MessBody += vbCr
				MessBody += "In de jaarspecificatie LKV/LIV worden de samenloopregels toegepast en wordt de subsidie beperkt tot 1."
				MessKop = "Loonkostenvoordeel LKV"
				Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			ErModule = "JalleToN - FrmSlipZien - FrmSlipZien_Shown" : ErPres()
		End Try
	End Sub

	Private Sub FgNB_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles FgNB.CellContentClick

	End Sub


End Class
