' Drives a group of controls on the employer edit form: a postcode mask toggle, bulk on/off
' switching of one reservation for every employee, character filters on two text boxes, sector
' selection that also relinks the WHK insurance line, a launcher for an external zip tool, and the
' choice of slip delivery method. The two bulk buttons load the employee index and then read,
' change and write each employee master record in turn, using shared module-level fields such as
' EmpNr, Regelnw and Fase. Sector selection takes two steps: the button opens an enlarged list,
' and a click in that list applies the choice and hides the list again. For the slip method,
' PopulateSendSlipsMethod sets the radio buttons from WG(44) while a flag mutes the change
' handlers, and those handlers ask for consent once before an option other than EmailWithPdf is
' kept. Every handler reports failures by setting ErModule and calling ErPres.
Imports SelnoDor
Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

#Region "Declaraties"

#End Region

    ''' <summary>
    ''' The label text is the only record of the mode. The NL mode uses mask "#### ??" (four digits,
    ''' a space, two letters). The other mode clears the mask so any text is accepted.
    ''' </summary>
    Private Sub lbl_PC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_PC.Click
        Try
            If lbl_PC.Text = "Postcode NL" Then
                lbl_PC.Text = "Postcode"
                TxtPC.Mask = ""
            Else
                lbl_PC.Text = "Postcode NL"
                TxtPC.Mask = "#### ??"
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - lbl_pc_click"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the reservation chosen in ComRes to off in every employee record, after a Yes/No
    ''' confirmation. The button caption shows each employee number as progress and ends as "Alle
    ''' werknemers uit".
    ''' </summary>
    Private Sub btn_ZetUitBijEmps_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ZetUitBijEmps.Click
        Try
            Antw = MessageBox.Show("Met deze handeling zet u deze reservering UIT bij ALLE werknemers. Wilt u dat nu doen?",
                                   "Reservering uit", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.Yes Then
                Fase = 12
                btn_ZetUitBijEmps.Text = "Moment aub"
                Oude = WgNr
                Call LeesEmpDex()
                Fase = 18
                ' Entries run from 1 to EmpLaatste. Each pass takes the employee number from the
                ' first four characters of its index entry before the read and the write. If
                ' EmpLaatste is 0 nothing is written, yet the success message still appears.
                For Regelnw = 1 To EmpLaatste
                    Fase = 20
                    EmpNr = Microsoft.VisualBasic.Left(EmpDex(Regelnw), 4)
                    btn_ZetUitBijEmps.Text = EmpNr
                    Call LeesEmpStam()

                    ' The reservation flag is the first character of Emp(111 + selected
                    ' reservation); the rest of the field is kept. For example, index 2 writes
                    ' Emp(113). An empty field becomes the flag alone.
                    Emp(111 + ComRes.SelectedIndex) = "N" + Microsoft.VisualBasic.Mid(Emp(111 + ComRes.SelectedIndex), 2)

                    Call SchrijfEmpStam()
                Next
                btn_ZetUitBijEmps.Text = "Alle werknemers uit"
                MessageBox.Show("Deze reservering is bij alle werknemers uit gezet", "Reservering")
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - btn_ZetUitBijEmps"
            Call ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btn_ZetUitBijEmps: same confirmation, loop and read/write order, but it writes "J"
    ''' instead of "N".
    ''' </summary>
    Private Sub btn_ZetAanBijEmps_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ZetAanBijEmps.Click
        Try
            Antw = MessageBox.Show("Met deze handeling zet u deze reservering AAN bij ALLE werknemers. " & 'message sentence 1
                                   "Wilt u dat nu doen?",
                                   "Reservering Aan", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.Yes Then
                Fase = 12
                btn_ZetAanBijEmps.Text = "Moment aub"
                Oude = WgNr
                Call LeesEmpDex()
                Fase = 18
                For Regelnw = 1 To EmpLaatste
                    Fase = 20
                    EmpNr = Microsoft.VisualBasic.Left(EmpDex(Regelnw), 4)
                    btn_ZetAanBijEmps.Text = EmpNr
                    Call LeesEmpStam()

                    ' Same rule as the off button: only the first character changes. For example,
                    ' a stored "N" plus its tail becomes "J" plus the same tail.
                    Emp(111 + ComRes.SelectedIndex) = "J" + Microsoft.VisualBasic.Mid(Emp(111 + ComRes.SelectedIndex), 2)

                    Call SchrijfEmpStam()
                Next
                btn_ZetAanBijEmps.Text = "Alle werknemers aan"
                MessageBox.Show("Deze reservering is bij alle werknemers aan gezet", "Reservering")
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - btn_ZetAanBijEmps"
            Call ErPres()
        End Try
    End Sub

    Private Sub txtBoodsch_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtBoodsch.KeyPress
        Try
            ' Setting KeyChar to ChrW(0) discards the keystroke. This blocks double quote,
            ' apostrophe, comma, semicolon, backtick and tilde as they are typed.
            If e.KeyChar = ControlChars.Quote Or e.KeyChar = CChar("'") Or e.KeyChar = CChar(",") Or e.KeyChar = CChar(";") Or e.KeyChar = CChar("`") Or e.KeyChar = CChar("~") Then
                e.KeyChar = ChrW(0)
            End If
        Catch
            Err.Clear()
            ' Geen logica
        End Try
    End Sub

    Private Sub txtKvk_Enter(sender As Object, e As EventArgs) Handles txtKvk.Enter
        Try
            ' BeginInvoke runs SelectAll after the Enter event has finished. When the box is
            ' entered by a mouse click, that click would otherwise place the caret and undo the
            ' selection.
            Me.BeginInvoke(New Action(Sub() txtKvk.SelectAll()))
        Catch
            Err.Clear()
            ' Geen logica
        End Try
    End Sub

    Private Sub txtKvk_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtKvk.KeyPress
        Try
            ' Same character filter as txtBoodsch.
            If e.KeyChar = ControlChars.Quote Or e.KeyChar = CChar("'") Or e.KeyChar = CChar(",") Or e.KeyChar = CChar(";") Or e.KeyChar = CChar("`") Or e.KeyChar = CChar("~") Then
                e.KeyChar = ChrW(0)
            End If
        Catch
            Err.Clear()
            ' Geen logica
        End Try
    End Sub

#Region "Met knop WHK sector en verzekering cq koppeling wijzigen"

    ''' <summary>
    ''' Yes closes the form with CloseKomtVan set to "SectorWijzigen" and quitingApplication set to
    ''' False. Cancel does nothing. Only No continues to the sector list.
    ''' </summary>
    Private Sub btnSector_Click(sender As Object, e As EventArgs) Handles btnSector.Click
        Try
            MessKop = "Let op: Sector wijzigen."
            MessBody = "Als u de complete indeling van de administratie wilt wijzigen inclusief pensioenen enz klik dan op JA." & vbCr
            MessBody &= "Als u alleen de sectorindeling en premie WHK wilt aanpassen klik dan op Nee."
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If Antw = DialogResult.Yes Then
                quitingApplication = False
                CloseKomtVan = "SectorWijzigen"
                Me.Close()
                Exit Sub
            ElseIf Antw = DialogResult.No Then
                ' Geen logica
            Else
                Exit Sub
            End If
            ' A width of 300 marks the list as open, so a second click shrinks it back to its
            ' small hidden state.
            If lsbSect.Width = 300 Then
                lsbSect.Location = New Point(451, 18)
                lsbSect.Width = 79
                lsbSect.Height = 17
                lsbSect.Visible = False
                Exit Sub
            End If
            lsbSect.Location = New Point(360, 45)
            lsbSect.Width = 300
            lsbSect.Height = 370
            lsbSect.Visible = True
            ' Sectors are read only while sectlaatste is still 0, so later openings reuse the
            ' loaded list.
            If sectlaatste = 0 Then
                Call LeesSectoren()
            End If
            lsbSect.Items.Clear()
            Dim regO As Integer = 0
            ' Putting "Annuleer" at index 0 makes each list index equal to its index in sectoren,
            ' which lsbSect_Click relies on.
            lsbSect.Items.Add("Annuleer") 'geen sector gekozen
            For RegelNW = 1 To sectlaatste
                lsbSect.Items.Add(sectoren(RegelNW))
                ' index bepalen
                If regO = 0 Then
                    Try
                        ' The first entry whose first three characters match those of WG(14) is
                        ' preselected; later matches are skipped because regO is no longer 0.
                        ' Example: a match at sectoren(5) selects index 5. A value shorter than
                        ' three characters makes Substring throw, and that entry is skipped.
                        If sectoren(RegelNW).Substring(0, 3) = WG(14).Substring(0, 3) Then
                            regO = RegelNW
                        End If
                    Catch
                        Err.Clear()
                    End Try
                End If
            Next
            If regO > 0 Then
                lsbSect.SelectedIndex = regO
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - btn_Sector"
            Call ErPres()
        End Try
    End Sub

    Private Sub lsbSect_Click(sender As Object, e As EventArgs) Handles lsbSect.Click
        Dim regel As Integer
        Dim sectOud As String
        Try
            Fase = 113
            regel = lsbSect.SelectedIndex   'Haal regelnummer op.
            ' vervolgens haal verzekeringscode op voor de te behandelen regel
            If regel = 0 Then
                lsbSect.Location = New Point(451, 18)
                lsbSect.Width = 79
                lsbSect.Height = 17
                lsbSect.Visible = False
                Exit Sub
            Else
                Fase = 115
                ' The sector code is the first three characters of the chosen entry.
                SectorID = sectoren(regel).Substring(0, 3)
                Fase = 123
                sectOud = ""
                ' sectOud stays "" unless WG(14) is longer than three characters. WG(14) and
                ' lblSector change only when the code differs.
                If WG(14).Length > 3 Then sectOud = WG(14).Substring(0, 3)
                Fase = 133
                If SectorID <> sectOud Then
                    WG(14) = sectoren(regel)
                    lblSector.Text = WG(14)
                End If
                Fase = 143
                lsbSect.Location = New Point(451, 18)
                lsbSect.Width = 79
                lsbSect.Height = 17
                lsbSect.Visible = False
                Fase = 153
                ' zoek naar de verzekeringscodes
                Dim inhTeller As Integer = 0
                ' Scans WG in blocks of 30, from regel 50 up to 950 (31 blocks), for the block
                ' whose regel+2 field is "WNSWHK*" and whose regel+1 field is "J". inhTeller
                ' counts the block. Example: a match at regel 80 gives inhTeller 2 and lvpnr from
                ' WG(103). With no match the loop ends at regel 980 and lvpnr stays 0.
                regel = 50
                Dim lvpnr As Integer
                Do
                    inhTeller += 1
                    If WG(regel + 2) = "WNSWHK*" And WG(regel + 1) = "J" Then
                        lvpnr = CInt(WG(regel + 23))
                        Exit Do
                    End If
                    regel += 30
                Loop While regel <= 950
                Fase = 163
                ' beide verzekeringscodes met inhouding bepalen voor de sector
                Dim verzMetInhNWZ As Boolean = False
                ' Whether the currently linked line's text contains "met inhouding" decides which
                ' variant to look for under the new sector.
                Dim iOudsch As Integer = InStr(lvp6(lvpnr, 2), "met inhouding")
                If iOudsch > 0 Then verzMetInhNWZ = True
                ' vervolgens looplijsten langs en lvpnr bepalen.
                Fase = 173
                Dim verzMI As String
                MessBody = "Geen koppeling WHK gedaan. Wilt u dat svp zelf doen?"
                Dim sect As String
                sect = "HK=" & SectorID
                verzMI = ""
                ' Picks the first lvp6 row whose column 15 equals "HK=" plus the sector code and
                ' whose text has "met inhouding" exactly when the current line had it. Example:
                ' for code "042", only rows with column 15 "HK=042" qualify.
                For regelnw As Integer = 1 To lvpLaatste
                    If lvp6(regelnw, 15) = sect Then
                        iOudsch = InStr(lvp6(regelnw, 2), "met inhouding")
                        If iOudsch > 0 And verzMetInhNWZ Then
                            verzMI = regelnw.ToString
                            Exit For
                        ElseIf iOudsch < 1 And verzMetInhNWZ = False Then
                            verzMI = regelnw.ToString
                            Exit For
                        End If
                    End If
                Next
                Fase = 183
                ' Relinks only when a row was found and the scan found a block. Otherwise the
                ' preset message asks the user to link it themselves.
                If verzMI <> "" And regel <= 950 Then
                    Fase = 193
                    Fase = 193
                    InhNr = inhTeller
                    ' inhTeller*30+43 equals regel+23 of the found block (block 1: 73 = 50+23). So
                    ' the new row number overwrites the field lvpnr was read from, before
                    ' KoppelLVP1 runs with InhNr set to that block.
                    WG(inhTeller * 30 + 43) = verzMI
                    Call KoppelLVP1()
                    FlexGridWNVVul()
                    MessBody = "WHK ook gekoppeld cq aangepast "
                    If verzMetInhNWZ Then
                        MessBody &= "inclusief inhouding werknemersdeel. "
                    Else
                        MessBody &= "zonder werknemrsdeel. "
                    End If
                End If
                Fase = 299
                MessKop = "WHK premie"
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Fase = 399
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - lsbSect-Click"
            Call ErPres()
        End Try
    End Sub

#End Region

#Region "Button SelnoDor zip Helpdesk"
    ' Knop naar Helpdesk
    Private Sub btnZipHD_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles btnZipHD.MouseHover
        Dim toolTipLocation As New Point()
        toolTipLocation = System.Windows.Forms.Cursor.Position
        Try
            Fase=0
            ErBnaam=""
            ' Places the tooltip 1.5 cursor heights below the pointer, converted to form
            ' coordinates, and shows it for 2000 ms.
            toolTipLocation.Y += CInt(Me.Cursor.Size.Height * 1.5)
            Dim showstring As String = "SelnoDor maakt een zip van deze administratie die u naar de helpdesk kunt sturen. Encrypt en veilig."
            ToolTip1.Show(showstring, Me, Me.PointToClient(toolTipLocation), 2000)
        Catch Ex As Exception
            ErModule = "WG(dn) - FrmWgMut - btnZipHD_MouseHover"
            Call ErPres()
        End Try
    End Sub
    Private Sub btnZipHD_Click(sender As Object, e As EventArgs) Handles btnZipHD.Click
        Try
            ' Which settings are read depends on multiUser. keuzeMenu "5" is then written before
            ' LogiZip.exe is started from Pad, with the login name and "VanWg" as arguments.
            If instellingen.multiUser = "199959" Then
                gebruiker.ReadFile(instellingen, gebruiker.loginNaam)
            Else
                instellingen.ReadFile
            End If
            instellingen.keuzeMenu = "5"
            instellingen.WriteFile(gebruiker)
            ErBnaam = Pad & "LogiZip.exe"
            Process.Start(ErBnaam, gebruiker.loginNaam & " VanWg")
        Catch Ex As Exception
            ErModule = "WG(dn) - FrmWgMut - btnZipHD"
            Call ErPres()
        End Try
    End Sub

#End Region

    Private Sub Chk_LESS_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

#Region "Send Slips Method"

    Private Function GetSavedSlipsMethod() As String
        ' WG(44) must be exactly "SendSlipMethod=<value>". For example, "SendSlipMethod=NorratecOnly"
        ' gives "NorratecOnly"; anything else gives "".
        Dim arrStr As String() = WG(44).Split("="c)
        ' A value that itself contains "=" splits into three or more parts and is rejected.
        If UBound(arrStr) <> 1 Then Return ""
        If arrStr(0) <> "SendSlipMethod" Then Return ""
        Return arrStr(1)
    End Function

    Private Sub PopulateSendSlipsMethod()
        Dim savedSendSlipMethod As String = GetSavedSlipsMethod()
        ' With nothing saved, no button is changed, so the designer default stays checked.
        If savedSendSlipMethod = "" Then Exit Sub
        ' While this flag is set, GbSendSlipMethodChanged returns at once, so restoring a saved
        ' choice never shows the consent dialog.
        _isSendSlipMethodPopulating = True
        Select Case savedSendSlipMethod
            Case "EmailWithPdf"
                rbEmailWithPdf.Checked = True
            Case "NorratecOnly"
                rbNorratecOnly.Checked = True
                ' A saved Norratec method means consent was already given, so choosing another Norratec
                ' option doesn't ask again.
                _isSendSlipMethodEulaShown = True
            Case "NorratecAndEmail"
                rbNorratecAndEmail.Checked = True
                _isSendSlipMethodEulaShown = True
            Case "NorratecAndEmailWithPdf"
                rbNorratecAndEmailWithPdf.Checked = True
                _isSendSlipMethodEulaShown = True
        End Select
        _isSendSlipMethodPopulating = False
    End Sub

    Private Function GetSelectedSlipMethod() As String
        ' Only RadioButtons placed directly in gbSendSlipMethod are considered, and the first
        ' checked one wins.
        Dim rb = gbSendSlipMethod.Controls.OfType(Of RadioButton).FirstOrDefault(Function(r) r.Checked)
        If rb Is Nothing Then Return ""
        ' The value is the control name without "rb", so rbNorratecAndEmail stores "NorratecAndEmail".
        ' Renaming a button changes the saved value.
        Return rb.Name.Substring(2) ' "rb"
    End Function

    ''' <summary>
    ''' rbNorratecOnly, rbNorratecAndEmail and rbNorratecAndEmailWithPdf share one handler;
    ''' rbEmailWithPdf has none here.
    ''' </summary>
    Private Sub rbNorratecOnly_CheckedChanged(sender As Object, e As EventArgs) Handles rbNorratecOnly.CheckedChanged
        GbSendSlipMethodChanged(sender)
    End Sub
    Private Sub rbNorratecAndEmail_CheckedChanged(sender As Object, e As EventArgs) Handles rbNorratecAndEmail.CheckedChanged
        GbSendSlipMethodChanged(sender)
    End Sub
    Private Sub rbNorratecAndEmailWithPdf_CheckedChanged(sender As Object, e As EventArgs) Handles rbNorratecAndEmailWithPdf.CheckedChanged
        GbSendSlipMethodChanged(sender)
    End Sub

    Private Sub GbSendSlipMethodChanged(sender As Object)
        ' Once consent is recorded, choices stay unchecked for the rest of this form's life.
        If _isSendSlipMethodPopulating OrElse _isSendSlipMethodEulaShown Then Exit Sub

        ' CheckedChanged fires both for the button losing its check and for the one gaining it;
        ' only the newly checked one is tested.
        If DirectCast(sender, RadioButton).Checked Then
            ' Falling back to EmailWithPdf doesn't start with "Norratec", so no consent is needed for
            ' it.
            If Not IsMlaEulaAccepted() Then rbEmailWithPdf.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the current selection from the group box, which by now is the button just checked.
    ''' </summary>
    Private Function IsMlaEulaAccepted() As Boolean
        ' Return True if user has EULA-ed or does not use send slips method Mla.
        If Not GetSelectedSlipMethod().StartsWith("Norratec") Then Return True
        Dim dr As DialogResult = MessageBox.Show(GetEulaText(), "Selnodor Medewerker App", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        ' Only Yes records consent; No or closing the dialog asks again on the next Norratec choice.
        If dr = DialogResult.Yes Then _isSendSlipMethodEulaShown = True
        Return dr = DialogResult.Yes
    End Function

    ''' <summary>
    ''' Builds the Dutch consent text line by line for IsMlaEulaAccepted. Each AppendLine ends with
    ''' a newline, and the empty call gives a blank line before the final instruction.
    ''' </summary>
    Private Function GetEulaText() As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("Om gebruik te kunnen maken van de SelnoDor Medewerker App")
        sb.AppendLine("gaat u ermee akkoord dat uw data, zoals noodzakelijke")
        sb.AppendLine("medewerkergegevens, op onze server komen te staan.")
        sb.AppendLine("Let op! U blijft als werkgever zelf verantwoordelijk voor de")
        sb.AppendLine("bewaarplicht van uw gegevens.")
        sb.AppendLine("")
        sb.AppendLine("Klik op 'Ja' om akkoord te gaan met de voorwaarden.")
        Return sb.ToString
    End Function

#End Region

End Class
