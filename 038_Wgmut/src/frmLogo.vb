' Lets the user pick and place a JPG logo for the administration folder Pad & WgNr, and keeps the
' settings in the shared string LogoInfo. On load, LogoInfo is parsed into the private fields and
' the controls, either as the older fixed-width text or as five semicolon-separated parts, and
' Fase2 lists the JPG files found in that folder. The Leave, CheckedChanged and list-selection
' handlers copy each control back into its field as the user works. On closing, the fields are
' checked when printing is on and then written back to LogoInfo in the semicolon form, so an
' older-style value is saved in the newer layout.
Imports System.IO
Imports SelnoDor.GeneralFunctions

Public Class frmLogo
    ' LogoInfo = chk_LogoAfdrukken; As Left; afstand Top; afstand vind; naam Logobestand
    Private Startstatus As Boolean
    ''' <summary>
    ''' These fields are what FormClosing joins into LogoInfo. SetControls fills them first, and
    ''' after that only the control event handlers change them; the controls themselves are not read
    ''' when the text is built.
    ''' </summary>
    Private printLogo As Boolean
    Private logoLeft As String
    Private logoTop As String
    Private logoBreedte As String
    Private logoNaam As String

    Private Sub frmLogo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The checks run only with printing on, in the order left, top, width, file name. The
            ' first empty field gets focus, e.Cancel keeps the form open and Exit Sub skips
            ' writing LogoInfo. With printing off nothing is checked.
            If printLogo Then
                If lgs_LogoLeft.IsEmpty Then
                    MessageBox.Show("Veld 'Afstand linkerkant' mag niet leeg zijn.", "Logo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_LogoLeft.Focus()
                    e.Cancel = True
                    Exit Sub
                End If

                If lgs_LogoTop.IsEmpty Then
                    MessageBox.Show("Veld 'Afstand bovenkant' mag niet leeg zijn.", "Logo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_LogoTop.Focus()
                    e.Cancel = True
                    Exit Sub
                End If

                If lgs_LogoBreedte.IsEmpty Then
                    MessageBox.Show("Veld 'Breedte van logo' mag niet leeg zijn.", "Logo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    lgs_LogoBreedte.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
                If txt_LogoBestandsNaam.Text.Trim.Length = 0 Then
                    MessageBox.Show("Veld 'Bestandsnaam' mag niet leeg zijn.", "Logo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txt_LogoBestandsNaam.Focus()
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Fields that were never set stay Nothing and join as empty text, so closing after an
            ' empty LogoInfo with no edits gives "0;;;;". With printing on, left 10, top 5, width
            ' 40 and LOGO.JPG the result is "1;10;5;40;LOGO.JPG".
            LogoInfo = (If(printLogo, "1", "0")) & ";" & logoLeft & ";" & logoTop & ";" & logoBreedte & ";" & logoNaam
        Catch ex As Exception
            ' Each handler names itself in ErModule before calling ErPres.
            ErModule = "WgMut - FrmLogo - FormClosing"
            ErPres()
        End Try
    End Sub

    Private Sub frmLogo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Enter is turned into a Tab so it moves focus to the next control. SuppressKeyPress
            ' keeps the original key from reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/kennisbank/werkgever")
                e.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "WgMut - FrmLogo - FormKeyDown"
            ErPres()
        End Try
    End Sub

    Private Sub CmdImpLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImpLogo.Click
        Try
            Oude = "U kunt een LOGO (Bestand *.JPG) toevoegen aan de lijst van deze administratie."
            Oude &= vbCr
            Oude &= "Wilt u dat nu doen?"
            MessKop = "Logo Salarisspecificatie"
            MessBody = Oude
            Antw = MessageBox.Show(MessBody, MessKop, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If Antw = DialogResult.Yes Then
                CDlogo.FileName = ""
                ' When Pad starts with a drive letter, the dialog opens at that drive's root; for
                ' example, Pad "D:\Salaris\" gives "D:\". Otherwise the dialog's default folder is
                ' kept.
                Oude = UCase(Strings.Left(Pad, 1))
                If Asc(Oude) >= 65 And Asc(Oude) <= 90 Then
                    CDlogo.InitialDirectory = Strings.Left(Pad, 2) & "\"
                End If
                CDlogo.Filter = "JPG Files (*.JPG)|*.JPG"
                CDlogo.FilterIndex = 1

                If CDlogo.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Oude = CDlogo.FileName           'CDlogo.FileName bevat path en het bestand.
                    ' Keeps the part after the last "\" or "/", for example "C:\Map\logo.jpg" gives
                    ' "logo.jpg". Without either, pos stays 0 and the whole name is kept.
                    Dim pos As Integer = 0         'Ontdek de positie van de laatste backslash door de tekst van links af te lezen
                    For x As Integer = 1 To Len(Oude)
                        If Mid(Oude, x, 1) = "\" Or Mid(Oude, x, 1) = "/" Then pos = x
                    Next
                    Oude = Strings.Right(Oude, Len(Oude) - pos)
                    ' The upper-cased name goes into the list, and the file is copied into the
                    ' administration folder under its own name, so Fase2 lists it again on the
                    ' next load.
                    List1.Items.Add(UCase(Oude))
                    FileCopy(CDlogo.FileName, Pad & WgNr & "\" & Oude) 'kopieer het bestand
                End If
            End If
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - CmdImpLogo_Click"
            ErPres()
        End Try
    End Sub

    Private Sub frmLogo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Text = "Logo voor " & WgNr
            ' A value of three characters or fewer counts as no settings, and SetControls is
            ' skipped. Any longer value without a semicolon is read as the older fixed-width
            ' layout.
            If LogoInfo.Length > 3 Then
                Dim logoOudeStijl = If(LogoInfo.IndexOf(";") = -1, True, False)
                SetControls(logoOudeStijl)
            End If
            Fase2()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - Frm_Load"
            ErPres()
        End Try
    End Sub

    Private Sub Fase2()
        Try
            Fase = 2
            List1.Items.Clear()             'Vul List1 met de bestanden die *.JPG eindigen
            Dim GBoxTekst As String
            ' Dir with a path starts the listing, and each Dir() with no arguments returns the
            ' next name until it returns an empty string. Names are upper-cased, so both the list
            ' and a selected file name use capitals.
            Dim FileList As String = Dir(Pad & WgNr & "\", FileAttribute.Normal)
            Do While FileList <> ""
                If FileList <> "." And FileList <> ".." Then
                    If UCase(Strings.Right(FileList, 4)) = ".JPG" Then
                        FileList = UCase(FileList)
                        List1.Items.Add(FileList)
                    End If
                End If
                FileList = Dir()
            Loop
            ' With no JPG in the folder, a file name loaded from LogoInfo is cleared, so closing
            ' with printing on then stops at the file name check.
            If List1.Items.Count = 0 Then
                txt_LogoBestandsNaam.Text = ""
            End If
            'Zorg voor het koptekst
            GBoxTekst = "In de onderste lijst ziet u JPG bestanden die voorkomen in de administratiemap. "
            GBoxTekst &= vbCr
            GBoxTekst &= "U kunt JPG bestanden toevoegen met de knop rechtsonder."
            GBoxTekst &= vbCr
            GBoxTekst &= "Door op een JPG bestand te klikken wordt deze geselecteerd en weergegeven "
            GBoxTekst &= "op de salarisspecificatie."
            lblKop.Text = GBoxTekst
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - Fase2"
            ErPres()
        End Try
    End Sub

    Private Sub List1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles List1.SelectedIndexChanged
        Try
            ' Selecting a file sets both the text box and logoNaam. This matters because logoNaam
            ' otherwise changes only when the text box loses focus.
            txt_LogoBestandsNaam.Text = List1.Text
            logoNaam = txt_LogoBestandsNaam.Text
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - List1_SelectedIndexChanged"
            ErPres()
        End Try
    End Sub

    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - CmdExitClick"
            ErPres()
        End Try
    End Sub

    Private Sub txt183_Enter(sender As System.Object, e As System.EventArgs) Handles txt_LogoBestandsNaam.Enter
        Try
            ' BeginInvoke runs SelectAll after the focus change has finished, so a mouse click
            ' that gave focus does not undo the selection.
            Me.BeginInvoke(New Action(Sub() txt_LogoBestandsNaam.SelectAll()))
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub SetControls(logoOudeStijl As Boolean)
        Try
            ' Fase is set to a different number before each stage, so its value at the catch shows
            ' which step was reached.
            Fase = 0
            ErBnaam = ""

            If logoOudeStijl Then
                ' Old layout: position 0 holds the print flag, 1-5 the left distance, 6-10 the top
                ' distance, and the file name starts at 11. The check for a length above 14
                ' ensures at least four name characters follow. This layout stores no width, so
                ' the width is computed from the image.
                If LogoInfo.Length > 14 Then
                    Fase = 10
                    printLogo = ConvertToBoolean(LogoInfo.Substring(0, 1))
                    logoLeft = LogoInfo.Substring(1, 5)
                    logoTop = LogoInfo.Substring(6, 5)
                    logoNaam = LogoInfo.Substring(11).Trim
                    logoBreedte = GetBreedteImage(logoNaam)
                Else
                    ' A too-short old-style value empties the four text fields, and printLogo
                    ' keeps its current value.
                    Fase = 15
                    logoLeft = ""
                    logoTop = ""
                    logoNaam = ""
                    logoBreedte = ""
                End If
            Else
                Fase = 20
                ' The new layout expects at least five parts, in the order
                ' flag;left;top;width;name. Fewer parts raise an index error, which the catch
                ' reports before the controls are filled.
                Dim allLogoInfo = LogoInfo.Split(";"c)
                printLogo = ConvertToBoolean(allLogoInfo(0))
                logoLeft = allLogoInfo(1)
                logoTop = allLogoInfo(2)
                logoBreedte = allLogoInfo(3)
                logoNaam = allLogoInfo(4)
            End If

            Fase = 30
            chk_LogoAfdrukken.Checked = printLogo
            lgs_LogoLeft.AddValue(logoLeft)
            lgs_LogoTop.AddValue(logoTop)
            lgs_LogoBreedte.AddValue(logoBreedte)
            txt_LogoBestandsNaam.Text = logoNaam
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - SetControls"
            ErPres()
        End Try
    End Sub

    Private Sub chk_LogoAfdrukken_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_LogoAfdrukken.CheckedChanged
        Try
            Fase = 0
            ErBnaam = ""
            printLogo = chk_LogoAfdrukken.Checked
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - chk_LogoAfdrukken_CheckedChanged"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_LogoLeft_Leave(sender As Object, e As System.EventArgs) Handles lgs_LogoLeft.Leave
        Try
            ' The left, top and width fields store the control's formatted number, read only when
            ' focus leaves that control.
            logoLeft = lgs_LogoLeft.GetalAsFormatted
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - lgs_LogoLeft_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_LogoTop_Leave(sender As Object, e As System.EventArgs) Handles lgs_LogoTop.Leave
        Try
            logoTop = lgs_LogoTop.GetalAsFormatted
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - lgs_LogoTop_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub lgs_LogoBreedte_Leave(sender As Object, e As System.EventArgs) Handles lgs_LogoBreedte.Leave
        Try
            Fase = 0
            ErBnaam = ""
            logoBreedte = lgs_LogoBreedte.GetalAsFormatted

        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - lgs_LogoBreedte_Leave"
            ErPres()
        End Try
    End Sub

    Private Sub txt_LogoBestandsNaam_Leave(sender As Object, e As System.EventArgs) Handles txt_LogoBestandsNaam.Leave
        Try
            Fase = 0
            ErBnaam = ""
            logoNaam = txt_LogoBestandsNaam.Text.Trim
        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - txt_LogoBestandsNaam_Leave"
            ErPres()
        End Try
    End Sub

    Private Function GetBreedteImage(logoNaam As String) As String
        Try
            Fase = 0
            ErBnaam = ""

            Fase = 1
            Dim imageInfo = Pad & WgNr & "\" & logoNaam
            ' A missing file gives width "0" instead of an error.
            If Not File.Exists(imageInfo) Then Return "0"

            Fase = 2
            Dim logoImage As Image = Image.FromFile(imageInfo.Replace("\", "/"))
            ' The width is the pixel width times 0.2646, rounded. For example, a 500 pixel wide
            ' image gives 132.3, returned as "132". Math.Round sends exact halves to the even
            ' number.
            Return Math.Round(logoImage.Width * 0.2646).ToString

        Catch ex As Exception
            ErModule = "WG(dn) - FrmLogo - GetBreedteImage"
            ErPres()
            ' Any failure, such as a file that is not a readable image, is reported through ErPres
            ' and gives width "0".
            Return "0"
        End Try
    End Function
End Class
