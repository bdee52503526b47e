<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_042ControleWerkNemers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_042ControleWerkNemers))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Vorige = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Volgende = New System.Windows.Forms.Button()
        Me.cmd_Help = New System.Windows.Forms.Button()
        Me.lst_BestaandeWerknemers = New System.Windows.Forms.ListBox()
        Me.lbl_BestaandeWerknemers = New System.Windows.Forms.Label()
        Me.lbl_Aanwijzing = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lgs_WerkNemerNummer = New SelnoDor.SelnoDorNumberBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 99)
        Me.Panel1.TabIndex = 34
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(153, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "frm_042ControleerWerknemers"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = Global.LS_ImpAdm.My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(468, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Vorige
        '
        Me.cmd_Vorige.Location = New System.Drawing.Point(366, 331)
        Me.cmd_Vorige.Name = "cmd_Vorige"
        Me.cmd_Vorige.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Vorige.TabIndex = 45
        Me.cmd_Vorige.Text = "< V&orige"
        Me.cmd_Vorige.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(265, 331)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 44
        Me.cmd_Einde.Text = "&Annuleer"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Volgende
        '
        Me.cmd_Volgende.Location = New System.Drawing.Point(467, 331)
        Me.cmd_Volgende.Name = "cmd_Volgende"
        Me.cmd_Volgende.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Volgende.TabIndex = 0
        Me.cmd_Volgende.Text = "&Volgende >"
        Me.cmd_Volgende.UseVisualStyleBackColor = True
        '
        'cmd_Help
        '
        Me.cmd_Help.Location = New System.Drawing.Point(10, 331)
        Me.cmd_Help.Name = "cmd_Help"
        Me.cmd_Help.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Help.TabIndex = 43
        Me.cmd_Help.Text = "&Help"
        Me.cmd_Help.UseVisualStyleBackColor = True
        '
        'lst_BestaandeWerknemers
        '
        Me.lst_BestaandeWerknemers.Enabled = False
        Me.lst_BestaandeWerknemers.FormattingEnabled = True
        Me.lst_BestaandeWerknemers.Location = New System.Drawing.Point(10, 124)
        Me.lst_BestaandeWerknemers.Name = "lst_BestaandeWerknemers"
        Me.lst_BestaandeWerknemers.Size = New System.Drawing.Size(222, 160)
        Me.lst_BestaandeWerknemers.TabIndex = 46
        '
        'lbl_BestaandeWerknemers
        '
        Me.lbl_BestaandeWerknemers.AutoSize = True
        Me.lbl_BestaandeWerknemers.Location = New System.Drawing.Point(10, 108)
        Me.lbl_BestaandeWerknemers.Name = "lbl_BestaandeWerknemers"
        Me.lbl_BestaandeWerknemers.Size = New System.Drawing.Size(118, 13)
        Me.lbl_BestaandeWerknemers.TabIndex = 47
        Me.lbl_BestaandeWerknemers.Text = "Bestaande werknemers"
        '
        'lbl_Aanwijzing
        '
        Me.lbl_Aanwijzing.AutoSize = True
        Me.lbl_Aanwijzing.Location = New System.Drawing.Point(265, 124)
        Me.lbl_Aanwijzing.Name = "lbl_Aanwijzing"
        Me.lbl_Aanwijzing.Size = New System.Drawing.Size(289, 26)
        Me.lbl_Aanwijzing.TabIndex = 48
        Me.lbl_Aanwijzing.Text = "Het door u gekozen werknemernummer bestaat al in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "he" &
    "t nieuwe jaar. U kunt hieronder een nieuw nummer geven"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(265, 171)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Het nieuwe nummer voor deze wn wordt:"
        '
        'lgs_WerkNemerNummer
        '
        Me.lgs_WerkNemerNummer.AantalDecimalen = 0
        Me.lgs_WerkNemerNummer.AllowMinSign = False
        Me.lgs_WerkNemerNummer.AutoFill = True
        Me.lgs_WerkNemerNummer.Currency = False
        Me.lgs_WerkNemerNummer.Location = New System.Drawing.Point(472, 168)
        Me.lgs_WerkNemerNummer.MaxLength = 4
        Me.lgs_WerkNemerNummer.Name = "lgs_WerkNemerNummer"
        Me.lgs_WerkNemerNummer.Percentage = False
        Me.lgs_WerkNemerNummer.SelectAllOnFocus = True
        Me.lgs_WerkNemerNummer.Size = New System.Drawing.Size(48, 20)
        Me.lgs_WerkNemerNummer.TabIndex = 1
        Me.lgs_WerkNemerNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_WerkNemerNummer.VerplichtNegatief = False
        '
        'frm_042ControleWerkNemers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 368)
        Me.Controls.Add(Me.lgs_WerkNemerNummer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl_Aanwijzing)
        Me.Controls.Add(Me.lbl_BestaandeWerknemers)
        Me.Controls.Add(Me.lst_BestaandeWerknemers)
        Me.Controls.Add(Me.cmd_Vorige)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Volgende)
        Me.Controls.Add(Me.cmd_Help)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_042ControleWerkNemers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle WerkNemers"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Vorige As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents cmd_Volgende As Button
    Friend WithEvents cmd_Help As Button
    Friend WithEvents lst_BestaandeWerknemers As ListBox
    Friend WithEvents lbl_BestaandeWerknemers As Label
    Friend WithEvents lbl_Aanwijzing As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lgs_WerkNemerNummer As SelnoDor.SelnoDorNumberBox
End Class
