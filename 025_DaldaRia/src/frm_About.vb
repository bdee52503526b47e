' Fills and lays out an about dialog that shows the product title, version, install folder,
' customer number, the file versions of helper libraries and executables found in that folder, the
' OS and framework versions and the license text. Every handler first resets the shared
' GeneralFunctions.Fase and ErBnaam state. On failure it sets ErModule to its own location and
' calls ErPres, so errors are reported, not thrown. Load fills the labels, and Resize calls
' PositioningControls to restack them relative to the OK button.
Imports SelnoDor

Public Class frm_About
    '20160414 Soort programma in titel toegevoegd
    Private Sub frm_About_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Enter is turned into a Tab press, so it moves focus to the next control instead of
            ' acting as a default button. Marking it handled stops the original key from being
            ' processed further.
            If e.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                e.Handled = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.example/categorie/logisal")
                e.Handled = True
            End If
        Catch ex As Exception
            GeneralFunctions.ErModule = "Hoofdmenu - About - FormKeyDown"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' BepaalKlantnr must run before LogiKlantnr is read, since the label shows whatever
            ' that call left in the shared field.
            GeneralFunctions.BepaalKlantnr()
            lblKlantnr.Text = GeneralFunctions.LogiKlantnr
            ' The same fixed multiUser code also decides, a few lines below, whether the login
            ' name is appended to the version text.
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                lbl_ApplicationTitle.Text = "LogiSal Salaris (Multi User)"
            Else
                lbl_ApplicationTitle.Text = "LogiSal Salarisadministratie"
            End If
            Dim txt As String
            If GeneralFunctions.instellingen.multiUser = "199959" Then
                txt = GeneralFunctions.instellingen.versieNummer & " - " & GeneralFunctions.gebruiker.loginNaam
            Else
                txt = GeneralFunctions.instellingen.versieNummer
            End If
            ' The version text must have at least six characters, or Substring throws and the
            ' Catch reports it. For "12345067", index 5 is "0", so the label reads "TESTversie
            ' 12345067".
            If txt.Substring(5, 1) = "0" Then
                txt = "TESTversie " & txt
            End If
            lbl_Versie.Text = txt

            lbl_Locatie.Text = GeneralFunctions.Pad.ToUpper
            lbl_Omschrijving.Text = "LogiSal is een programma van Renvofen b.v. 012-3456789"
            ' Each helper file is checked in the install folder, and its label pair is filled only
            ' if the file exists. Otherwise those labels keep their designer text. Pad is joined
            ' directly to the file name, so it must already end with a path separator.
            If IO.File.Exists(GeneralFunctions.Pad & "LogiSalClasses.dll") Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(GeneralFunctions.Pad & "logiSalClasses.dll")
                lbl_Dll1.Text = "LogiSalClasses.dll"
                lbl_Dll1Versie.Text = "Versie " & fvi.FileVersion
            End If
            If IO.File.Exists(GeneralFunctions.Pad & "LogiSalCustomControls.dll") Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(GeneralFunctions.Pad & "LogiSalCustomControls.dll")
                lbl_Dll2.Text = "LogiSalCustomControls.dll"
                lbl_Dll2Versie.Text = "Versie " & fvi.FileVersion
            End If
            If IO.File.Exists(GeneralFunctions.Pad & "LogiSalDataClasses.dll") Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(GeneralFunctions.Pad & "LogiSalDataClasses.dll")
                lbl_Dll3.Text = "LogiSalDataClasses.dll"
                lbl_Dll3Versie.Text = "Versie " & fvi.FileVersion
            End If
            If IO.File.Exists(GeneralFunctions.Pad & "loonaangifte.EXE") Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(GeneralFunctions.Pad & "loonaangifte.exe")
                lblBV1nm.Text = "Loonaangifte.exe"
                lblBV1Versie.Text = "Versie " & fvi.FileVersion
            End If
            If IO.File.Exists(GeneralFunctions.Pad & "UPA.EXE") Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(GeneralFunctions.Pad & "upa.exe")
                lblBV2nm.Text = "UPA.exe"
                lblBV2Versie.Text = "Versie " & fvi.FileVersion
            End If
            If IO.File.Exists(GeneralFunctions.Pad & "RENLAVIO.EXE") Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(GeneralFunctions.Pad & "renlavio.exe")
                lblBV3nm.Text = "RENLAVIO.exe"
                lblBV3Versie.Text = "Versie " & fvi.FileVersion
            End If
            If IO.File.Exists(GeneralFunctions.Pad & "PLODIV.EXE") Then
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(GeneralFunctions.Pad & "PLODIV.exe")
                lblBV4nm.Text = "PLO.exe"
                lblBV4Versie.Text = "Versie " & fvi.FileVersion
            End If
            lbl_OsVersie.Text = GeneralFunctions.GetOSVersion()
            lbl_FrameworkVersie.Text = GeneralFunctions.GetFrameworkVersion()

            ' The license text is derived from the stored key by ModProductLicense; this form only
            ' displays the result.
            lbl_Licentie.Text = ModProductLicense.GetLicenseText(GeneralFunctions.instellingen.sleutel)
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - frm_About_Load"
            GeneralFunctions.ErPres()
        End Try

    End Sub

    Private Sub cmd_OK_Click(sender As Object, e As EventArgs) Handles cmd_OK.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            Close()
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - cmd_OK_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub cmd_Verkenner_Click(sender As Object, e As EventArgs) Handles cmd_Verkenner.Click
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Pad is a folder, so starting it opens that folder in the shell's file browser.
            Process.Start(GeneralFunctions.Pad)
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - cmd_Verkenner_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_About_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.ErBnaam = ""
            ' Draws a fixed separator at y = 520, from 10 pixels in to 20 pixels short of the form
            ' width. It is not moved by PositioningControls, so it does not follow resizing
            ' vertically.
            e.Graphics.DrawLine(Pens.Black, 10, 520, Width - 20, 520)
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - frm_About_Paint"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' Stacks labels downward from cmd_OK.Top in a left column at x = 20 and a value column at x =
    ''' 160. Each row is 18 pixels below the previous one, and each section header adds 8 more. With
    ''' cmd_OK.Top = T, the title lands at T+44, the helper-program header at T+124, the
    ''' message-traffic header at T+204 and the system header at T+302. Every Top is computed from a
    ''' label set earlier, so reordering these steps shifts all rows after it.
    ''' </summary>
    Private Sub PositioningControls()
        Try
            Dim Ofst As Integer = 18
            Dim ofst2 As Integer = 160
            lbl_Omschrijving.Left = 20
            lbl_Omschrijving.Top = cmd_OK.Top

            lbl_Url.Left = 20
            lbl_Url.Top = lbl_Omschrijving.Top + Ofst


            lbl_ApplicationTitle.Left = 20
            lbl_ApplicationTitle.Top = lbl_Url.Top + Ofst + 8

            lbl_VersieHeader.Left = 20
            lbl_VersieHeader.Top = lbl_ApplicationTitle.Top + Ofst

            lbl_Versie.Left = ofst2
            lbl_Versie.Top = lbl_VersieHeader.Top

            lbl_LocatieHeader.Left = 20
            lbl_LocatieHeader.Top = lbl_Versie.Top + Ofst


            lbl_Locatie.Left = ofst2
            lbl_Locatie.Top = lbl_LocatieHeader.Top

            lblKlantHeader.Left = 20
            lblKlantHeader.Top = lbl_LocatieHeader.Top + Ofst

            lblKlantnr.Left = ofst2
            lblKlantnr.Top = lblKlantHeader.Top

            lbl_HulpProgramma.Left = 20
            lbl_HulpProgramma.Top = lblKlantHeader.Top + Ofst + 8

            lbl_Dll1.Left = 20
            lbl_Dll1.Top = lbl_HulpProgramma.Top + Ofst

            lbl_Dll1Versie.Left = ofst2
            lbl_Dll1Versie.Top = lbl_Dll1.Top

            lbl_Dll2.Left = 20
            lbl_Dll2.Top = lbl_Dll1.Top + Ofst

            lbl_Dll2Versie.Left = ofst2
            lbl_Dll2Versie.Top = lbl_Dll2.Top

            lbl_Dll3.Left = 20
            lbl_Dll3.Top = lbl_Dll2.Top + Ofst

            lbl_Dll3Versie.Left = ofst2
            lbl_Dll3Versie.Top = lbl_Dll3.Top


            lbl_Berichtverkeer.Left = 20
            lbl_Berichtverkeer.Top = lbl_Dll3Versie.Top + Ofst + 8

            lblBV1nm.Left = 20
            lblBV1nm.Top = lbl_Berichtverkeer.Top + Ofst

            lblBV1Versie.Left = ofst2
            lblBV1Versie.Top = lblBV1nm.Top

            lblBV2nm.Left = 20
            lblBV2nm.Top = lblBV1nm.Top + Ofst

            lblBV2Versie.Left = ofst2
            lblBV2Versie.Top = lblBV2nm.Top

            lblBV3nm.Left = 20
            lblBV3nm.Top = lblBV2nm.Top + Ofst

            lblBV3Versie.Left = ofst2
            lblBV3Versie.Top = lblBV3nm.Top

            lblBV4nm.Left = 20
            lblBV4nm.Top = lblBV3nm.Top + Ofst

            lblBV4Versie.Left = ofst2
            lblBV4Versie.Top = lblBV4nm.Top

            ' Only four message-traffic rows are used; the fifth pair is hidden, so its slot is
            ' never positioned.
            lblBV5nm.Visible = False
            lblBV5Versie.Visible = False


            lbl_Systeem.Left = 20
            ' Positioned from lblBV4Versie, which shares lblBV4nm's Top, so the result is the same
            ' as stacking from the name label.
            lbl_Systeem.Top = lblBV4Versie.Top + Ofst + 8

            lbl_OsVersieHeader.Left = 20
            lbl_OsVersieHeader.Top = lbl_Systeem.Top + Ofst

            lbl_OsVersie.Left = ofst2
            lbl_OsVersie.Top = lbl_OsVersieHeader.Top

            lbl_FrameworkVersieHeader.Left = 20
            lbl_FrameworkVersieHeader.Top = lbl_OsVersie.Top + Ofst

            lbl_FrameworkVersie.Left = ofst2
            lbl_FrameworkVersie.Top = lbl_FrameworkVersieHeader.Top

        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - PositioningControls"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub frm_About_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            ' Runs on every resize, including the first size set during construction, so layout is
            ' redone before the form is shown.
            PositioningControls()
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - frm_About_Resize"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lbl_Url_MouseHover(sender As Object, e As EventArgs) Handles lbl_Url.MouseHover
        Try
            ' Sets the cursor on the whole form, not on the label. MouseLeave below restores it,
            ' so the hand shows only while the pointer is over the URL label.
            Me.Cursor = Cursors.Hand
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - lbl_Url_MouseHover"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lbl_Url_MouseLeave(sender As Object, e As EventArgs) Handles lbl_Url.MouseLeave
        Try
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - lbl_Url_MouseLeave"
            GeneralFunctions.ErPres()
        End Try
    End Sub

    Private Sub lbl_Url_Click(sender As Object, e As EventArgs) Handles lbl_Url.Click
        Try
            ' Opens the web address in the default browser. Failure, for example when no handler
            ' is registered, goes to ErPres.
            Process.Start("https://www.salarisprogramma.example")
        Catch ex As Exception
            GeneralFunctions.ErModule = "LS_LogiSalStart - frm_About - lbl_Url_Click"
            GeneralFunctions.ErPres()
        End Try
    End Sub
End Class
