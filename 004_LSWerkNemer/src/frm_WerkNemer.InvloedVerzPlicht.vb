' Handles events of the employee form. The insurance-duty combo rewrites the income code in
' Emp(70) and the two 30-character flag strings in Emp(94) and Emp(95), using WG entries and, in
' one case, writing WG back through SchrijfWgStam. Other handlers sort Wlk code pairs, step
' between employees, select field text on entry, upper-case the postcode, fill BIC boxes from IBAN
' fields and re-index the employee when the prefix changes. Each handler clears ErBnaam and Fase
' on entry and, on an exception, sets ErModule and calls ErPres, so whatever Fase was last set to
' is still in Fase when ErPres runs.
Imports C1.C1Zip
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.SalFunctions
Imports SelnoDorDataClasses.SelnoDorDataClasses
Imports SelnoDor.SelnoDorSafeTransactions

Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the new index differs from sociaalInformatie.invloedVerzekeringsPlicht, which
    ''' this method never updates. Index 2 or 3 and index 1 each rewrite the flag strings. A closing
    ''' check then turns income code 17 back into 15 for every index except 1 and 3.
    ''' </summary>
    Private Sub lst_InvloedVerzPlicht_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim x As Integer = 0
        Dim eigenVerzekerd As String = ""
        Dim partnerVerzekerd As String = ""

        Try
            ErBnaam = ""
            Fase = 0
            ' While FormLoad is set, selection changes made by code return here before any data is
            ' touched.
            If FormLoad Then Exit Sub

            If cbo_InvloedVerzekeringsPlicht.SelectedIndex <> sociaalInformatie.invloedVerzekeringsPlicht Then
                Fase = 555
                If cbo_InvloedVerzekeringsPlicht.SelectedIndex = 2 Or
                    cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then ' familielid waarvan DGA is vennoot of statutair bestuurder

                    Fase = 653
                    ' Answering No leaves the whole method, so the closing income-code check
                    ' further down is skipped as well.
                    If MessageBox.Show("U heeft deze werknemer DGA gemaakt." & Environment.NewLine &
                                       "Voor een DGA die statutair bestuurder is, is de Zvw-bijdrage van toepassing." & Environment.NewLine &
                                       "Wilt u dat SelnoDor nu de Zvw-bijdrage activeert en de Zvw-wg uitzet?" & Environment.NewLine &
                                       "Dan wordt ook de inkomenscode bij Fiscaal > Fiscale vragen op 17 gezet." & Environment.NewLine &
                                       "Lees meer over het instellen van Zvw-bijdrage: Druk op F2.",
                                       "DGA en Zvw",
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub

                    Fase = 657 ' zat in iNkomensCodeGewijzigd
                    ' Inkomenscode op 17 zetten
                    Emp(70) = "17" 'INKOMENSCODE
                    ' SetInkomensCode's result becomes the combo index, which keeps the visible
                    ' income code in step with Emp(70).
                    cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))

                    'schoonmaken WerknemerStam
                    For i As Integer = 0 To 29
                        ' Builds new flag strings one character per position. Positions 10–19 come
                        ' from WG at 52+i*30 (352 for i=10, 622 for i=19), and the other positions
                        ' are copied. Emp(94) and Emp(95) must be at least 30 characters long, or
                        ' Substring throws after Emp(70) has already been set to 17.
                        Select Case i
                            Case 10 To 19
                                ' The comparison is an exact string match, so the asterisk is a
                                ' literal character. A matching entry sets both flags to 1, and
                                ' any other value sets both to 0, whatever was stored before.
                                If WG(52 + i * 30) = "WNSZVWV*" Then
                                    eigenVerzekerd &= "1"
                                    partnerVerzekerd &= "1"
                                Else
                                    eigenVerzekerd &= "0"
                                    partnerVerzekerd &= "0"
                                End If
                            Case Else
                                eigenVerzekerd &= Emp(94).Substring(i, 1)
                                partnerVerzekerd &= Emp(95).Substring(i, 1)
                        End Select
                    Next i
                    ' The strings are only assigned after the loop finishes, so a failing
                    ' Substring leaves both fields as they were.
                    Emp(94) = eigenVerzekerd
                    Emp(95) = partnerVerzekerd

                    'nettomaker resetten
                    Fase = 271
                    ' Takes the first slot from 1 to 20 whose WG(22+i*30) holds the literal
                    ' "WNSZVWV*". For i=1 that is WG(52), the same element the loop above reads
                    ' for position 0. If nothing matches, x stays 0.
                    For i As Integer = 1 To 20
                        If WG(22 + i * 30) = "WNSZVWV*" Then
                            x = i
                            Exit For
                        End If
                    Next i

                    Fase = 272
                    ' The x <> 0 test keeps the code from writing WG(21) when no slot matched. WG
                    ' is only persisted when N actually changes to J, so any other value causes no
                    ' write.
                    If x <> 0 AndAlso WG(21 + x * 30) = "N" Then
                        WG(21 + x * 30) = "J"
                        SchrijfWgStam()
                    End If
                    ' Called in both branches once the flag strings have been replaced.
                    SetTabInstelling()

                    chk_ZwVerzekerd.Checked = False

                ElseIf cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 Then ' DGA

                    ' Positions 10–19 keep their current flags only when the WG entry is
                    ' "WNSZVWV*" or "WNSZVW*", and otherwise drop to 0. Unlike the branch above,
                    ' this branch never raises a flag to 1.
                    For i As Integer = 0 To 29
                        Select Case i
                            Case 10 To 19
                                If WG(52 + i * 30) = "WNSZVWV*" Or
                                                WG(52 + i * 30) = "WNSZVW*" Then
                                    eigenVerzekerd &= Emp(94).Substring(i, 1)
                                    partnerVerzekerd &= Emp(95).Substring(i, 1)
                                Else
                                    eigenVerzekerd &= "0"
                                    partnerVerzekerd &= "0"
                                End If
                            Case Else
                                eigenVerzekerd &= Emp(94).Substring(i, 1)
                                partnerVerzekerd &= Emp(95).Substring(i, 1)
                        End Select
                    Next i
                    Emp(94) = eigenVerzekerd
                    Emp(95) = partnerVerzekerd
                    SetTabInstelling()

                    Fase = 657 ' zat in iNkomensCodeGewijzigd
                    ' inkomenscode herstellen
                    cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                    ' This dialog is informational only: it has a single button and processing
                    ' continues afterwards.
                    MessageBox.Show("U heeft deze werknemer familie van DGA gemaakt." & Environment.NewLine &
                                    "U dient te bepalen of Zvw-Wg of Zvw-Bijdrage van toepassing is." & Environment.NewLine &
                                    "U regelt dat op de tab Instelling." & Environment.NewLine &
                                    "U leest meer over het instellen van Zvw op F2." & Environment.NewLine &
                                    "Controleer ook de inkomenskode bij Fiscaal > Fiscale vragen.")
                End If
                Fase = 700
                ' Not binds tighter than And, so this reads as "index is neither 1 nor 3". For
                ' example, with index 0 and Emp(70) = "17", the code becomes "15", while indexes 1
                ' and 3 keep 17.
                If Not cbo_InvloedVerzekeringsPlicht.SelectedIndex = 1 And
                    Not cbo_InvloedVerzekeringsPlicht.SelectedIndex = 3 Then
                    If Emp(70) = "17" Then
                        ' Inkomenscode terug op 15 want DGA
                        Emp(70) = "15" 'INKOMENSCODE
                        cbo_InkomensCode.SelectedIndex = SetInkomensCode(Emp(70))
                    End If
                End If
            End If
            Exit Sub
        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-lst_InvloedVerzPlicht_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Sorts Wlk rows 1 to WlkLaatste ascending by Val of Wlk(1, row) and swaps Wlk(2, row) along,
    ''' so each pair stays together. With codes 30, 5, 12: the pass for i=1 gives 5, 30, 12 and the
    ''' pass for i=2 gives 5, 12, 30. Row 0 is not touched, and a WlkLaatste below 1 leaves the
    ''' array unchanged.
    ''' </summary>
    Private Sub SorteerLoonCodes()
        Try
            Fase = 0
            ErBnaam = ""

            Dim e As String
            For i As Integer = 1 To WlkLaatste
                For j As Integer = i To WlkLaatste
                    ' Val gives 0 for text that does not start with a number, so such codes sort
                    ' before positive codes. The strict < leaves equal codes where they are.
                    If Val(Wlk(1, j)) < Val(Wlk(1, i)) Then
                        e = Wlk(1, i)
                        Wlk(1, i) = Wlk(1, j)
                        Wlk(1, j) = e
                        e = Wlk(2, i)
                        Wlk(2, i) = Wlk(2, j)
                        Wlk(2, j) = e
                    End If
                Next j
            Next i

        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-SorteerLoonCodes"
            ErPres()
        End Try
    End Sub
    Private Sub Cmd_Vorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Vorige.Click
        Try
            ErBnaam = ""
            Fase = 0

            ' Passes False, while the Volgende handler passes True. All navigation work happens
            ' inside MedewerkerScrollActions.
            MedewerkerScrollActions(False)


        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub
    Private Sub Cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Volgende.Click
        Try
            ErBnaam = ""
            Fase = 0

            MedewerkerScrollActions(True)


        Catch ex As Exception
            ErModule = "Emp-frm_Werknemer-cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub
    Private Sub txt_Postcode_Enter1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Postcode.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' BeginInvoke delays SelectAll until the Enter event has been processed, so a mouse
            ' click that gave the box focus does not replace the selection with a caret.
            Me.BeginInvoke(New Action(Sub()
                                          Me.txt_Postcode.SelectAll()
                                      End Sub))

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_Postcode_Enter1"
            ErPres()
        End Try
    End Sub
    Private Sub txt_Postcode_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Postcode.LostFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' The postcode is only upper-cased here; spacing and length are left as typed.
            txt_Postcode.Text = txt_Postcode.Text.ToUpper
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txtPcLostFocus"
            ErPres()
        End Try
    End Sub
    Private Sub txt_BankSpaarBic_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_BankSpaarBic.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' Uses the same deferred select-all as the postcode box.
            Me.BeginInvoke(New Action(Sub()
                                          Me.txt_BankSpaarBic.SelectAll()
                                      End Sub))

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_BankSpaarBic_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_BankSpaarOmschrijving_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_BankSpaarOmschrijving.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' Uses the same deferred select-all as the postcode box.
            Me.BeginInvoke(New Action(Sub()
                                          Me.txt_BankSpaarOmschrijving.SelectAll()
                                      End Sub))

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_BankSpaarOmschrijving_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_BankSpaarBegunstigde_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_BankSpaarBegunstigde.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' Uses the same deferred select-all as the postcode box.
            Me.BeginInvoke(New Action(Sub()
                                          Me.txt_BankSpaarBegunstigde.SelectAll()
                                      End Sub))

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_BankSpaarBegunstigde_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub txt_BankSpaarWoonplaats_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_BankSpaarWoonplaats.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' Uses the same deferred select-all as the postcode box.
            Me.BeginInvoke(New Action(Sub()
                                          Me.txt_BankSpaarWoonplaats.SelectAll()
                                      End Sub))

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_BankSpaarWoonplaats_Enter"
            ErPres()
        End Try
    End Sub
    Private Sub lgs_Netto1RekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_Netto1RekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' A valid IBAN lets GetBicNummer fill the paired BIC box from the account text. An
            ' invalid one clears the BIC, so a BIC from an earlier account cannot remain next to
            ' it.
            If lgs_Netto1RekNr.ibanFout = False Then
                GetBicNummer(lgs_Netto1RekNr.Text, txt_Netto1Bic)
            Else
                txt_Netto1Bic.Text = ""
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_Netto1RekNr_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub lgs_Netto2RekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_Netto2RekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Follows the same IBAN-to-BIC rule for the second net account.
            If lgs_Netto2RekNr.ibanFout = False Then
                GetBicNummer(lgs_Netto2RekNr.Text, txt_Netto2Bic)
            Else
                txt_Netto2Bic.Text = ""
            End If

        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_Netto2RekNr_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub lgs_Netto3RekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_Netto3RekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Follows the same IBAN-to-BIC rule for the third net account.
            If lgs_Netto3RekNr.ibanFout = False Then
                GetBicNummer(lgs_Netto3RekNr.Text, txt_Netto3Bic)
            Else
                txt_Netto3Bic.Text = ""
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_Netto3RekNr_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub lgs_ReserveRekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_ReserveRekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Follows the same IBAN-to-BIC rule for the reserve account.
            If lgs_ReserveRekNr.ibanFout = False Then
                GetBicNummer(lgs_ReserveRekNr.Text, txt_ReserveBic)
            Else
                txt_ReserveBic.Text = ""
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_ReserveRekNr_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub lgs_LevensloopRekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_LevensloopRekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Follows the same IBAN-to-BIC rule for the Levensloop account.
            If lgs_LevensloopRekNr.ibanFout = False Then
                GetBicNummer(lgs_LevensloopRekNr.Text, txt_LevensloopBic)
            Else
                txt_LevensloopBic.Text = ""
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_LevensloopRekNr_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub lgs_BankSpaarRekNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lgs_BankSpaarRekNr.Leave
        Try
            ErBnaam = ""
            Fase = 0
            ' Follows the same IBAN-to-BIC rule; the resulting BIC box also has the select-all
            ' handler above.
            If lgs_BankSpaarRekNr.ibanFout = False Then
                GetBicNummer(lgs_BankSpaarRekNr.Text, txt_BankSpaarBic)
            Else
                txt_BankSpaarBic.Text = ""
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - lgs_BankSpaarRekNr_Leave"
            ErPres()
        End Try
    End Sub
    Private Sub txt_VoorVoegsel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VoorVoegsel.GotFocus
        Try
            Fase = 0
            ErBnaam = ""
            ' Stores the trimmed prefix as focus arrives, so that Leave can tell whether the user
            ' changed it.
            voorVoegsel = txt_VoorVoegsel.Text.Trim
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_VoorVoegsel_GotFocus"
            ErPres()
        End Try
    End Sub
    Private Sub txt_VoorVoegsel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VoorVoegsel.Leave
        Try
            Fase = 0
            ErBnaam = ""
            ' Compares trimmed text, so adding or removing only surrounding spaces does not
            ' re-index. NieuweEmployeeInIndex runs only when the prefix really differs.
            If txt_VoorVoegsel.Text.Trim <> voorVoegsel Then
                NieuweEmployeeInIndex()
            End If
        Catch ex As Exception
            ErModule = "Emp - frm_Werknemer - txt_VoorVoegsel_Leave"
            ErPres()
        End Try
    End Sub

End Class
