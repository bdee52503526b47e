' Handles the click that saves a finished payroll tax return as an XML file in an output folder
' and then offers to start an external submission program. The source is either a file chosen from
' history (AangifteZien) or the temporary XML under Pad + WgNr. The output folder comes from
' LicGeg(18) and the program path from LicGeg(17); either is asked for by dialog when it does not
' exist, and the choice is written back with SchrijfLicentieGegevens. The shared reference
' XKenmerk, adjusted along the way, becomes the output file name. Buttons are hidden while the
' handler runs, and KnoppenZien is called on most exit paths to bring them back.
Imports System.IO
Imports System.Data.SqlClient
Imports C1.C1Zip
Imports System.Drawing.Printing
Imports C1.C1Report
Imports Microsoft.Win32
Imports SelnoDor.GeneralFunctions
Imports SelnoDor.ExtrFuncties


Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    Private Sub cmdXmlLP_Click(sender As Object, e As EventArgs) Handles cmdXmlLP.Click
        Try

            If instellingen.keuzeMenu = "77" Then
                Oude = "Horeca kan niet met LP ingedien worden. U moet deze indienen via grip.phenc.nl"
                MessKop = "LogiPoort." : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Exit Sub
            End If

            Fase = 103
            If DemoVersie Or NULversie Then
                Oude = "U kunt met de demoversie loonaangiften niet echt indienen."
                MessKop = "SelnoDor Loonaangifte" : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)
                KnoppenZien()
                Exit Sub
            End If

            Dim i As Integer
            Dim j As Integer
            Dim XmlBron As String = ""
            Fase = 109
            ' For a return from history, the reference is the source file name without folder and
            ' extension. The loop leaves j one past the last backslash. For "C:\a\LA160126.xml"
            ' (17 characters) the backslashes are at 3 and 5, so j ends at 6. Right keeps 12
            ' characters, "LA160126.xml", and Left drops the last four, giving "LA160126".
            If VanHist Then
                Oude = AangifteZien : i = 0 : j = 0
                Do
                    j = i + 1
                    i = InStr(j, Oude, "\")
                Loop While i > 0
                Oude = Microsoft.VisualBasic.Right(Oude, Len(Oude) - j + 1)
                Oude = Microsoft.VisualBasic.Left(Oude, Len(Oude) - 4)
                XKenmerk = Oude : XmlBron = AangifteZien
            Else
                XmlBron = Pad + WgNr + "\tempxml.tmp"
            End If

            Fase = 111
            ' The action buttons are hidden so that no second action can start during the save.
            cmdLis.Visible = False : cmdXml.Visible = False : cmdCentraal.Visible = False
            cmdXmlLP.Visible = False : CmdEinde.Visible = False
            btnSepa.Visible = False : cmdTerug.Visible = False
            cmdWebLA.Visible = False : cmdEmail.Visible = False
            Me.Refresh()

            Fase = 115
            If VermoedFout Then
                ' The flag is cleared before the question is asked, so the warning about suspected
                ' errors is shown only once per detection.
                VermoedFout = False
                Oude = "Weet u zeker dat u de fouten niet wilt herstellen en de loonaangifte zo wilt maken?"
                MessKop = "SelnoDor LA" : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If Antw = DialogResult.No Then
                    KnoppenZien()
                    Exit Sub
                End If
            End If

            Fase = 121
            Fout = 0

            ' A configured folder gets a trailing backslash so the file name can be appended
            ' directly. An empty setting stays empty, fails Directory.Exists and leads to the
            ' folder dialog.
            Xom = Trim(LicGeg(18))
            If Len(Xom) <> 0 Then
                If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom = Xom + "\"
            End If

            Fase = 21001
            If Not Directory.Exists(Xom) Then
                ' Xom is cleared first, so the dialog opens without a preselected folder.
                Xom = ""
                ' Create a new FolderBrowserDialog object.
                Dim MapPad As New FolderBrowserDialog

                ' Allow the user to create new folders via the FolderBrowserDialog.
                MapPad.ShowNewFolderButton = True

                ' Use the current file path as the default folder.
                MapPad.SelectedPath = Xom

                MapPad.Description = "Bestand opslaan in "

                ' Open the dialog.
                If MapPad.ShowDialog = DialogResult.OK Then
                    Xom = MapPad.SelectedPath

                    If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom = Xom + "\"
                Else
                    ' Cancelling the folder choice ends the handler with the buttons restored, and
                    ' nothing is copied.
                    KnoppenZien()
                    Exit Sub
                End If
                ' The chosen folder is stored only when it differs from the saved setting, so the
                ' settings are not rewritten needlessly.
                If (Xom <> LicGeg(18)) Then
                    LicGeg(18) = Xom
                    SchrijfLicentieGegevens()
                End If
            End If

            Fase = 956

            If instellingen.keuzeMenu = "77" Then
                Oude = "Horeca kan niet met LP ingedien worden. U moet deze indienen via grip.phenc.nl"
                MessKop = "LogiPoort." : MessBody = Oude
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Exit Sub
            End If
            'Kenmerk wijzigen, niet gelijk, omdat het anders 2 x dezelfde is.
            If instellingen.keuzeMenu <> "72" And instellingen.keuzeMenu <> "73" Then
                If VanHist Then
                    Oude = "Als deze aangifte al een keer met LogiPoort is ingezonden dan is het onderstaande voor u van belang."
                    Oude = Oude + Chr(13) + "LogiPoort accepteert niet 2 x dezelfde aangifte (onder hetzelfde nummer)."
                    Oude = Oude + Chr(13) + "In de naam zit o.a. de datum. Wilt u de datum nu aanpassen?"
                    MessKop = "LogiPoort herhaald indienen." : MessBody = Oude
                    Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If Antw = DialogResult.Yes Then
                        ' The last two digits of the reference are shifted by one so that a
                        ' resubmitted return gets a different reference. Values below 28 go up and
                        ' the rest go down, then are padded back to two digits: "LA160126" becomes
                        ' "LA160127", "LA160129" becomes "LA160128" and "…05" becomes "…06".
                        Oude = Microsoft.VisualBasic.Right(XKenmerk, 2)
                        If Val(Oude) < 28 Then
                            Oude = CStr(Val(Oude) + 1)
                        Else
                            Oude = CStr(Val(Oude) - 1)
                        End If
                        If Len(Oude) = 1 Then Oude = "0" + Oude
                        XKenmerk = Microsoft.VisualBasic.Left(XKenmerk, Len(XKenmerk) - 2) + Oude
                        Oude = ""
                    End If
                End If
            End If
            Fase = 958
            ' Kenmerk (LA160126) vervangen bij lap/bak (zie velddefinitie manual 7.7.25.1)
            Dim LaPaPos As Integer = InStr(XKenmerk, "LA")
            If LaPaPos > 0 Then
                Select Case LaPaKeuze
                    Case "72"
                        XKenmerk = XKenmerk.Substring(0, LaPaPos - 1) & "TKPREC" & WgNr & XKenmerk.Substring(LaPaPos + 1)
                    Case "73"
                        XKenmerk = XKenmerk.Substring(0, LaPaPos - 1) & "TKPBAK" & WgNr & XKenmerk.Substring(LaPaPos + 1)
                End Select
            End If
            Fase = 9581
            If JopBel Then
                ' Both branches give the same name: the reference plus ".xml".
                XMLopslag = XKenmerk + ".xml"
            Else
                XMLopslag = XKenmerk + ".xml"
            End If

            Fase = 957
            Me.Refresh()
            ' A history file is copied as it is. For a new return, XLHmaken runs first.
            If VanHist = False Then XLHmaken()
            Fase = 959
            Pause(2)

            ' The trailing backslash is checked again here because the folder may have come from
            ' either the settings or the dialog.
            If Microsoft.VisualBasic.Right(Xom, 1) <> "\" Then Xom = Xom + "\"
            ' ErBnaam describes the copy while it runs and is cleared as soon as the copy
            ' succeeds.
            ErBnaam = "Kopieer " & XmlBron & " naar " & Xom & XMLopslag
            Try
                FileSystem.FileCopy(XmlBron, Xom & XMLopslag)
            Catch ex As System.Exception
                ' A failed copy is reported and ends the handler, so the program is never offered
                ' for a file that was not saved.
                MessKop = "Fout " : MessBody = "Het opslaan in " & Xom & XMLopslag & " is niet gelukt." +
                    " Controleer het adres en de naam.  Eventueel kunt u de XML opslaan via 1 van de knoppen Opslaan. "
                Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                KnoppenZien()
                Exit Sub
            End Try
            ErBnaam = ""
            ' When JopBel is set, the handler returns right after saving and does not offer to
            ' start the program.
            If JopBel Then
                KnoppenZien() : Exit Sub
            End If

            Dim Txt As String : Txt = "Loonaangifte is opgeslagen: " + Xom + XMLopslag
            Txt = Txt & Environment.NewLine & "Wilt u nu LogiPoort starten?"
            If MessageBox.Show(Txt, "",
                MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = DialogResult.Yes Then
                'LogiPoort aanroepen
                Dim LogiPoort As String = LicGeg(17).Trim
                ' When the stored program path does not exist, the user picks the executable. That
                ' path is saved to LicGeg(17) for later runs, and cancelling returns without
                ' starting anything.
                If Not File.Exists(LogiPoort) Then
                    Dim dlg As New OpenFileDialog()
                    ' Set the title.
                    dlg.Title = "Zoek LogiPoort.exe"
                    ' Set the Filter to find only EXE files.
                    dlg.Filter = "(*.exe)|*.exe"
                    ' Display the dialog and check whether the user clicked OK.
                    If dlg.ShowDialog() = DialogResult.OK Then
                        LogiPoort = dlg.FileName
                        LicGeg(17) = LogiPoort
                        SchrijfLicentieGegevens()
                    Else
                        KnoppenZien() : Exit Sub
                    End If
                End If

                ' The program is started without arguments, so the saved file has to be picked up
                ' from the folder shown in the message above.
                System.Diagnostics.Process.Start(LogiPoort)
            End If
            KnoppenZien()
            Oude = "VanBapi"
            ' "Terug" als Iffi gebruikt wordt
            If JopBel = True Then
                If Not (JopWgLaatste = 1) Then
                    Me.Close()
                End If

            End If
        Catch ex As System.Exception
            ' Any unexpected error records this handler's name in ErModule before ErPres is
            ' called.
            ErModule = "LA(dn) - FrmPrLa - CmdXmlLP_Click"
            ErPres()
        End Try
    End Sub

End Class
