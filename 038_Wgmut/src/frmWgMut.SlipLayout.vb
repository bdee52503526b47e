' Handles events for an employer edit form. The work covers entry and exit checks on fields,
' tooltips, IBAN-to-BIC lookups, storing check box and option choices in the shared ResStam row
' chosen by ModWg.ResNr, picking a payslip layout number and starting an external program with it,
' and settling a sender e-mail for ESS. Most handlers first reset the shared GeneralFunctions.Fase
' and ErBnaam fields. On an exception they set ErModule to a handler label and call ErPres.
' BtnLayoutNr and LstLayouts work as a pair whose chosen number cmd_LayOut_Click passes on, but
' only after GetSlipForLayOut has found a booking.
Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    Private Sub TxtCaoZoek_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCaoZoek.Enter
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' SelectAll is posted with BeginInvoke, so it runs after the Enter event and the focus
            ' change have finished. This keeps a mouse click that caused the Enter from clearing
            ' the selection straight away.
            BeginInvoke(New Action(Sub() TxtCaoZoek.SelectAll()))
        Catch ex As Exception
            ' Any exception here is dropped without an error report, unlike most handlers in this
            ' class.
            Err.Clear()
        End Try
    End Sub

    Private Sub GGroepscode_MouseHover(sender As Object, e As EventArgs) Handles GGroepscode.MouseHover
        Try
            Dim pt As Point = Cursor.Position
            ' The tip is placed one and a half cursor heights below the mouse so the cursor does
            ' not cover it. It is then turned into form client coordinates, because ToolTip.Show
            ' with Me as the window expects a point relative to the form.
            pt.Y += CInt(Cursor.Size.Height * 1.5)
            Dim tipTekst As String = "U kunt werkgevers indelen in groepen (01 t/m 99)."
            ' The tip stays up for 2000 ms, and any exception while showing it is ignored.
            ToolTip1.Show(tipTekst, Me, PointToClient(pt), 2000)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TxtPC_Enter1(sender As Object, e As EventArgs) Handles TxtPC.Enter

        ' The selection is deferred in the same way as in TxtCaoZoek_Enter.
        BeginInvoke(New Action(Sub() TxtPC.SelectAll()))
    End Sub

    Private Sub TxtPC_LostFocus1(sender As Object, e As EventArgs) Handles TxtPC.LostFocus
        Dim tekst As String
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' TekstControle from ModWg gets the text and the value 7. Its result is upper-cased
            ' and written back, so the box shows exactly the normalised value.
            tekst = ModWg.TekstControle(TxtPC.Text, 7).ToUpper
            TxtPC.Text = tekst
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - txtPcLostFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lblGroep_MouseHover(sender As Object, e As EventArgs) Handles lblGroep.MouseHover
        Try
            Dim pt As Point = Cursor.Position
            pt.Y += CInt(Cursor.Size.Height * 1.5)
            Dim tipTekst As String = "U kunt werkgevers indelen in groepen (01 t/m 99)."
            ToolTip1.Show(tipTekst, Me, PointToClient(pt), 2000)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub GIntPolis_LostFocus1(sender As Object, e As EventArgs) Handles GIntPolis.LostFocus
        Try
            Dim code As String = GIntPolis.Text
            ' Only the exact two-character strings 01 to 08, or an empty or blank value, are
            ' accepted. For example "1" or "09" raise the message, but "   " passes because of the
            ' Trim test.
            If code <> "01" And code <> "02" And code <> "03" And code <> "04" And code <> "05" And code <> "06" And code <> "07" And code <> "08" And Trim(code) <> "" Then
                ModWg.MessKop = "Code Achmea"
                ModWg.MessBody = "Bedrijfstakcode Achmea moet zijn 01 t/m 08"
                ModWg.Antw = MessageBox.Show(ModWg.MessBody, ModWg.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Try
                    ' Focus goes back to the field so the user can correct the code. A failure to
                    ' refocus is ignored so that it does not reach the outer error report.
                    GIntPolis.Focus()
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - txtGIntPolisLostFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lgs_Iban_Leave(sender As Object, e As EventArgs) Handles lgs_Iban.Leave
        Try
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0

            ' ibanFout is read from the IBAN control itself. When it is False, the BIC is looked
            ' up. Otherwise the BIC box is emptied so that no stale BIC stays next to an IBAN the
            ' control has flagged.
            If lgs_Iban.ibanFout = False Then
                GetBicNummer(lgs_Iban.Text, txtBBic)
            Else
                txtBBic.Text = ""
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - lgs_Iban_Leave"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub GetBicNummer(ByVal IbanNummer As String, controlTo As TextBox)
        Dim bicNummer As String = ""
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            bicNummer = bicNummers.GetBicNummer(IbanNummer)
            ' The box is only overwritten when the lookup gives exactly eight characters. Any
            ' other result, including an empty one, leaves the earlier BIC text as it was.
            If bicNummer.Length = 8 Then
                controlTo.Text = bicNummer
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - GetBicNummer"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lgs_Grek_Leave(sender As Object, e As EventArgs) Handles lgs_Grek.Leave
        Try
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0

            ' This handler follows the same pattern as lgs_Iban_Leave, but for the lgs_Grek
            ' control and the txtGBic box.
            If lgs_Grek.ibanFout = False Then
                GetBicNummer(lgs_Grek.Text, txtGBic)
            Else
                txtGBic.Text = ""
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - lgs_Grek_Leave"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lgs_BankNrRes_Leave(sender As Object, e As EventArgs) Handles lgs_BankNrRes.Leave
        Try
            SelnoDor.GeneralFunctions.ErBnaam = ""
            SelnoDor.GeneralFunctions.Fase = 0

            If lgs_BankNrRes.ibanFout = False Then
                GetBicNummer(lgs_BankNrRes.Text, txtBicRes)
                ' Only a value the control has not flagged is stored, in column 24 of the current
                ' ResStam row. On a flagged value the stored text keeps its old content and only
                ' the BIC box is cleared.
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 24) = lgs_BankNrRes.Text
            Else
                txtBicRes.Text = ""
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - lgs_BankNrRes_Leave"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Both arguments are ByRef outputs. On True, werkNemerNummer and slipID name the first booking
    ''' found. On False, werkNemerNummer holds the last employee number scanned, or stays as passed
    ''' in if there are no employees.
    ''' </summary>
    Private Function GetSlipForLayOut(ByRef werkNemerNummer As String, ByRef slipID As String) As Boolean
        Dim boekingTeller As Int32

        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The employee index must be loaded before EmpLaatste and EmpDex can be used in the
            ' loop below.
            SelnoDor.GeneralFunctions.LeesEmpDex()
            For emp As Int32 = 1 To SelnoDor.GeneralFunctions.EmpLaatste
                ' The first four characters of each index entry are taken as the employee number.
                ' An entry shorter than four characters makes Substring throw, which ends the
                ' search through the Catch with False.
                werkNemerNummer = SelnoDor.GeneralFunctions.EmpDex(emp).Substring(0, 4)
                ' The booking counter restarts at zero for each employee, so LeesBoeking is asked
                ' for booking 1, 2 and so on within that employee's slip file.
                boekingTeller = 0
                Dim slipBestand As String = SelnoDor.GeneralFunctions.Pad & SelnoDor.GeneralFunctions.WgNr & "\" & SelnoDor.GeneralFunctions.WgNr & "SL" & werkNemerNummer & ".dat"

                ' Employees whose slip file LeesSlipFile cannot read are skipped.
                If SelnoDor.GeneralFunctions.LeesSlipFile(SelnoDor.GeneralFunctions.WgNr, werkNemerNummer) = True Then
                    Do Until SelnoDor.GeneralFunctions.BoeknEind = True
                        boekingTeller += 1
                        SelnoDor.GeneralFunctions.LeesBoeking(boekingTeller)
                        ' The marker "LEEG" in SL(1,1) means no booking was read at this position.
                        ' Setting BoeknEind ends the loop for this employee and the search moves
                        ' on to the next one.
                        If SelnoDor.GeneralFunctions.SL(1, 1) = "LEEG" Then
                            SelnoDor.GeneralFunctions.BoeknEind = True
                        Else
                            ' The function stops at the very first real booking and takes its slip
                            ' ID from SL(1,4). For example, if employee 1 has no bookings and
                            ' employee 2's first booking is read, employee 2 and that slip ID are
                            ' returned.
                            slipID = SelnoDor.GeneralFunctions.SL(1, 4)
                            Return True
                        End If
                    Loop
                End If
            Next

            Return False
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - GetSlipForLayOut"
            SelnoDor.GeneralFunctions.ErPres()
            Return False
        End Try
    End Function

    Private Sub LstLayouts_Click(sender As Object, e As EventArgs) Handles LstLayouts.Click
        Try
            ' The first three characters of the clicked entry become the layout number shown on
            ' the button, for example "105". An entry shorter than three characters makes
            ' Substring throw, which is caught and reported.
            BtnLayoutNr.Text = LstLayouts.Text.Substring(0, 3)

            ' The list is moved back to its small position and size beside the button and hidden.
            ' This undoes the enlarged view that BtnLayoutNr_Click sets up.
            LstLayouts.Top = 222
            LstLayouts.Left = 137
            LstLayouts.Width = 56
            LstLayouts.Height = 109
            LstLayouts.Visible = False

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - lstLayoutClick"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub BtnLayoutNr_Click(sender As Object, e As EventArgs) Handles BtnLayoutNr.Click
        Try
            ' The list is enlarged and moved to the right-hand part of the form while the user
            ' chooses.
            LstLayouts.Top = 22
            LstLayouts.Left = 435
            LstLayouts.Width = 210
            LstLayouts.Height = 362
            LstLayouts.Visible = True

            ' Layout numbers are expected to start at 101 for the first list entry, so 101 is
            ' subtracted. For example "105" gives index 4, the fifth entry. A non-numeric text or
            ' a number outside the list makes CInt or SetSelected throw, and the Catch reports it.
            Dim index As Integer = CInt(BtnLayoutNr.Text) - 100 - 1
            LstLayouts.SetSelected(index, True)

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - BtnLayoutNr"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_LayOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_LayOut.Click
        Try
            Dim slipID As String = ""
            Dim werkNemerNummer As String = ""
            Dim commandLine As String

            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' The external program is only started when at least one booking exists in this
            ' administration. Otherwise the user gets an explanatory message instead.
            If GetSlipForLayOut(werkNemerNummer, slipID) = True Then
                ' The arguments are the literal word Layout, the last opened employer, the
                ' employee number and the slip ID, separated by spaces. A layout number follows
                ' them.
                commandLine = "Layout " & SelnoDor.GeneralFunctions.instellingen.werkGeverLaatstGeopend & " " & werkNemerNummer & " " & slipID & " "
                ' Val is used for the range test, so non-numeric text counts as 0 and falls to the
                ' else branch. A number from 100 to 130 is sent minus 100, so "105" becomes "5"
                ' and "100" becomes "0". Anything else is sent as "0".
                If Val(BtnLayoutNr.Text) > 99 And Val(BtnLayoutNr.Text) < 131 Then
                    commandLine &= (CInt(BtnLayoutNr.Text) - 100).ToString
                Else
                    commandLine &= "0"
                End If
                ' Only when multiUser equals this value is the login name added as an extra
                ' argument.
                If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                    commandLine &= " " & SelnoDor.GeneralFunctions.gebruiker.loginNaam
                End If

                ' ErBnaam is set to the program path before Process.Start. If the start fails, the
                ' Catch runs with ErBnaam still holding that path. The file name is built from
                ' Pad, a fixed prefix, ditJaar and ".exe".
                SelnoDor.GeneralFunctions.ErBnaam = SelnoDor.GeneralFunctions.Pad & "selnodor" + SelnoDor.GeneralFunctions.ditJaar.ToString + ".exe"
                Process.Start(SelnoDor.GeneralFunctions.ErBnaam, commandLine)
            Else
                ModWg.MessKop = "Indeling Salarisspecificatie"
                ModWg.MessBody = "Deze knop werkt alleen als er boekingen in deze administratie zijn."
                ModWg.Antw = MessageBox.Show(ModWg.MessBody, ModWg.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - cmd_LayOut_Click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmdGoLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGoLogo.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ' frmLogo is shown modally, so this handler waits until that dialog is closed.
            frmLogo.ShowDialog()
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - CmdGoLogo_click"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FraMeld_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles FraMeld.MouseHover
        Dim pt As Point = Cursor.Position
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            pt.Y += CInt(Cursor.Size.Height * 1.5)
            Dim tipTekst As String = "Het betreft hier meldingen die in een popup komen bij Bereken. " & Environment.NewLine & _
                "U kunt deze meldingen instellen op de periode die u boekt, de periode daarvoor en/of de periode daarna."
            ' This longer two-line tip stays up for 6000 ms instead of the 2000 ms used by the
            ' other tips.
            ToolTip1.Show(tipTekst, Me, PointToClient(pt), 6000)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - Frameld_MouseHover"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub SStab2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SStab2.SelectedIndexChanged
        Try
            ' Changing the tab resets all three counters to 1. Each grid's GotFocus handler below
            ' resets only its own counter.
            RSP = 1
            RSW = 1
            RSO = 1
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - SStab2_TabIndexChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FGsf_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FGsf.GotFocus
        Try
            RSO = 1
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - FGsf_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FgP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FgP.GotFocus
        Try
            RSP = 1
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - FGP_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub FGW_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FGW.GotFocus
        Try
            RSW = 1
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - FGW_GotFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub OptResWE0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptResWE0.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' CheckedChanged fires both for the option being cleared and for the one being set.
            ' The Checked test makes sure that only the newly selected option writes its code into
            ' column 13. This option writes "W", OptResWE1 writes "E" and OptResWe2 writes "N".
            If OptResWE0.Checked Then
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 13) = "W"
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - OptResWE0_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub ChkAutoVrijval_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkAutoVrijval.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Each check box writes "J" when checked and "N" when cleared into its own ResStam
            ' column: 29 here, 27 for ChkUitzend, 28 for ChkFranUren and 30 for ChkTellerRes.
            If ChkAutoVrijval.Checked Then
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 29) = "J"
            Else
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 29) = "N"
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - ChkAutoVrijval_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub ChkUitzend_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkUitzend.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If ChkUitzend.Checked Then
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 27) = "J"
            Else
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 27) = "N"
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - ChkUitzend_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub ChkFranUren_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkFranUren.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If ChkFranUren.Checked Then
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 28) = "J"
            Else
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 28) = "N"
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - ChkFranUren_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txtCaoAgra_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtCaoAgra.LostFocus
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            ' Only the length is tested, so "12a4" passes while "123" gets the message. Focus is
            ' not sent back, so the user can leave the field with a wrong value.
            If Len(txtCaoAgra.Text) <> 4 Then
                MessageBox.Show("Cao code moet bestaan uit 4 cijfers (gebruik voorloopnullen).")
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - txtCaoAgra_LostFocus"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_UwBestand_Click(sender As Object, e As EventArgs) Handles cmd_UwBestand.Click
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            ofd_Import.Title = "Selecteer bestand"
            ofd_Import.Filter = "Alle bestanden (*.*)|*.*"
            ofd_Import.FilterIndex = 1

            ' WG(38) holds the full path of the last chosen file. It is split at the last
            ' backslash or slash into the start folder and the preselected file name.
            Dim zoekpad As String = SelnoDor.GeneralFunctions.WG(38).Trim

            If zoekpad.Length = 0 Then
                ofd_Import.InitialDirectory = Application.StartupPath
                ofd_Import.FileName = ""
            Else
                ' For a stored path of C:\Data\a.pdf, the start folder becomes C:\Data. A value
                ' with no slash or backslash gives -1 here, and Substring(0, -1) throws, which is
                ' caught and reported.
                ofd_Import.InitialDirectory = zoekpad.Substring(0, zoekpad.LastIndexOfAny("\/".ToCharArray))
                ' Adding 1 skips the separator itself, so the same example preselects a.pdf.
                ofd_Import.FileName = zoekpad.Substring(zoekpad.LastIndexOfAny("\/".ToCharArray) + 1)
            End If

            If ofd_Import.ShowDialog() = DialogResult.OK Then
                ' The chosen path is stored in WG(38) before it is opened, so the next click
                ' starts in the same folder. Process.Start then opens the file with the program
                ' Windows links to it.
                SelnoDor.GeneralFunctions.WG(38) = ofd_Import.FileName
                Process.Start(SelnoDor.GeneralFunctions.WG(38))
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "Emp-frm_WerkNemer-chk_JongereUitUitkering_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_UwBestand_MouseHover(sender As Object, e As EventArgs) Handles cmd_UwBestand.MouseHover
        Dim pt As Point = Cursor.Position
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            pt.Y += CInt(Cursor.Size.Height * 1.5)
            Dim tipTekst As String = "U opent een map op uw systeem waarin documenten van deze werkgever/administratie. SelnoDor onthoudt de gekozen map."
            ToolTip1.Show(tipTekst, Me, PointToClient(pt), 2000)
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - cmd_UwBestand_MouseHover"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub ChkTellerRes_CheckedChanged(sender As Object, e As EventArgs) Handles ChkTellerRes.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""

            If ChkTellerRes.Checked Then
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 30) = "J"
            Else
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 30) = "N"
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - ChkTellerRes_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub OptResWe2_CheckedChanged(sender As Object, e As EventArgs) Handles OptResWe2.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If OptResWe2.Checked Then
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 13) = "N"
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - OptResWe2_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub OptResWE1_CheckedChanged(sender As Object, e As EventArgs) Handles OptResWE1.CheckedChanged
        Try
            SelnoDor.GeneralFunctions.Fase = 0
            SelnoDor.GeneralFunctions.ErBnaam = ""
            If OptResWE1.Checked Then
                SelnoDor.GeneralFunctions.ResStam(ModWg.ResNr, 13) = "E"
            End If
        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - OptResWE1_CheckedChanged"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The function returns leidend, not the False given to the function name at the start. It is
    ''' True only when a valid sender address has been settled in ZendEmail. A missing employer
    ''' name, an abandoned prompt or a caught exception all return False.
    ''' </summary>
    Private Function WgNaarEssControles() As Boolean
        WgNaarEssControles = False
        Dim leidend = False
        Try
            If txtNaam.Text.Trim.Length = 0 Then
                ModWg.MessKop = "SelnoDor-ESS."
                ModWg.MessBody = "Vul de naam van de werkgever in."
                ModWg.Antw = MessageBox.Show(ModWg.MessBody, ModWg.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' initialiseer de e-mail
            If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                ZendEmail = SelnoDor.GeneralFunctions.gebruiker.EmailGebruiker
            End If

            ' The sender starts as the user's own address in multi-user mode and as the current
            ' ZendEmail otherwise. If that fails CheckEmail, the licence data entry LicGeg(9) is
            ' tried as a fallback.
            If SelnoDor.GeneralFunctions.CheckEmail(ZendEmail, False) = False Then
                ZendEmail = SelnoDor.GeneralFunctions.LicGeg(9)
            Else
                leidend = True
            End If

            ' This branch is reached only when both the first value and the fallback are invalid.
            ' The user is then asked for an address until a valid one is entered.
            If SelnoDor.GeneralFunctions.CheckEmail(ZendEmail, False) = False Then
                Do
                    ModWg.InpBoxDefault = ""
                    ModWg.MessKop = "E-mail ESS"
                    ModWg.MessBody = "Voor ESS is een e-mailadres bij Instellingen > Gegevens licentiehouder vereist." & Chr(13) & _
                        "Geef e-mail adres voor terugkoppeling of Enter voor cancel."
                    ModWg.InpBoxAntw = Interaction.InputBox(ModWg.MessBody, ModWg.MessKop, ModWg.InpBoxDefault)

                    ' InputBox returns an empty string both on Cancel and on an empty entry. In
                    ' that case the loop is left with the invalid address still in ZendEmail, and
                    ' the function returns False.
                    If ModWg.InpBoxAntw = "" Then
                        leidend = False
                        Exit Do
                    End If

                    ZendEmail = ModWg.InpBoxAntw
                Loop Until SelnoDor.GeneralFunctions.CheckEmail(ZendEmail, False) = True Or ZendEmail.Trim = ""

                If SelnoDor.GeneralFunctions.CheckEmail(ZendEmail, False) = True Then
                    leidend = True
                    If SelnoDor.GeneralFunctions.instellingen.multiUser = "199959" Then
                        ' An address entered here is saved where it will be found next time: in
                        ' the user's file in multi-user mode, otherwise in LicGeg(9) through
                        ' SchrijfLicentieGegevens.
                        SelnoDor.GeneralFunctions.gebruiker.EmailGebruiker = ZendEmail
                        SelnoDor.GeneralFunctions.gebruiker.WriteFile(False)
                    Else
                        SelnoDor.GeneralFunctions.LicGeg(9) = ZendEmail
                        SelnoDor.GeneralFunctions.SchrijfLicentieGegevens()
                    End If
                End If
            Else
                ' de eerst email uit rij 10 van LicGege wordt de default
                SelnoDor.GeneralFunctions.Fase = 84
                Dim en As String = ZendEmail
                ' A stored value may hold several addresses separated by semicolons, and only the
                ' first is kept as the sender. For example "a;b" becomes "a". A value that starts
                ' with a semicolon (chp equals 1) is left whole.
                Dim chp As Int32 = InStr(en, ";")

                If chp > 1 Then
                    en = en.Substring(0, chp - 1)
                End If
                ZendEmail = en
                leidend = True
            End If

        Catch ex As Exception
            SelnoDor.GeneralFunctions.ErModule = "WG(dn) - FrmWgMut - WgNaarEssControles"
            SelnoDor.GeneralFunctions.ErPres()
        End Try
        Return leidend

    End Function
End Class
