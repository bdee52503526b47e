<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLaSerie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLaSerie))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.la2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.FraTVserie = New System.Windows.Forms.GroupBox()
        Me.OptKalder3 = New System.Windows.Forms.RadioButton()
        Me.OptKalder2 = New System.Windows.Forms.RadioButton()
        Me.OptKalder1 = New System.Windows.Forms.RadioButton()
        Me.OptKalder0 = New System.Windows.Forms.RadioButton()
        Me.lblTijdv = New System.Windows.Forms.Label()
        Me.lstTV = New System.Windows.Forms.ListBox()
        Me.chkMaillijst = New System.Windows.Forms.CheckBox()
        Me.Serieboeken = New System.Windows.Forms.GroupBox()
        Me.OptBulkKeuze5 = New System.Windows.Forms.RadioButton()
        Me.OptBulkkeuze4 = New System.Windows.Forms.RadioButton()
        Me.OptBulkkeuze3 = New System.Windows.Forms.RadioButton()
        Me.OptBulkKeuze2 = New System.Windows.Forms.RadioButton()
        Me.OptBulkKeuze1 = New System.Windows.Forms.RadioButton()
        Me.FraOpsl = New System.Windows.Forms.GroupBox()
        Me.CmdOpslagMap = New System.Windows.Forms.Button()
        Me.lblOpslag = New System.Windows.Forms.Label()
        Me.lblLog = New System.Windows.Forms.Label()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.PB1 = New System.Windows.Forms.ProgressBar()
        Me.cmdScrippie = New System.Windows.Forms.Button()
        Me.cmdTerug = New System.Windows.Forms.Button()
        Me.cmdEinde = New System.Windows.Forms.Button()
        Me.cmdKlembord = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ChkNulEuri = New System.Windows.Forms.CheckBox()
        Me.chkVersleutel = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FraTVserie.SuspendLayout()
        Me.Serieboeken.SuspendLayout()
        Me.FraOpsl.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(656, 126)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 23)
        Me.cmdOK.TabIndex = 88
        Me.cmdOK.Text = "&Start"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(656, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 82)
        Me.PictureBox2.TabIndex = 87
        Me.PictureBox2.TabStop = False
        '
        'la2
        '
        Me.la2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.la2.Location = New System.Drawing.Point(12, 9)
        Me.la2.Name = "la2"
        Me.la2.Size = New System.Drawing.Size(476, 82)
        Me.la2.TabIndex = 86
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(765, 105)
        Me.PictureBox1.TabIndex = 85
        Me.PictureBox1.TabStop = False
        '
        'FraTVserie
        '
        Me.FraTVserie.Controls.Add(Me.OptKalder3)
        Me.FraTVserie.Controls.Add(Me.OptKalder2)
        Me.FraTVserie.Controls.Add(Me.OptKalder1)
        Me.FraTVserie.Controls.Add(Me.OptKalder0)
        Me.FraTVserie.Location = New System.Drawing.Point(11, 126)
        Me.FraTVserie.Name = "FraTVserie"
        Me.FraTVserie.Size = New System.Drawing.Size(156, 111)
        Me.FraTVserie.TabIndex = 89
        Me.FraTVserie.TabStop = False
        Me.FraTVserie.Text = "Tijdvak Soort"
        '
        'OptKalder3
        '
        Me.OptKalder3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKalder3.Location = New System.Drawing.Point(16, 86)
        Me.OptKalder3.Name = "OptKalder3"
        Me.OptKalder3.Size = New System.Drawing.Size(115, 17)
        Me.OptKalder3.TabIndex = 3
        Me.OptKalder3.TabStop = True
        Me.OptKalder3.Text = "Jaar"
        Me.OptKalder3.UseVisualStyleBackColor = True
        '
        'OptKalder2
        '
        Me.OptKalder2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKalder2.Location = New System.Drawing.Point(16, 65)
        Me.OptKalder2.Name = "OptKalder2"
        Me.OptKalder2.Size = New System.Drawing.Size(115, 17)
        Me.OptKalder2.TabIndex = 2
        Me.OptKalder2.TabStop = True
        Me.OptKalder2.Text = "Half jaar"
        Me.OptKalder2.UseVisualStyleBackColor = True
        '
        'OptKalder1
        '
        Me.OptKalder1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKalder1.Location = New System.Drawing.Point(16, 44)
        Me.OptKalder1.Name = "OptKalder1"
        Me.OptKalder1.Size = New System.Drawing.Size(115, 17)
        Me.OptKalder1.TabIndex = 1
        Me.OptKalder1.TabStop = True
        Me.OptKalder1.Text = "4 weken"
        Me.OptKalder1.UseVisualStyleBackColor = True
        '
        'OptKalder0
        '
        Me.OptKalder0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptKalder0.Location = New System.Drawing.Point(16, 23)
        Me.OptKalder0.Name = "OptKalder0"
        Me.OptKalder0.Size = New System.Drawing.Size(115, 17)
        Me.OptKalder0.TabIndex = 0
        Me.OptKalder0.TabStop = True
        Me.OptKalder0.Text = "Maand"
        Me.OptKalder0.UseVisualStyleBackColor = True
        '
        'lblTijdv
        '
        Me.lblTijdv.AutoSize = True
        Me.lblTijdv.Location = New System.Drawing.Point(12, 255)
        Me.lblTijdv.Name = "lblTijdv"
        Me.lblTijdv.Size = New System.Drawing.Size(60, 13)
        Me.lblTijdv.TabIndex = 90
        Me.lblTijdv.Text = "Tijdvakken"
        '
        'lstTV
        '
        Me.lstTV.FormattingEnabled = True
        Me.lstTV.Location = New System.Drawing.Point(11, 271)
        Me.lstTV.Name = "lstTV"
        Me.lstTV.Size = New System.Drawing.Size(154, 186)
        Me.lstTV.TabIndex = 91
        '
        'chkMaillijst
        '
        Me.chkMaillijst.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaillijst.Checked = True
        Me.chkMaillijst.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaillijst.Location = New System.Drawing.Point(14, 473)
        Me.chkMaillijst.Name = "chkMaillijst"
        Me.chkMaillijst.Size = New System.Drawing.Size(153, 16)
        Me.chkMaillijst.TabIndex = 92
        Me.chkMaillijst.Text = "Maillijst"
        Me.chkMaillijst.UseVisualStyleBackColor = True
        '
        'Serieboeken
        '
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze5)
        Me.Serieboeken.Controls.Add(Me.OptBulkkeuze4)
        Me.Serieboeken.Controls.Add(Me.OptBulkkeuze3)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze2)
        Me.Serieboeken.Controls.Add(Me.OptBulkKeuze1)
        Me.Serieboeken.Location = New System.Drawing.Point(11, 545)
        Me.Serieboeken.Name = "Serieboeken"
        Me.Serieboeken.Size = New System.Drawing.Size(154, 143)
        Me.Serieboeken.TabIndex = 93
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
        'FraOpsl
        '
        Me.FraOpsl.Controls.Add(Me.CmdOpslagMap)
        Me.FraOpsl.Controls.Add(Me.lblOpslag)
        Me.FraOpsl.Location = New System.Drawing.Point(188, 126)
        Me.FraOpsl.Name = "FraOpsl"
        Me.FraOpsl.Size = New System.Drawing.Size(441, 57)
        Me.FraOpsl.TabIndex = 94
        Me.FraOpsl.TabStop = False
        Me.FraOpsl.Text = "OpslagMap"
        '
        'CmdOpslagMap
        '
        Me.CmdOpslagMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOpslagMap.Location = New System.Drawing.Point(391, 20)
        Me.CmdOpslagMap.Name = "CmdOpslagMap"
        Me.CmdOpslagMap.Size = New System.Drawing.Size(38, 23)
        Me.CmdOpslagMap.TabIndex = 1
        Me.CmdOpslagMap.Text = "\..."
        Me.CmdOpslagMap.UseVisualStyleBackColor = True
        '
        'lblOpslag
        '
        Me.lblOpslag.AutoSize = True
        Me.lblOpslag.Location = New System.Drawing.Point(14, 23)
        Me.lblOpslag.Name = "lblOpslag"
        Me.lblOpslag.Size = New System.Drawing.Size(39, 13)
        Me.lblOpslag.TabIndex = 0
        Me.lblOpslag.Text = "Label1"
        '
        'lblLog
        '
        Me.lblLog.AutoSize = True
        Me.lblLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLog.Location = New System.Drawing.Point(192, 193)
        Me.lblLog.Name = "lblLog"
        Me.lblLog.Size = New System.Drawing.Size(28, 13)
        Me.lblLog.TabIndex = 95
        Me.lblLog.Text = "Log"
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(190, 214)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(438, 446)
        Me.LL.TabIndex = 96
        '
        'PB1
        '
        Me.PB1.Location = New System.Drawing.Point(191, 670)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(438, 18)
        Me.PB1.TabIndex = 97
        '
        'cmdScrippie
        '
        Me.cmdScrippie.BackColor = System.Drawing.SystemColors.Control
        Me.cmdScrippie.Location = New System.Drawing.Point(656, 155)
        Me.cmdScrippie.Name = "cmdScrippie"
        Me.cmdScrippie.Size = New System.Drawing.Size(95, 23)
        Me.cmdScrippie.TabIndex = 98
        Me.cmdScrippie.Text = "S&cripts"
        Me.cmdScrippie.UseVisualStyleBackColor = True
        '
        'cmdTerug
        '
        Me.cmdTerug.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTerug.Location = New System.Drawing.Point(656, 216)
        Me.cmdTerug.Name = "cmdTerug"
        Me.cmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.cmdTerug.TabIndex = 99
        Me.cmdTerug.Text = "&Terug"
        Me.cmdTerug.UseVisualStyleBackColor = True
        '
        'cmdEinde
        '
        Me.cmdEinde.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEinde.Location = New System.Drawing.Point(656, 245)
        Me.cmdEinde.Name = "cmdEinde"
        Me.cmdEinde.Size = New System.Drawing.Size(95, 23)
        Me.cmdEinde.TabIndex = 100
        Me.cmdEinde.Text = "&Einde"
        Me.cmdEinde.UseVisualStyleBackColor = True
        '
        'cmdKlembord
        '
        Me.cmdKlembord.BackColor = System.Drawing.SystemColors.Control
        Me.cmdKlembord.Location = New System.Drawing.Point(656, 185)
        Me.cmdKlembord.Name = "cmdKlembord"
        Me.cmdKlembord.Size = New System.Drawing.Size(95, 23)
        Me.cmdKlembord.TabIndex = 101
        Me.cmdKlembord.Text = "&Kopieer Log"
        Me.cmdKlembord.UseVisualStyleBackColor = True
        Me.cmdKlembord.Visible = False
        '
        'ChkNulEuri
        '
        Me.ChkNulEuri.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNulEuri.Location = New System.Drawing.Point(14, 495)
        Me.ChkNulEuri.Name = "ChkNulEuri"
        Me.ChkNulEuri.Size = New System.Drawing.Size(153, 16)
        Me.ChkNulEuri.TabIndex = 102
        Me.ChkNulEuri.Text = "Nul of negatief niet mailen"
        Me.ChkNulEuri.UseVisualStyleBackColor = True
        '
        'chkVersleutel
        '
        Me.chkVersleutel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVersleutel.Location = New System.Drawing.Point(14, 517)
        Me.chkVersleutel.Name = "chkVersleutel"
        Me.chkVersleutel.Size = New System.Drawing.Size(153, 16)
        Me.chkVersleutel.TabIndex = 103
        Me.chkVersleutel.Text = "Versleutelen voor LIS"
        Me.chkVersleutel.UseVisualStyleBackColor = True
        '
        'FrmLaSerie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(762, 695)
        Me.Controls.Add(Me.chkVersleutel)
        Me.Controls.Add(Me.ChkNulEuri)
        Me.Controls.Add(Me.cmdKlembord)
        Me.Controls.Add(Me.cmdEinde)
        Me.Controls.Add(Me.cmdTerug)
        Me.Controls.Add(Me.cmdScrippie)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.lblLog)
        Me.Controls.Add(Me.FraOpsl)
        Me.Controls.Add(Me.Serieboeken)
        Me.Controls.Add(Me.chkMaillijst)
        Me.Controls.Add(Me.lstTV)
        Me.Controls.Add(Me.lblTijdv)
        Me.Controls.Add(Me.FraTVserie)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.la2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmLaSerie"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonaangifte in serie"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FraTVserie.ResumeLayout(False)
        Me.Serieboeken.ResumeLayout(False)
        Me.FraOpsl.ResumeLayout(False)
        Me.FraOpsl.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents la2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FraTVserie As System.Windows.Forms.GroupBox
    Friend WithEvents OptKalder3 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKalder2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKalder1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKalder0 As System.Windows.Forms.RadioButton
    Friend WithEvents lblTijdv As System.Windows.Forms.Label
    Friend WithEvents lstTV As System.Windows.Forms.ListBox
    Friend WithEvents chkMaillijst As System.Windows.Forms.CheckBox
    Friend WithEvents Serieboeken As System.Windows.Forms.GroupBox
    Friend WithEvents OptBulkKeuze5 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkkeuze4 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkkeuze3 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptBulkKeuze1 As System.Windows.Forms.RadioButton
    Friend WithEvents FraOpsl As System.Windows.Forms.GroupBox
    Friend WithEvents CmdOpslagMap As System.Windows.Forms.Button
    Friend WithEvents lblOpslag As System.Windows.Forms.Label
    Friend WithEvents lblLog As System.Windows.Forms.Label
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents PB1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdScrippie As System.Windows.Forms.Button
    Friend WithEvents cmdTerug As System.Windows.Forms.Button
    Friend WithEvents cmdEinde As System.Windows.Forms.Button
    Friend WithEvents cmdKlembord As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ChkNulEuri As CheckBox
    Friend WithEvents chkVersleutel As CheckBox
End Class
