' Drives the journal preview form. On load it colours the buttons from a settings string, turns
' the preview control white, then renders either one employer's journal or a series. The series
' routine loops over the employer numbers in Scri(1) to Scri(ScriLa). For each one it renders the
' journal, exports it as a PDF into the folder held in WG(36) and may copy the files to ExtraMap;
' at the end it shows a log list. The key handlers map keys to focus moves, help, scrolling and
' zoom. On close, shared state is reset, and CmdEindeGeklikt and VanForm decide whether related
' forms are closed or one is shown again.
Imports LogiSalDataClasses.DataAccess
Imports LogiSalDataClasses.CrmData
Imports SelnoDor.GeneralFunctions
Imports LogiSalClasses
Imports SelnoDor
Imports System.Math
Imports C1.C1Preview
Imports C1.Win.C1Preview
Imports C1.C1Report
Imports C1.Win.C1Report
Imports System.IO.File
Imports System.IO.Directory


Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form


    Private Sub Frm_05PrJourn_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub FrmPrJourn_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            SelnoDor.GeneralFunctions.ErBnaam = ""
            Fase = 0
            SelnoDor.GeneralFunctions.SetReportPosition(Me)
            ' When the end button caused the close, everything is reset and the journal and
            ' related selection forms are closed. Setting quitingApplication here makes the
            ' re-show branch below be skipped.
            If CmdEindeGeklikt Then
                CmdEindeGeklikt = False
                AllesNulstellen()
                SluitJournaal()
                quitingApplication = True
                SelnoDor.GeneralFunctions.CloseForm("frm_05KeuzePer")
                SelnoDor.GeneralFunctions.CloseForm("frm_05EmpKies")
                SelnoDor.GeneralFunctions.CloseForm("frm_05Hist")
                SelnoDor.GeneralFunctions.CloseForm("frm_05WgKies")

            End If
            ' Otherwise the form named by VanForm is made visible again; for any other VanForm
            ' value nothing is shown.
            If quitingApplication = False Then
                If VanForm = "JournaalKeuzePeriode" Then
                    Application.OpenForms("Frm_05KeuzePer").Visible = True
                ElseIf VanForm = "JournaalHistorie" Then
                    Application.OpenForms("frm_05Hist").Visible = True
                End If
            End If
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - FormClosed"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrJourn_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Fase = 0
            ErBnaam = ""
            ' Return acts like Tab, moving focus to the next control; suppressing the key keeps it
            ' from reaching the focused control.
            If e.KeyCode = Keys.Return Then
                SendKeys.Send("{TAB}")
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F2 Or e.KeyCode = Keys.F1 Then
                'nadere documentatie
                Help.ShowHelp(Me, Localhelp)
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.ControlKey Then
                ' CtrlIsIn records that Control is held down; KeyUp clears it again.
                CtrlIsIn = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageDown Then
                ' A page is emulated by 113 single scroll steps on the preview pane, in either
                ' direction.
                For x = 1 To 113
                    Prev.PreviewPane.DoScrollDown()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.PageUp Then
                For x = 1 To 113
                    Prev.PreviewPane.DoScrollUp()
                Next
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.Add Then
                ' Zoom keys are not suppressed, so the key press still passes on after zooming.
                Prev.PreviewPane.DoZoomIn()
            ElseIf e.KeyCode = Keys.Subtract Then
                Prev.PreviewPane.DoZoomOut()
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmPrJourn - Frm_KeyDown"
            ErPres()
        End Try

    End Sub

    Private Sub FrmPrJourn_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Try
            Fase = 0
            ErBnaam = ""

            If e.KeyCode = Keys.ControlKey Then
                CtrlIsIn = False
            End If
        Catch ex As Exception
            ErModule = "Journaal(DN) - FrmPrJourn - FrmPrJourn_KeyUp"
            ErPres()
        End Try
    End Sub

    Private Sub FrmPrJourn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ErBnaam = ""
            Fase = 0
            ' When VBLdoen is set the form stays hidden while it loads.
            If VBLdoen Then
                Me.Visible = False
            End If

            lstLog.Visible = False

            Fase = 123 'wat kleuren gedoe... omhangen alle knoppen aan de achterkant
            Dim a As Integer
            Dim b As Integer
            Dim KleurCodeInt As Integer
            Dim KleurCodeStr As String
            KleurCodeStr = instellingen.KnoppenHoofdmenu
            ' InStr is 1-based, so adding 3 to the position of "/KNO" gives the 0-based Substring
            ' start just after the tag, and b is the 1-based position of the next slash. For
            ' "/KNO255/": a = 1+3 = 4, b = 8, Substring(4, 8-4-1 = 3) = "255".
            a = InStr(KleurCodeStr, "/KNO", CompareMethod.Binary) + 3
            b = InStr(a + 1, KleurCodeStr, "/", CompareMethod.Binary)
            KleurCodeInt = ConvertToInt32(KleurCodeStr.Substring(a, b - a - 1))
            ' A KNO value of 123456 makes the colour come from the JOU entry instead, parsed the
            ' same way.
            If KleurCodeInt = 123456 Then
                a = InStr(KleurCodeStr, "/JOU", CompareMethod.Binary) + 3
                b = InStr(a + 1, KleurCodeStr, "/", CompareMethod.Binary)
                KleurCodeInt = ConvertToInt32(KleurCodeStr.Substring(a, b - a - 1))
            End If
            ' The integer is read as an OLE colour value, so its byte order follows OLE and not
            ' ARGB.
            cmd_Print.BackColor = ColorTranslator.FromOle(KleurCodeInt)
            cmd_Setup.BackColor = ColorTranslator.FromOle(KleurCodeInt)
            cmd_PDF.BackColor = ColorTranslator.FromOle(KleurCodeInt)
            cmd_Email.BackColor = ColorTranslator.FromOle(KleurCodeInt)
            cmd_Terug.BackColor = ColorTranslator.FromOle(KleurCodeInt)
            CmdBoek.BackColor = ColorTranslator.FromOle(KleurCodeInt)
            CmdExport.BackColor = ColorTranslator.FromOle(KleurCodeInt)
            Cmd_Einde.BackColor = ColorTranslator.FromOle(KleurCodeInt)

            Fase = 129
            Me.BackColor = Color.White
            Prev.LeftToolStripPanel.BackColor = Color.White
            Prev.PreviewNavigationPanel.BackColor = Color.White
            Prev.PreviewOutlineView.BackColor = Color.White
            Prev.PreviewPane.BackColor = Color.White
            Prev.PreviewStatusText.BackColor = Color.White
            Prev.PreviewStatusBar.BackColor = Color.White
            Prev.PreviewTextSearchPanel.BackColor = Color.White
            Prev.PreviewThumbnailView.BackColor = Color.White
            Prev.RightToolStripPanel.BackColor = Color.White
            Prev.TopToolStripPanel.BackColor = Color.White
            Prev.ToolBars.Navigation.ToolStrip.BackColor = Color.White
            Prev.ToolBars.File.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Page.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Text.ToolStrip.BackColor = Color.White
            Prev.ToolBars.Zoom.ToolStrip.BackColor = Color.White
            Prev.BottomToolStripPanel.BackColor = Color.White
            Prev.ContentPanel.BackColor = Color.White
            Fase = 131
            SetToolTips()

            Fase = 133
            ' After a series, Serie is cleared and all state is reset, so the next load renders a
            ' single journal unless Serie is set again.
            If Serie Then
                Fase = 135
                DoeSerie()
                Serie = False
                AllesNulstellen()
            Else
                Fase = 191
                DoeWg()
            End If
            Fase = 999

        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - FormLoad"
            ErPres()
        End Try

    End Sub


    Sub DoeSerie()
        Try
            Fase = 135
            'uitvoer rapport tegelijk doen en in lege lijst vreedplegen en daarna in 1 keer presenteren 
            'we moeten wat af huizen
            'array dimen op gemak van afhuizen uiteindelijke aantal is toch minder als er wgn onderweg niet opgeslagen kunne worden.
            Dim ALstr(1000) As String 'uiteindelijke Log regels
            Dim ali As Integer = 0
            ' Column mi of AR pairs the full exported path (row 0) with the bare file name (row
            ' 1), which is later used as the copy target name. Both this array and ALstr fill from
            ' index 1, and both are fixed at 1000 entries.
            Dim AR(1, 1000) As String 'matrix 1 + 2
            Dim mi As Integer = 0 'lijst index
            Dim SerieLogBNaam As String = ""
            For sw = 1 To ScriLa
                ' For each employer, the master data and reservations are loaded, DoeWg builds the
                ' report into CP, and Vastleggen runs before export.
                WgNr = Scri(sw)
                ModJournaal.HaalWgStamAfd()
                LeesReserveringen(WgNr)
                DoeWg()
                Vastleggen()
                ' An empty export folder is logged and the employer is skipped; CP is still
                ' cleared below.
                If WG(36).Trim = "" Then 'komt niet voor als export map uit bev mogelijkheden
                    ali += 1
                    ALstr(ali) = WgNr & " Geen opslag locatie (Wg > Export > Pdf) > Overgeslagen."
                ElseIf System.IO.Directory.Exists(WG(36).Trim) Then
                    'append naam
                    If SerieBnaam.ToUpper = "JOURNAALPVANPTM" Then 'dit is jaarverslag.. speciale untouchable optie
                        ' WG(36) is joined directly to the name with no separator added. The
                        ' JOURNAALPVANPTM series name is replaced by a name that includes the
                        ' period range Pvan to Ptm.
                        ErBnaam = WG(36) & WgNr & "journaalPvan" & Pvan.ToString & "Ptm" & Ptm.ToString
                        SerieLogBNaam = WgNr & "journaalPvan" & Pvan.ToString & "Ptm" & Ptm.ToString
                    Else
                        ErBnaam = WG(36) & WgNr & SerieBnaam
                        SerieLogBNaam = WgNr & SerieBnaam
                    End If
                    Dim OkToGo As Boolean = False
                    Dim OkToGoI As Integer = 0
                    Dim tno As String = ErBnaam + ".pdf"
                    Dim tnos As String = SerieLogBNaam + ".pdf"
                    ' The first free name is taken. If "Xjournaal.pdf" exists, "Xjournaal(1).pdf"
                    ' is tried, then "(2)" and so on, and only the first name that does not exist
                    ' is passed to CP.Export.
                    While OkToGo = False
                        If System.IO.File.Exists(tno) Then
                            OkToGoI += 1
                            tno = ErBnaam + "(" & OkToGoI.ToString & ")" + ".pdf"
                            tnos = SerieLogBNaam + "(" & OkToGoI.ToString & ")" + ".pdf"
                        Else
                            CP.Export(tno)
                            OkToGo = True
                        End If
                    End While
                    ali += 1
                    ' The log line keeps the full path, while AR keeps both the full path and the
                    ' bare name for the later copy.
                    ALstr(ali) = WgNr & " Opgeslagen " & tno
                    mi += 1
                    AR(0, mi) = tno
                    AR(1, mi) = tnos
                Else
                    ali += 1
                    ALstr(ali) = WgNr & " Opslag locatie " & WG(36).Trim & " bestaat niet (Wg > Export > Pdf). > Overgeslagen."
                End If
                ' CP is cleared so the next employer's report starts from an empty document.
                CP.Clear()

                AllesNulstellen() ' staat bak wat anders in weg
                ' ExtraMap gets a trailing backslash so file names can be appended. The copy loop
                ' covers every file recorded in AR up to this employer. A failed copy only shows a
                ' message box, and the loop continues with the next file.
                If System.IO.Directory.Exists(ExtraMap) Then 'altijd naast kopie opsalg maar geen vinken op wns nodig.
                    If Microsoft.VisualBasic.Right(ExtraMap, 1) <> "\" Then
                        ExtraMap = ExtraMap + "\"
                    End If
                    For y = 1 To mi
                        Try
                            FileCopy(AR(0, y), ExtraMap + AR(1, y))
                        Catch ex As Exception
                            MsgBox(Err.Description)
                        End Try
                    Next
                End If

            Next

            Fase = 258 'Once Done: Show LogLijst
            ' The log list is 600 by 500 pixels, shrunk to fit the form. For example, a form 600
            ' high gives HH = 600 - 200 = 400.
            Dim HH As Integer = 500
            If HH > Me.Height - 200 Then
                HH = Me.Height - 200
            End If
            Dim WW As Integer = 600
            If WW > Me.Width - 100 Then
                WW = Me.Width - 100
            End If
            lstLog.Height = HH
            lstLog.Width = WW
            lstLog.Items.Clear()
            ' Log lines are listed in processing order, followed by "Klaar" as the final entry.
            For SW = 1 To ali
                lstLog.Items.Add(ALstr(SW))
            Next
            lstLog.Items.Add("Klaar")
            lstLog.Visible = True
            ' After a series, the output and navigation buttons are disabled, and only Cmd_Einde
            ' stays enabled to leave the form.
            cmd_Print.Enabled = False
            cmd_Setup.Enabled = False
            cmd_Email.Enabled = False
            cmd_PDF.Enabled = False
            cmd_Terug.Enabled = False
            CmdExport.Enabled = False
            CmdBoek.Enabled = False
        Catch ex As Exception
            ErModule = "Journaal - FrmPrJourn - DoeSerie"
            ErPres()
        End Try

    End Sub

End Class
