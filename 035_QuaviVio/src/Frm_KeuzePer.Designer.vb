<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_KeuzePer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_KeuzePer))
        Me.lblPicKop = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnl_Tijdvak = New System.Windows.Forms.Panel()
        Me.DtpDdTm = New System.Windows.Forms.DateTimePicker()
        Me.DtpDdVan = New System.Windows.Forms.DateTimePicker()
        Me.MebDdTm = New System.Windows.Forms.MaskedTextBox()
        Me.MebDdVan = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_TijdvakTM = New System.Windows.Forms.Label()
        Me.lbl_TijdvakVan = New System.Windows.Forms.Label()
        Me.pnl_Periode = New System.Windows.Forms.Panel()
        Me.GPerTM = New SelnoDor.SelnoDorNumberBox()
        Me.GPerVan = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_PeriodeTM = New System.Windows.Forms.Label()
        Me.lbl_PeriodeVan = New System.Windows.Forms.Label()
        Me.rdb_TijdVak = New System.Windows.Forms.RadioButton()
        Me.rdb_Periode = New System.Windows.Forms.RadioButton()
        Me.CmdGo = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.ChkHeleJaar = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Tijdvak.SuspendLayout()
        Me.pnl_Periode.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPicKop
        '
        Me.lblPicKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPicKop.Location = New System.Drawing.Point(12, 9)
        Me.lblPicKop.Name = "lblPicKop"
        Me.lblPicKop.Size = New System.Drawing.Size(436, 77)
        Me.lblPicKop.TabIndex = 0
        Me.lblPicKop.Text = "Elke keer als u een PAWW-aangifte wenst worden alle gemaakte boekingen opnieuw do" & _
    "orgelopen en opgeteld. Er is geen historie van aangiften. Als u kiest voor1 peri" & _
    "ode dan kunt u ook een SEPA maken. "
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(486, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 72
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(594, 95)
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'pnl_Tijdvak
        '
        Me.pnl_Tijdvak.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Tijdvak.Controls.Add(Me.DtpDdTm)
        Me.pnl_Tijdvak.Controls.Add(Me.DtpDdVan)
        Me.pnl_Tijdvak.Controls.Add(Me.MebDdTm)
        Me.pnl_Tijdvak.Controls.Add(Me.MebDdVan)
        Me.pnl_Tijdvak.Controls.Add(Me.lbl_TijdvakTM)
        Me.pnl_Tijdvak.Controls.Add(Me.lbl_TijdvakVan)
        Me.pnl_Tijdvak.Location = New System.Drawing.Point(30, 243)
        Me.pnl_Tijdvak.Name = "pnl_Tijdvak"
        Me.pnl_Tijdvak.Size = New System.Drawing.Size(291, 68)
        Me.pnl_Tijdvak.TabIndex = 78
        '
        'DtpDdTm
        '
        Me.DtpDdTm.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpDdTm.Location = New System.Drawing.Point(206, 35)
        Me.DtpDdTm.Name = "DtpDdTm"
        Me.DtpDdTm.Size = New System.Drawing.Size(18, 20)
        Me.DtpDdTm.TabIndex = 102
        '
        'DtpDdVan
        '
        Me.DtpDdVan.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpDdVan.Location = New System.Drawing.Point(206, 10)
        Me.DtpDdVan.Name = "DtpDdVan"
        Me.DtpDdVan.Size = New System.Drawing.Size(18, 20)
        Me.DtpDdVan.TabIndex = 101
        '
        'MebDdTm
        '
        Me.MebDdTm.Location = New System.Drawing.Point(230, 35)
        Me.MebDdTm.Mask = "##/##"
        Me.MebDdTm.Name = "MebDdTm"
        Me.MebDdTm.Size = New System.Drawing.Size(40, 20)
        Me.MebDdTm.TabIndex = 87
        '
        'MebDdVan
        '
        Me.MebDdVan.Location = New System.Drawing.Point(230, 10)
        Me.MebDdVan.Mask = "##/##"
        Me.MebDdVan.Name = "MebDdVan"
        Me.MebDdVan.Size = New System.Drawing.Size(40, 20)
        Me.MebDdVan.TabIndex = 86
        '
        'lbl_TijdvakTM
        '
        Me.lbl_TijdvakTM.AutoSize = True
        Me.lbl_TijdvakTM.Location = New System.Drawing.Point(18, 38)
        Me.lbl_TijdvakTM.Name = "lbl_TijdvakTM"
        Me.lbl_TijdvakTM.Size = New System.Drawing.Size(99, 13)
        Me.lbl_TijdvakTM.TabIndex = 3
        Me.lbl_TijdvakTM.Text = "Datum t/m (dd/mm)"
        '
        'lbl_TijdvakVan
        '
        Me.lbl_TijdvakVan.AutoSize = True
        Me.lbl_TijdvakVan.Location = New System.Drawing.Point(18, 13)
        Me.lbl_TijdvakVan.Name = "lbl_TijdvakVan"
        Me.lbl_TijdvakVan.Size = New System.Drawing.Size(101, 13)
        Me.lbl_TijdvakVan.TabIndex = 2
        Me.lbl_TijdvakVan.Text = "Datum van (dd/mm)"
        '
        'pnl_Periode
        '
        Me.pnl_Periode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Periode.Controls.Add(Me.GPerTM)
        Me.pnl_Periode.Controls.Add(Me.GPerVan)
        Me.pnl_Periode.Controls.Add(Me.lbl_PeriodeTM)
        Me.pnl_Periode.Controls.Add(Me.lbl_PeriodeVan)
        Me.pnl_Periode.Location = New System.Drawing.Point(30, 137)
        Me.pnl_Periode.Name = "pnl_Periode"
        Me.pnl_Periode.Size = New System.Drawing.Size(291, 62)
        Me.pnl_Periode.TabIndex = 77
        '
        'GPerTM
        '
        Me.GPerTM.AantalDecimalen = 0
        Me.GPerTM.AllowMinSign = False
        Me.GPerTM.AutoFill = False
        Me.GPerTM.Currency = False
        Me.GPerTM.Location = New System.Drawing.Point(216, 30)
        Me.GPerTM.MaxLength = 10
        Me.GPerTM.Name = "GPerTM"
        Me.GPerTM.Percentage = False
        Me.GPerTM.SelectAllOnFocus = True
        Me.GPerTM.Size = New System.Drawing.Size(54, 20)
        Me.GPerTM.TabIndex = 1
        Me.GPerTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPerTM.VerplichtNegatief = False
        '
        'GPerVan
        '
        Me.GPerVan.AantalDecimalen = 0
        Me.GPerVan.AllowMinSign = False
        Me.GPerVan.AutoFill = False
        Me.GPerVan.Currency = False
        Me.GPerVan.Location = New System.Drawing.Point(216, 7)
        Me.GPerVan.MaxLength = 10
        Me.GPerVan.Name = "GPerVan"
        Me.GPerVan.Percentage = False
        Me.GPerVan.SelectAllOnFocus = True
        Me.GPerVan.Size = New System.Drawing.Size(54, 20)
        Me.GPerVan.TabIndex = 0
        Me.GPerVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPerVan.VerplichtNegatief = False
        '
        'lbl_PeriodeTM
        '
        Me.lbl_PeriodeTM.AutoSize = True
        Me.lbl_PeriodeTM.Location = New System.Drawing.Point(18, 33)
        Me.lbl_PeriodeTM.Name = "lbl_PeriodeTM"
        Me.lbl_PeriodeTM.Size = New System.Drawing.Size(62, 13)
        Me.lbl_PeriodeTM.TabIndex = 3
        Me.lbl_PeriodeTM.Text = "Periode t/m"
        '
        'lbl_PeriodeVan
        '
        Me.lbl_PeriodeVan.AutoSize = True
        Me.lbl_PeriodeVan.Location = New System.Drawing.Point(18, 8)
        Me.lbl_PeriodeVan.Name = "lbl_PeriodeVan"
        Me.lbl_PeriodeVan.Size = New System.Drawing.Size(64, 13)
        Me.lbl_PeriodeVan.TabIndex = 2
        Me.lbl_PeriodeVan.Text = "Periode van"
        '
        'rdb_TijdVak
        '
        Me.rdb_TijdVak.AutoSize = True
        Me.rdb_TijdVak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_TijdVak.Location = New System.Drawing.Point(29, 220)
        Me.rdb_TijdVak.Name = "rdb_TijdVak"
        Me.rdb_TijdVak.Size = New System.Drawing.Size(67, 17)
        Me.rdb_TijdVak.TabIndex = 75
        Me.rdb_TijdVak.Text = "Tijdvak"
        Me.rdb_TijdVak.UseVisualStyleBackColor = True
        '
        'rdb_Periode
        '
        Me.rdb_Periode.AutoSize = True
        Me.rdb_Periode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Periode.Location = New System.Drawing.Point(29, 116)
        Me.rdb_Periode.Name = "rdb_Periode"
        Me.rdb_Periode.Size = New System.Drawing.Size(68, 17)
        Me.rdb_Periode.TabIndex = 74
        Me.rdb_Periode.Text = "Periode"
        Me.rdb_Periode.UseVisualStyleBackColor = True
        '
        'CmdGo
        '
        Me.CmdGo.Location = New System.Drawing.Point(485, 117)
        Me.CmdGo.Name = "CmdGo"
        Me.CmdGo.Size = New System.Drawing.Size(95, 23)
        Me.CmdGo.TabIndex = 80
        Me.CmdGo.Text = "OK"
        Me.CmdGo.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(485, 176)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 81
        Me.CmdExit.Text = "Einde"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdTerug
        '
        Me.CmdTerug.Location = New System.Drawing.Point(485, 146)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 83
        Me.CmdTerug.Text = "Terug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'ChkHeleJaar
        '
        Me.ChkHeleJaar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkHeleJaar.Location = New System.Drawing.Point(30, 344)
        Me.ChkHeleJaar.Name = "ChkHeleJaar"
        Me.ChkHeleJaar.Size = New System.Drawing.Size(291, 17)
        Me.ChkHeleJaar.TabIndex = 86
        Me.ChkHeleJaar.Text = "Hele jaar in 1 regel (bedrag)"
        Me.ChkHeleJaar.UseVisualStyleBackColor = True
        '
        'Frm_KeuzePer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 395)
        Me.Controls.Add(Me.ChkHeleJaar)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdGo)
        Me.Controls.Add(Me.pnl_Tijdvak)
        Me.Controls.Add(Me.pnl_Periode)
        Me.Controls.Add(Me.rdb_TijdVak)
        Me.Controls.Add(Me.rdb_Periode)
        Me.Controls.Add(Me.lblPicKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_KeuzePer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Printen PAWW aangifte"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Tijdvak.ResumeLayout(False)
        Me.pnl_Tijdvak.PerformLayout()
        Me.pnl_Periode.ResumeLayout(False)
        Me.pnl_Periode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPicKop As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_Tijdvak As System.Windows.Forms.Panel
    Friend WithEvents lbl_TijdvakTM As System.Windows.Forms.Label
    Friend WithEvents lbl_TijdvakVan As System.Windows.Forms.Label
    Friend WithEvents pnl_Periode As System.Windows.Forms.Panel
    Friend WithEvents lbl_PeriodeTM As System.Windows.Forms.Label
    Friend WithEvents lbl_PeriodeVan As System.Windows.Forms.Label
    Friend WithEvents rdb_TijdVak As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Periode As System.Windows.Forms.RadioButton
    Friend WithEvents CmdGo As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents GPerTM As SelnoDor.SelnoDorNumberBox
    Friend WithEvents GPerVan As SelnoDor.SelnoDorNumberBox
    Friend WithEvents MebDdTm As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MebDdVan As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ChkHeleJaar As System.Windows.Forms.CheckBox
    Friend WithEvents DtpDdTm As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpDdVan As System.Windows.Forms.DateTimePicker
End Class
