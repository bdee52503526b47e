''' <summary>
''' Lets the user pick one file or a whole folder, then encrypts the chosen files or, in decrypt
''' mode, decrypts the already encrypted ones, writing each result beside its source. Shared
''' module-level state ties the steps together. Keuze selects the mode: 1 encrypts with the LIS
''' password, 2 encrypts with GekozenWw and 3 decrypts with GekozenWw. BestLijst holds the chosen
''' file names from index 1 up to BestLaatste, and CrPad is the folder they are in. The Bestand or
''' Map button must fill that list before the Crypt button acts on it.
''' </summary>
Public Class frm_Crypt

    ' the frm_Crypt form is responsible for handling most of the user interaction.
    '****************************************************************************************


    Private Sub frm_Crypt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Resets shared error and path state. Fase starts at 100 and is raised step by step,
            ' so its value when an exception reaches ErPres shows how far the method got.
            ErBnaam = "" : Fase = 100 : CrPad = "" : MessKop = "SyviRio Melding"
            ' In decrypt mode the button reads "Ontsleutel" and the extension checkbox is hidden,
            ' because decryption selects files by the lhcrypt. prefix rather than by extension. In
            ' LIS mode the XML filter starts switched on.
            If Keuze = 3 Then
                btn_Crypt.Text = "Ontsleutel" : chkExtensie.Visible = False : ExtensieXML = False
            ElseIf Keuze = 1 Then
                chkExtensie.Visible = True : chkExtensie.Checked = True : ExtensieXML = True
            End If
            lbl_Bestand.Text = "" : Fase = 104

            ' The version shown in the status strip comes from the running assembly's own version
            ' number.
            Versie = Me.GetType.Assembly.GetName.Version.ToString
            TsL_Versie.Text = "Renvofen SyviRio versie: " & Versie
            Fase = 106
            Dim tekst As String = ""

            ' The help text depends on the mode. Only modes 1 to 3 are handled; any other Keuze
            ' leaves the label empty.
            If Keuze = 1 Then
                tekst = "Met dit programma kunt u 1 bestand versleutelen. Of alle (xml)bestanden in een map."
                tekst &= Environment.NewLine
                tekst &= "Deze bestanden kunnen worden gelezen door LIS (loonaangifte Indien Service)."
                tekst &= Environment.NewLine
                tekst &= "De oorspronkelijke bestanden blijven ongewijzigd."
                tekst &= Environment.NewLine
                tekst &= "De versleutelde bestanden staan in dezelfde map."
                tekst &= Environment.NewLine
                tekst &= "De naam van een versleuteld bestand begint met lhcrypt."
                tekst &= Environment.NewLine
                tekst &= Environment.NewLine
                tekst &= "Klik op Bestand of Map om te beginnen. "
            ElseIf Keuze = 2 Then
                tekst = "Met dit programma kunt u 1 bestand versleutelen. Of alle (xml)bestanden in een map."
                tekst &= Environment.NewLine
                tekst &= "Versleuteling gebeurt met het door u gekozen wachtwoord."
                tekst &= Environment.NewLine
                tekst &= "De oorspronkelijke bestanden blijven ongewijzigd."
                tekst &= Environment.NewLine
                tekst &= "De versleutelde bestanden staan in dezelfde map."
                tekst &= Environment.NewLine
                tekst &= "De naam van een versleuteld bestand begint met lhcrypt."
                tekst &= Environment.NewLine
                tekst &= Environment.NewLine
                tekst &= "Klik op Bestand of Map om te beginnen. "
            ElseIf Keuze = 3 Then
                tekst = "Met dit programma kunt u 1 of meer bestanden ontsleutelen."
                tekst &= Environment.NewLine
                tekst &= "Ontsleuteling gebeurt met het door u reeds ingegeven wachtwoord."
                tekst &= Environment.NewLine
                tekst &= "De oorspronkelijke bestanden blijven ongewijzigd."
                tekst &= Environment.NewLine
                tekst &= "De ontsleutelde bestanden staan in dezelfde map."
                tekst &= Environment.NewLine
                tekst &= Environment.NewLine
                tekst &= "Klik op Map om te beginnen. "
            End If

            lbl_Kop.Text = tekst : Fase = 109

            ' For modes 2 and 3 the checkbox follows the saved CrExt value: "XML" switches the
            ' filter on and any other value switches it off. Mode 1 keeps the XML setting forced
            ' above.
            If Keuze <> 1 Then
                If CrExt = "XML" Then
                    chkExtensie.Checked = True : ExtensieXML = True
                Else
                    chkExtensie.Checked = False : ExtensieXML = False
                End If
            End If
            Fase = 199
        Catch ex As Exception
            ErModule = "frm_Crypt_Load"
            ErPres()
        End Try
    End Sub

    Private Sub frm_Crypt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ErBnaam = ""
            ' Writes the checkbox state back into CrExt as "XML" or "Alles" before SchrijfLL, so
            ' frm_Crypt_Load can restore it on the next start in mode 2 or 3.
            If chkExtensie.Checked = False Then
                CrExt = "Alles"
            Else
                CrExt = "XML"
            End If

            SchrijfLL()
            ' After Frm_Ww is closed, the End statement stops the whole program, so closing this
            ' form ends the application.
            Frm_Ww.Close()

            End
        Catch ex As Exception
            ErModule = "frm_Crypt_FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub btn_Bestand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Bestand.Click
        Try
            ErBnaam = ""
            ' Discards any earlier selection before a new file is chosen: the list box is emptied
            ' and BestLaatste becomes 0.
            Fase = 200 : LL.Items.Clear()
            If BestLaatste > 0 Then
                For j = 1 To BestLaatste
                    BestLijst(BestLaatste) = ""
                Next
                BestLaatste = 0
            End If
            lbl_Bestand.Text = "" : Fase = 202

            Ofd.Title = "SyviRio bestand versleutelen"
            ' Setting InitialDirectory is wrapped so an unusable remembered path cannot abort the
            ' handler. Below, a folder that no longer exists resets CrPad and the dialog's start
            ' folder to empty.
            Try
                Ofd.InitialDirectory = CrPad
            Catch ex As Exception
            End Try
            Fase = 203
            If IO.Directory.Exists(CrPad) Then
            Else
                CrPad = "" : Ofd.InitialDirectory = ""
            End If
            Fase = 204 : Ofd.FilterIndex = 1
            ' With the XML option on, only .xml files are offered; otherwise the filter is cleared
            ' and all files show.
            If ExtensieXML = True Then
                Ofd.Filter = "XML bestanden|*.xml"
            Else
                Ofd.Filter = Nothing
            End If
            Ofd.FileName = "" : Fase = 206
            ' Cancelling leaves the selection empty, so a later Crypt click asks for a file or
            ' folder first.
            If Ofd.ShowDialog(Me) = DialogResult.Cancel Then
                Exit Sub
            End If
            Fase = 208

            Dim bestandsnaam As String
            Dim bestandspad As String

            bestandsnaam = Ofd.FileName
            lbl_Bestand.Text = bestandsnaam : Fase = 211

            ' Finds the index of the last directory separator to split the full name into folder
            ' and file name. For "C:\data\loon.xml" laatste ends at 7, giving CrPad "C:\data\"
            ' with the separator kept and bestandspad "loon.xml".
            Dim i As Integer = 0
            Dim laatste As Integer = 0
            Fase = 214
            Do While i < bestandsnaam.Length - 1
                If bestandsnaam.Substring(i, 1) = IO.Path.DirectorySeparatorChar Then
                    laatste = i
                End If
                i += +1
            Loop
            Fase = 217
            CrPad = bestandsnaam.Substring(0, laatste + 1)
            bestandspad = bestandsnaam.Substring(laatste + 1)
            Fase = 220

            ' Names of at least 8 characters are tested, case-insensitively, for the "lhcrypt."
            ' prefix that marks this program's output. Such a file is refused, and bestandspad is
            ' blanked so it is not put in the list.
            If bestandspad.Length > 7 Then
                If bestandspad.Substring(0, 8).ToUpper = "LHCRYPT." Then
                    MessBody = "U heeft een bestand gekozen dat al versleuteld is."
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    lbl_Bestand.Text = ""
                    bestandspad = ""
                    Me.Refresh()
                End If
            End If

            Fase = 224
            ' A valid choice becomes the only entry of BestLijst at index 1, because the list is
            ' used 1-based.
            If bestandspad <> "" Then
                LL.Items.Clear()
                BestLaatste = 1
                BestLijst(BestLaatste) = bestandspad
            End If

            Fase = 299
        Catch ex As Exception
            ErModule = "btn_Bestand_Click"
            ErPres()
        End Try
    End Sub

    Private Sub btn_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Einde.Click
        Try
            Fase = 300
            Me.Close()
        Catch ex As Exception
            ErModule = "btn_Einde_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Encrypts every listed file from CrPad into a new file named "lhcrypt." plus the original
    ''' name, in the same folder, and reports each step in LL. Mode 1 passes the fixed LIS password
    ''' to RobsCrypt and mode 2 passes GekozenWw. The third argument is False here and True in
    ''' OntsleutelMaar.
    ''' </summary>
    Private Sub VersleutelBestanden()
        Try
            ErBnaam = "" : Fase = 400
            Dim CryptWasGelukt As Boolean = False

            Fase = 403
            ' An empty selection stops here with a message, before any file is touched.
            If BestLaatste = 0 Then
                MessageBox.Show("Kies eerst een bestand of een map.", "SyviRio")
                Exit Sub
            End If
            Fase = 405 : LL.Visible = True

            Fase = 407
            For j = 1 To BestLaatste
                LL.Items.Add("Bezig met " & BestLijst(j))
                Fase = 411
                ' ErBnaam holds the target path so an error report can name the file being
                ' written.
                Dim Cpad As String = IO.Path.Combine(CrPad, "lhcrypt." & BestLijst(j))
                ErBnaam = Cpad
                ' An existing target is never overwritten. The file is skipped with a message and
                ' the loop moves on to the next entry.
                If IO.File.Exists(Cpad) Then
                    LL.Items.Add("Het versleutelde bestand bestaat al.")
                Else
                    If Keuze = 1 Then
                        If SelnoDor.lhCryptor.RobsCrypt(CrPad & "\", BestLijst(j), False, "<LIS-WACHTWOORD>") Then
                            Fase = 417 : LL.Items.Add("Versleutelen voor LIS gelukt.") : CryptWasGelukt = True : Me.Refresh()
                        Else
                            Fase = 419 : LL.Items.Add("FOUT: Versleutelen is NIET gelukt.") : Me.Refresh()
                        End If
                    Else
                        If SelnoDor.lhCryptor.RobsCrypt(CrPad & "\", BestLijst(j), False, GekozenWw) Then
                            Fase = 417 : LL.Items.Add("Versleutelen met uw wachtwoord gelukt.") : CryptWasGelukt = True : Me.Refresh()
                        Else
                            Fase = 419 : LL.Items.Add("FOUT: Versleutelen is NIET gelukt.") : Me.Refresh()
                        End If
                    End If
                    Fase = 415
                End If
            Next j

            Fase = 421 : LL.Items.Add("Klaar")
            ' The closing hint appears only if at least one file succeeded. Selecting the last
            ' line scrolls the list box to it.
            If CryptWasGelukt = True Then
                LL.Items.Add("De versleutelde bestanden staan in dezelfde map.")
            End If
            LL.SelectedIndex = LL.Items.Count - 1
        Catch ex As Exception
            ErModule = "Sub VersleutelBestanden" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Decrypts each listed file back to its name without the "lhcrypt." prefix, in the same
    ''' folder, passing GekozenWw and True as the third argument of RobsCrypt.
    ''' </summary>
    Private Sub OntsleutelMaar()
        Try
            For j = 1 To BestLaatste

                ' Substring(8) strips the 8-character "lhcrypt." prefix, so "lhcrypt.loon.xml"
                ' becomes "loon.xml". Names listed by LeesAlleBestanden in mode 3 always carry
                ' that prefix.
                Dim Cpad As String = BestLijst(j).Substring(8)
                Dim Apad As String

                LL.Items.Add("Decrypting " & CrPad & "\" & Cpad)
                LL.SelectedIndex = LL.Items.Count - 1 : Me.Refresh()
                Apad = IO.Path.Combine(CrPad, Cpad)
                ' As with encryption, an existing output file is left alone and reported.
                If IO.File.Exists(Apad) Then
                    LL.Items.Add("Het ontsleutelde bestand bestaat al.  ")
                Else
                    ' RobsCrypt is given the name without the prefix, Cpad, rather than the listed
                    ' encrypted name.
                    If SelnoDor.lhCryptor.RobsCrypt(CrPad & "\", Cpad, True, GekozenWw) Then
                        Dim Tekst As String = "...Geslaagd"
                        LL.Items.Add(Tekst) : LL.SelectedIndex = LL.Items.Count - 1
                    Else
                        Dim Tekst As String = "...MISLUKT <<<<<<"
                        LL.Items.Add(Tekst) : LL.SelectedIndex = LL.Items.Count - 1
                    End If
                End If
                ' Refreshing after each file keeps the list up to date while a long batch runs on
                ' the UI thread.
                Me.Refresh()
            Next
        Catch ex As Exception
            ErModule = "Sub OntsleutelMaar" : ErPres()
        End Try
    End Sub

    Private Sub btn_Map_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Map.Click
        Try
            ErBnaam = ""
            Fase = 500 : LL.Items.Clear()
            If BestLaatste > 0 Then
                For j = 1 To BestLaatste
                    BestLijst(BestLaatste) = ""
                Next
                BestLaatste = 0
            End If
            lbl_Bestand.Text = "" : Fase = 502
            Try
                ' The remembered folder CrMap is offered as the starting folder when it is set. If
                ' the folder no longer exists, it is cleared.
                If CrMap <> Nothing And CrMap <> "" Then
                    FolderBD.SelectedPath = CrMap
                End If
            Catch ex As Exception
            End Try
            Fase = 503
            If IO.Directory.Exists(CrMap) Then
            Else
                CrMap = "" : FolderBD.SelectedPath = ""
            End If

            Dim result As System.Windows.Forms.DialogResult
            Fase = 505 : result = FolderBD.ShowDialog()

            ' On OK the chosen folder becomes both CrMap, remembered for the next dialog, and
            ' CrPad, the folder the crypt step works in.
            If result = Windows.Forms.DialogResult.OK Then
                lbl_Bestand.Text = FolderBD.SelectedPath
                CrMap = FolderBD.SelectedPath : CrPad = CrMap : LL.Visible = True

                Fase = 507
                ' Encryption modes with the XML option on list only .xml files. Decryption always
                ' goes through LeesAlleBestanden, which keeps only prefixed names in mode 3.
                If ExtensieXML And Keuze < 3 Then
                    LeesAlleenXML(CrPad)
                Else
                    LeesAlleBestanden(CrPad)
                End If

                ' If nothing qualified, BestLaatste stays 0, and the Crypt button will then ask
                ' for a selection.
                Fase = 520 : If BestLaatste = 0 Then LL.Items.Add("Geen bestanden gevonden.")
                Fase = 522 : LL.Items.Add("Einde lijst") : LL.SelectedIndex = LL.Items.Count - 1
            End If

            Fase = 599
        Catch ex As Exception
            ErModule = "btn_Map_Click"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Appends to BestLijst every .xml file in mapje whose name lacks the "lhcrypt." prefix, so
    ''' output of an earlier run is not encrypted again. BestLaatste is not reset here; callers set
    ''' it to 0 first.
    ''' </summary>
    Private Sub LeesAlleenXML(ByVal mapje As String)
        Try
            LL.Items.Clear()
            ' The *.xml pattern matches without regard to case, so .XML files are listed too.
            For Each Bestand As String In SelnoDor.GeneralFunctions.GetFiles(mapje, "*.xml")
                ErBnaam = Bestand : Fase = 509
                Dim i As Integer = 0
                Dim Laatste As Integer = 0
                ' Uses the same last-separator search as btn_Bestand_Click; the file name starts
                ' at Laatste + 1.
                While i < Bestand.Length - 1
                    If Bestand.Substring(i, 1) = IO.Path.DirectorySeparatorChar Then
                        Laatste = i
                    End If
                    i += +1
                End While
                Fase = 511
                ' The name is padded with 8 spaces so that Substring(Laatste + 1, 8) cannot run
                ' past the end for names shorter than 8 characters.
                If (Bestand & "        ").Substring(Laatste + 1, 8).ToUpper <> "LHCRYPT." Then
                    BestLaatste += 1
                    BestLijst(BestLaatste) = Bestand.Substring(Laatste + 1)
                    LL.Items.Add(BestLijst(BestLaatste))
                End If
            Next
        Catch ex As Exception
            ErModule = "Sub LeesAlleenXML" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Lists every file in mapje. In modes 1 and 2 it keeps those without the "lhcrypt." prefix,
    ''' the files to encrypt. In mode 3 it keeps only those with the prefix, the files to decrypt.
    ''' </summary>
    Private Sub LeesAlleBestanden(ByVal mapje As String)
        Try
            LL.Items.Clear()
            For Each Bestand As String In IO.Directory.GetFiles(mapje)
                ErBnaam = Bestand : Fase = 509
                Dim i As Integer = 0
                Dim Laatste As Integer = 0
                While i < Bestand.Length - 1
                    If Bestand.Substring(i, 1) = IO.Path.DirectorySeparatorChar Then
                        Laatste = i
                    End If
                    i += +1
                End While
                Fase = 511
                If Keuze < 3 Then
                    ' Uses the same padded prefix test as LeesAlleenXML. For example, "a.txt" is
                    ' compared as "a.txt" plus three spaces, does not match, and so is kept for
                    ' encryption.
                    If (Bestand & "        ").Substring(Laatste + 1, 8).ToUpper <> "LHCRYPT." Then
                        BestLaatste += 1
                        BestLijst(BestLaatste) = Bestand.Substring(Laatste + 1)
                        LL.Items.Add(BestLijst(BestLaatste))
                    End If
                Else
                    If (Bestand & "        ").Substring(Laatste + 1, 8).ToUpper = "LHCRYPT." Then
                        BestLaatste += 1
                        BestLijst(BestLaatste) = Bestand.Substring(Laatste + 1)
                        LL.Items.Add(BestLijst(BestLaatste))
                    End If
                End If
            Next
        Catch ex As Exception
            ErModule = "Sub LeesAlleBestanden" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' LL is for display only: a click shows a message and moves the selection back to the last
    ''' line.
    ''' </summary>
    Private Sub LL_Click(sender As Object, e As EventArgs) Handles LL.Click
        Try
            MessageBox.Show("U kunt niet selecteren.", "SyviRio", MessageBoxButtons.OK)
            LL.SelectedIndex = LL.Items.Count - 1
        Catch ex As Exception
            ErModule = "LL_Click" : ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Changing the filter while files are listed rebuilds the list from CrPad with the new
    ''' setting, starting from BestLaatste 0.
    ''' </summary>
    Private Sub chkExtensie_CheckedChanged(sender As Object, e As EventArgs) Handles chkExtensie.CheckedChanged
        Try
            ExtensieXML = chkExtensie.Checked
            If LL.Items.Count > 0 Then
                BestLaatste = 0
                If ExtensieXML Then
                    LeesAlleenXML(CrPad)
                Else
                    LeesAlleBestanden(CrPad)
                End If
            End If
        Catch ex As Exception
            ErModule = "chkExtensie_CheckedChanged"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Keuze picks the action: values below 3 encrypt, and 3 or any higher value decrypts the
    ''' listed files.
    ''' </summary>
    Private Sub btn_Crypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Crypt.Click
        Try
            If Keuze < 3 Then
                VersleutelBestanden()
            Else
                OntsleutelMaar()
            End If
        Catch ex As Exception
            ErModule = "btn_Crypt_Click"
            ErPres()
        End Try
    End Sub

End Class
