' Lets the user pick the employer to import into and then moves on to the period form. On load,
' the form sorts the global WGdex array, fills the list with it and preselects the employer opened
' last. When the user continues, the employer code is taken from the selected text. The form
' refuses an administration that already has employees and otherwise reads the employer master
' before showing Frm2Tijdvak. Every handler resets Fase and ErBnaam and, on an exception, sets
' ErModule and calls ErPres, so these shared globals identify where an error happened.
Imports SelnoDor.GeneralFunctions

Public Class Frm1Wgkies
    Private Sub Frm1Wgkies_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            '-------Tab en Enter simuleren
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
                '------- de HELP-functie simuleren
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Localhelp)
                e.Handled = True
            End If
        Catch Ex As Exception
            ErModule = "Imp3en(DN) - Frm1WgKies - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm1Wgkies_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Afk$, Dex0%, IxI%, IxJ%, Ndex%
        Try
            Fase = 0
            ErBnaam = ""
            Fase = 3

            '------------------- Bedrijven indexeren --------vanaf : Dex(1)
            Fase = 10
            ' An exchange sort that puts entries 1 to WGDexlaatste in ascending string order. Each
            ' pass swaps any smaller later entry into position IxI, using Oude as the temporary.
            ' For example, "020", "005", "011" becomes "005", "011", "020".
            For IxI = 1 To WGDexlaatste - 1
                For IxJ = IxI To WGDexlaatste
                    If WGdex(IxJ) < WGdex(IxI) Then
                        Oude = WGdex(IxI) : WGdex(IxI) = WGdex(IxJ) : WGdex(IxJ) = Oude
                    End If
                Next IxJ
            Next IxI

            Fase = 20
            List1.Items.Clear()
            '=================================== Eerste benodigd voor 'IxI_positie' 
            Fase = 22
            Dex0 = 0
            '             =================================== Werkgevers aanmaken
            For IxI = 1 To WGDexlaatste
                List1.Items.Add(WGdex(IxI))
                ' WGdex starts at 1 but list indexes start at 0, hence IxI - 1. Val compares the
                ' three-character codes numerically, so "007" matches 7. If several entries match,
                ' the last one wins. If none match, Dex0 stays 0 and the first employer is
                ' selected.
                If Val(Microsoft.VisualBasic.Left(WGdex(IxI), 3)) = Val(instellingen.werkGeverLaatstGeopend) Then Dex0 = IxI - 1
            Next
            Fase = 30
            List1.SelectedIndex = Dex0
        Catch Ex As System.Exception
            ErModule = "LS_Imp3en - frm_1Wgkies - FormLoad"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0
            ErBnaam = ""
            Process.Start("http://www.loonhulp.example/html/helpdesk/Importeren_Werknemers.htm")
        Catch Ex As Exception
            ErModule = "LS_Imp3en - frm_1WgKies - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch Ex As Exception
            ErModule = "LS_Imp3en - frm_1Wgkies - cmd_Einde_Click"
            ErPres()
        End Try

    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        '============================================================================1
        '= Veld : Werkgever : aanwezigheids kontrolle
        '============================================================================
        Dim WerkNrs(2) As String
        Try
            ' The employer number is the first three characters of the selected list text. doelPad
            ' and the other forms rely on this.
            WgNr = Microsoft.VisualBasic.Left(List1.Text, 3)
            doelPad = Pad & WgNr

            '---------------------------------- Haal alle werknemers op zodat bij afbreken alles duidelijk is
            LeesEmpDex()
            ' Importing only goes ahead into an employer with no existing employees. Otherwise the
            ' user is sent back to the start form.
            If EmpLaatste > 0 Then
                Oude = "U kunt niet importeren in een administratie waar al werknemers zijn aangemaakt."
                Oude = Oude & vbCr
                Oude = Oude & "Maak eerst een nieuwe lege werkgever."
                MessKop = "LogiSal Import"
                MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Frm0Start.Show()
                Me.Close()

                Exit Sub
            End If
            '-------------------------------Lees WGstam, nodig voor e-mailadres
            ErBnaam = Pad & WgNr & "\" & WgNr & "wg.dat"
            LeesWgStam()

            ' The form is hidden rather than closed before the next step opens.
            Me.Hide()
            Frm2Tijdvak.Show()
        Catch Ex As Exception
            ErModule = "LS_Imp3en - frm_1Wgkies - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdVorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVorige.Click
        Try
            Frm0Start.Show()
            Me.Close()
        Catch Ex As Exception
            ErModule = "LS_Imp3en - frm_1WgKies - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub
End Class
