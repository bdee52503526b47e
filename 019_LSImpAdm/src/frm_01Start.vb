' First screen of a wizard that imports administrations from an earlier year. On load it runs the
' one-time startup routines if they have not run yet, fills the caption and the explanation, and
' looks up the earlier year's program folder in two registry locations to prefill the source box.
' The user can change that folder with a folder dialog, which also opens when the text box is
' clicked. Next checks the folder, settles which year the data comes from and reads two flags from
' instel.kop, all into ImpAdmGeneral. It then opens frm_02WerkGevers and closes itself. Each
' handler sets the shared Fase and ErBnaam before it works, and on an exception sets ErModule and
' calls ErPres.
Imports Microsoft.Win32
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class frm_01Start

    Private Sub frm_01Start_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Fase = 836
            ErBnaam = ""
            ' Turns Enter into Tab so that Enter moves focus to the next control instead of acting
            ' as a key press in the current one.
            If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")

            If e.KeyCode = Keys.F1 Or e.KeyCode = Keys.F2 Then
                Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" & ImpAdmGeneral.localHelp)
                Exit Sub
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - frm_01Start_KeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01Start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 837
            ErBnaam = ""
            ' StarterAlGedaan guards the startup routines so they run once, even if the form is
            ' loaded again.
            If StarterAlGedaan = False Then
                StartAltijd()
                ImpAdmGeneral.Starter()
            End If
            Fase = 10
            Me.Text = "Importeren administraties uit " & ImpAdmGeneral.importSettings.importJaar & " naar " & ImpAdmGeneral.importSettings.huidigJaar & "."
            lbl_FormTitle.Text = "U wilt administraties (werkgevers/werknemers) importeren." & _
                Environment.NewLine & _
                "Hieronder staat in welke map LogiSal" & ImpAdmGeneral.importSettings.importJaar.ToString & " zit." & _
                Environment.NewLine & _
                "U kunt dat eventueel aanpassen met de rechterknop \..." & _
                Environment.NewLine & _
                "Let goed op dat u geen LogiSal van een VERKEERD JAAR aangeeft." & _
                Environment.NewLine & _
                "Deze import verandert niets aan de bestanden uit de andere administraties" & _
                Environment.NewLine & _
                "U kunt in vorig jaar gewoon doorwerken."

            Fase = 20
            Try
                ImpAdmGeneral.importSettings.importJaar = ditJaar - 1
                ' Registry.GetValue returns Nothing when the key itself is absent. It returns the
                ' "" default when the key exists but has no OpgestartIn value. So the second
                ' location is tried only when the first key is missing.
                If Registry.GetValue("HKEY_CURRENT_USER\LogiSal" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "") Is Nothing Then
                    If Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LogiSal" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "") Is Nothing Then
                        txt_Bron.Text = "Geen LogiSal vorig jaar gevonden. Klik op knop >>"
                        ' With neither key present the source stays unset and the box shows a
                        ' prompt instead of a path. Next then refuses to continue until a folder
                        ' is picked.
                        Exit Sub
                    End If
                    ImpAdmGeneral.importSettings.bron = Registry.GetValue("HKEY_CURRENT_USER\Software\VB and VBA Program Settings\LogiSal" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "").ToString
                Else
                    ImpAdmGeneral.importSettings.bron = Registry.GetValue("HKEY_CURRENT_USER\LogiSal" & ImpAdmGeneral.importSettings.importJaar & "\Settings", "OpgestartIn", "").ToString
                End If

                ' A stored value of a lone backslash is treated as no folder at all.
                If ImpAdmGeneral.importSettings.bron = "\" Then ImpAdmGeneral.importSettings.bron = ""
                txt_Bron.Text = ImpAdmGeneral.importSettings.bron
            Catch ex As Exception
                txt_Bron.Text = "Geen LogiSal vorig jaar gevonden. Klik op knop >>"
            End Try
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - frm_01Start_Load"
            ErPres()
        End Try
    End Sub


    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Einde.Click
        Try
            Fase = 838
            ErBnaam = ""
            Me.Close()
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - cmd_Einde_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frm_01Start_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        Try
            Fase = 839
            ErBnaam = ""
            '<ZIE> drawline(width, x1-start, y1-start, x2-end, y2-end)
            e.Graphics.DrawLine(Pens.Black, 10, Me.Height - 85, Me.Width - 20, Me.Height - 85)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - frm_01Start_Paint"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_GetFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GetFolder.Click
        Try
            Fase = 840
            ErBnaam = ""
            ' The dialog opens at the current text. When that text is the prompt rather than a
            ' path, the dialog falls back to its default start location.
            fbd_FindFolder.SelectedPath = txt_Bron.Text
            If fbd_FindFolder.ShowDialog() = DialogResult.OK Then
                ' The trailing backslash matters because later code appends file names such as
                ' instel.kop directly to bron.
                ImpAdmGeneral.importSettings.bron = fbd_FindFolder.SelectedPath & "\"
                txt_Bron.Text = ImpAdmGeneral.importSettings.bron
            End If
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - cmd_GetFolder_Click"
            ErPres()
        End Try
    End Sub

    Private Sub cmd_Volgende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Volgende.Click
        Try
            Fase = 841
            ErBnaam = ""
            If ImpAdmGeneral.importSettings.bron.Length = 0 Then
                MessageBox.Show("Geef de folder waar de data van dit jaar of vorig jaar te vinden is", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Fase = 843
            ' The text box content becomes the source from here on. A path typed or kept in the
            ' box overrides whatever was stored earlier.
            ImpAdmGeneral.importSettings.bron = txt_Bron.Text

            ' 21-01-2015 Door gedrag van gebruiker (bron een verkeerde laten aanwijzen 
            ' heb ik hier een stukje ingebouwd wat kijkt of de hogere map de algperc.fix 
            ' wel heeft, als daar wel een algperc.fix staat, dan wordt er gevraagd of deze
            ' map wel gekozen moet worden
            Fase = 845
            If Not Directory.Exists(ImpAdmGeneral.importSettings.bron) OrElse GetFiles(ImpAdmGeneral.importSettings.bron, "algperc.fix").Length = 0 Then
                Try
                    ' Moves the working directory up one level to find the parent folder. Any
                    ' failure here, such as a missing folder, is swallowed and the chosen folder
                    ' is kept.
                    ChDir(ImpAdmGeneral.importSettings.bron)
                    ChDir("..")
                    Dim hoger As String = Directory.GetCurrentDirectory() & "\"

                    If GetFiles(hoger, "algperc.fix").Length > 0 Then
                        If MessageBox.Show( _
                            "U lijkt een administratiemap gekozen te hebben." & Environment.NewLine & _
                            "De map hierboven lijkt wel op de map waarin LogiSal zit: " & Environment.NewLine & _
                            hoger & Environment.NewLine & _
                            "Wilt u deze kiezen? ", _
                            "Importeren", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
                            Windows.Forms.DialogResult.Yes Then
                            ImpAdmGeneral.importSettings.bron = hoger
                        End If
                    End If
                    ' Switches the working directory back to Pad so the parent check leaves the
                    ' process where it was.
                    ChDir(Pad)
                Catch ex As Exception
                End Try
            End If

            Fase = 7
            ' ErBnaam is reused to hold the path of the found algperc.fix. It is "" when the
            ' folder does not exist, and whatever FirstOrDefault yields when the file is absent.
            ErBnaam = If(Directory.Exists(ImpAdmGeneral.importSettings.bron), GetFiles(ImpAdmGeneral.importSettings.bron, "algperc.fix").FirstOrDefault, "")
            Dim jaar As Integer = ImpAdmGeneral.GetJaarFromAlgPerc(ErBnaam)
            ' The year read from algperc.fix is accepted if it equals the import year or the book
            ' year. Otherwise the user is asked for a year.
            If jaar <> ImpAdmGeneral.importSettings.importJaar And _
               jaar <> ConvertToInt32(instellingen.boekJaar) Then
                Dim resultaat, input As String
                Dim boodschap As String = "LogiSal kan niet vaststellen uit welk jaar deze administraties komen."
                boodschap = boodschap & Environment.NewLine
                boodschap = boodschap & "Geef het jaar waaruit deze administraties komen " & ImpAdmGeneral.importSettings.importJaar & _
                    " of " & ImpAdmGeneral.importSettings.huidigJaar
                boodschap = boodschap & Environment.NewLine
                boodschap = boodschap & ""
                ' Loops until the answer is the import year or the current year. For example, with
                ' 2023 and 2024, an empty answer becomes the default 2024 and ends the loop. A
                ' non-numeric answer makes CInt throw, which ends up in the outer Catch and leaves
                ' this form open.
                Do
                    input = ImpAdmGeneral.importSettings.huidigJaar.ToString
                    resultaat = Interaction.InputBox(boodschap, "Jaar van import", input)
                    If resultaat Is "" Then resultaat = input
                    jaar = CInt(resultaat)
                Loop Until jaar = ImpAdmGeneral.importSettings.importJaar Or _
                    jaar = ImpAdmGeneral.importSettings.huidigJaar
            End If
            ImpAdmGeneral.importSettings.importJaar = jaar

            Fase = 1831
            ' The small-licence flag and administration name are reset before reading, so a
            ' missing or unreadable instel.kop leaves them at False and "".
            ImpAdmGeneral.VJKleinelic = False : ImpAdmGeneral.VJ1Admi = ""
            Try
                Dim indata As String, taxb As String = "", bnaam As String = ""

                ErBnaam = ImpAdmGeneral.importSettings.bron & "instel.kop"
                ' Without instel.kop the handler returns here, so the next form is not opened.
                If Not File.Exists(ErBnaam) Then Exit Sub

                ' lees bestand bron opgestartin reeks (datum eerste START)
                Using srInFile As New StreamReader(ErBnaam)
                    For t As Int32 = 1 To 23
                        indata = srInFile.ReadLine()
                        If t = 9 Then
                            taxb = indata.Replace(Chr(34), "")
                        ElseIf t = 16 Then
                            bnaam = indata.Replace(Chr(34), "")
                        End If
                    Next
                End Using
                If Val(taxb.Substring(15, 1)) <= 4 Then
                    ImpAdmGeneral.VJKleinelic = True : ImpAdmGeneral.VJ1Admi = bnaam
                End If
            Catch
                Err.Clear()
            End Try

            ' Shows the next wizard step before closing this one, so the application keeps an open
            ' form.
            frm_02WerkGevers.Show()
            Me.Close()

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - cmd_Volgende_Click"
            ErPres()
        End Try
    End Sub


    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Help.Click
        Try
            Fase = 842
            ErBnaam = ""
            Help.ShowHelp(Me, "https://support.helpdesk.example/kennisbank/" & ImpAdmGeneral.localHelp)
        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - cmd_Help_Click"
            ErPres()
        End Try
    End Sub

    Private Sub txt_Bron_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bron.Click
        Try
            ' Clicking the source box opens the same folder dialog as the button.
            cmd_GetFolder.PerformClick()

        Catch ex As Exception
            ErModule = "LS_ImpAdm - frm_01Start - txt_Bron_Click"
            ErPres()
        End Try
    End Sub

End Class
