' Lets the user choose where the output file will be written, proposes a file name from the menu
' code in instellingen.keuzeMenu, and passes the full path on to the next form. Load sets the
' title, image, proposed name (lblNaamBestand) and starting folder (txtBestem from WG(36)). The
' full path is always built as txtBestem.Text & lblNaamBestand.Text. The save dialog puts a whole
' file path into txtBestem and clears the name label, so that concatenation still holds. Next
' checks that the folder part exists, stores the path in DoelPadNaam and PloBas.EmailBnaam(1),
' then shows Frm7Overzicht. Handlers that catch errors set ErModule and call
' GeneralFunctions.ErPres.
Imports SelnoDor
Imports System.Windows.Forms
Imports System.IO

Public Class Frm6Bestem
    Private Sub Frm6Bestem_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into Tab so the key moves focus to the next control, and
            ' SuppressKeyPress keeps the original key from reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/" & PloBas.Helpadres)
                e.SuppressKeyPress = True
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm6Bestem - Frm_KeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub Frm6Bestem_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.BringToFront()
            Fase = 2
            ' Only codes 61, 62, 63, 65, 66 and 67 are accepted; any other code shows the code and
            ' quits the application.
            If instellingen.keuzeMenu = "61" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
            ElseIf instellingen.keuzeMenu = "62" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
            ElseIf instellingen.keuzeMenu = "63" Then
                Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
            ElseIf instellingen.keuzeMenu = "65" Then
                Me.Text = "Periodieke loonopgaaf Recreatie"
                PictureBox1.Image = PicRecreatie.Image
            ElseIf instellingen.keuzeMenu = "66" Then
                Me.Text = "Periodieke loonopgaaf Stipp Uitzendpensioen"
                PictureBox1.Image = PicStipp.Image
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                PictureBox1.Image = PicAO.Image
            Else
                MsgBox("Geen juiste aanstuurcode " & instellingen.keuzeMenu)
                GeneralFunctions.QuitApplication()
            End If
            Fase = 4
            lbl_FormTitle.Text = "Bepaal waar het bestand opgeslagen gaat worden."
            Fase = 6
            ' Proposes the file name; the folder is added in front of it later.
            If instellingen.keuzeMenu = "66" Then
                ' WG(31) is taken as the last number used; the next one is zero-padded to five
                ' digits. For example, "41" gives 42, which becomes "00042" and the name
                ' "PDO00042.TXT". Empty, zero or values from 10000 up restart at "00001".
                If ((Val(WG(31)) > 0) And (Val(WG(31)) < 10000)) Then
                    Oude = CStr((Val(WG(31)) + 1))
                    While Len(Oude) < 5
                        Oude = "0" & Oude
                    End While
                Else
                    Oude = "00001"
                End If
                NweVolgNr = Oude 'huidig nummer
                lblNaamBestand.Text = "PDO" & Oude & ".TXT" 'nieuw volgnummer
            ElseIf instellingen.keuzeMenu = "67" Then
                lblNaamBestand.Text = "PLOGEGEG"
            Else
                If LevSrt = 2 Then
                    lblNaamBestand.Text = "BplMDV.TXT"
                Else
                    lblNaamBestand.Text = "MDVPLO"
                End If
            End If
            Fase = 6
            Oude = WG(36)
            ' A stored folder that no longer exists leaves the box empty, so Next will ask for a
            ' location.
            If Directory.Exists(WG(36)) Then
                txtBestem.Text = WG(36)
            Else
                txtBestem.Text = ""
            End If
            ' Code 61 replaces the name chosen above with a composed one: "LOGI" + 12-digit number
            ' + "TKPLAN" + WgNr + last two digits of ditJaar + "PP" + "VVVV" + two-digit year,
            ' month and day of today + ".TXT". For example, number "12345" is padded to
            ' "000000012345".
            If instellingen.keuzeMenu = "61" Then
                Dim BnaamLoNr As String
                Fase = 201
                BnaamLoNr = "LOGI"
                Fase = 202
                Oude = LBnrZonderPunten(WG(12))
                ' Leaving here keeps the name set by the LevSrt branch above, since the label is
                ' only replaced at the end of this block.
                If Oude.Length > 12 Then MessageBox.Show("Loonbelastingnummer is te lang") : Exit Sub
                While Oude.Length < 12
                    Oude = "0" & Oude
                End While
                BnaamLoNr = BnaamLoNr & Oude
                Fase = 203
                BnaamLoNr = BnaamLoNr & "TKPLAN" & WgNr
                Fase = 204
                BnaamLoNr = BnaamLoNr & ditJaar.ToString.Substring(2)
                Fase = 204
                BnaamLoNr = BnaamLoNr & "PP"
                Fase = 205
                BnaamLoNr = BnaamLoNr & "VVVV"
                Fase = 207
                Oude = Year(Now).ToString
                ' Repairs a year that did not come out as four characters by forcing a "20"
                ' century. If that still fails, it stops without setting the composed name.
                If Oude.Length <> 4 Then
                    If Oude.Length >= 2 Then
                        Oude = "20" & Oude.Substring(2)
                    Else
                        Oude = "200" & Oude
                    End If
                    If Oude.Length <> 4 Then MessageBox.Show("Jaar komt niet op 4 cijfers. Controleer uw windows-datuminstellingen.") : Exit Sub
                End If
                BnaamLoNr = BnaamLoNr & Oude.Substring(2)
                Fase = 208
                Oude = Month(Now).ToString
                ' Month and day are padded to two digits; for example, 3 becomes "03".
                If Val(Oude) < 10 Then Oude = "0" & Oude
                BnaamLoNr = BnaamLoNr & Oude
                Fase = 209
                Oude = Now.Day.ToString
                If Val(Oude) < 10 Then Oude = "0" & Oude
                BnaamLoNr = BnaamLoNr & Oude & ".TXT"
                lblNaamBestand.Text = BnaamLoNr
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm6Bestem - Frm_Load"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Help_Click(sender As Object, e As EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.example/kennisbank/" & PloBas.Helpadres)
    End Sub

    Private Sub cmd_Einde_Click(sender As Object, e As EventArgs) Handles cmd_Einde.Click
        GeneralFunctions.QuitApplication()
    End Sub
    Private Sub CmdVorige_Click(sender As Object, e As EventArgs) Handles CmdVorige.Click
        Try
            ' Code 66 goes back to a different previous form than the other codes.
            If instellingen.keuzeMenu = "66" Then
                Frm4SelectWg.Show()
            Else
                Frm50Inzender.Show()
            End If
            Hide()
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm6Bestem - CmdVorige"
            GeneralFunctions.ErPres()
        End Try
    End Sub
    Private Sub cmdZA_Click(sender As Object, e As EventArgs) Handles cmdZA.Click
        Try
            Fase = 0
            ErBnaam = txtBestem.Text & lblNaamBestand.Text
            Fase = 3
            SaveFileDialog1.AddExtension = True
            ' Code 64 gets an xml filter, and every other code a txt filter.
            If instellingen.keuzeMenu = "64" Then
                SaveFileDialog1.DefaultExt = "xml"
                SaveFileDialog1.Filter = "(*.xml)|*.xml"
            Else
                SaveFileDialog1.DefaultExt = "txt"
                SaveFileDialog1.Filter = "(*.txt)|*.txt"
            End If

            ' The dialog opens with the current folder plus proposed name as its file name.
            SaveFileDialog1.FileName = ErBnaam
            Fase = 4
            If Directory.Exists(txtBestem.Text) Then
                SaveFileDialog1.InitialDirectory = txtBestem.Text
            Else
                SaveFileDialog1.InitialDirectory = "C:\"
            End If
            Fase = 5
            ' Cancelling leaves both the folder box and the name label unchanged.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            Fase = 7
            Fase = 9
            ' Apostrophes are removed from the chosen path. txtBestem then holds the complete file
            ' path, so the name label is cleared to keep the concatenation correct.
            txtBestem.Text = SaveFileDialog1.FileName.Replace("'", "")
            lblNaamBestand.Text = ""
            lblnm.Text = ""
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm6Bestem - CmdZa-Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(sender As Object, e As EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 0
            ErBnaam = ""
            DoelPadNaam = ""
            ' A lone backslash, which LostFocus produces from empty text, counts as empty here.
            If Trim(txtBestem.Text) = "\" Then txtBestem.Text = ""

            Dim StrTmp As String
            StrTmp = ""
            ' Scans from the end for the last backslash and keeps everything up to and including
            ' it as the folder. For example, "C:\Data\out.txt" gives "C:\Data\". Text without any
            ' backslash leaves StrTmp empty, and the folder check then fails.
            For T As Integer = txtBestem.Text.Length To 1 Step -1
                If txtBestem.Text.Substring(T - 1, 1) = "\" Then StrTmp = txtBestem.Text.Substring(0, T) : Exit For
            Next
            If Directory.Exists(StrTmp) Then
                DoelPadNaam = txtBestem.Text & lblNaamBestand.Text
                ' The same path is also kept in the first EmailBnaam slot for the forms that
                ' follow.
                PloBas.EmailBnaam(1) = DoelPadNaam
                Frm7Overzicht.Show()
                Hide()
            Else
                If Trim(txtBestem.Text) = "" Then
                    MessKop = "Bestemming fout"
                    MessBody = "Geef een geldig opslag-adres in. U kunt de knop \... rechts gebruiken om te zoeken."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    MessKop = "Bestemming fout"
                    MessBody = "LogiSal kan dit adres niet vinden. Wilt u dit pad aanmaken?."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' A successful MkDir keeps the user on this form, so Next must be pressed
                    ' again to continue.
                    If Antw = DialogResult.Yes Then
                        Try
                            MkDir(txtBestem.Text)
                        Catch ex As Exception
                            MessKop = "Foutmelding"
                            MessBody = "Het maken van de directory is niet gelukt."
                            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm6Bestem - CmdVolgende-Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub txtBestem_Enter(sender As Object, e As EventArgs) Handles txtBestem.Enter
        Try
            ' SelectAll is queued with BeginInvoke so it runs after the focus change has finished,
            ' rather than inside the Enter event.
            BeginInvoke(New Action(Sub() txtBestem.SelectAll()))
        Catch
            Err.Clear()
        End Try
    End Sub
    Private Sub txtBestem_LostFocus(sender As Object, e As EventArgs) Handles txtBestem.LostFocus
        Try
            ' The trailing backslash lets txtBestem.Text & lblNaamBestand.Text form a full path.
            ' Empty text becomes "\". A full path from the save dialog (name label empty) is left as is.
            If lblNaamBestand.Text <> "" AndAlso Microsoft.VisualBasic.Right(txtBestem.Text, 1) <> "\" Then txtBestem.Text = txtBestem.Text & "\"
        Catch
        End Try
    End Sub
    Private Sub txtBestem_TextChanged(sender As Object, e As EventArgs) Handles txtBestem.TextChanged
    End Sub
End Class
