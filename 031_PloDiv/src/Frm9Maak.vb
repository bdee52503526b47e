Imports SelnoDor.GeneralFunctions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm9Maak
    Inherits System.Windows.Forms.Form

#Region "Declaratie"
    ''' <summary>
    ''' This state is shared across the build routines and is never reset in this file.
    ''' </summary>
    Dim X As String, E As Integer, Rlengte As Integer, CadansRlengte As Integer, ZZ As Integer, Rec As String
    Dim Oude2 As String, WgEMWn As String, InzendLBnr As String, InzendUVInr As String, TotLoonLH As Double, TotLoonSvw As Double, TotLH As Double
    Dim AantalWGs As Integer, AantalEmps As Integer
    Dim DDvan As Date, DDtm As Date, JA As Integer, HelemaalOver As Boolean, EmpDdPerTm As String, Tempstring As String, Tempstring2 As String
    Dim MeldingInDienst As Boolean, MeldingUitDienst As Boolean, EmpWelDoen As Boolean, BoekingWelDoen As Boolean, EmpNietInDienstGeenLoon As Boolean
    Dim myStreamWriter As System.IO.StreamWriter
    ''' <summary>
    ''' Neither Load nor cmdStart_Click sets this flag, and a Boolean field starts as False, so
    ''' cmdStart_Click counts the build as successful unless the build routine sets it to True.
    ''' </summary>
    Dim CordiFout As Boolean
    Dim LD As Double, R As String, OudeA As String, CNnr As String
    Dim LKAgedaan As Boolean, LKBgedaan As Boolean, LK2Agedaan As Boolean, LK2Bgedaan As Boolean
    Dim LK3Agedaan As Boolean, LK3Bgedaan As Boolean, LK4Agedaan As Boolean, LK4Bgedaan As Boolean
    Dim WgLoond As Double
    Dim AantalIrec As Integer, AantalJrec As Integer, AantalCrec As Integer, AantalYrec As Integer
    Dim EmpT As Integer
    ''' <summary>
    ''' Each array is declared with upper bound 9, so it holds ten Doubles at indexes 0 to 9.
    ''' </summary>
    Dim GrPens(9) As Double, GrPensWG(9) As Double, Suren(9) As Double
#End Region

    ''' <summary>
    ''' InitializeComponent creates and places every control before the form is shown, and
    ''' Frm9Maak_Load later overwrites the title and the logo it sets.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is always disposed, even if disposing the components
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, so only the base form is
            ' released and the component container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm9Maak))
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.PB1 = New System.Windows.Forms.ProgressBar()
        Me.PB2 = New System.Windows.Forms.ProgressBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PicRecreatie = New System.Windows.Forms.PictureBox()
        Me.PicStipp = New System.Windows.Forms.PictureBox()
        Me.PicAO = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(462, 372)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(95, 25)
        Me.cmdStart.TabIndex = 86
        Me.cmdStart.Text = "Start"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Enabled = False
        Me.cmd_Volgende.Location = New System.Drawing.Point(361, 372)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Volgende.TabIndex = 87
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(260, 372)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 88
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(11, 372)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Help.TabIndex = 89
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(169, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(275, 73)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Hieronder staan de werkgevers met een correct nummer"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 89
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.LogoBPL
        Me.PictureBox1.Location = New System.Drawing.Point(3, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(140, 95)
        Me.PictureBox1.TabIndex = 61
        Me.PictureBox1.TabStop = False
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(11, 117)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(546, 186)
        Me.LL.TabIndex = 90
        '
        'PB1
        '
        Me.PB1.Location = New System.Drawing.Point(96, 317)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(461, 19)
        Me.PB1.TabIndex = 91
        '
        'PB2
        '
        Me.PB2.Location = New System.Drawing.Point(96, 342)
        Me.PB2.Name = "PB2"
        Me.PB2.Size = New System.Drawing.Size(461, 19)
        Me.PB2.TabIndex = 92
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 321)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "Werkgevers:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 344)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "Werknemers:"
        '
        'PicRecreatie
        '
        Me.PicRecreatie.Image = My.Resources.Resources.Recreatie
        Me.PicRecreatie.Location = New System.Drawing.Point(170, 367)
        Me.PicRecreatie.Name = "PicRecreatie"
        Me.PicRecreatie.Size = New System.Drawing.Size(85, 78)
        Me.PicRecreatie.TabIndex = 96
        Me.PicRecreatie.TabStop = False
        Me.PicRecreatie.Visible = False
        '
        'PicStipp
        '
        Me.PicStipp.Image = My.Resources.Resources.Stipp
        Me.PicStipp.Location = New System.Drawing.Point(250, 344)
        Me.PicStipp.Name = "PicStipp"
        Me.PicStipp.Size = New System.Drawing.Size(92, 72)
        Me.PicStipp.TabIndex = 97
        Me.PicStipp.TabStop = False
        Me.PicStipp.Visible = False
        '
        'PicAO
        '
        Me.PicAO.Image = My.Resources.Resources.AOlogo
        Me.PicAO.Location = New System.Drawing.Point(420, 342)
        Me.PicAO.Name = "PicAO"
        Me.PicAO.Size = New System.Drawing.Size(67, 31)
        Me.PicAO.TabIndex = 98
        Me.PicAO.TabStop = False
        Me.PicAO.Visible = False
        '
        'Frm9Maak
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.PicAO)
        Me.Controls.Add(Me.PicRecreatie)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PB2)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PicStipp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm9Maak"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Frm9Maak"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicRecreatie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicStipp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents on these fields is what lets the Handles clauses below attach the Click, Load and
    ''' KeyDown handlers.
    ''' </summary>
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LL As ListBox
    ''' <summary>
    ''' PB2 is set to its Maximum by cmdStart_Click once the build returns, and PB1 is not touched
    ''' by the code here.
    ''' </summary>
    Friend WithEvents PB1 As ProgressBar
    Friend WithEvents PB2 As ProgressBar
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents PicRecreatie As PictureBox
    Friend WithEvents PicStipp As PictureBox
    Friend WithEvents PicAO As PictureBox

#Region "Frm"
    Private Sub Frm9Maak_KeyDown(sender As Object, ev As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each handler here clears Fase and ErBnaam on entry and sets ErModule to its own name
            ' only in its Catch block, just before calling ErPres.
            Fase = 0
            ErBnaam = ""
            ' KeyPreview is on, so Enter is turned into Tab on every control. Suppressing the key
            ' stops the Enter from also reaching the focused control.
            If ev.KeyCode = Keys.Enter Then
                SendKeys.Send("{TAB}")
                ev.SuppressKeyPress = True
            ElseIf (ev.KeyCode = Keys.F2 Or ev.KeyCode = Keys.F1) Then
                ' F1 and F2 open the same help target as the Help button, built by appending
                ' PloBas.Helpadres to a fixed base address.
                Help.ShowHelp(Me, "https://support.example/kennisbank/" & PloBas.Helpadres)
                ev.SuppressKeyPress = True
            End If
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - Frm_KeyDown"
            ErPres()
        End Try

    End Sub
    Private Sub Frm9Maak_Load(ByVal sender As System.Object, ByVal ev As System.EventArgs) Handles MyBase.Load
        Try
            Fase = 0
            ErBnaam = ""
            Me.BringToFront()
            ' Fase stays at 2 through the choice of title and logo and is not changed again in
            ' Load.
            Fase = 2

            ' The fund is chosen by keuzeMenu. For 61 to 63, LevSrt = 1 gives the periodic wage
            ' report title and any other value gives the employment notice title. For 65 to 67
            ' LevSrt is not checked.
            If instellingen.keuzeMenu = "61" Then
                ' For example, keuzeMenu "62" with LevSrt 2 gives the title "Melding dienstverband
                ' Colland/GUO-Vlees." with its trailing period, while LevSrt 1 gives the periodic
                ' wage report title.
                If PloBas.LevSrt = 1 Then
                    Me.Text = "Periodieke loonopgaaf Colland/GUO-Agrarisch"
                Else
                    Me.Text = "Melding dienstverband Colland/GUO-Agrarisch"
                End If
            ElseIf instellingen.keuzeMenu = "62" Then
                If PloBas.LevSrt = 1 Then
                    Me.Text = "Periodieke loonopgaaf Colland/GUO-Vlees"
                Else
                    Me.Text = "Melding dienstverband Colland/GUO-Vlees."
                End If
            ElseIf instellingen.keuzeMenu = "63" Then
                If PloBas.LevSrt = 1 Then
                    Me.Text = "Periodieke loonopgaaf Colland/GUO-Tabak"
                Else
                    Me.Text = "Melding dienstverband Colland/GUO-Tabak"
                End If
            ElseIf instellingen.keuzeMenu = "65" Then
                ' For codes 65 to 67 the title is always the periodic wage report, whatever LevSrt
                ' holds.
                Me.Text = "Periodieke loonopgaaf Recreatie"
                ' The logo is copied from a hidden picture box, so these images must stay loaded
                ' even though the boxes are never shown.
                PictureBox1.Image = PicRecreatie.Image
            ElseIf instellingen.keuzeMenu = "66" Then
                Me.Text = "Periodieke loonopgaaf Stipp Uitzendpensioen"
                PictureBox1.Image = PicStipp.Image
            ElseIf instellingen.keuzeMenu = "67" Then
                Me.Text = "Periodieke loonopgaaf Schilders"
                PictureBox1.Image = PicAO.Image
            Else
                ' An unknown code ends the application here, so cmdStart_Click never sees a code
                ' other than the ones handled above.
                MsgBox("Geen juiste aanstuurcode " & instellingen.keuzeMenu)
                QuitApplication()
            End If

            ' This replaces the designer text of the title label before any build has run.
            lbl_FormTitle.Text = "Klik op START om het bestand samen te stellen."
            ' HelemaalOver is False before any build starts.
            HelemaalOver = False
            ' These are set only on Load and never reset afterwards.
            Rlengte = 254
            CadansRlengte = 254
        Catch ex As Exception
            ErModule = "PloDiv(dn) - Frm9Maak - Frm_Load"
            ErPres()
        End Try
    End Sub
    ''' <summary>
    ''' This opens the same help target as F1 and F2 in Frm9Maak_KeyDown.
    ''' </summary>
    Private Sub cmd_Help_Click(ByVal sender As System.Object, ByVal ev As System.EventArgs) Handles cmd_Help.Click
        Help.ShowHelp(Me, "https://support.example/kennisbank/" & PloBas.Helpadres)
    End Sub
    Private Sub cmd_Einde_Click(ByVal sender As System.Object, ByVal ev As System.EventArgs) Handles cmd_Einde.Click
        ' The caption changes from "&Annuleer" to "Einde" after a build, but the handler stays the
        ' same, so this button always calls QuitApplication.
        QuitApplication()
    End Sub
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal ev As System.EventArgs) Handles cmdStart.Click
        Try
            Fase = 0
            ErBnaam = ""
            ' Only code 66 uses the Stipp build. Every other accepted code goes through DoeMaak.
            If instellingen.keuzeMenu = "66" Then
                ' Both build routines leave their result in the shared form fields, such as
                ' CordiFout, and these are read after the call returns.
                StippDoeMaak()
            Else
                DoeMaak()
            End If

            ' The bar is filled even if the build stopped early, so a full bar does not mean the
            ' file is complete.
            PB2.Value = PB2.Maximum

            ' Fase moves to 700 once the build has returned, before the result is reported.
            Fase = 700
            ' CordiFout is read only after the build returns. If it is True, Next stays disabled,
            ' so no cover print is offered for a rejected file.
            If CordiFout Then
                ' Oude holds the message text, which is copied into PloBas.MessBody and shown
                ' under the heading "PLO".
                Oude = "ER ZIJN FOUTEN. DIT BESTAND IS NIET COMPLEET OF WORDT AFGEKEURD. Zie het log hieronder."
                PloBas.MessKop = "PLO"
                PloBas.MessBody = Oude
                ' With only an OK button, the answer stored in PloBas.Antw cannot change the flow,
                ' and it is not read here.
                PloBas.Antw = MessageBox.Show(PloBas.MessBody, PloBas.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Error)
                cmd_Volgende.Enabled = False
                ' Start is disabled in both branches, so each opening of the form builds at most
                ' one file.
                cmdStart.Enabled = False
                cmd_Einde.Text = "Einde"
                ' Refresh repaints the form while the handler is still running, so the disabled
                ' buttons and the new captions show at once.
                Me.Refresh()

            Else
                ' For LevSrt 1 the message has these lines: the made line, the log line, the cover
                ' print hint, an empty line and the storage medium line.
                Oude = "Het bestand is gemaakt: "
                ' Chr(13) breaks the message box text into lines.
                Oude &= Chr(13)
                Oude &= "U kunt nu het log op het scherm in zien. Let vooral op HOOFDLETTERS."

                ' The cover print hint is added only for LevSrt = 1, but Next is enabled below
                ' whatever LevSrt is.
                If PloBas.LevSrt = 1 Then
                    Oude &= Chr(13)
                    Oude &= "Klik op VOLGENDE voor een geleideprint."
                    Oude &= Chr(13)
                    ' A second Chr(13) in a row gives the empty line before the storage medium
                    ' warning.
                    Oude &= Chr(13)
                    Oude &= "Haal een eventueel draagbaar opslagmedium (USBstick) pas weg als de geleideprint klaar is."
                End If


                PloBas.MessKop = "PLO"
                PloBas.MessBody = Oude
                PloBas.Antw = MessageBox.Show(PloBas.MessBody, PloBas.MessKop, MessageBoxButtons.OK, MessageBoxIcon.Information)

                lbl_FormTitle.Text = "Klik Volgende om de geleideprint te zien"
                ' cmd_Volgende starts disabled in the designer, and this is the only place in this
                ' file that enables it.
                cmd_Volgende.Enabled = True
                cmdStart.Enabled = False
                cmd_Einde.Text = "Einde"
                Me.Refresh()
            End If

        Catch ex As Exception
            ' The whole result dialog is inside this Try, so an error in showing it is also
            ' reported under cmdStart_Click.
            ErModule = "PloDiv(dn) - Frm9Maak - cmdStart_Click"
            ErPres()
        End Try
    End Sub
#End Region

End Class
