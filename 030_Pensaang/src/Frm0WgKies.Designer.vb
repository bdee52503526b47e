<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm0WgKies
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm0WgKies))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.OptNr1 = New System.Windows.Forms.RadioButton()
        Me.OptNr0 = New System.Windows.Forms.RadioButton()
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.CmdHist1 = New System.Windows.Forms.Button()
        Me.cmdChecklist = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdOmdraai = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.lblGeenWgs = New System.Windows.Forms.Label()
        Me.FraWgVolg.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Kies een werkgever uit de lijst:"
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(27, 61)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.Size = New System.Drawing.Size(180, 160)
        Me.lst_Werkgevers.TabIndex = 1
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.OptNr1)
        Me.FraWgVolg.Controls.Add(Me.OptNr0)
        Me.FraWgVolg.Location = New System.Drawing.Point(27, 232)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 68)
        Me.FraWgVolg.TabIndex = 13
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'OptNr1
        '
        Me.OptNr1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr1.Location = New System.Drawing.Point(24, 37)
        Me.OptNr1.Name = "OptNr1"
        Me.OptNr1.Size = New System.Drawing.Size(133, 18)
        Me.OptNr1.TabIndex = 12
        Me.OptNr1.TabStop = True
        Me.OptNr1.Text = "Op naam"
        Me.OptNr1.UseVisualStyleBackColor = True
        '
        'OptNr0
        '
        Me.OptNr0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr0.Location = New System.Drawing.Point(24, 19)
        Me.OptNr0.Name = "OptNr0"
        Me.OptNr0.Size = New System.Drawing.Size(133, 18)
        Me.OptNr0.TabIndex = 11
        Me.OptNr0.TabStop = True
        Me.OptNr0.Text = "Op nummer"
        Me.OptNr0.UseVisualStyleBackColor = True
        '
        'CmdOpen
        '
        Me.CmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOpen.Location = New System.Drawing.Point(235, 36)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 23)
        Me.CmdOpen.TabIndex = 14
        Me.CmdOpen.Text = "&Start"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'CmdHist1
        '
        Me.CmdHist1.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHist1.Location = New System.Drawing.Point(235, 65)
        Me.CmdHist1.Name = "CmdHist1"
        Me.CmdHist1.Size = New System.Drawing.Size(95, 23)
        Me.CmdHist1.TabIndex = 16
        Me.CmdHist1.Text = "&Historie"
        Me.CmdHist1.UseVisualStyleBackColor = True
        '
        'cmdChecklist
        '
        Me.cmdChecklist.BackColor = System.Drawing.SystemColors.Control
        Me.cmdChecklist.Location = New System.Drawing.Point(235, 94)
        Me.cmdChecklist.Name = "cmdChecklist"
        Me.cmdChecklist.Size = New System.Drawing.Size(95, 23)
        Me.cmdChecklist.TabIndex = 18
        Me.cmdChecklist.Text = "&Checklist"
        Me.cmdChecklist.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Location = New System.Drawing.Point(235, 123)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(95, 23)
        Me.cmdExit.TabIndex = 19
        Me.cmdExit.Text = "&Einde"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdOmdraai
        '
        Me.cmdOmdraai.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOmdraai.Location = New System.Drawing.Point(235, 202)
        Me.cmdOmdraai.Name = "cmdOmdraai"
        Me.cmdOmdraai.Size = New System.Drawing.Size(95, 39)
        Me.cmdOmdraai.TabIndex = 21
        Me.cmdOmdraai.Text = "Selectie omdraaien"
        Me.cmdOmdraai.UseVisualStyleBackColor = True
        Me.cmdOmdraai.Visible = False
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(27, 35)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 22
        '
        'lblGeenWgs
        '
        Me.lblGeenWgs.AutoSize = True
        Me.lblGeenWgs.BackColor = System.Drawing.Color.White
        Me.lblGeenWgs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGeenWgs.Location = New System.Drawing.Point(12, 158)
        Me.lblGeenWgs.Name = "lblGeenWgs"
        Me.lblGeenWgs.Size = New System.Drawing.Size(60, 15)
        Me.lblGeenWgs.TabIndex = 23
        Me.lblGeenWgs.Text = "Geen Wgs"
        Me.lblGeenWgs.Visible = False
        '
        'Frm0WgKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(351, 327)
        Me.Controls.Add(Me.lblGeenWgs)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.cmdOmdraai)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdChecklist)
        Me.Controls.Add(Me.CmdHist1)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm0WgKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pensioenaangifte"
        Me.FraWgVolg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_Werkgevers As System.Windows.Forms.ListBox
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents OptNr1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptNr0 As System.Windows.Forms.RadioButton
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents CmdHist1 As System.Windows.Forms.Button
    Friend WithEvents cmdChecklist As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdOmdraai As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox
    Friend WithEvents lblGeenWgs As System.Windows.Forms.Label
End Class
