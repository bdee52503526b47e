<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm4Periode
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm4Periode))
    Me.Cmd_Vorige = New System.Windows.Forms.Button()
    Me.cmd_Einde = New System.Windows.Forms.Button()
    Me.cmd_Volgende = New System.Windows.Forms.Button()
    Me.cmd_Help = New System.Windows.Forms.Button()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.pcb_Logo = New System.Windows.Forms.PictureBox()
    Me.lbl_FormTitle = New System.Windows.Forms.Label()
    Me.LblDatVan = New System.Windows.Forms.Label()
    Me.GPerTm = New System.Windows.Forms.TextBox()
    Me.OptKeuze0 = New System.Windows.Forms.RadioButton()
    Me.GPerVan = New System.Windows.Forms.TextBox()
    Me.MebDdTm = New System.Windows.Forms.MaskedTextBox()
    Me.LblPtm = New System.Windows.Forms.Label()
    Me.LblDatTm = New System.Windows.Forms.Label()
    Me.MebDdVan = New System.Windows.Forms.MaskedTextBox()
    Me.LblPvan = New System.Windows.Forms.Label()
    Me.OptKeuze1 = New System.Windows.Forms.RadioButton()
    Me.ChkAlles = New System.Windows.Forms.CheckBox()
    Me.Panel1.SuspendLayout()
    CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Cmd_Vorige
    '
    Me.Cmd_Vorige.Location = New System.Drawing.Point(365, 371)
    Me.Cmd_Vorige.Name = "Cmd_Vorige"
    Me.Cmd_Vorige.Size = New System.Drawing.Size(95, 23)
    Me.Cmd_Vorige.TabIndex = 74
    Me.Cmd_Vorige.Text = "< Vorig&e"
    Me.Cmd_Vorige.UseVisualStyleBackColor = True
    '
    'cmd_Einde
    '
    Me.cmd_Einde.Location = New System.Drawing.Point(264, 371)
    Me.cmd_Einde.Name = "cmd_Einde"
    Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
    Me.cmd_Einde.TabIndex = 73
    Me.cmd_Einde.Text = "&Annuleer"
    Me.cmd_Einde.UseVisualStyleBackColor = True
    '
    'cmd_Volgende
    '
    Me.cmd_Volgende.Location = New System.Drawing.Point(466, 371)
    Me.cmd_Volgende.Name = "cmd_Volgende"
    Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
    Me.cmd_Volgende.TabIndex = 70
    Me.cmd_Volgende.Text = "&Volgende >"
    Me.cmd_Volgende.UseVisualStyleBackColor = True
    '
    'cmd_Help
    '
    Me.cmd_Help.Location = New System.Drawing.Point(20, 371)
    Me.cmd_Help.Name = "cmd_Help"
    Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
    Me.cmd_Help.TabIndex = 72
    Me.cmd_Help.Text = "&Help"
    Me.cmd_Help.UseVisualStyleBackColor = True
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.White
    Me.Panel1.Controls.Add(Me.pcb_Logo)
    Me.Panel1.Controls.Add(Me.lbl_FormTitle)
    Me.Panel1.Location = New System.Drawing.Point(-1, 3)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(580, 99)
    Me.Panel1.TabIndex = 71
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
    'lbl_FormTitle
    '
    Me.lbl_FormTitle.Location = New System.Drawing.Point(7, 12)
    Me.lbl_FormTitle.Name = "lbl_FormTitle"
    Me.lbl_FormTitle.Size = New System.Drawing.Size(454, 74)
    Me.lbl_FormTitle.TabIndex = 25
    '
    'LblDatVan
    '
    Me.LblDatVan.AutoSize = True
    Me.LblDatVan.Location = New System.Drawing.Point(187, 215)
    Me.LblDatVan.Name = "LblDatVan"
    Me.LblDatVan.Size = New System.Drawing.Size(101, 13)
    Me.LblDatVan.TabIndex = 77
    Me.LblDatVan.Text = "Datum van (dd/mm)"
    '
    'GPerTm
    '
    Me.GPerTm.Location = New System.Drawing.Point(354, 175)
    Me.GPerTm.Name = "GPerTm"
    Me.GPerTm.Size = New System.Drawing.Size(55, 20)
    Me.GPerTm.TabIndex = 82
    Me.GPerTm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'OptKeuze0
    '
    Me.OptKeuze0.AutoSize = True
    Me.OptKeuze0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.OptKeuze0.Location = New System.Drawing.Point(34, 148)
    Me.OptKeuze0.Name = "OptKeuze0"
    Me.OptKeuze0.Size = New System.Drawing.Size(68, 17)
    Me.OptKeuze0.TabIndex = 84
    Me.OptKeuze0.Text = "Periode"
    Me.OptKeuze0.UseVisualStyleBackColor = True
    '
    'GPerVan
    '
    Me.GPerVan.Location = New System.Drawing.Point(354, 149)
    Me.GPerVan.Name = "GPerVan"
    Me.GPerVan.Size = New System.Drawing.Size(55, 20)
    Me.GPerVan.TabIndex = 81
    Me.GPerVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'MebDdTm
    '
    Me.MebDdTm.Location = New System.Drawing.Point(354, 237)
    Me.MebDdTm.Name = "MebDdTm"
    Me.MebDdTm.Size = New System.Drawing.Size(55, 20)
    Me.MebDdTm.TabIndex = 83
    Me.MebDdTm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'LblPtm
    '
    Me.LblPtm.AutoSize = True
    Me.LblPtm.Location = New System.Drawing.Point(187, 178)
    Me.LblPtm.Name = "LblPtm"
    Me.LblPtm.Size = New System.Drawing.Size(62, 13)
    Me.LblPtm.TabIndex = 79
    Me.LblPtm.Text = "Periode t/m"
    '
    'LblDatTm
    '
    Me.LblDatTm.AutoSize = True
    Me.LblDatTm.Location = New System.Drawing.Point(187, 240)
    Me.LblDatTm.Name = "LblDatTm"
    Me.LblDatTm.Size = New System.Drawing.Size(99, 13)
    Me.LblDatTm.TabIndex = 78
    Me.LblDatTm.Text = "Datum t/m (dd/mm)"
    '
    'MebDdVan
    '
    Me.MebDdVan.Location = New System.Drawing.Point(354, 210)
    Me.MebDdVan.Name = "MebDdVan"
    Me.MebDdVan.Size = New System.Drawing.Size(55, 20)
    Me.MebDdVan.TabIndex = 80
    Me.MebDdVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'LblPvan
    '
    Me.LblPvan.AutoSize = True
    Me.LblPvan.Location = New System.Drawing.Point(187, 152)
    Me.LblPvan.Name = "LblPvan"
    Me.LblPvan.Size = New System.Drawing.Size(64, 13)
    Me.LblPvan.TabIndex = 76
    Me.LblPvan.Text = "Periode van"
    '
    'OptKeuze1
    '
    Me.OptKeuze1.AutoSize = True
    Me.OptKeuze1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.OptKeuze1.Location = New System.Drawing.Point(35, 211)
    Me.OptKeuze1.Name = "OptKeuze1"
    Me.OptKeuze1.Size = New System.Drawing.Size(67, 17)
    Me.OptKeuze1.TabIndex = 85
    Me.OptKeuze1.Text = "Tijdvak"
    Me.OptKeuze1.UseVisualStyleBackColor = True
    '
    'ChkAlles
    '
    Me.ChkAlles.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ChkAlles.Checked = True
    Me.ChkAlles.CheckState = System.Windows.Forms.CheckState.Checked
    Me.ChkAlles.Location = New System.Drawing.Point(34, 117)
    Me.ChkAlles.Name = "ChkAlles"
    Me.ChkAlles.Size = New System.Drawing.Size(131, 22)
    Me.ChkAlles.TabIndex = 86
    Me.ChkAlles.Text = "Alle perioden"
    Me.ChkAlles.UseVisualStyleBackColor = True
    '
    'Frm4Periode
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(577, 408)
    Me.Controls.Add(Me.ChkAlles)
    Me.Controls.Add(Me.LblDatVan)
    Me.Controls.Add(Me.GPerTm)
    Me.Controls.Add(Me.OptKeuze0)
    Me.Controls.Add(Me.GPerVan)
    Me.Controls.Add(Me.MebDdTm)
    Me.Controls.Add(Me.LblPtm)
    Me.Controls.Add(Me.LblDatTm)
    Me.Controls.Add(Me.MebDdVan)
    Me.Controls.Add(Me.LblPvan)
    Me.Controls.Add(Me.OptKeuze1)
    Me.Controls.Add(Me.Cmd_Vorige)
    Me.Controls.Add(Me.cmd_Einde)
    Me.Controls.Add(Me.cmd_Volgende)
    Me.Controls.Add(Me.cmd_Help)
    Me.Controls.Add(Me.Panel1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Name = "Frm4Periode"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Corrigeren geboekte premies"
    Me.Panel1.ResumeLayout(False)
    CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Cmd_Vorige As System.Windows.Forms.Button
  Friend WithEvents cmd_Einde As System.Windows.Forms.Button
  Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
  Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
  Friend WithEvents cmd_Help As System.Windows.Forms.Button
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
  Friend WithEvents LblDatVan As System.Windows.Forms.Label
  Friend WithEvents GPerTm As System.Windows.Forms.TextBox
  Friend WithEvents OptKeuze0 As System.Windows.Forms.RadioButton
  Friend WithEvents GPerVan As System.Windows.Forms.TextBox
  Friend WithEvents MebDdTm As System.Windows.Forms.MaskedTextBox
  Friend WithEvents LblPtm As System.Windows.Forms.Label
  Friend WithEvents LblDatTm As System.Windows.Forms.Label
  Friend WithEvents MebDdVan As System.Windows.Forms.MaskedTextBox
  Friend WithEvents LblPvan As System.Windows.Forms.Label
  Friend WithEvents OptKeuze1 As System.Windows.Forms.RadioButton
  Friend WithEvents ChkAlles As System.Windows.Forms.CheckBox

End Class
