<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm2Param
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm2Param))
        Me.Cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lblPerNr = New System.Windows.Forms.Label()
        Me.GPeriode = New SelnoDor.SelnoDorNumberBox()
        Me.lblPDoud = New System.Windows.Forms.Label()
        Me.lblPDnieuw = New System.Windows.Forms.Label()
        Me.PDoud = New SelnoDor.SelnoDorDateBox()
        Me.PDnieuw = New SelnoDor.SelnoDorDateBox()
        Me.chk_Begindatum = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cmd_Vorige
        '
        Me.Cmd_Vorige.Location = New System.Drawing.Point(364, 371)
        Me.Cmd_Vorige.Name = "Cmd_Vorige"
        Me.Cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.Cmd_Vorige.TabIndex = 59
        Me.Cmd_Vorige.Text = "< Vorig&e"
        Me.Cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(263, 371)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 58
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(465, 371)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 55
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(19, 371)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 57
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(7, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(454, 74)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(-2, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 99)
        Me.Panel1.TabIndex = 56
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lblPerNr
        '
        Me.lblPerNr.Location = New System.Drawing.Point(55, 159)
        Me.lblPerNr.Name = "lblPerNr"
        Me.lblPerNr.Size = New System.Drawing.Size(278, 20)
        Me.lblPerNr.TabIndex = 60
        Me.lblPerNr.Text = "PeriodeNummer"
        '
        'GPeriode
        '
        Me.GPeriode.AantalDecimalen = 0
        Me.GPeriode.AllowMinSign = False
        Me.GPeriode.AutoFill = False
        Me.GPeriode.Currency = False
        Me.GPeriode.Location = New System.Drawing.Point(364, 156)
        Me.GPeriode.MaxLength = 10
        Me.GPeriode.Name = "GPeriode"
        Me.GPeriode.Percentage = False
        Me.GPeriode.SelectAllOnFocus = True
        Me.GPeriode.Size = New System.Drawing.Size(85, 20)
        Me.GPeriode.TabIndex = 61
        Me.GPeriode.TextAlign = HorizontalAlignment.Right
        Me.GPeriode.VerplichtNegatief = False
        '
        'lblPDoud
        '
        Me.lblPDoud.Location = New System.Drawing.Point(55, 213)
        Me.lblPDoud.Name = "lblPDoud"
        Me.lblPDoud.Size = New System.Drawing.Size(278, 20)
        Me.lblPDoud.TabIndex = 62
        Me.lblPDoud.Text = "Oude (verkeerde) PeriodeDatum"
        '
        'lblPDnieuw
        '
        Me.lblPDnieuw.Location = New System.Drawing.Point(55, 244)
        Me.lblPDnieuw.Name = "lblPDnieuw"
        Me.lblPDnieuw.Size = New System.Drawing.Size(278, 20)
        Me.lblPDnieuw.TabIndex = 63
        Me.lblPDnieuw.Text = "Nieuwe PeriodeDatum"
        '
        'PDoud
        '
        Me.PDoud.AllowZeros = True
        Me.PDoud.Location = New System.Drawing.Point(364, 210)
        Me.PDoud.Mask = "00/00/0000"
        Me.PDoud.Name = "PDoud"
        Me.PDoud.SelectAllOnFocus = True
        Me.PDoud.Size = New System.Drawing.Size(85, 20)
        Me.PDoud.TabIndex = 64
        Me.PDoud.TextAlign = HorizontalAlignment.Right
        '
        'PDnieuw
        '
        Me.PDnieuw.AllowZeros = True
        Me.PDnieuw.Location = New System.Drawing.Point(364, 241)
        Me.PDnieuw.Mask = "00/00/0000"
        Me.PDnieuw.Name = "PDnieuw"
        Me.PDnieuw.SelectAllOnFocus = True
        Me.PDnieuw.Size = New System.Drawing.Size(85, 20)
        Me.PDnieuw.TabIndex = 65
        Me.PDnieuw.TextAlign = HorizontalAlignment.Right
        '
        'chk_Begindatum
        '
        Me.chk_Begindatum.AutoSize = True
        Me.chk_Begindatum.Location = New System.Drawing.Point(58, 288)
        Me.chk_Begindatum.Name = "chk_Begindatum"
        Me.chk_Begindatum.Size = New System.Drawing.Size(168, 17)
        Me.chk_Begindatum.TabIndex = 67
        Me.chk_Begindatum.Text = "BeginDatum ipv periodedatum"
        Me.chk_Begindatum.UseVisualStyleBackColor = True
        Me.chk_Begindatum.Visible = False
        '
        'Frm2Param
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 408)
        Me.Controls.Add(Me.chk_Begindatum)
        Me.Controls.Add(Me.PDnieuw)
        Me.Controls.Add(Me.PDoud)
        Me.Controls.Add(Me.lblPDnieuw)
        Me.Controls.Add(Me.lblPDoud)
        Me.Controls.Add(Me.GPeriode)
        Me.Controls.Add(Me.lblPerNr)
        Me.Controls.Add(Me.Cmd_Vorige)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm2Param"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wijzigen Periodedatum"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmd_Vorige As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Volgende As System.Windows.Forms.Button
    Friend WithEvents cmd_Help As System.Windows.Forms.Button
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblPerNr As Label
    Friend WithEvents GPeriode As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lblPDoud As Label
    Friend WithEvents lblPDnieuw As Label
    Friend WithEvents PDoud As SelnoDor.SelnoDorDateBox
    Friend WithEvents PDnieuw As SelnoDor.SelnoDorDateBox
    Friend WithEvents chk_Begindatum As CheckBox
End Class
