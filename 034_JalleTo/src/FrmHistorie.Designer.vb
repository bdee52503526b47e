<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHistorie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmHistorie))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LblXP = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblWg = New System.Windows.Forms.Label()
        Me.lblEmp = New System.Windows.Forms.Label()
        Me.lblList = New System.Windows.Forms.Label()
        Me.LstSL = New System.Windows.Forms.ListBox()
        Me.CmdBoekWijz = New System.Windows.Forms.Button()
        Me.cmdDel = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.cmdEinde = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAwfHerzien = New System.Windows.Forms.Button()
        Me.btnAllesHerzien = New System.Windows.Forms.Button()
        Me.CmdAllesWeg = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(589, 98)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'LblXP
        '
        Me.LblXP.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LblXP.Location = New System.Drawing.Point(12, 9)
        Me.LblXP.Name = "LblXP"
        Me.LblXP.Size = New System.Drawing.Size(466, 74)
        Me.LblXP.TabIndex = 68
        Me.LblXP.Text = "Zit in code"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(484, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 69
        Me.PictureBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Werkgever"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Werknemer"
        '
        'lblWg
        '
        Me.lblWg.AutoSize = True
        Me.lblWg.Location = New System.Drawing.Point(132, 115)
        Me.lblWg.Name = "lblWg"
        Me.lblWg.Size = New System.Drawing.Size(39, 13)
        Me.lblWg.TabIndex = 72
        Me.lblWg.Text = "Label3"
        '
        'lblEmp
        '
        Me.lblEmp.AutoSize = True
        Me.lblEmp.Location = New System.Drawing.Point(132, 140)
        Me.lblEmp.Name = "lblEmp"
        Me.lblEmp.Size = New System.Drawing.Size(39, 13)
        Me.lblEmp.TabIndex = 73
        Me.lblEmp.Text = "Label3"
        '
        'lblList
        '
        Me.lblList.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblList.Location = New System.Drawing.Point(12, 178)
        Me.lblList.Name = "lblList"
        Me.lblList.Size = New System.Drawing.Size(408, 20)
        Me.lblList.TabIndex = 74
        Me.lblList.Text = "Label3"
        '
        'LstSL
        '
        Me.LstSL.FormattingEnabled = True
        Me.LstSL.Location = New System.Drawing.Point(12, 197)
        Me.LstSL.Name = "LstSL"
        Me.LstSL.Size = New System.Drawing.Size(408, 238)
        Me.LstSL.TabIndex = 75
        '
        'CmdBoekWijz
        '
        Me.CmdBoekWijz.Location = New System.Drawing.Point(484, 117)
        Me.CmdBoekWijz.Name = "CmdBoekWijz"
        Me.CmdBoekWijz.Size = New System.Drawing.Size(95, 23)
        Me.CmdBoekWijz.TabIndex = 81
        Me.CmdBoekWijz.Text = "&Wijzigen"
        Me.CmdBoekWijz.UseVisualStyleBackColor = True
        '
        'cmdDel
        '
        Me.cmdDel.Location = New System.Drawing.Point(484, 204)
        Me.cmdDel.Name = "cmdDel"
        Me.cmdDel.Size = New System.Drawing.Size(95, 23)
        Me.cmdDel.TabIndex = 82
        Me.cmdDel.Text = "&Verwijderen"
        Me.cmdDel.UseVisualStyleBackColor = True
        '
        'cmdTerug
        '
        Me.cmdTerug.Location = New System.Drawing.Point(484, 262)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.cmdTerug.TabIndex = 84
        Me.cmdTerug.Text = "&Terug"
        Me.cmdTerug.UseVisualStyleBackColor = True
        '
        'cmdEinde
        '
        Me.cmdEinde.Location = New System.Drawing.Point(484, 291)
        Me.cmdEinde.Name = "cmdEinde"
        Me.cmdEinde.Size = New System.Drawing.Size(95, 23)
        Me.cmdEinde.TabIndex = 85
        Me.cmdEinde.Text = "&Einde"
        Me.cmdEinde.UseVisualStyleBackColor = True
        '
        'btnAwfHerzien
        '
        Me.btnAwfHerzien.Location = New System.Drawing.Point(484, 146)
        Me.btnAwfHerzien.Name = "btnAwfHerzien"
        Me.btnAwfHerzien.Size = New System.Drawing.Size(95, 23)
        Me.btnAwfHerzien.TabIndex = 88
        Me.btnAwfHerzien.Text = "AWf herzien"
        Me.ToolTip1.SetToolTip(Me.btnAwfHerzien, "De geselecteerde boeking wordt 'herzien'. Dwz AWf laag gaat naar hoog. ")
        Me.btnAwfHerzien.UseVisualStyleBackColor = True
        '
        'btnAllesHerzien
        '
        Me.btnAllesHerzien.Location = New System.Drawing.Point(484, 175)
        Me.btnAllesHerzien.Name = "btnAllesHerzien"
        Me.btnAllesHerzien.Size = New System.Drawing.Size(95, 23)
        Me.btnAllesHerzien.TabIndex = 89
        Me.btnAllesHerzien.Text = "Alle AWf herzien"
        Me.ToolTip1.SetToolTip(Me.btnAllesHerzien, "Alle boekingen met AWf-laag worden omgezet naar AWf-hoog. ")
        Me.btnAllesHerzien.UseVisualStyleBackColor = True
        '
        'CmdAllesWeg
        '
        Me.CmdAllesWeg.Location = New System.Drawing.Point(484, 233)
        Me.CmdAllesWeg.Name = "CmdAllesWeg"
        Me.CmdAllesWeg.Size = New System.Drawing.Size(95, 23)
        Me.CmdAllesWeg.TabIndex = 86
        Me.CmdAllesWeg.Text = "&Alles weg"
        Me.CmdAllesWeg.UseVisualStyleBackColor = True
        '
        'FrmHistorie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(585, 456)
        Me.Controls.Add(Me.btnAllesHerzien)
        Me.Controls.Add(Me.btnAwfHerzien)
        Me.Controls.Add(Me.CmdAllesWeg)
        Me.Controls.Add(Me.cmdEinde)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.cmdDel)
        Me.Controls.Add(Me.CmdBoekWijz)
        Me.Controls.Add(Me.LstSL)
        Me.Controls.Add(Me.lblList)
        Me.Controls.Add(Me.lblEmp)
        Me.Controls.Add(Me.lblWg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.LblXP)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmHistorie"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Historie Boekingen"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LblXP As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblWg As Label
    Friend WithEvents lblEmp As Label
    Friend WithEvents lblList As Label
    Friend WithEvents LstSL As ListBox
    Friend WithEvents CmdBoekWijz As Button
    Friend WithEvents cmdDel As Button
    Friend WithEvents cmdTerug As Button
    Friend WithEvents cmdEinde As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents CmdAllesWeg As Button
    Friend WithEvents btnAwfHerzien As Button
    Friend WithEvents btnAllesHerzien As Button
End Class
