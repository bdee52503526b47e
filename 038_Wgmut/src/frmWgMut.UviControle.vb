' Validates a 16-character number entered in MebUvi and holds several other event handlers of
' frmWgMut. When the field loses focus, the first three digits (the BV part) pick one of four
' digit checks, each run on the last twelve digits. A failed check shows a message and puts focus
' back on the field. All routines share the form's variables Fout, MessKop, MessBody and Antw.
' Each one resets Fase and ErBnaam on entry, and on an exception sets ErModule and calls ErPres.
Imports System.Windows.Forms
Imports SelnoDor.GeneralFunctions

Partial Public Class frmWgMut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each time MebUvi loses focus. Validation problems are reported and focus is returned to
    ''' the field, but the text is never rejected outright.
    ''' </summary>
    Private Sub MebUvi_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebUvi.LostFocus
        'Afvangen global fouten en fouten van deze module
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            'Controles op velden:


            If SectorBouw = True Then Exit Sub
            ' Numbers starting with 018 return here before any check runs.
            If Mid(MebUvi.Text, 1, 3) = "018" Then Exit Sub  'Detam

            If Mid(MebUvi.Text, 1, 3) = "000" Then 'Bij in Wg-kaart Mutatieregel met vulling van nullen is nr niet heen en weer te zetten in Txvu. Met onderstaandeve wordt dat voorkomen.
                ' Normalises the all-zero prefix to a full zero number and skips every other
                ' check.
                MebUvi.Text = "000-000000000000" : Exit Sub
            End If

            ' Fout is cleared here and stays 0 when the checksum routines are reached, because a 1
            ' exits below. UviControleGak relies on that, since it never clears Fout itself.
            Fout = 0
            Dim x As Integer
            ' An underscore at any of the 16 positions, including the separator, marks an unfilled
            ' position.
            For x = 1 To 16
                If (Mid(MebUvi.Text, x, 1)) = "_" Then Fout = 1
            Next
            If Fout = 1 Then
                MessKop = "Invoercontrole"
                MessBody = "Vul op elke positie een cijfer in. Gebruik voor- en naloopnullen."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus()
                Exit Sub
            End If

            Dim Roepnaam, Rechts, BV As String
            BV = Microsoft.VisualBasic.Left(MebUvi.Text, 3)
            Rechts = Microsoft.VisualBasic.Right(MebUvi.Text, 12)

            ' The BV prefix selects the check; every value listed here uses the same eleven-test
            ' routine.
            If BV = "004" Or BV = "008" Or BV = "010" Or BV = "011" Or BV = "015" Or BV = "019" Or BV = "020" Or BV = "021" Or BV = "024" Or BV = "025" Or BV = "026" Or BV = "027" Or BV = "099" Then '14-jun-2022
                UviControleGak()
            ElseIf BV = "018" Then
                UviControleBV018()
            ElseIf BV = "023" Then
                UviControleBV023()
            ElseIf BV = "016" Or BV = "028" Or BV = "001" Then '15-sep-2020
                UviControleGUO()
            Else 'Controle op geldig BV-nummer. 31-nov-2008
                'Andere Overig Bedrokkenheid
                If BV = "003" Or BV = "056" Or BV = "057" Or BV = "058" Or BV = "059" Or BV = "060" Or BV = "006" Or BV = "044" Then

                ElseIf BV = "040" Then

                Else
                    ' Any other prefix is not blocked. Yes returns focus for correction, while No
                    ' keeps the entered value.
                    MessKop = "Invoercontrole"
                    MessBody = "Het BVnummer (1ste drie cijfers) komt niet voor in onze lijst. Wilt u dit nummer wijzigen?"
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.Yes Then MebUvi.Focus()
                End If
            End If

        Catch ex As Exception
            ' ErModule names this handler so ErPres can report where the exception arose.
            ErModule = "WG(dn) - FrmWgMut - MebUvi-lostFocus"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Requires both two-digit pairs at positions 9-10 and 11-12 of the right part to be non-zero.
    ''' It then checks the eighth digit against a weighted sum of the first seven.
    ''' </summary>
    Public Sub UviControleGak()
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            Dim BV, Roepnaam, Rechts As String
            Dim Tel As Integer
            Dim Som, Verm, Rest As Double
            BV = Microsoft.VisualBasic.Left(MebUvi.Text, 3)
            Rechts = Microsoft.VisualBasic.Right(MebUvi.Text, 12)

            'UviControleGak
            'BV-nr niet controleren; ink gakken; kloppen laatste 4 cijfers?
            If Val(Microsoft.VisualBasic.Right(Rechts, 2)) = 0 Then Fout = 1
            If Val(Mid(Rechts, 9, 2)) = 0 Then Fout = 1
            If Fout <> 0 Then
                MessKop = "Invoercontrole"
                MessBody = "De rechter 4 cijfers kloppen niet. Druk F2 voor help."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus() : Exit Sub
            End If

            'Proef
            Rechts = Microsoft.VisualBasic.Left(Rechts, 8)
            ' Digits 1 to 7 get weights 8 down to 2. Example: 1234567 gives
            ' 8+14+18+20+20+18+14=112, plus 2 is 114, and 114 mod 11 is 4, so the eighth digit
            ' must be 11-4=7.
            For Tel = 1 To 7
                Verm = (Val(Mid(Rechts, Tel, 1)))
                Som = Som + (Verm * (9 - Tel))
            Next
            Som = Som + 2
            Rest = (Som - (Int(Som / 11) * 11)) 'Lelijk maar een doel. Geen 'mod' in Vb6-BASIC.
            ' Mapping a remainder of 0 to 11 makes the check digit 0 in that case rather than 11.
            If Rest = 0 Then Rest = 11
            Rest = 11 - Rest
            ' A computed check digit of 10 cannot be written as one digit, so the number is always
            ' rejected.
            If Rest = 10 Then Fout = 1
            If (Val(Microsoft.VisualBasic.Right(Rechts, 1))) <> Rest Then Fout = 1
            If Fout <> 0 Then
                MessKop = "Invoercontrole"
                MessBody = "De 11proef op het gaknummer faalt. Druk F2 voor help."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus() : Exit Sub
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub-UviControleGak"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Requires the first four digits of the right part to be 0000. Digits 5 to 12 then get weights
    ''' 3,1,7,3,1,7,3,1, and their sum must be a multiple of 10.
    ''' </summary>
    Public Sub UviControleBV018()
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            Dim BV, Roepnaam, Rechts As String
            Dim Tel As Integer
            Dim Som, Verm, Rest As Double
            BV = Microsoft.VisualBasic.Left(MebUvi.Text, 3)
            Rechts = Microsoft.VisualBasic.Right(MebUvi.Text, 12)

            'UviControleBV018
            If Microsoft.VisualBasic.Left(Rechts, 4) <> "0000" Then
                MessKop = "Invoercontrole"
                MessBody = "De 4 linker cijfers van BV018 moeten 0000 zijn."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus() : Exit Sub
            End If
            Som = Som + (Val(Mid(Rechts, 5, 1))) * 3
            Som = Som + (Val(Mid(Rechts, 6, 1))) * 1
            Som = Som + (Val(Mid(Rechts, 7, 1))) * 7
            Som = Som + (Val(Mid(Rechts, 8, 1))) * 3
            Som = Som + (Val(Mid(Rechts, 9, 1))) * 1
            Som = Som + (Val(Mid(Rechts, 10, 1))) * 7
            Som = Som + (Val(Mid(Rechts, 11, 1))) * 3
            Som = Som + (Val(Mid(Rechts, 12, 1))) * 1
            ' Example: digits 5-12 of 10000007 give 1*3+7*1=10, which passes; 10000008 gives 11,
            ' which fails.
            If Int(Som / 10) <> (Som / 10) Then
                MessKop = "Invoercontrole"
                MessBody = "De proef op het Detamnummer faalt. Druk F2 voor help."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus() : Exit Sub
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub-UviControleBV018"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Requires the right part to end in 00. Digits 1 to 10 then get weights 10 down to 1, and the
    ''' sum must be a multiple of 11.
    ''' </summary>
    Public Sub UviControleBV023()
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            Dim BV, Roepnaam, Rechts As String
            Dim Tel As Integer
            Dim Som, Verm, Rest As Double
            BV = Microsoft.VisualBasic.Left(MebUvi.Text, 3)
            Rechts = Microsoft.VisualBasic.Right(MebUvi.Text, 12)

            'UviControleBV023
            If Microsoft.VisualBasic.Right(Rechts, 2) <> "00" Then
                MessKop = "Invoercontrole"
                MessBody = "De 2 rechtercijfers van BV023 moeten 00 zijn."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus() : Exit Sub
            End If
            For Tel = 1 To 10
                Verm = (Val(Mid(Rechts, Tel, 1)))
                Som = Som + (Verm * (11 - Tel))
            Next
            ' Fout starts as failed, and either divisibility test can clear it.
            Fout = 1
            If Som / 11 = Int(Som / 11) Then Fout = 0
            ' The earlier 00 check makes digit 11 always zero here, so a sum one below a multiple
            ' of 11 also passes. Example: only digit 10 is 1, so the sum is 1, and 1+10=11 passes.
            If (Val(Mid(Rechts, 11, 1))) = 0 Then
                Som = Som + 10
                If Som / 11 = Int(Som / 11) Then Fout = 0
            End If
            If Fout = 1 Then
                MessKop = "Invoercontrole"
                MessBody = "De proef op het nummer voor BV023 faalt. Druk F2 voor help."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus() : Exit Sub
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub-UviControleBV023"
            ErPres()
        End Try
    End Sub


    Public Sub UviControleGUO()
        'UviControleGUO
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            Dim BV, Roepnaam, Rechts As String

            BV = Microsoft.VisualBasic.Left(MebUvi.Text, 3)
            Rechts = Microsoft.VisualBasic.Right(MebUvi.Text, 12)
            ' Only the last four digits are checked. No checksum applies to this group.
            If (Microsoft.VisualBasic.Right(Rechts, 4)) <> "0000" Then
                MessKop = "Invoercontrole"
                MessBody = "De rechter 4 cijfers van een GUO nummer moeten 0000 zijn. Druk F2 voor help."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                MebUvi.Focus()
            End If

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - Sub-UviControleGuo"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Shows a hint tooltip for 2 seconds, one and a half cursor heights below the pointer.
    ''' </summary>
    Private Sub MebUvi_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles MebUvi.MouseHover
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            Dim oPt As Point
            oPt = System.Windows.Forms.Cursor.Position
            Const stip As String = "Druk op ? knop rechts voor informatie."
            oPt.Y += CInt(Me.Cursor.Size.Height * 1.5)
            ' Cursor.Position is in screen coordinates, so it is converted to form client
            ' coordinates, which is what ToolTip.Show with the form as window expects.
            Me.ToolTip1.Show(stip, Me, Me.PointToClient(oPt), 2000)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - MebUvi_MouseHover"
            ErPres()
        End Try
    End Sub

    Private Sub ComRes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComRes.SelectedIndexChanged
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            ' Converts the zero-based list index to a 1-based number. With no selection (index -1)
            ' this gives 0.
            ResNr = ComRes.SelectedIndex + 1
            ReserveringDoen()
            ' VorigeResNr is updated only after ReserveringDoen, so during that call it still
            ' holds the previous selection.
            VorigeResNr = ResNr
        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - ComRes-SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub CmdF1An_Click(sender As Object, e As EventArgs) Handles CmdF1An.Click
        Try
            'Initialisatie van error-variabelen
            Fase = 0
            ' ErBnaam holds the help page address so an error report shows which target failed to
            ' open.
            ErBnaam = "https://support.renvofen.example/kennisbank/aansluitnummer"
            ' Opens the help page through the system's default handler.
            Process.Start(ErBnaam)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdF1An-click"
            ErPres()
        End Try
    End Sub


    Private Sub CmdPvfDigi_Click(sender As Object, e As EventArgs) Handles CmdPvfDigi.Click
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            Dim Laatste As String
            ' The input box is prefilled with the stored number, or with 00000 when that value is
            ' not positive.
            If Val(WG(31)) > 0 Then Laatste = WG(31) Else Laatste = "00000"

            Oude = "Het laatste volgnummer van het digitale bestand = " & WG(31)
            Oude = Oude & Chr(13)
            Oude = Oude & "Geef hier het eerstvolgende nummer min 1 op: "
            ' Whatever the dialog returns is written straight back into WG(31).
            WG(31) = Interaction.InputBox(Oude, "Stipp volgnr digitale loonopgaaf", Laatste)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdPvfDigi-click"
            ErPres()
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the employer record, picks the active deduction from the selected tab, then updates
    ''' either that one deduction or all of them from the yearly funds file.
    ''' </summary>
    Private Sub CmdLVP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdLVP.Click
        Try
            'Initialisatie van error-variabelen
            Fase = 0 : ErBnaam = ""

            'Welk Inhoudingsnummer
            Bnaam = Pad & WgNr & "\" & WgNr & "WG.dat"
            ErBnaam = Bnaam
            ' WgUit must run first so the WG fields are filled before the deduction name is read
            ' below.
            WgUit() 'Record met velden invullen uit Wg(.dat) file

            ' Each tab maps to its own block of deduction numbers, and an unset selector defaults
            ' to the first entry. Example: tab 0 with RSW=2 gives InhNr 12.
            If SStab2.SelectedIndex = 2 Then
                If RSO = 0 Then RSO = 1
                InhNr = RSO + 20  'offset voor FondsRekNr
            ElseIf SStab2.SelectedIndex = 1 Then
                If RSP = 0 Then RSP = 1
                InhNr = RSP
            Else
                If RSW = 0 Then RSW = 1
                InhNr = RSW + 10  'offset voor pensioen
            End If

            Oude = "U heeft gekozen voor het bijwerken van de inhoudingen met de percentages uit het JAARBESTAND FONDSEN (dit bestand wordt regelmatig vernieuwd.)" & Chr(13)
            Oude = Oude & "Wilt U de percentages voor ALLE inhoudingen van deze werkgever bijwerken? (kies dan JA)" & Chr(13)
            ' Each deduction takes 30 WG slots with its name at offset 20. InhNr 12 reads WG(380).
            Oude = Oude & "Kies nee als u alleen inhouding " & Trim(WG(InhNr * 30 + 20)) & " wilt bijwerken."

            MessKop = "Jaarbestand Fondsen"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            ' Cancel leaves without changing anything. No updates only the chosen deduction, and
            ' Yes updates all.
            If Antw = DialogResult.Cancel Then Exit Sub
            If Antw = DialogResult.No Then KoppelLVP1() Else KoppelLVPalles() 'Inhoudings-percentages en nrs koppelen

            ' Refills the deduction fields so the form shows the percentages that were just
            ' linked.
            VulInhoudingen() 'Opnieuw vullen inh-velden

            MessKop = "Fondsen"
            MessBody = "Percentages zijn doorgekoppeld c.q. vernieuwd. Controleert u adhv de opgaaf van UVI?"
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ErModule = "WG(dn) - FrmWgMut - CmdLVP-click"
            ErPres()
        End Try
    End Sub

End Class
