' Lets the user pick a source folder, lists the administration subfolders found there, and copies
' the selected ones into the destination folder held in the global Pad. Load or the folder button
' fills txt_Bron. GetBestanden then checks the source year through Controles and
' GetJaarFromAlgFix, and fills the list using GetNaamWerkGever for each display name. Selecting
' entries enables the copy button, and the copy handlers cut the list text back into folder names
' to build source and destination paths. Every handler resets the shared Fase and ErBnaam globals,
' and sets ErModule to its own location before calling ErPres.
Imports System.IO
Imports System.Windows.Forms
Imports SelnoDor.GeneralFunctions

Public Class frm_CopierenTerug

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frm_CopierenTerug_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Fase = 0 : ErBnaam = ""
            ' cmd_Einde sets quitingApplication before shutting down, so the parent frm_Copieren
            ' is made visible again only when the user leaves this form on its own.
            If quitingApplication = False Then
                Application.OpenForms("frm_Copieren").Visible = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - frm_CopierenTerug_FormClosing" : ErPres()
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frm_CopierenTerug_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 0 : ErBnaam = ""
            ' Enter is turned into a Tab keystroke so it moves focus to the next control; F1 and
            ' F2 both open the same help topic.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/", "kopieren-logisal")
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - frm_CopierenTerug_KeyDown" : ErPres()
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frm_CopierenTerug_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0 : ErBnaam = ""
            ' With this multiUser value the source folder comes from the per-user setting,
            ' otherwise from the shared copy address; a stored folder that no longer exists leaves
            ' the box empty.
            If instellingen.multiUser = "199959" Then
                If Directory.Exists(gebruiker.directoryForZip) Then
                    txt_Bron.Text = gebruiker.directoryForZip
                Else
                    txt_Bron.Text = ""
                End If
            Else
                If Directory.Exists(instellingen.copieerAdres) Then
                    txt_Bron.Text = instellingen.copieerAdres
                Else
                    txt_Bron.Text = ""
                End If
            End If
            ' The destination is always the global Pad, whatever source was chosen.
            txt_Bestemming.Text = Pad
            ' GetBestanden runs only when a source folder exists, so an empty list right after
            ' loading means no usable stored folder.
            If txt_Bron.Text.Length <> 0 Then
                GetBestanden()
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - frm_CopierenTerug_Load" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmd_Dir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Dir.Click
        Try
            Fase = 0 : ErBnaam = ""
            fbd_GetBron.Description = "Selecteer de map waarin de kopie staat."
            If fbd_GetBron.ShowDialog() = DialogResult.OK Then
                ' A trailing backslash is added because later code builds paths by plain
                ' concatenation, e.g. "C:\Kopie" becomes "C:\Kopie\" and administration "001" then
                ' gives "C:\Kopie\001\".
                txt_Bron.Text = fbd_GetBron.SelectedPath + "\"
                ' The choice is written back to the same setting Load reads, so the next opening
                ' starts from this folder.
                If instellingen.multiUser = "199959" Then
                    gebruiker.directoryForZip = txt_Bron.Text
                Else
                    instellingen.copieerAdres = txt_Bron.Text
                End If

            Else
                ' Cancelling leaves the previous source and list unchanged.
                Exit Sub
            End If
            GetBestanden()
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Dir_Click" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub GetBestanden()
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 10
            ' The list is cleared first; if Controles fails the method exits before the
            ' placeholder step, so the list stays completely empty.
            lst_Administraties.Items.Clear()
            Fase = 20
            If Not Controles() Then Exit Sub
            Fase = 30
            Dim ShortDir As String
            Dim purewerkgever As String
            ' Only direct subfolders are examined. A folder qualifies when it holds both files
            ' named after itself, e.g. folder "001" needs "001emdex.dat" and "001wg.dat". The
            ' entry text is the folder name, a space and the name from GetNaamWerkGever.
            For Each werkGever As String In Directory.GetDirectories(txt_Bron.Text)
                ShortDir = Path.GetFileName(werkGever)
                'kop/pakket
                If GetFiles(werkGever, ShortDir & "emdex.dat").Length > 0 And GetFiles(werkGever, ShortDir & "wg.dat").Length > 0 Then
                    purewerkgever = GetNaamWerkGever(ShortDir)
                    lst_Administraties.Items.Add(ShortDir & " " & purewerkgever)
                End If
            Next

            Fase = 40
            ' The selection handlers compare the first item with this exact text to ignore clicks
            ' on the placeholder.
            If lst_Administraties.Items.Count = 0 Then lst_Administraties.Items.Add("Geen administraties gevonden.")
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - GetBestanden" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function Controles() As Boolean
        Try
            Fase = 0 : ErBnaam = ""
            Fase = 30
            Dim ditJaar As String = SelnoDor.GeneralFunctions.ditJaar.ToString
            Dim otherJaar As String = GetJaarFromAlgFix(txt_Bron.Text)
            ' The expression groups as (Length = 0) = False, so the year comparison runs only when
            ' algperc.fix was found and produced text; an empty result lets the listing go ahead.
            If otherJaar.Length = 0 = False Then
                ' A source from another year blocks the listing and points the user to the import
                ' function instead.
                If ditJaar <> otherJaar Then
                    MessageBox.Show("U kunt geen administratie(s) uit het jaar " & otherJaar & " terugzetten." & Environment.NewLine & _
                                    "Gebruik hiervoor Importeren uit het Jaarblok/Jaarovergang", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - Controles" : ErPres()
            ' An exception counts as a failed check, so GetBestanden leaves the list empty.
            Return False
        End Try

    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmd_Einde_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 0 : ErBnaam = ""
            quitingApplication = True
            CloseForm("frm_Copieren")
            QuitApplication()
            CheckReorg()
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Einde_Click" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmd_Terug_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Terug.Click
        Try
            Fase = 0 : ErBnaam = ""
            Close()
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_Terug_Click" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function GetJaarFromAlgFix(ByVal directory As String) As String
        Dim jaar As String = ""
        Try
            Fase = 0 : ErBnaam = ""
            ' ErBnaam is reused to hold the path of the first matching file; FirstOrDefault gives
            ' Nothing when the source has none, which yields an empty year.
            ErBnaam = GetFiles(directory, "algperc.fix").FirstOrDefault
            If ErBnaam IsNot Nothing Then
                Using myStream As New StreamReader(ErBnaam)
                    For i = 1 To 33
                        jaar = myStream.ReadLine.Replace(Chr(34), "")
                    Next
                End Using
                Return jaar
            Else
                Return ""
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - GetJaarFromAlgFix" : ErPres() : Return ""
        End Try
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmd_EenAdministratie_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Fase = 0 : ErBnaam = ""
            ' Clearing txt_Bron after this message forces the user to pick a source again.
            If txt_Bron.Text = txt_Bestemming.Text Then
                MessageBox.Show("U mag een bestand niet naar zichzelf copieren!", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_Bron.Text = ""
                Exit Sub
            End If
            ' Here the destination folder is named after the full list entry text, not just the
            ' folder part.
            Dim WgNaarDir As String = txt_Bestemming.Text + lst_Administraties.SelectedItem.ToString
            ' An existing folder needs confirmation before overwriting; a new folder is created
            ' and registered in dexwg.kop before any file is copied.
            If Directory.Exists(WgNaarDir) Then
                If MessageBox.Show("Weet u zeker dat u alle huidige bestanden van deze werkgever wilt overschrijven?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                    Exit Sub
                End If
            Else
                System.IO.Directory.CreateDirectory(WgNaarDir)
                SchrijfWerkGeverToWgDex(txt_Bestemming.Text, lst_Administraties.SelectedItem.ToString)
            End If
            Dim di As New IO.DirectoryInfo(txt_Bron.Text + lst_Administraties.SelectedItem.ToString + "\")
            Dim aryFi As IO.FileInfo() = di.GetFiles()
            Dim fi As IO.FileInfo
            ' Only files directly inside the administration folder are copied, overwriting
            ' existing ones; Refresh repaints the form between copies.
            For Each fi In aryFi
                Me.Refresh()
                IO.File.Copy(txt_Bron.Text + lst_Administraties.SelectedItem.ToString + "\" + fi.ToString, WgNaarDir + "\" + fi.ToString, True)
            Next
            ' The optional second pass copies files from the source root whose path contains
            ' ".zip" or ".kop" into the destination root.
            If MessageBox.Show("Wilt u ook de algemene bestanden (waaronder de masterbestanden) terugzetten?", "LogiSal", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Me.Refresh()
                Dim diAll As New IO.DirectoryInfo(txt_Bron.Text)
                Dim aryFiAll As IO.FileInfo() = diAll.GetFiles()
                Dim fiAll As IO.FileInfo
                For Each fiAll In aryFiAll
                    If (txt_Bron.Text + fiAll.ToString).IndexOf(".zip") <> -1 Or (txt_Bron.Text + fiAll.ToString).IndexOf(".kop") <> -1 Then
                        IO.File.Copy(txt_Bron.Text + fiAll.ToString, txt_Bestemming.Text + fiAll.ToString, True)
                    End If
                Next
            End If
            Me.Height = 425
            MessageBox.Show("Het copiëren is klaar", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_EenAdministratie_Click" : ErPres()
        End Try

    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub SchrijfWerkGeverToWgDex(ByVal dir As String, ByVal werkGever As String)
        Try
            Fase = 0 : ErBnaam = ""
            ' WgNr is a shared global that LeesWgStamForZip uses to build its path, so it must be
            ' set before that call.
            WgNr = werkGever
            LeesWgStamForZip(txt_Bron.Text)
            ErBnaam = dir & "dexwg.kop"
            ' AppendText creates dexwg.kop when missing; each entry starts with a carriage return
            ' and holds the quoted number and WG(1), the first line read from wg.dat.
            Dim sw As IO.StreamWriter = System.IO.File.AppendText(ErBnaam)
            sw.Write(vbCr & Chr(34) & werkGever & " " & WG(1) & Chr(34))
            sw.Flush()
            sw.Close()
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - SchrijfWerkGeverToWgDex" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub LeesWgStamForZip(ByVal dir As String)
        Try
            Fase = 0 : ErBnaam = ""
            Dim ix As Integer = 0
            ' The path follows <dir><WgNr>\<WgNr>wg.dat, e.g. "001\001wg.dat" under the source
            ' folder.
            ErBnaam = dir & WgNr & "\" & WgNr & "wg.dat"
            Fase = 14
            Using myStream As New StreamReader(ErBnaam)
                ' WG is filled from index 1, one element per line with quotes removed; WG(0) is
                ' never written, and elements past the line count keep earlier values.
                While myStream.EndOfStream = False
                    ix += 1
                    WG(ix) = myStream.ReadLine.Replace(Chr(34), "")
                End While
            End Using
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - LeesWgStamForZip" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lst_Administraties_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lst_Administraties.SelectedIndexChanged
        Try
            Fase = 0 : ErBnaam = ""
            ' Only the first item is tested; when it is the placeholder nothing is enabled. This
            ' handler only enables the button, and disabling happens in cmd_SwitchSelectie_Click.
            If lst_Administraties.Items(0).ToString = "Geen administraties gevonden." Then
                Exit Sub
            Else
                cmd_AdministratiesTerug.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - lst_Administraties_SelectedIndexChanged" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmd_SwitchSelectie_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_SwitchSelectie.Click
        Dim found As Boolean = False
        Try
            Fase = 0 : ErBnaam = ""
            If lst_Administraties.Items.Count = 0 Then Exit Sub
            If lst_Administraties.Items(0).ToString = "Geen administraties gevonden." Then Exit Sub
            ' Inverts the selection: an item whose text matches any selected item is deselected,
            ' any other is selected. E.g. items A, B, C with only B selected ends with A and C
            ' selected. found is reset after each item.
            For i = 0 To lst_Administraties.Items.Count - 1
                For j = 0 To lst_Administraties.SelectedItems.Count - 1
                    If lst_Administraties.SelectedItems.Item(j).ToString = lst_Administraties.Items(i).ToString Then
                        lst_Administraties.SetSelected(i, False)  ' gevonden, dus deselecteren
                        found = True
                        Exit For
                    End If
                Next
                If found = False Then lst_Administraties.SetSelected(i, True)
                found = False
            Next
            ' The copy button follows the result, so inverting a full selection disables it.
            If lst_Administraties.SelectedItems.Count = 0 Then
                cmd_AdministratiesTerug.Enabled = False
            Else
                cmd_AdministratiesTerug.Enabled = True
            End If
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_SwitchSelectie_Click" : ErPres()
        End Try
    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function GetNaamWerkGever(ByVal administratie As String) As String
        Dim WerkGever As String = ""
        Try
            Fase = 0 : ErBnaam = ""
            ' The path is txt_Bron plus a backslash plus the folder, taking the first match of
            ' <folder>wg.dat.
            ErBnaam = GetFiles(txt_Bron.Text + "\" + administratie, administratie & "wg.dat")(0)
            Using myStream As New StreamReader(ErBnaam)
                ' Reads 32 lines (index 0 to 31) and keeps the last as the display name; a shorter
                ' file throws and the Catch returns "".
                For i = 0 To 31
                    WerkGever = myStream.ReadLine.Replace(Chr(34), "")
                Next
            End Using

            Return WerkGever

        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - GetNaamWerkGever" : ErPres() : Return ""
        End Try
    End Function
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmd_AdministratiesTerug_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_AdministratiesTerug.Click
        Try
            Dim administratie As String
            Fase = 0 : ErBnaam = ""
            If txt_Bron.Text = txt_Bestemming.Text Then
                MessageBox.Show("U mag een bestand niet naar zichzelf copieren!", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txt_Bron.Text = ""
                Exit Sub
            End If
            ' ErIsTerugGezet is set before copying starts, so it stays True even when a later copy
            ' fails.
            ErIsTerugGezet = True
            For i = 0 To lst_Administraties.SelectedItems.Count - 1
                ' Only the first three characters of the entry are used, i.e. the folder part of
                ' "folder name"; this relies on folder names being three characters long.
                administratie = lst_Administraties.SelectedItems(i).ToString.Substring(0, 3)
                ' Copy contents of dir
                Dim di As New IO.DirectoryInfo(txt_Bron.Text + administratie + "\")
                Dim aryFi As IO.FileInfo() = di.GetFiles()
                ' CreateDirectory does nothing for an existing folder, so existing administrations
                ' are overwritten file by file without a confirmation prompt.
                System.IO.Directory.CreateDirectory(txt_Bestemming.Text + administratie)
                ' Only top-level files are copied; subfolders of an administration are not.
                For Each fi As IO.FileInfo In aryFi
                    IO.File.Copy(txt_Bron.Text + administratie + "\" + fi.Name, txt_Bestemming.Text + administratie + "\" + fi.Name, True)
                Next
            Next
            Me.Height = 425
            MessageBox.Show("Het copiëren is klaar", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ErModule = "LogiZip - frm_CopierenTerug - cmd_AdministratiesTerug_Click" : ErPres()
        End Try

    End Sub
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

End Class
