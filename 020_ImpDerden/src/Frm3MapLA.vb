' Lets the user pick the source folder for the import and a Unit4 option, then moves on to the
' next form. The folder box starts from WG(36) when that directory exists. It can be changed by
' typing or through the folder dialog, and is only checked when Next is pressed. Next stores the
' folder in Bron and the checkbox in ImpDerdenBas.Unit4, then shows Frm4Las, while Previous
' returns to Frm2Tijdvak.
Imports SelnoDor.GeneralFunctions

Public Class Frm3MapLA
    
    Private Sub Frm3MapLA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""

            ' Enter is turned into a Tab so the user moves from field to field; F1 and F2 both
            ' open Localhelp.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, Localhelp)
                e.Handled = True
            End If
        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm3MapLA - Frm_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm3MapLA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If IO.Directory.Exists(WG(36)) = True Then
                txtBron.Text = WG(36)
            Else
                ' Fallback when the stored folder is missing or blank, so the box never starts
                ' empty.
                txtBron.Text = "C:\"
            End If
        Catch ex As Exception
            ErModule = "Imp3en(DN) - Frm3MapLA - Frm3MapLA_Load"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 0
            ErBnaam = ""
            System.Diagnostics.Process.Start("http://www.selnodor.nl/html/helpdesk/Importeren_Werknemers.htm")
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm_3MapLA - cmd_Help_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0
            ErBnaam = ""
            QuitApplication()
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm_3Mapla - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub
    Private Sub CmdVorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVorige.Click
        Try
            ' Previous closes this form, whereas Next only hides it.
            Frm2Tijdvak.Show()
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_Imp3en - frm3MapLa - cmd_Vorige_Click"
            ErPres()
        End Try
    End Sub
    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            
            If ChkUnit4.Checked = True Then
                ImpDerdenBas.Unit4 = True
            Else
                ImpDerdenBas.Unit4 = False
            End If
            ' Fase steps through 10, 20 and 30 as the handler progresses, so its value when the
            ' outer Catch runs shows the last step reached.
            Fase = 10

            ' Bron is set before the check, so it keeps the typed value even when the folder
            ' proves unreachable.
            Bron = txtBron.Text
            Dim s As String
            ' The current directory is saved so the test ChDir does not change it for the rest of
            ' the program; a failed ChDir leaves it untouched, so only the success path restores
            ' it.
            s = CurDir.ToString
            Try
                ChDir(Bron)
            Catch ex As Exception
                
                MessKop = "SelnoDor Importeren derden"
                MessBody = "Het opgegeven adres wordt niet gevonden of is niet toegankelijk (rechten?)."
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            Fase = 20
            ChDir(s)

            Fase = 30
            Frm4Las.Show()
            Me.Hide()

        Catch ex As Exception
            ErModule = "LS_Imp3en - frm3MapLa - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub

    Private Sub CmdZA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdZA.Click
        Try
            FolderBrowserDialog1.SelectedPath = txtBron.Text

            ' The dialog result is ignored; on Cancel SelectedPath keeps the value set above,
            ' leaving the box unchanged.
            FolderBrowserDialog1.ShowDialog()
            txtBron.Text = FolderBrowserDialog1.SelectedPath
            Bron = FolderBrowserDialog1.SelectedPath

        Catch ex As Exception
            ErModule = "LS_Imp3en - frm3MapLa - CmdZA_Click"
            ErPres()
        End Try
    End Sub
End Class
