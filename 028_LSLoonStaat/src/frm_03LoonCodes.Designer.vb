<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03LoonCodes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_03LoonCodes))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_LoonCodes = New System.Windows.Forms.Label()
        Me.lst_LoonCodes = New System.Windows.Forms.ListBox()
        Me.lst_LoonCodesGeselecteerd = New System.Windows.Forms.ListBox()
        Me.lbl_LoonCodesGeselecteerd = New System.Windows.Forms.Label()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Ort = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_VoegToe = New System.Windows.Forms.Button()
        Me.cmd_Verwijder = New System.Windows.Forms.Button()
        Me.cmd_VerwijderAll = New System.Windows.Forms.Button()
        Me.chkInclAant = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(5, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(694, 99)
        Me.Panel1.TabIndex = 63
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(10, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FormTitle.TabIndex = 25
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(573, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lbl_LoonCodes
        '
        Me.lbl_LoonCodes.AutoSize = True
        Me.lbl_LoonCodes.Location = New System.Drawing.Point(15, 130)
        Me.lbl_LoonCodes.Name = "lbl_LoonCodes"
        Me.lbl_LoonCodes.Size = New System.Drawing.Size(160, 13)
        Me.lbl_LoonCodes.TabIndex = 64
        Me.lbl_LoonCodes.Text = "Looncodes van deze werkgever"
        '
        'lst_LoonCodes
        '
        Me.lst_LoonCodes.FormattingEnabled = True
        Me.lst_LoonCodes.Location = New System.Drawing.Point(18, 147)
        Me.lst_LoonCodes.Name = "lst_LoonCodes"
        Me.lst_LoonCodes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_LoonCodes.Size = New System.Drawing.Size(195, 290)
        Me.lst_LoonCodes.TabIndex = 65
        '
        'lst_LoonCodesGeselecteerd
        '
        Me.lst_LoonCodesGeselecteerd.FormattingEnabled = True
        Me.lst_LoonCodesGeselecteerd.Location = New System.Drawing.Point(318, 147)
        Me.lst_LoonCodesGeselecteerd.Name = "lst_LoonCodesGeselecteerd"
        Me.lst_LoonCodesGeselecteerd.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_LoonCodesGeselecteerd.Size = New System.Drawing.Size(195, 290)
        Me.lst_LoonCodesGeselecteerd.TabIndex = 67
        '
        'lbl_LoonCodesGeselecteerd
        '
        Me.lbl_LoonCodesGeselecteerd.AutoSize = True
        Me.lbl_LoonCodesGeselecteerd.Location = New System.Drawing.Point(315, 130)
        Me.lbl_LoonCodesGeselecteerd.Name = "lbl_LoonCodesGeselecteerd"
        Me.lbl_LoonCodesGeselecteerd.Size = New System.Drawing.Size(128, 13)
        Me.lbl_LoonCodesGeselecteerd.TabIndex = 66
        Me.lbl_LoonCodesGeselecteerd.Text = "Geselecteerde looncodes"
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(578, 130)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 0
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'cmd_Ort
        '
        Me.cmd_Ort.Location = New System.Drawing.Point(578, 159)
        Me.cmd_Ort.Name = "cmd_Ort"
        Me.cmd_Ort.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ort.TabIndex = 69
        Me.cmd_Ort.Text = "O&RT"
        Me.cmd_Ort.UseVisualStyleBackColor = True
        Me.cmd_Ort.Visible = False
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(578, 188)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 70
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(578, 217)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 71
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_VoegToe
        '
        Me.cmd_VoegToe.Enabled = False
        Me.cmd_VoegToe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_VoegToe.Location = New System.Drawing.Point(251, 147)
        Me.cmd_VoegToe.Name = "cmd_VoegToe"
        Me.cmd_VoegToe.Size = New System.Drawing.Size(35, 35)
        Me.cmd_VoegToe.TabIndex = 72
        Me.cmd_VoegToe.Text = ">"
        Me.cmd_VoegToe.UseVisualStyleBackColor = True
        '
        'cmd_Verwijder
        '
        Me.cmd_Verwijder.Enabled = False
        Me.cmd_Verwijder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Verwijder.Location = New System.Drawing.Point(251, 188)
        Me.cmd_Verwijder.Name = "cmd_Verwijder"
        Me.cmd_Verwijder.Size = New System.Drawing.Size(35, 35)
        Me.cmd_Verwijder.TabIndex = 73
        Me.cmd_Verwijder.Text = "<"
        Me.cmd_Verwijder.UseVisualStyleBackColor = True
        '
        'cmd_VerwijderAll
        '
        Me.cmd_VerwijderAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_VerwijderAll.Location = New System.Drawing.Point(251, 229)
        Me.cmd_VerwijderAll.Name = "cmd_VerwijderAll"
        Me.cmd_VerwijderAll.Size = New System.Drawing.Size(35, 35)
        Me.cmd_VerwijderAll.TabIndex = 74
        Me.cmd_VerwijderAll.Text = "<<"
        Me.cmd_VerwijderAll.UseVisualStyleBackColor = True
        '
        'chkInclAant
        '
        Me.chkInclAant.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInclAant.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInclAant.Location = New System.Drawing.Point(556, 420)
        Me.chkInclAant.Name = "chkInclAant"
        Me.chkInclAant.Size = New System.Drawing.Size(117, 17)
        Me.chkInclAant.TabIndex = 85
        Me.chkInclAant.Text = "Inclusief aantallen"
        Me.chkInclAant.UseVisualStyleBackColor = True
        Me.chkInclAant.Visible = False
        '
        'frm_03LoonCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(702, 460)
        Me.Controls.Add(Me.chkInclAant)
        Me.Controls.Add(Me.cmd_VerwijderAll)
        Me.Controls.Add(Me.cmd_Verwijder)
        Me.Controls.Add(Me.cmd_VoegToe)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Ort)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.lst_LoonCodesGeselecteerd)
        Me.Controls.Add(Me.lbl_LoonCodesGeselecteerd)
        Me.Controls.Add(Me.lst_LoonCodes)
        Me.Controls.Add(Me.lbl_LoonCodes)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_03LoonCodes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Looncodes"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_LoonCodes As System.Windows.Forms.Label
    Friend WithEvents lst_LoonCodes As System.Windows.Forms.ListBox
    Friend WithEvents lst_LoonCodesGeselecteerd As System.Windows.Forms.ListBox
    Friend WithEvents lbl_LoonCodesGeselecteerd As System.Windows.Forms.Label
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_Ort As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_VoegToe As System.Windows.Forms.Button
    Friend WithEvents cmd_Verwijder As System.Windows.Forms.Button
    Friend WithEvents cmd_VerwijderAll As System.Windows.Forms.Button
    Friend WithEvents chkInclAant As System.Windows.Forms.CheckBox
End Class
