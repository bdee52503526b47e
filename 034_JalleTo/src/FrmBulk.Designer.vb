<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBulk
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBulk))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.La2 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblSelectie = New System.Windows.Forms.Label()
        Me.lblLog = New System.Windows.Forms.Label()
        Me.Serieboeken = New System.Windows.Forms.GroupBox()
        Me.OptBulkKeuze5 = New System.Windows.Forms.RadioButton()
        Me.OptBulkKeuze4 = New System.Windows.Forms.RadioButton()
        Me.OptBulkKeuze3 = New System.Windows.Forms.RadioButton()
        Me.OptBulkKeuze2 = New System.Windows.Forms.RadioButton()
        Me.OptBulkKeuze1 = New System.Windows.Forms.RadioButton()
        Me.OptBulkKeuze0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChkRes0 = New System.Windows.Forms.CheckBox()
        Me.ChkRes8 = New System.Windows.Forms.CheckBox()
        Me.ChkRes7 = New System.Windows.Forms.CheckBox()
        Me.ChkRes6 = New System.Windows.Forms.CheckBox()
        Me.ChkRes5 = New System.Windows.Forms.CheckBox()
        Me.ChkRes4 = New System.Windows.Forms.CheckBox()
        Me.ChkRes3 = New System.Windows.Forms.CheckBox()
        Me.ChkRes2 = New System.Windows.Forms.CheckBox()
        Me.ChkRes1 = New System.Windows.Forms.CheckBox()
        Me.ChkAll = New System.Windows.Forms.CheckBox()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.cmdBulk = New System.Windows.Forms.Button()
        Me.cmdScrippie = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.cmdEinde = New System.Windows.Forms.Button()
        Me.CmdKlembord = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblKlaar = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Serieboeken.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(2, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(841, 106)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'La2
        '
        Me.La2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.La2.Location = New System.Drawing.Point(12, 9)
        Me.La2.Name = "La2"
        Me.La2.Size = New System.Drawing.Size(618, 90)
        Me.La2.TabIndex = 69
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(725, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 90)
        Me.PictureBox2.TabIndex = 70
        Me.PictureBox2.TabStop = False
        '
        'lblSelectie
        '
        Me.lblSelectie.Location = New System.Drawing.Point(20, 116)
        Me.lblSelectie.Name = "lblSelectie"
        Me.lblSelectie.Size = New System.Drawing.Size(285, 28)
        Me.lblSelectie.TabIndex = 71
        Me.lblSelectie.Text = "leeg"
        '
        'lblLog
        '
        Me.lblLog.Location = New System.Drawing.Point(326, 117)
        Me.lblLog.Name = "lblLog"
        Me.lblLog.Size = New System.Drawing.Size(285, 28)
        Me.lblLog.TabIndex = 72
        Me.lblLog.Text = "Log:"
        '
        'Serieboeken
        '
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze5)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze4)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze3)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze2)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze1)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze0)
        Me.Serieboeken.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Serieboeken.Location = New System.Drawing.Point(17, 147)
        Me.Serieboeken.Name = "Serieboeken"
        Me.Serieboeken.Size = New System.Drawing.Size(256, 206)
        Me.Serieboeken.TabIndex = 73
        Me.Serieboeken.TabStop = False
        Me.Serieboeken.Text = "Selecteer Werkgever of Script"
        '
        'OptBulkKeuze5
        '
        Me.OptBulkKeuze5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptBulkKeuze5.Location = New System.Drawing.Point(16, 159)
        Me.OptBulkKeuze5.Name = "OptBulkKeuze5"
        Me.OptBulkKeuze5.Size = New System.Drawing.Size(204, 20)
        Me.OptBulkKeuze5.TabIndex = 5
        Me.OptBulkKeuze5.TabStop = True
        Me.OptBulkKeuze5.Text = "Script 5"
        Me.OptBulkKeuze5.UseVisualStyleBackColor = True
        '
        'OptBulkKeuze4
        '
        Me.OptBulkKeuze4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptBulkKeuze4.Location = New System.Drawing.Point(16, 133)
        Me.OptBulkKeuze4.Name = "OptBulkKeuze4"
        Me.OptBulkKeuze4.Size = New System.Drawing.Size(204, 20)
        Me.OptBulkKeuze4.TabIndex = 4
        Me.OptBulkKeuze4.TabStop = True
        Me.OptBulkKeuze4.Text = "Script 4"
        Me.OptBulkKeuze4.UseVisualStyleBackColor = True
        '
        'OptBulkKeuze3
        '
        Me.OptBulkKeuze3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptBulkKeuze3.Location = New System.Drawing.Point(16, 107)
        Me.OptBulkKeuze3.Name = "OptBulkKeuze3"
        Me.OptBulkKeuze3.Size = New System.Drawing.Size(204, 20)
        Me.OptBulkKeuze3.TabIndex = 3
        Me.OptBulkKeuze3.TabStop = True
        Me.OptBulkKeuze3.Text = "Script 3"
        Me.OptBulkKeuze3.UseVisualStyleBackColor = True
        '
        'OptBulkKeuze2
        '
        Me.OptBulkKeuze2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptBulkKeuze2.Location = New System.Drawing.Point(16, 81)
        Me.OptBulkKeuze2.Name = "OptBulkKeuze2"
        Me.OptBulkKeuze2.Size = New System.Drawing.Size(204, 20)
        Me.OptBulkKeuze2.TabIndex = 2
        Me.OptBulkKeuze2.TabStop = True
        Me.OptBulkKeuze2.Text = "Script 2"
        Me.OptBulkKeuze2.UseVisualStyleBackColor = True
        '
        'OptBulkKeuze1
        '
        Me.OptBulkKeuze1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptBulkKeuze1.Location = New System.Drawing.Point(16, 55)
        Me.OptBulkKeuze1.Name = "OptBulkKeuze1"
        Me.OptBulkKeuze1.Size = New System.Drawing.Size(204, 20)
        Me.OptBulkKeuze1.TabIndex = 1
        Me.OptBulkKeuze1.TabStop = True
        Me.OptBulkKeuze1.Text = "Script 1"
        Me.OptBulkKeuze1.UseVisualStyleBackColor = True
        '
        'OptBulkKeuze0
        '
        Me.OptBulkKeuze0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptBulkKeuze0.Location = New System.Drawing.Point(16, 29)
        Me.OptBulkKeuze0.Name = "OptBulkKeuze0"
        Me.OptBulkKeuze0.Size = New System.Drawing.Size(204, 20)
        Me.OptBulkKeuze0.TabIndex = 0
        Me.OptBulkKeuze0.TabStop = True
        Me.OptBulkKeuze0.Text = "Werkgever"
        Me.OptBulkKeuze0.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkRes0)
        Me.GroupBox1.Controls.Add(Me.ChkRes8)
        Me.GroupBox1.Controls.Add(Me.ChkRes7)
        Me.GroupBox1.Controls.Add(Me.ChkRes6)
        Me.GroupBox1.Controls.Add(Me.ChkRes5)
        Me.GroupBox1.Controls.Add(Me.ChkRes4)
        Me.GroupBox1.Controls.Add(Me.ChkRes3)
        Me.GroupBox1.Controls.Add(Me.ChkRes2)
        Me.GroupBox1.Controls.Add(Me.ChkRes1)
        Me.GroupBox1.Controls.Add(Me.ChkAll)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(17, 364)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 266)
        Me.GroupBox1.TabIndex = 74
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selecteer de reserveringen die u wilt uitkeren:"
        '
        'ChkRes0
        '
        Me.ChkRes0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes0.Location = New System.Drawing.Point(16, 43)
        Me.ChkRes0.Name = "ChkRes0"
        Me.ChkRes0.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes0.TabIndex = 9
        Me.ChkRes0.Text = "Reservering"
        Me.ChkRes0.UseVisualStyleBackColor = True
        '
        'ChkRes8
        '
        Me.ChkRes8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes8.Location = New System.Drawing.Point(16, 235)
        Me.ChkRes8.Name = "ChkRes8"
        Me.ChkRes8.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes8.TabIndex = 8
        Me.ChkRes8.Text = "Reservering"
        Me.ChkRes8.UseVisualStyleBackColor = True
        '
        'ChkRes7
        '
        Me.ChkRes7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes7.Location = New System.Drawing.Point(16, 211)
        Me.ChkRes7.Name = "ChkRes7"
        Me.ChkRes7.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes7.TabIndex = 7
        Me.ChkRes7.Text = "Reservering"
        Me.ChkRes7.UseVisualStyleBackColor = True
        '
        'ChkRes6
        '
        Me.ChkRes6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes6.Location = New System.Drawing.Point(16, 187)
        Me.ChkRes6.Name = "ChkRes6"
        Me.ChkRes6.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes6.TabIndex = 6
        Me.ChkRes6.Text = "Reservering"
        Me.ChkRes6.UseVisualStyleBackColor = True
        '
        'ChkRes5
        '
        Me.ChkRes5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes5.Location = New System.Drawing.Point(16, 163)
        Me.ChkRes5.Name = "ChkRes5"
        Me.ChkRes5.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes5.TabIndex = 5
        Me.ChkRes5.Text = "Reservering"
        Me.ChkRes5.UseVisualStyleBackColor = True
        '
        'ChkRes4
        '
        Me.ChkRes4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes4.Location = New System.Drawing.Point(16, 139)
        Me.ChkRes4.Name = "ChkRes4"
        Me.ChkRes4.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes4.TabIndex = 4
        Me.ChkRes4.Text = "Reservering"
        Me.ChkRes4.UseVisualStyleBackColor = True
        '
        'ChkRes3
        '
        Me.ChkRes3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes3.Location = New System.Drawing.Point(16, 115)
        Me.ChkRes3.Name = "ChkRes3"
        Me.ChkRes3.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes3.TabIndex = 3
        Me.ChkRes3.Text = "Reservering"
        Me.ChkRes3.UseVisualStyleBackColor = True
        '
        'ChkRes2
        '
        Me.ChkRes2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes2.Location = New System.Drawing.Point(16, 91)
        Me.ChkRes2.Name = "ChkRes2"
        Me.ChkRes2.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes2.TabIndex = 2
        Me.ChkRes2.Text = "Reservering"
        Me.ChkRes2.UseVisualStyleBackColor = True
        '
        'ChkRes1
        '
        Me.ChkRes1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkRes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkRes1.Location = New System.Drawing.Point(16, 67)
        Me.ChkRes1.Name = "ChkRes1"
        Me.ChkRes1.Size = New System.Drawing.Size(270, 18)
        Me.ChkRes1.TabIndex = 1
        Me.ChkRes1.Text = "Reservering"
        Me.ChkRes1.UseVisualStyleBackColor = True
        '
        'ChkAll
        '
        Me.ChkAll.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAll.Location = New System.Drawing.Point(16, 19)
        Me.ChkAll.Name = "ChkAll"
        Me.ChkAll.Size = New System.Drawing.Size(270, 18)
        Me.ChkAll.TabIndex = 0
        Me.ChkAll.Text = "Alles"
        Me.ChkAll.UseVisualStyleBackColor = True
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(329, 148)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(373, 472)
        Me.LL.TabIndex = 75
        '
        'cmdBulk
        '
        Me.cmdBulk.Location = New System.Drawing.Point(725, 147)
        Me.cmdBulk.Name = "cmdBulk"
        Me.cmdBulk.Size = New System.Drawing.Size(95, 23)
        Me.cmdBulk.TabIndex = 86
        Me.cmdBulk.Text = "&Start"
        Me.cmdBulk.UseVisualStyleBackColor = True
        '
        'cmdScrippie
        '
        Me.cmdScrippie.Location = New System.Drawing.Point(725, 176)
        Me.cmdScrippie.Name = "cmdScrippie"
        Me.cmdScrippie.Size = New System.Drawing.Size(95, 23)
        Me.cmdScrippie.TabIndex = 87
        Me.cmdScrippie.Text = "S&cripts"
        Me.cmdScrippie.UseVisualStyleBackColor = True
        '
        'CmdTerug
        '
        Me.CmdTerug.Location = New System.Drawing.Point(725, 205)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 88
        Me.CmdTerug.Text = "&Terug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'cmdEinde
        '
        Me.cmdEinde.Location = New System.Drawing.Point(725, 234)
        Me.cmdEinde.Name = "cmdEinde"
        Me.cmdEinde.Size = New System.Drawing.Size(95, 23)
        Me.cmdEinde.TabIndex = 89
        Me.cmdEinde.Text = "&Einde"
        Me.cmdEinde.UseVisualStyleBackColor = True
        '
        'CmdKlembord
        '
        Me.CmdKlembord.Location = New System.Drawing.Point(725, 596)
        Me.CmdKlembord.Name = "CmdKlembord"
        Me.CmdKlembord.Size = New System.Drawing.Size(95, 23)
        Me.CmdKlembord.TabIndex = 90
        Me.CmdKlembord.Text = "&Klembord"
        Me.CmdKlembord.UseVisualStyleBackColor = True
        Me.CmdKlembord.Visible = False
        '
        'lblKlaar
        '
        Me.lblKlaar.AutoSize = True
        Me.lblKlaar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKlaar.Location = New System.Drawing.Point(748, 314)
        Me.lblKlaar.Name = "lblKlaar"
        Me.lblKlaar.Size = New System.Drawing.Size(46, 17)
        Me.lblKlaar.TabIndex = 91
        Me.lblKlaar.Text = "Klaar"
        Me.lblKlaar.Visible = False
        '
        'Frm_02Bulk
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(841, 644)
        Me.Controls.Add(Me.lblKlaar)
        Me.Controls.Add(Me.CmdKlembord)
        Me.Controls.Add(Me.cmdEinde)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.cmdScrippie)
        Me.Controls.Add(Me.cmdBulk)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Serieboeken)
        Me.Controls.Add(Me.lblLog)
        Me.Controls.Add(Me.lblSelectie)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.La2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_02Bulk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serieverwerken"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Serieboeken.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents La2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSelectie As System.Windows.Forms.Label
    Friend WithEvents lblLog As System.Windows.Forms.Label
    Friend WithEvents Serieboeken As System.Windows.Forms.GroupBox
    Friend WithEvents OptBulkKeuze5 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze4 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze3 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkRes0 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes8 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes7 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes6 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes5 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes4 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes3 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes2 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkRes1 As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAll As System.Windows.Forms.CheckBox
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents cmdBulk As System.Windows.Forms.Button
    Friend WithEvents cmdScrippie As System.Windows.Forms.Button
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents cmdEinde As System.Windows.Forms.Button
    Friend WithEvents CmdKlembord As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblKlaar As System.Windows.Forms.Label

End Class
