''' <summary>
''' Collects and checks a password for the forms that follow. Load puts the assembly version into
''' the status label and the shared Versie, builds the instruction text, and steps Fase from 100 to
''' 199 so that ErPres can report how far it got. Enter is turned into Tab, which moves focus to the
''' next control. Volgende accepts text of at least 8 characters with no space ("geheim12" passes,
''' "geheim 12" does not), stores it in GekozenWw, shows frm_C1Zip when Keuze is 4 or frm_Crypt
''' otherwise, and hides itself. Closing this form also closes Frm_Start, and Einde ends the
''' process.
''' </summary>
Public Class Frm_Ww

    Private Sub Frm_Ww_FormClosed(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed

        Frm_Start.Close()
    End Sub

    Private Sub Frm_Ww_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "Frm_Ww_Keydown"
            ErPres()
        End Try
    End Sub

    Private Sub Frm_Ww_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 100
            'Initialiseer PadNaam 

            MessKop = "SyviRio Melding"
            CrPad = ""
            Fase = 104
            Versie = Me.GetType.Assembly.GetName.Version.ToString
            TsL_Versie.Text = "Renvofen SyviRio versie: " & Versie
            Fase = 106
            Dim sb As String = ""

            sb = "Geef uw wachtwoord." & Environment.NewLine
            sb &= "Minimaal 8 posities en geen spaties. "
            sb &= Environment.NewLine
            sb &= Environment.NewLine
            sb &= "Klik dan op Volgende. "
            lbl_Kop.Text = sb
            Fase = 109
            Fase = 199
        Catch ex As Exception
            ErModule = "Frm_Ww_Load"
            ErPres()
        End Try

    End Sub

    Private Sub btnVolgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVolgende.Click
        Try
            Dim fout As Boolean = False
            Dim p As Integer = InStr(txtWachtwoord.Text, " ")
            If txtWachtwoord.Text.Length < 8 Then
                fout = True
            ElseIf p > 0 Then
                fout = True
            End If
            If fout Then
                MessageBox.Show("Minimaal 8 posities en geen spatie.", "Wachtwoord niet akkoord", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Try
                    txtWachtwoord.Focus()
                Catch ex As Exception

                End Try
                Exit Sub
            End If
            GekozenWw = txtWachtwoord.Text

            If Keuze = 4 Then
                frm_C1Zip.Show()
            Else
                frm_Crypt.Show()
            End If
            Me.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_Einde_Click(sender As Object, e As EventArgs) Handles btn_Einde.Click
        Me.Close()
        End
    End Sub
End Class
