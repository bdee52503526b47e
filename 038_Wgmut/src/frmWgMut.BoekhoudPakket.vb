Imports SelnoDor.GeneralFunctions
Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    Private Sub LstBP_Click(sender As Object, e As EventArgs) Handles LstBP.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' UCase makes the Select Case match regardless of case, so "Exact" becomes "EXACT".
            ' The lookup runs before the Oude check, so an invalid SelectedIndex (-1 when nothing
            ' is selected) goes to the Catch if the lookup throws.
            Dim exportcode As String = UCase(ModWg.BHpakketten(LstBP.SelectedIndex))
            ' When Oude is "vanstart", the handler returns here, before any control or BHP slot
            ' changes, having reset only Fase and ErBnaam.
            If Oude = "vanstart" Then Exit Sub
            ' Default state for every code: the group and both options are enabled and OptAfd1 is
            ' checked. Individual cases below override this, either by checking OptAfd0 or by
            ' disabling the group.
            FrmAfd.Enabled = True
            OptAfd0.Enabled = True
            OptAfd1.Enabled = True
            OptAfd1.Checked = True
            ' BHP(1) keeps the uppercased code. Only "EIGEN FORMAAT" replaces it, and "GEEN"
            ' overwrites it with "0".
            BHP(1) = exportcode
            ' Each case writes only the slots it lists, and all other slots keep whatever an
            ' earlier click left there. For example, choosing AMF2000 and then CASH leaves
            ' BHP(6)="0" and BHP(7)="1" from AMF2000. Empty cases and unlisted codes change
            ' nothing beyond BHP(1) and the defaults above.
            Select Case exportcode
                Case "ACCEPT"
                Case "ACCOUNTVIEW"
                Case "SAP"
                    BHP(4) = "1"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    BHP(8) = "0"
                Case "SYNTESS"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    BHP(8) = "0"
                Case "AMF2000"
                    BHP(4) = "1"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "1"
                    BHP(8) = "1"
                    ' Replaces whatever path the user had typed with this fixed file name.
                    txtBestand.Text = "N:\DATA\GRBJOUR.TXT"
                Case "CASH"
                    BHP(4) = "1"
                    BHP(5) = "0"
                    BHP(8) = "2"
                Case "DAVI ACCOUNT", "DAVI ACCOUNT/DAVILEX ONLINE"
                    BHP(4) = "1"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "1"
                    BHP(8) = "2"
                Case "EXACT"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                Case "EXACT-GLOBE"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                Case "EXACT-ONLINE"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    ' Like AMF2000, this case overwrites txtBestand with a fixed path.
                    txtBestand.Text = "C:\TEMP\JPLOGI.XML"
                Case "EXCEL"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    ' Checks OptAfd0 in place of the default OptAfd1 set above, while the group
                    ' stays enabled.
                    OptAfd0.Checked = True
                Case "YUKI"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    ' Locks the group while OptAfd1 is still checked from the default, so the user
                    ' cannot change the choice.
                    FrmAfd.Enabled = False
                    OptAfd0.Enabled = False
                    OptAfd1.Enabled = False
                Case "TWINFIELD"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    BHP(8) = "1"
                    OptAfd0.Checked = True
                Case "ADFAS"
                Case "ASPERION"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    BHP(8) = "1"
                    OptAfd0.Checked = True
                Case "GROTE BEER"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                Case "HULST COMPUTER SYSTEMS"
                    BHP(4) = "1"
                    BHP(5) = "0"
                    BHP(8) = "1"
                Case "INTERCHAIN"
                    BHP(4) = "1"
                    BHP(5) = "0"
                    BHP(6) = "0"
                Case "KING"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                Case "KLEISTEEN"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "2"
                    ' Along with REELEEZEE, this is one of the few cases that touches slots past
                    ' 8, here writing BHP(9).
                    BHP(8) = "7"
                    BHP(9) = "0"
                Case "MKBOEK"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "1"
                Case "MINIPAK"
                    ' MINIPAK is the only case that writes BHP(3).
                    BHP(3) = "4"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "1"
                    BHP(8) = "0"
                Case "MUIS"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(8) = "2"
                Case "MULTIVERS", "UNIT4 MULTIVERS"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    OptAfd0.Checked = True
                Case "SNELSTART"
                    BHP(4) = "2"
                    ' Re-checks OptAfd1 before disabling the controls, so the locked state is
                    ' always OptAfd1. This case writes only BHP(4) and leaves slots 5 to 8
                    ' unchanged.
                    OptAfd1.Checked = True
                    FrmAfd.Enabled = False
                    OptAfd0.Enabled = False
                    OptAfd1.Enabled = False
                    ' Appends ".TXT" unless the last four characters already match
                    ' case-insensitively, and uppercases the whole path when it does so. For
                    ' example, "c:\exp\journaal" becomes "C:\EXP\JOURNAAL.TXT", "data.txt" stays
                    ' as it is, and an empty box becomes ".TXT".
                    If UCase(Strings.Right(txtBestand.Text, 4)) <> ".TXT" Then txtBestand.Text = UCase(txtBestand.Text) & ".TXT"
                Case "FIS2000"
                    BHP(4) = "1"
                    BHP(5) = "1"
                    BHP(6) = "0"
                    BHP(8) = "2"
                Case "FIDURA"
                    BHP(4) = "1"
                    BHP(5) = "1"
                    BHP(6) = "0"
                    BHP(8) = "2"
                    BHP(7) = "0"
                Case "KLUWER"
                    BHP(4) = "0"
                    BHP(5) = "1"
                    BHP(6) = "0"
                    BHP(8) = "2"
                Case "UNIT4"
                    BHP(4) = "1"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(8) = "2"
                    BHP(7) = "0"
                Case "UNIT4-2013"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(7) = "0"
                    OptAfd0.Checked = True
                Case "INFORMER"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(8) = "2"
                    BHP(7) = "0"
                Case "INFORMER ONLINE"
                    BHP(4) = "2"
                    BHP(5) = "0"
                    BHP(6) = "1"
                    BHP(8) = "1"
                    BHP(7) = "1"
                Case "PASTEL PARTNER"
                    BHP(4) = "0"
                    BHP(5) = "1"
                    BHP(6) = "1"
                    BHP(8) = "2"
                    BHP(7) = "1"
                Case "REELEEZEE"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(8) = "0"
                    BHP(7) = "0"
                    ' BHP(10) receives text rather than a digit, unlike the other slots set here.
                    BHP(10) = "Memo"
                Case "MINOX"
                    BHP(4) = "0"
                    BHP(5) = "0"
                    BHP(6) = "0"
                    BHP(8) = "2"
                    BHP(7) = "0"
                Case "EIGEN FORMAAT"
                    ' This is the only case that stores a mixed-case value in BHP(1), in place of
                    ' the uppercased code.
                    BHP(1) = "Eigen formaat"
                Case "GEEN"
                    ' Resets slots 1 to 50 to "0", including BHP(1), which was just set to "GEEN".
                    ' BHP must reach index 50, otherwise the loop throws partway through and the
                    ' Catch reports the error.
                    For Index As Integer = 1 To 50
                        BHP(Index) = "0"
                    Next
            End Select
        Catch ex As Exception
            ' ErModule is set before ErPres so the error report names this handler.
            ErModule = "WG(dn) - FrmWgMut - LstBP-SelectedIndexChanged"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' Cursor.Position is in screen coordinates. Shifting Y by 1.5 cursor heights (48 px for a 32
    ''' px cursor) places the tip below the pointer. PointToClient converts the point to form
    ''' coordinates for ToolTip1.Show, and the tip hides after 2000 ms.
    ''' </summary>
    Private Sub cmdGrondies_MouseHover(sender As Object, e As EventArgs) Handles cmdGrondies.MouseHover
        Dim punt As Point = Cursor.Position 'get the cursor position 
        punt.Y += CInt(Me.Cursor.Size.Height * 1.5) 'Increment y coordinate to display the tooltip below the cursor. 

        Dim helptext As String = ("Verander desgewenst de namen van de grondslagen")
        ToolTip1.Show(helptext, Me, Me.PointToClient(punt), 2000)
    End Sub
    ''' <summary>
    ''' Same positioning as the cmdGrondies tooltip; only the text differs.
    ''' </summary>
    Private Sub CmdAfd_MouseHover(sender As Object, e As EventArgs) Handles CmdAfd.MouseHover
        Dim punt As Point = Cursor.Position 'get the cursor position 
        punt.Y += CInt(Me.Cursor.Size.Height * 1.5) 'Increment y coordinate to display the tooltip below the cursor.

        Dim helptext As String = ("Benamingen van de afdelingen cq kostenplaatsen")
        ToolTip1.Show(helptext, Me, Me.PointToClient(punt), 2000)
    End Sub
    ''' <summary>
    ''' Same tooltip pattern, with no error handling, just like the two handlers above.
    ''' </summary>
    Private Sub cmdRTB_MouseHover(sender As Object, e As EventArgs) Handles cmdRTB.MouseHover
        Dim punt As Point = Cursor.Position 'get the cursor position 
        punt.Y += CInt(Me.Cursor.Size.Height * 1.5) 'Increment y coordinate to display the tooltip below the cursor.

        Dim helptext As String = ("Hier kunt u informatie opnemen.")
        ToolTip1.Show(helptext, Me, Me.PointToClient(punt), 2000)
    End Sub
    ''' <summary>
    ''' Wrapped in Try, so any failure while positioning or showing the tip is discarded silently by
    ''' Err.Clear.
    ''' </summary>
    Private Sub CmdZoek_MouseHover(sender As Object, e As EventArgs) Handles CmdZoek.MouseHover
        Try
            Dim punt As Point = Cursor.Position 'get the cursor position 
            punt.Y += CInt(Me.Cursor.Size.Height * 1.5) 'Increment y coordinate to display the tooltip below the cursor. 

            Dim helptext As String = ("Geef een woord of een deel van een woord om te zoeken in de CaoLijst. Een leeg zoekveld geeft de hele lijst. ")
            ToolTip1.Show(helptext, Me, Me.PointToClient(punt), 2000)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the same text as CmdZoek, so the label and the button give identical help.
    ''' </summary>
    Private Sub label15_MouseHover(sender As Object, e As EventArgs) Handles label15.MouseHover
        Try
            Dim punt As Point = Cursor.Position 'get the cursor position 
            punt.Y += CInt(Me.Cursor.Size.Height * 1.5) 'Increment y coordinate to display the tooltip below the cursor. 

            Dim helptext As String = ("Geef een woord of een deel van een woord om te zoeken in de CaoLijst. Een leeg zoekveld geeft de hele lijst. ")
            ToolTip1.Show(helptext, Me, Me.PointToClient(punt), 2000)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' BeginInvoke defers SelectAll until after focus handling finishes. A mouse click that gives
    ''' focus would otherwise place the caret and clear an immediate selection.
    ''' </summary>
    Private Sub txtOffNaam_Enter(sender As Object, e As EventArgs) Handles txtOffNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txtOffNaam.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every mouse-button release inside the box rather than on hover, so each click shows
    ''' the tip again.
    ''' </summary>
    Private Sub txtOffNaam_MouseUp(sender As Object, e As Windows.Forms.MouseEventArgs) Handles txtOffNaam.MouseUp
        Try
            Fase = 0
            ErBnaam = ""
            Dim punt As Point = Cursor.Position 'get the cursor position 
            punt.Y += CInt(Me.Cursor.Size.Height * 1.5) 'Increment y coordinate to display the tooltip below the cursor. 

            Dim helptext As String = ("Geef hier de naam van de inhoudingsplichtige zoals die op de aangiftebrief staat. ")
            ToolTip1.Show(helptext, Me, Me.PointToClient(punt), 2000)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Shows the same help text as txtOffNaam_MouseUp.
    ''' </summary>
    Private Sub Label1_MouseHover(sender As Object, e As EventArgs) Handles Label1.MouseHover
        Try
            Fase = 0
            ErBnaam = ""
            Dim punt As Point = Cursor.Position 'get the cursor position 
            punt.Y += CInt(Me.Cursor.Size.Height * 1.5) 'Increment y coordinate to display the tooltip below the cursor. 

            Dim helptext As String = ("Geef hier de naam van de inhoudingsplichtige zoals die op de aangiftebrief staat. ")
            ToolTip1.Show(helptext, Me, Me.PointToClient(punt), 2000)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Same deferred select-all pattern as txtOffNaam_Enter.
    ''' </summary>
    Private Sub txtHuisnr_Enter(sender As Object, e As EventArgs) Handles txtHuisnr.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txtHuisnr.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Same deferred select-all pattern, including the Fase/ErBnaam reset.
    ''' </summary>
    Private Sub txtTelnr_Enter(sender As Object, e As EventArgs) Handles txtTelnr.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txtTelnr.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Same deferred select-all pattern.
    ''' </summary>
    Private Sub txtBBic_Enter(sender As Object, e As EventArgs) Handles txtBBic.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txtBBic.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Same deferred select-all pattern.
    ''' </summary>
    Private Sub txtBoodsch_Enter(sender As Object, e As EventArgs) Handles txtBoodsch.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txtBoodsch.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Same deferred select-all pattern.
    ''' </summary>
    Private Sub txtGBic_Enter(sender As Object, e As EventArgs) Handles txtGBic.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() txtGBic.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Same deferred select-all pattern.
    ''' </summary>
    Private Sub TxtBetaalNaam_Enter(sender As Object, e As EventArgs) Handles TxtBetaalNaam.Enter
        Try
            Fase = 0
            ErBnaam = ""
            Me.BeginInvoke(New Action(Sub() TxtBetaalNaam.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other Enter handlers, this one leaves Fase and ErBnaam unchanged and only defers
    ''' SelectAll.
    ''' </summary>
    Private Sub TxtBGCOmschr_Enter(sender As Object, e As EventArgs) Handles TxtBGCOmschr.Enter
        Try
            Me.BeginInvoke(New Action(Sub() TxtBGCOmschr.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
End Class
