' Runs the startup, shutdown, help-key and exit-menu handling of the main menu form. Load sets
' colours and buttons, restores screen settings and reads the open-module record to warn about a
' second running instance. It then stops the program if the files' year differs from the book
' year, warns once about the date format, shows first-run printer guidance and runs the update
' checks. FormClosed undoes what Load registered: it calls SchrijfOpenModuleFix with False and
' saves screen settings through SetSchermInstellingen, the counterpart of GetSchermInstellingen in
' Load. Each handler sets Fase first, and on an exception sets ErModule and calls ErPres.
Imports SelnoDor.GeneralFunctions
Imports System.IO
Imports LogiSalDataClasses

Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

#Region "declarations"

#End Region

    Private Sub frm_HoofdMenu_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            Fase = 857

            ErBnaam = ""
            SchrijfOpenModuleFix(False, "Hoofdmenu")
            SetSchermInstellingen()
            QuitApplication()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - frm_HoofdMenu_FormClosing"
            ErPres()

        End Try

    End Sub

    Private Sub frm_HoofdMenu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Fase = 858
            ErBnaam = ""

            ' F1 and F2 both open the online help, and Handled stops the key from being processed
            ' further.
            If e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                Help.ShowHelp(Me, "https://support.renvofen.nl/categorie/logisal")
                e.Handled = True
            End If

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - Hoofdmenu - FormKeyDown"
            ErPres()
        End Try
    End Sub

    ''' <summary>
    ''' The item shows whenever the book year reaches the threshold. Below it, it shows only when
    ''' naamKantoor matches the one hard-coded value, and then its text gets a note.
    ''' </summary>
    Private Function ShowUpaPmt() As Boolean
        If Convert.ToInt32(instellingen.boekJaar) >= 2024 Then Return True

        If instellingen.naamKantoor <> "RENVOFEN" Then
            Return False
        End If

        tsmUpaVoorPMT.Text &= " (voor klanten onzichtbaar tot 2024)"

        Return True
    End Function

    Private Sub frm_HoofdMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' This runs before the Try, so the catch at the end of Load does not cover it.
        tsmUpaVoorPMT.Visible = ShowUpaPmt()

        ' VB array bounds are inclusive, so this has three slots (0 to 2), which LeesOpenModule
        ' fills. A non-Nothing slot 0 triggers the second-instance warning, and "L" in slot 1
        ' triggers SchrijfOpenModuleFix(True).
        Dim VarStartGeg(2) As String

        Try

            Fase = 459
            ErBnaam = ""
            Oude = Pad

            Fase = 461
            mnu_HoofdMenu.BackColor = Color.White
            mnu_HoofdMenu.ForeColor = Color.Black

            Fase = 463
            StatusStrip1.BackColor = Color.White

            Fase = 481
            InstellenKnoppenHoofdmenu()

            Fase = 483
            GetSchermInstellingen()

            Fase = 893
            LeesOpenModule(VarStartGeg)
            Fase = 895
            If VarStartGeg(1) = "L" Then SchrijfOpenModuleFix(True, "Hoofdmenu")

            Fase = 897
            ' Installs with the specific multiUser value skip this warning and get SetControls
            ' further on. Not binds tighter than Is, so the first test means slot 0 is not
            ' Nothing.
            If Not VarStartGeg(0) Is Nothing And instellingen.multiUser <> "199959" Then
                If MessageBox.Show("Er staat volgens een controle (nog) programma-modules open." & Environment.NewLine & "U start mogelijk voor de tweede keer LogiSal. Controleer dit " & Environment.NewLine & _
                                  "in uw taakbalk. " & Environment.NewLine & "Ga alleen door als u zeker weet dat er geen programma-onderdelen" & Environment.NewLine & _
                                  "van LogiSal in de taakbalk openstaan." & Environment.NewLine & "Wilt u doorgaan?", "LogiSal", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then

                    ' File.Create makes the file empty, or empties an existing one. Dispose
                    ' releases the handle at once so later code can open the file.
                    File.Create(Pad & "openmodu.fix").Dispose()
                Else
                    QuitApplication()
                End If
            End If

            Fase = 332
            SetFormCaptionAndPicture()

            Oude = Pad

            Fase = 337

            ' The End statement stops the process at once, so no further Load steps or close
            ' handlers run.
            If AP(33) <> ConvertToInt32(instellingen.boekJaar) Then
                MessageBox.Show("Dit programma is voor " & instellingen.boekJaar & " (zie in balk boven) maar de bestanden zijn van " & AP(33).ToString & "." & Environment.NewLine & _
                                "Het programma wordt beëindigd. Bel Renvofen voor hulp.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If

            Fase = 339

            Try
                ' Parsing a day-first literal throws when the regional date format is not
                ' day-first, which reaches the warning. The flag limits the check to the first
                ' time Load runs.
                If Not DatumGecontroleerd Then
                    DatumGecontroleerd = True
                    Dim MyVar As Date = CDate("31/12/2017")
                End If
            Catch ex As Exception
                MsgBox("Uw datum-instellingen staan niet goed. Deze moeten staan op DD/MM/JJJJ." & Environment.NewLine & "Pas dat svp EERST aan anders krijgt u foutmeldingen." & Environment.NewLine & "Sluit LogiSal en ga naar Configuratiescherm > Land en Taal (Region)")
            End Try

            Fase = 340

            If instellingen.multiUser = "199959" Then
                SetControls()
            End If

            Fase = 341

            Fase = 342

            If instellingen.printerNaam = "NIEUW" Then

                Fase = 3421

                Fase = 3422
                Dim MySubForm As frm_Knoppen
                MySubForm = New frm_Knoppen
                Dim myTop = Me.Top + 40
                ' Example: Top 100 puts myTop at 140. With a 500-pixel subform on a 550-pixel
                ' screen, 640 > 550 resets myTop to 0, so the subform keeps its default start
                ' position.
                If myTop + MySubForm.Height > My.Computer.Screen.Bounds.Height Then myTop = 0
                Dim myLeft = Me.Left + 20
                If myTop <> 0 Then
                    MySubForm.StartPosition = FormStartPosition.Manual
                    MySubForm.Top = myTop
                    MySubForm.Left = myLeft
                End If

                Fase = 3423
                MySubForm.ShowDialog()
                MySubForm.Dispose()
                Fase = 3424
                ' The width and height are saved before the buttons are rebuilt and restored
                ' afterwards, so the rebuild does not change the form's size.
                Dim myHeight As Integer = Me.Height
                Dim myWidth As Integer = Me.Width
                InstellenKnoppenHoofdmenu()
                Me.Width = myWidth
                Me.Height = myHeight
                RichtHetFormulierIn()

                Fase = 3426
                MessageBox.Show("Welkom bij LogiSal." & Environment.NewLine & _
                                "Nieuwe klanten: wij adviseren u eerst te gaan naar menu Instellingen > Printer." & Environment.NewLine & _
                                "Kies daar een bestaande printer d.m.v. de knop Printer.", "LogiSal", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Fase = 3427
                ' Writing "0" to the settings file ends the "NIEUW" state, so the welcome guidance
                ' appears only until this write succeeds.
                instellingen.printerNaam = "0"
                instellingen.WriteFile(gebruiker)
            End If

            Fase = 343
            CheckForUpdates()
            UpdateFondsenFile()
            Fase = 344

            Fase = 345
            ' If quitingApplication is set, Load repeats the closing steps itself and then ends
            ' the process.
            If quitingApplication = True Then
                SchrijfOpenModuleFix(False, "Hoofdmenu")
                QuitApplication()
                Me.BeginInvoke(New MethodInvoker(AddressOf Close))
                End
            End If

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - frm_HoofdMenu_Load"
            ErPres()

        End Try
    End Sub


    Private Sub UpdateFondsenFile()
        Dim Repos As New RepositoryFondsenUpdate

        ' The busy cursor stays while the synchronous update call runs and is reset after it
        ' returns.
        Cursor = Cursors.AppStarting
        Repos.UpdateFondsenFix()
        Cursor = Cursors.Default
    End Sub

    Private Sub EindeLogisalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EindeLogisalToolStripMenuItem.Click
        Try

            Fase = 860

            ErBnaam = ""
            QuitApplication()

        Catch ex As Exception
            ErModule = "LS_LogiSalStart - frm_HoofdMenu - EindeLogisalToolStripMenuItem_Click"
            ErPres()

        End Try
    End Sub

End Class
