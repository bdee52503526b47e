<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_05Serie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_05Serie))
        Me.Serieboeken = New System.Windows.Forms.GroupBox
        Me.OptBulkKeuze5 = New System.Windows.Forms.RadioButton
        Me.OptBulkkeuze4 = New System.Windows.Forms.RadioButton
        Me.OptBulkkeuze3 = New System.Windows.Forms.RadioButton
        Me.OptBulkKeuze2 = New System.Windows.Forms.RadioButton
        Me.OptBulkKeuze1 = New System.Windows.Forms.RadioButton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblPicKop = New System.Windows.Forms.Label
        Me.BtnOk = New System.Windows.Forms.Button
        Me.LL = New System.Windows.Forms.ListBox
        Me.CmdTerug = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.btn_Scripts = New System.Windows.Forms.Button
        Me.cmdZA2 = New System.Windows.Forms.Button
        Me.txtExtraMap = New System.Windows.Forms.TextBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.lblExtraMap = New System.Windows.Forms.Label
        Me.lblSerieBnaam = New System.Windows.Forms.Label
        Me.txtSerieBnaam = New System.Windows.Forms.TextBox
        Me.Serieboeken.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Serieboeken
        '
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze5)
        Me.Serieboeken.Controls.Add(Me.OptBulkkeuze4)
        Me.Serieboeken.Controls.Add(Me.OptBulkkeuze3)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze2)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze1)
        Me.Serieboeken.Location = New System.Drawing.Point(12, 121)
        Me.Serieboeken.Name = "Serieboeken"
        Me.Serieboeken.Size = New System.Drawing.Size(154, 143)
        Me.Serieboeken.TabIndex = 94
        Me.Serieboeken.TabStop = False
        Me.Serieboeken.Text = "Selecteer Script"
        '
        'OptBulkKeuze5
        '
        Me.OptBulkKeuze5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze5.Location = New System.Drawing.Point(12, 115)
        Me.OptBulkKeuze5.Name = "OptBulkKeuze5"
        Me.OptBulkKeuze5.Size = New System.Drawing.Size(125, 17)
        Me.OptBulkKeuze5.TabIndex = 4
        Me.OptBulkKeuze5.TabStop = True
        Me.OptBulkKeuze5.Text = "Script 1"
        Me.OptBulkKeuze5.UseVisualStyleBackColor = True
        '
        'OptBulkkeuze4
        '
        Me.OptBulkkeuze4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkkeuze4.Location = New System.Drawing.Point(12, 92)
        Me.OptBulkkeuze4.Name = "OptBulkkeuze4"
        Me.OptBulkkeuze4.Size = New System.Drawing.Size(125, 17)
        Me.OptBulkkeuze4.TabIndex = 3
        Me.OptBulkkeuze4.TabStop = True
        Me.OptBulkkeuze4.Text = "Script 1"
        Me.OptBulkkeuze4.UseVisualStyleBackColor = True
        '
        'OptBulkkeuze3
        '
        Me.OptBulkkeuze3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkkeuze3.Location = New System.Drawing.Point(12, 69)
        Me.OptBulkkeuze3.Name = "OptBulkkeuze3"
        Me.OptBulkkeuze3.Size = New System.Drawing.Size(125, 17)
        Me.OptBulkkeuze3.TabIndex = 2
        Me.OptBulkkeuze3.TabStop = True
        Me.OptBulkkeuze3.Text = "Script 1"
        Me.OptBulkkeuze3.UseVisualStyleBackColor = True
        '
        'OptBulkKeuze2
        '
        Me.OptBulkKeuze2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze2.Location = New System.Drawing.Point(12, 46)
        Me.OptBulkKeuze2.Name = "OptBulkKeuze2"
        Me.OptBulkKeuze2.Size = New System.Drawing.Size(125, 17)
        Me.OptBulkKeuze2.TabIndex = 1
        Me.OptBulkKeuze2.TabStop = True
        Me.OptBulkKeuze2.Text = "Script 1"
        Me.OptBulkKeuze2.UseVisualStyleBackColor = True
        '
        'OptBulkKeuze1
        '
        Me.OptBulkKeuze1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBulkKeuze1.Location = New System.Drawing.Point(12, 23)
        Me.OptBulkKeuze1.Name = "OptBulkKeuze1"
        Me.OptBulkKeuze1.Size = New System.Drawing.Size(125, 17)
        Me.OptBulkKeuze1.TabIndex = 0
        Me.OptBulkKeuze1.TabStop = True
        Me.OptBulkKeuze1.Text = "Script 1"
        Me.OptBulkKeuze1.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(594, 95)
        Me.PictureBox1.TabIndex = 95
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(483, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 96
        Me.PictureBox2.TabStop = False
        '
        'lblPicKop
        '
        Me.lblPicKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPicKop.Location = New System.Drawing.Point(9, 9)
        Me.lblPicKop.Name = "lblPicKop"
        Me.lblPicKop.Size = New System.Drawing.Size(436, 77)
        Me.lblPicKop.TabIndex = 97
        Me.lblPicKop.Text = "Journaal in serie"
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(483, 121)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(95, 23)
        Me.BtnOk.TabIndex = 103
        Me.BtnOk.Text = "Ok"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(209, 121)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(248, 225)
        Me.LL.TabIndex = 99
        '
        'CmdTerug
        '
        Me.CmdTerug.Location = New System.Drawing.Point(483, 150)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 104
        Me.CmdTerug.Text = "Terug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(483, 208)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 106
        Me.CmdExit.Text = "Einde"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'btn_Scripts
        '
        Me.btn_Scripts.Location = New System.Drawing.Point(484, 179)
        Me.btn_Scripts.Name = "btn_Scripts"
        Me.btn_Scripts.Size = New System.Drawing.Size(95, 23)
        Me.btn_Scripts.TabIndex = 105
        Me.btn_Scripts.Text = "Scripts"
        Me.btn_Scripts.UseVisualStyleBackColor = True
        '
        'cmdZA2
        '
        Me.cmdZA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZA2.Location = New System.Drawing.Point(402, 409)
        Me.cmdZA2.Name = "cmdZA2"
        Me.cmdZA2.Size = New System.Drawing.Size(55, 23)
        Me.cmdZA2.TabIndex = 102
        Me.cmdZA2.Text = "\..."
        Me.cmdZA2.UseVisualStyleBackColor = True
        '
        'txtExtraMap
        '
        Me.txtExtraMap.Location = New System.Drawing.Point(12, 412)
        Me.txtExtraMap.Name = "txtExtraMap"
        Me.txtExtraMap.Size = New System.Drawing.Size(384, 20)
        Me.txtExtraMap.TabIndex = 101
        '
        'lblExtraMap
        '
        Me.lblExtraMap.AutoSize = True
        Me.lblExtraMap.Location = New System.Drawing.Point(9, 396)
        Me.lblExtraMap.Name = "lblExtraMap"
        Me.lblExtraMap.Size = New System.Drawing.Size(247, 13)
        Me.lblExtraMap.TabIndex = 105
        Me.lblExtraMap.Text = "Extra opslagmap (voor kopie pdf van alle journaals)"
        '
        'lblSerieBnaam
        '
        Me.lblSerieBnaam.AutoSize = True
        Me.lblSerieBnaam.Location = New System.Drawing.Point(9, 369)
        Me.lblSerieBnaam.Name = "lblSerieBnaam"
        Me.lblSerieBnaam.Size = New System.Drawing.Size(274, 13)
        Me.lblSerieBnaam.TabIndex = 106
        Me.lblSerieBnaam.Text = "Bestandsnaam vrije deel (XXXvrijedeel.PDF). XXX=Wgnr"
        '
        'txtSerieBnaam
        '
        Me.txtSerieBnaam.Location = New System.Drawing.Point(308, 366)
        Me.txtSerieBnaam.Name = "txtSerieBnaam"
        Me.txtSerieBnaam.Size = New System.Drawing.Size(149, 20)
        Me.txtSerieBnaam.TabIndex = 100
        '
        'frm_05Serie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 457)
        Me.Controls.Add(Me.txtSerieBnaam)
        Me.Controls.Add(Me.lblSerieBnaam)
        Me.Controls.Add(Me.lblExtraMap)
        Me.Controls.Add(Me.txtExtraMap)
        Me.Controls.Add(Me.cmdZA2)
        Me.Controls.Add(Me.btn_Scripts)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.lblPicKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Serieboeken)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_05Serie"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Journaal in serie"
        Me.Serieboeken.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Serieboeken As System.Windows.Forms.GroupBox
    Friend WithEvents OptBulkKeuze5 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkkeuze4 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkkeuze3 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPicKop As System.Windows.Forms.Label
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents btn_Scripts As System.Windows.Forms.Button
    Friend WithEvents cmdZA2 As System.Windows.Forms.Button
    Friend WithEvents txtExtraMap As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblExtraMap As System.Windows.Forms.Label
    Friend WithEvents lblSerieBnaam As System.Windows.Forms.Label
    Friend WithEvents txtSerieBnaam As System.Windows.Forms.TextBox
End Class
