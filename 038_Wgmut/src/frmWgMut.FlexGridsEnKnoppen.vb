Imports SelnoDor.GeneralFunctions

Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

#Region "Procedures"

    Sub FlexGridSociaalVul()
        Try
            Fase = 0
            ErBnaam = ""
            ' SF is sized to 30 so that line number i can index it directly; only rows 21–30 and
            ' columns 1–6 are used.
            Dim SF(30, 6) As String
            Dim R, S As String
            Dim i As Integer
            Oude = ""
            ' Line i reads WG(i*30+20) to WG(i*30+47); for example, i = 21 covers WG(650) to
            ' WG(677).
            For i = 21 To 30
                SF(i, 1) = WG(20 + (i * 30))
                SF(i, 2) = WG(21 + (i * 30))
                ' A field starting with "N" shows as "0". Otherwise the ten characters from
                ' position 3 are taken and their leading zeros are stripped, so "0000012500"
                ' becomes "12500".
                If Strings.Left(WG(23 + (i * 30)), 1) = "N" Then
                    Oude = "0"
                Else
                    ' The Val > 0 test sends zero or non-numeric amounts to "0", and it guarantees
                    ' a non-zero character exists, so the strip loop cannot empty the string.
                    If Val(Mid(WG(23 + (i * 30)), 3, 10)) > 0 Then
                        Oude = Mid(WG(23 + (i * 30)), 3, 10)
                        Do While Strings.Left(Oude, 1) = "0"
                            Oude = Strings.Right(Oude, Len(Oude) - 1)
                        Loop
                    Else
                        Oude = "0"
                    End If
                End If
                SF(i, 3) = Oude
                ' Field 24 is handled exactly like field 23 and fills column 4.
                If Strings.Left(WG(24 + (i * 30)), 1) = "N" Then
                    Oude = "0"
                Else
                    If Val(Mid(WG(24 + (i * 30)), 3, 10)) > 0 Then
                        Oude = Mid(WG(24 + (i * 30)), 3, 10)
                        Do While Strings.Left(Oude, 1) = "0"
                            Oude = Strings.Right(Oude, Len(Oude) - 1)
                        Loop
                    Else
                        Oude = "0"
                    End If
                End If
                SF(i, 4) = Oude
                ' Fields 25 and 26 are the defaults for columns 5 and 6; the dated records below
                ' may override them.
                R = WG(25 + (i * 30))
                S = WG(26 + (i * 30))
                ' Only records longer than 50 characters count. Their first five characters plus
                ' "/" and BoekJaar must form a valid date.
                If Len(WG(46 + (i * 30))) > 50 Then
                    Oude = Strings.Left(WG(46 + (i * 30)), 5) & "/" & BoekJaar
                    If IsDatum(Oude) Then
                        ' DateDiff returns the record date minus WG(28) in days, so a result of
                        ' zero or less means the record takes effect on or before WG(28). A record
                        ' dated the same day also applies.
                        If DateDiff("d", CDatum(WG(28), "00/00/0000"), CDatum(Oude, "00/00/0000")) <= 0 Then
                            ' The 7-character value at position 9 loses at most one leading zero,
                            ' by taking the six characters from position 10 instead; "0012345"
                            ' becomes "012345".
                            Oude = Mid(WG(46 + (i * 30)), 9, 7)
                            If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(46 + (i * 30)), 10, 6)
                            R = Oude
                            Oude = Mid(WG(46 + (i * 30)), 19, 7)
                            If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(46 + (i * 30)), 20, 6)
                            S = Oude

                            ' Field 47 is examined only after field 46 has applied, so it can
                            ' override field 46. A field 47 record is ignored whenever field 46
                            ' does not apply.
                            If Len(WG(47 + (i * 30))) > 50 Then
                                Oude = Strings.Left(WG(47 + (i * 30)), 5) & "/" & BoekJaar
                                If IsDatum(Oude) Then
                                    If DateDiff("d", CDatum(WG(28), "00/00/0000"), CDatum(Oude, "00/00/0000")) <= 0 Then
                                        Oude = Mid(WG(47 + (i * 30)), 9, 7)
                                        If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(47 + (i * 30)), 10, 6)
                                        R = Oude
                                        Oude = Mid(WG(47 + (i * 30)), 19, 7)
                                        If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(47 + (i * 30)), 20, 6)
                                        S = Oude
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                SF(i, 5) = R
                SF(i, 6) = S
            Next i
            ' Rows are re-added in order, so grid row i - 21 belongs to line i; the colouring loop
            ' below depends on this.
            FGsf.Rows.Clear()
            For i = 21 To 30
                FGsf.Rows.Add(SF(i, 1), SF(i, 2), SF(i, 3), SF(i, 4), SF(i, 5), SF(i, 6))
            Next i

            For i = 21 To 30
                ' A column-2 value of exactly "N" greys out the row.
                If WG(21 + (i * 30)) = "N" Then FGsf.Rows(i - 21).DefaultCellStyle.ForeColor = Color.LightGray
            Next i
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub FlexGridSociaalVul"
            ErPres()
        End Try
    End Sub
    Sub FlexGridWNVVul()
        Try
            Fase = 0
            ErBnaam = ""
            Dim SF(20, 6) As String
            Dim R, S As String
            Dim i As Integer

            For i = 11 To 20
                SF(i, 1) = WG(20 + (i * 30))
                SF(i, 2) = WG(21 + (i * 30))
                ' Padding lets Left always return seven characters, and the test is a prefix match
                ' on "WNSWHK*". If ConvertToInt32 fails on field 43, control jumps to the catch
                ' before FGW is cleared.
                If Strings.Left(WG(22 + (i * 30)) & "     ", 7) = "WNSWHK*" Then
                    SF(i, 1) = WG(20 + (i * 30)) & " " & Strings.Right(lvp6(ConvertToInt32(WG(43 + (i * 30))), 15), 3)
                End If
                ' Unlike the prefix test above, these are exact matches. "WNSZVW*" and "WNSZVWV*"
                ' take AP(81), and every other code takes AP(80).
                If WG(22 + (i * 30)) = "WNSZVW*" Then
                    SF(i, 4) = AP(81).ToString
                ElseIf WG(22 + (i * 30)) = "WNSZVWV*" Then
                    SF(i, 4) = AP(81).ToString
                Else
                    SF(i, 4) = AP(80).ToString
                End If
                R = WG(25 + (i * 30))
                S = WG(26 + (i * 30))
                If Len(WG(46 + (i * 30))) > 50 Then
                    Oude = Strings.Left(WG(46 + (i * 30)), 5) & "/" & BoekJaar
                    If IsDatum(Oude) Then
                        If DateDiff("d", CDatum(WG(28), "00/00/0000"), CDatum(Oude, "00/00/0000")) <= 0 Then
                            Oude = Mid(WG(46 + (i * 30)), 9, 7)
                            If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(46 + (i * 30)), 10, 6)
                            R = Oude
                            Oude = Mid(WG(46 + (i * 30)), 19, 7)
                            If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(46 + (i * 30)), 20, 6)
                            S = Oude

                            If Len(WG(47 + (i * 30))) > 50 Then
                                Oude = Strings.Left(WG(47 + (i * 30)), 5) & "/" & BoekJaar
                                If IsDatum(Oude) Then
                                    If DateDiff("d", CDatum(WG(28), "00/00/0000"), CDatum(Oude, "00/00/0000")) <= 0 Then
                                        Oude = Mid(WG(47 + (i * 30)), 9, 7)
                                        If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(47 + (i * 30)), 10, 6)
                                        R = Oude
                                        Oude = Mid(WG(47 + (i * 30)), 19, 7)
                                        If Strings.Left(Oude, 1) = "0" Then Oude = Mid(WG(47 + (i * 30)), 20, 6)
                                        S = Oude
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                SF(i, 5) = R
                SF(i, 6) = S
            Next i
            FGW.Rows.Clear()
            For i = 11 To 20
                FGW.Rows.Add(SF(i, 1), SF(i, 2), SF(i, 3), SF(i, 4), SF(i, 5), SF(i, 6))
            Next i

            For i = 11 To 20
                If WG(21 + (i * 30)) = "N" Then FGW.Rows(i - 11).DefaultCellStyle.ForeColor = Color.LightGray
            Next i
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub FlexGrid-WNV-vul"
            ErPres()
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' The flags are set before Close so that code running while the form closes can tell an exit
    ''' from a switch to another record.
    ''' </summary>
    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Try
            quitingApplication = True
            CloseKomtVan = "Exit"
            Me.Close()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdExit_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The same as exit, except that quitingApplication stays False and CloseKomtVan records
    ''' "Andere".
    ''' </summary>
    Private Sub CmdAndere_Click(sender As Object, e As EventArgs) Handles CmdAndere.Click
        Try
            Fase = 0
            ErBnaam = ""
            quitingApplication = False
            CloseKomtVan = "Andere"
            Me.Close()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - cmdAndere_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Show is modeless and returns at once, so KnoppenAan runs as soon as the print form has
    ''' opened. The catch also calls KnoppenAan so a failure does not leave the buttons disabled.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Try
            Fase = 0
            ErBnaam = ""
            KnoppenUit()
            My.Forms.FrmWgPrint.Show()
            KnoppenAan()
        Catch ex As Exception
            KnoppenAan()
            ErModule = "WG(dn) - FrmWgMut - cmdPrint_Click"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Restores exactly what KnoppenUit changes: the print caption, the ten buttons and the cursor.
    ''' A button added to one method must be added to the other.
    ''' </summary>
    Public Sub KnoppenAan()
        Try
            cmdPrint.Text = "&Print"
            cmdExit.Enabled = True
            CmdAndere.Enabled = True
            cmdPrint.Enabled = True
            cmdRTB.Enabled = True
            CmdAfd.Enabled = True
            cmdGrootboek.Enabled = True
            cmdGrondies.Enabled = True
            CmdVorige.Enabled = True
            CmdVolgnr.Enabled = True
            cmd_UwBestand.Enabled = True
            Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - KnoppenAan"
            ErPres()
        End Try
    End Sub
    Public Sub KnoppenUit()
        Try
            cmdPrint.Text = "Moment a.u.b."
            cmdExit.Enabled = False
            CmdAndere.Enabled = False
            cmdPrint.Enabled = False
            cmdRTB.Enabled = False
            CmdAfd.Enabled = False
            cmdGrootboek.Enabled = False
            cmdGrondies.Enabled = False
            CmdVorige.Enabled = False
            CmdVolgnr.Enabled = False
            cmd_UwBestand.Enabled = False
            ' Refresh repaints now, so the disabled buttons, new caption and wait cursor appear
            ' before the UI thread becomes busy.
            Cursor = Cursors.WaitCursor
            Refresh()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - KnoppenUit"
            ErPres()
        End Try
    End Sub
    Private Sub txtMeldNweEmp_Enter(sender As Object, e As EventArgs) Handles txtMeldNweEmp.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' BeginInvoke defers SelectAll until focus handling has finished; otherwise the mouse
            ' click that gave focus would replace the selection with a caret.
            BeginInvoke(Sub() txtMeldNweEmp.SelectAll())
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    Private Sub txtMeldNweEmp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMeldNweEmp.KeyPress
        Try
            ' Setting KeyChar to NullChar drops the typed character. This blocks double quote,
            ' single quote, comma (ChrW(44)), semicolon, backtick and tilde.
            If e.KeyChar = ControlChars.Quote Or
            e.KeyChar = "'"c Or
            e.KeyChar = ChrW(44) Or
            e.KeyChar = ";"c Or
            e.KeyChar = "`"c Or
            e.KeyChar = "~"c Then
                e.KeyChar = ControlChars.NullChar
            End If
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub txtMeldNweEmp_MouseHover(sender As Object, e As EventArgs) Handles txtMeldNweEmp.MouseHover
        Dim CurPos As Point = Cursor.Position
        Try
            Fase = 0
            ErBnaam = ""
            ' The tooltip appears 1.5 cursor heights below the pointer. The screen position is
            ' converted to form client coordinates because Show positions it relative to Me, and
            ' it stays for 2000 ms.
            CurPos.Y += CInt(Cursor.Size.Height * 1.5)
            Dim toolTipMsg As String = "De ingevoerde melding wordt aan u getoond als u een nieuwe werknemer maakt."
            ToolTip1.Show(toolTipMsg, Me, PointToClient(CurPos), 2000)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtMeldNweEmp_MouseHover"
            ErPres()
        End Try
    End Sub
    Private Sub txtMelding_Enter(sender As Object, e As EventArgs) Handles txtMelding.Enter
        Try
            Fase = 0
            ErBnaam = ""
            BeginInvoke(Sub() txtMelding.SelectAll())
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    Private Sub txtMelding_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMelding.KeyPress
        Try
            ' Uses the same blocked character set as txtMeldNweEmp, so the two lists have to be
            ' kept in step.
            If e.KeyChar = ControlChars.Quote Or
            e.KeyChar = "'"c Or
            e.KeyChar = ChrW(44) Or
            e.KeyChar = ";"c Or
            e.KeyChar = "`"c Or
            e.KeyChar = "~"c Then
                e.KeyChar = ControlChars.NullChar
            End If
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    Private Sub txtMelding_MouseHover(sender As Object, e As EventArgs) Handles txtMelding.MouseHover
        Dim CurPos As Point = Cursor.Position
        Try
            Fase = 0
            ErBnaam = ""

            ' Uses the same placement and duration as the other hover tooltips.
            CurPos.Y += CInt(Cursor.Size.Height * 1.5)
            Dim toolTipMsg As String = "De ingevoerde melding wordt aan u getoond als u een berekening gaat maken."
            ToolTip1.Show(toolTipMsg, Me, PointToClient(CurPos), 2000)
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txtMelding_MouseHover-lostFocus"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' An empty field is accepted with Fout at 0. Only the sectors tested below impose a limit.
    ''' </summary>
    Private Sub txt_RelIntPol_LostFocus(sender As Object, e As EventArgs) Handles txt_RelIntPol.LostFocus
        Try
            Fase = 0
            ErBnaam = ""
            Fout = 0
            If txt_RelIntPol.Text = "" Then
                Fout = 0
                Exit Sub
            End If
            ' For sectors 035 and 054, or when PFZW is set, only the length is checked: ten
            ' characters are rejected and nine pass. Focus is then returned to the field so it can
            ' be corrected.
            If SectorID = "035" Or SectorID = "054" Or PFZW Then
                If Len(txt_RelIntPol.Text) > 9 Then
                    MessKop = "Zorg Welzijn"
                    MessBody = "Nummer leverancier is maximaal 9 cijfers."
                    Antw = MessageBox.Show(MessBody, MessKop,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txt_RelIntPol.Focus()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - txt_relintpol-lostFocus"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other hover handlers, this one has no error handler. The tooltip text depends on
    ''' SectorID: six sector codes share one text, 035, 054 and PFZW share another, and every other
    ''' case gets the generic text.
    ''' </summary>
    Private Sub txt_RelIntPol_MouseHover(sender As Object, e As EventArgs) Handles txt_RelIntPol.MouseHover
        Dim CurPos As Point = Cursor.Position
        CurPos.Y += CInt(Cursor.Size.Height * 1.5)
        Dim toolTipMsg As String = "Relatienummer pensioenuitvoerder kan qua formaat per uitvoerder verschillen."
        If SectorID = "018" Or SectorID = "003" Or SectorID = "058" Or
            SectorID = "059" Or SectorID = "060" Or SectorID = "006" Then
            toolTipMsg = "RENLAVIO inzender-nummer formaat is 7 cijfers (volgens ons beginnend met 99)"
        ElseIf SectorID = "035" Or SectorID = "054" Or PFZW Then
            toolTipMsg = "Pensioenfonds Zorg Welzijn Nummer Instelling 6 cijfers"
        End If
        ToolTip1.Show(toolTipMsg, Me, PointToClient(CurPos), 2000)
    End Sub
    Private Sub MebUvi_Enter(sender As Object, e As EventArgs) Handles MebUvi.Enter
        Try
            Fase = 0
            ErBnaam = ""
            ' Uses the same deferred select-all as the other Enter handlers.
            BeginInvoke(Sub() MebUvi.SelectAll())
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

#Region "objecten"

#End Region

End Class
