' Zips a chosen folder into a password-protected archive at a chosen path. The user first sets the
' target .zip path, either with the save dialog in cmd_Dir_Click or by typing it, which
' DoeControles checks when the text box loses focus. DoeControles validates the path, probes for
' write access, deletes any existing file at the target and stores the path in Opslagvail.
' btn_KiesMap_Click then asks for a folder, stores it in CrMap and calls ZipMaken, which builds
' the archive from Opslagvail, CrMap and GekozenWw. Each handler writes a step number to Fase as
' it goes, and its catch sets ErModule before calling ErPres.
Imports C1.C1Zip
Imports System.IO

Public Class frm_C1Zip

    ''' <summary>
    ''' Target archive path, filled in by cmd_Dir_Click and DoeControles and read by ZipMaken.
    ''' </summary>
    Private Opslagvail As String
    Private Sub btn_Einde_Click(sender As Object, e As EventArgs) Handles btn_Einde.Click
        Me.Close()
        End
    End Sub

    Private Sub frm_C1Zip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CrPad = ""
            MessKop = "SyviRio Melding"
            ' The folder button stays off until txt_Opslag_TextChanged fires.
            btn_KiesMap.Enabled = False
            ' -- Toon versie in statusbar
            Fase = 104
            Versie = Me.GetType.Assembly.GetName.Version.ToString
            TsL_Versie.Text = "Renvofen SyviRio versie: " & Versie
            Fase = 106
            ' Boodschap bovenaan formulier
            Dim Tekst As String = ""
            Tekst = "Welkom bij SyviRio voor versleutelen en zippenbestanden."
            Tekst += Environment.NewLine
            Tekst &= "Een programma van Renvofen b.v. "
            Tekst += Environment.NewLine
            Tekst += Environment.NewLine
            Tekst &= "Hiermee versleutelt en zipt u een map met bestanden "
            Tekst += Environment.NewLine
            Tekst &= "de ontvanger kan met elk unzip programma uitpakken."
            Tekst += Environment.NewLine
            Tekst += Environment.NewLine
            Tekst &= "Maak eerst  hieronder uw keuze."
            lbl_Kop.Text = Tekst
            Fase = 199
        Catch ex As Exception
            ErModule = "C1Zip-Load"
            ErPres()
        End Try
    End Sub

    Private Sub btn_KiesMap_Click(sender As Object, e As EventArgs) Handles btn_KiesMap.Click
        Try
            Fase = 502
            Fase = 503
            ' If the stored folder no longer exists, the dialog opens with an empty path.
            If Directory.Exists(CrMap) Then
                FolderBD.SelectedPath = CrMap
            Else
                FolderBD.SelectedPath = ""
            End If
            Fase = 505
            If FolderBD.ShowDialog = DialogResult.OK Then
                CrMap = FolderBD.SelectedPath
            Else ' Dit is als de cancel-knop is gebruikt
                Fase = 522
                ' On cancel, CrMap keeps its old value and no archive is made.
                Exit Sub
            End If
            ' === kies map is gebruikt ============================
            Fase = 530
            ' ZipMaken puts the default cursor back on both its success and error paths.
            Me.Cursor = Cursors.WaitCursor
            Fase = 532
            ZipMaken()
        Catch ex As Exception
            ErModule = "C1Zip-btn_KiesMap_Click"
            ErPres()
        End Try
    End Sub

    Private Sub ZipMaken()
        Try
            Fase = 540
            Dim zipFile As C1.C1Zip.C1ZipFile = New C1.C1Zip.C1ZipFile()

            Fase = 550
            ' The archive is created at Opslagvail, and any existing file there was already
            ' deleted by DoeControles.
            zipFile.Create(Opslagvail)

            Fase = 552
            ' The password is set before AddFolder, so it applies to the entries that are added
            ' after it.
            zipFile.Password = GekozenWw.Trim

            Fase = 554
            ' A trailing backslash is added to the folder path. True includes subfolders and "*.*"
            ' matches every file.
            zipFile.Entries.AddFolder(CrMap & "\", "*.*", True)

            Fase = 560
            MessageBox.Show(Opslagvail & " = gemaakt. ")
            Fase = 556

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErModule = "C1Zip-ZipMaken"
            ' Unlike the other handlers, this catch reports Err.Description directly and does not
            ' call ErPres.
            MessageBox.Show("Mislukt. " & Err.Description, "SyviRio C1Zip", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub cmd_Dir_Click(sender As Object, e As EventArgs) Handles cmd_Dir.Click
        Try
            sfd1.DefaultExt = "*.zip"
            sfd1.Filter = "ZIP files|*.zip"
            If sfd1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txt_Opslag.Text = sfd1.FileName
                Opslagvail = sfd1.FileName
                DoeControles("Dirknop")
                Try
                    btn_KiesMap.Focus()
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ErModule = "C1Zip-cmd_Dir-click"
            ErPres()
        End Try
    End Sub

    Private Sub DoeControles(ByVal herkomst As String)
        Try
            Dim Melding As String
            Dim Pt As Integer
            Dim MetReden As Boolean = False
            ' Pt is -1 when there is no backslash, which skips the folder-existence branch below.
            Pt = txt_Opslag.Text.LastIndexOf("\")

            Melding = ""
            ' Checks run in order and only the first failing one sets Melding. For example,
            ' "a.zip" has length 5 and is rejected here.
            If txt_Opslag.Text.Length < 6 Then
                Melding = "Bestandsnaam te kort. "
                MetReden = True
            ElseIf Microsoft.VisualBasic.Right(txt_Opslag.Text, 4).ToUpper <> ".ZIP" Then
                Melding = "Bestandsnaam moet eindigen op .ZIP. "
                MetReden = True
            ElseIf Pt > 0 Then
                Dim TestmapPlus As String = txt_Opslag.Text.Substring(0, Pt)
                If Not Directory.Exists(TestmapPlus) Then
                    Melding = "Dit lijkt geen goede directorynaam. "
                    MetReden = True
                End If
            End If

            ' The hint is appended even when there is no fault, but it is shown only when MetReden
            ' is True.
            If herkomst = "text" Then
                Melding &= "Probeer het met de knop rechts."
            End If

            Dim VerWijderbaar As String
            If Not MetReden Then ' Dan eerst kijken of hierin geschreven kan worden
                ' The probe file sits next to the target: C:\out\a.zip gives C:\out\a.txt. If that
                ' file exists, a unique _<guid>.tmp name is used so the existing file is not
                ' overwritten.
                VerWijderbaar = txt_Opslag.Text.Substring(0, txt_Opslag.Text.Length - 4) & ".txt"
                If File.Exists(VerWijderbaar) Then
                    VerWijderbaar = txt_Opslag.Text.Substring(0, txt_Opslag.Text.Length - 4) & "_" & Guid.NewGuid.ToString("N") & ".tmp"
                End If
                Try
                    Using sw As StreamWriter = New StreamWriter(VerWijderbaar)
                        sw.Write("One ")
                    End Using
                    Threading.Thread.Sleep(1000)
                    Kill(VerWijderbaar)
                Catch ex As Exception
                    ' This replaces Melding entirely, which drops any appended hint.
                    Melding = "Directory wordt geweigerd of geen schrijfrechten in die map."
                    MetReden = True
                End Try
            End If

            If MetReden Then
                MessageBox.Show(Melding, "Melding", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Clearing the text raises TextChanged, which enables btn_KiesMap again.
                txt_Opslag.Text = ""
                Try
                    txt_Opslag.Focus()
                    Return
                Catch ex As Exception
                    Return
                End Try
            End If
            ' Opslagvail is set before the delete attempt, so it still holds the path if the
            ' delete fails.
            Opslagvail = txt_Opslag.Text
            If File.Exists(Opslagvail) Then
                Try
                    File.Delete(Opslagvail)
                    Threading.Thread.Sleep(1000)
                Catch ex As Exception
                    MessageBox.Show("Verwijderen niet gelukt. Kan het betand niet vervangen. Geen rechten? ", "Fout", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try
            End If
        Catch ex As Exception
            ErModule = "C1Zip-DoeControles"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Opslag_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Opslag.LostFocus
        Try
            ' Blank or whitespace-only text is not validated.
            If txt_Opslag.Text.Trim.Length > 0 Then
                DoeControles("text")
            End If
        Catch ex As Exception
            ErModule = "C1Zip-txt_Opslag_LostFocus"
            ErPres()
        End Try
    End Sub
    Private Sub txt_Opslag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Opslag.TextChanged
        ' Any edit enables the button, whatever DoeControles later decides.
        btn_KiesMap.Enabled = True
    End Sub

End Class
