' Lets the user choose who becomes the sender of a periodic wage return: themselves or the
' employer. Load sets the title and image from instellingen.keuzeMenu and preselects an option
' from the shared Inzender. It then locks or unlocks that choice depending on EigenLBnr,
' EigenGuoInzNr and WgSelectDexLaatste. Volgende writes the choice back to Inzender and moves on
' to Frm51Adres, while Vorige returns to Frm4SelectWg. Errors set the shared ErModule (and Fase)
' before ErPres is called.
Imports SelnoDor

Public Class Frm50Inzender

    ''' <summary>
    ''' Enter acts as Tab so the form can be stepped through by keyboard, and F1 or F2 opens the
    ''' help page for Helpadres.
    ''' </summary>
    Private Sub Frm5Inzender_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                ' Suppressing the key stops the original Enter from also being handled by the
                ' focused control.
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/" + Helpadres)
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm5Inzender - Frm_KeyDown" : ErPres()
        End Try
    End Sub


    Private Sub Frm5Inzender_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Fase = 0 : ErBnaam = "" : Me.BringToFront()
            Dim Lbl As String = ""
            ' Fase records how far Load got, so its value at an exception shows which step failed.
            Fase = 2
            If instellingen.keuzeMenu = "61" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
            ElseIf instellingen.keuzeMenu = "62" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
            ElseIf instellingen.keuzeMenu = "63" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                Me.PictureBox1.Image = Me.PicRecreatie.Image
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                Me.PictureBox1.Image = Me.PicAO.Image
            Else
                ' Any code other than the five listed shows the code and quits the application.
                MsgBox("Geen juiste aanstuurcode " & instellingen.keuzeMenu) : QuitApplication()
            End If

            Fase = 4
            ' Inzender 0 maps to OptKeuze0 (the user as sender), and any other value maps to
            ' Optkeuze1 (the employer), matching what Volgende stores.
            If Inzender = 0 Then
                OptKeuze0.Checked = True
            Else
                Optkeuze1.Checked = True
            End If

            If instellingen.keuzeMenu = "64" Then
                Lbl = "U kunt hieronder bepalen wie afzender wordt:"
                FraKeuze.Enabled = True : OptKeuze0.Enabled = True : Optkeuze1.Enabled = True
            End If

            ' The checks run in order and each may overwrite Lbl and the checked option, so the
            ' last matching block decides what is shown.
            If Not EigenLBnr Then
                Fase = 6
                Lbl = "Omdat u geen eigen LB-nr heeft wordt de werkgever automatisch afzender."
                Optkeuze1.Checked = True : FraKeuze.Enabled = False : OptKeuze0.Enabled = False : Optkeuze1.Enabled = False
            Else
                Fout = 0
                ' Fout becomes 1 only for the listed menus when there is no own inzendernummer.
                ' For menu 65 it stays 0, and the choice is not locked here.
                If instellingen.keuzeMenu = "61" Or instellingen.keuzeMenu = "62" Or instellingen.keuzeMenu = "63" Or instellingen.keuzeMenu = "67" Then
                    If Not EigenGuoInzNr Then Fout = 1
                ElseIf instellingen.keuzeMenu = "67" Then
                    Fout = 1
                End If

                If Fout = 1 Then
                    Fase = 8
                    Lbl = "Omdat u geen eigen inzendernummer heeft wordt de werkgever automatisch afzender."
                    Optkeuze1.Checked = True : FraKeuze.Enabled = False : OptKeuze0.Enabled = False : Optkeuze1.Enabled = False
                End If
            End If

            ' With both numbers present, a single selected employer (WgSelectDexLaatste = 1)
            ' leaves the choice free. For example, with a value of 3, OptKeuze0 is forced and
            ' locked.
            If EigenLBnr And EigenGuoInzNr Then
                Fase = 10
                If WgSelectDexLaatste = 1 Then
                    Fase = 12
                    Lbl = "U kunt hieronder bepalen wie afzender wordt:"
                    FraKeuze.Enabled = True : OptKeuze0.Enabled = True : Optkeuze1.Enabled = True
                Else
                    Fase = 15
                    Lbl = "Omdat u meerdere werkgevers heeft geselecteerd wordt u automatisch afzender."
                    OptKeuze0.Checked = True : FraKeuze.Enabled = False : OptKeuze0.Enabled = False : Optkeuze1.Enabled = False
                End If
            End If
            ' Lbl stays empty if no branch above set a message.
            lbl_FormTitle.Text = Lbl
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm5Inzender - FrmLoad" : ErPres()
        End Try
    End Sub
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        QuitApplication()
    End Sub

    Private Sub CmdVorige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVorige.Click
        ' Hide keeps this form instance, and its option state, available when it is shown again.
        Frm4SelectWg.Show() : Me.Hide()
    End Sub

    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        System.Windows.Forms.Help.ShowHelp(Me, "https://support.example/kennisbank/" + Helpadres)
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click

        Try
            ' The selection is stored in the shared Inzender, so the next Load preselects the same
            ' option.
            If OptKeuze0.Checked = True Then
                Inzender = 0
            Else
                Inzender = 1
            End If
            Me.Hide() : Frm51Adres.Show()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm5Inzender - CmdVolgende" : ErPres()
        End Try
    End Sub

End Class
