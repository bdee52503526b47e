<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Sleutel2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Sleutel2))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lbl_LicentieHouder = New System.Windows.Forms.Label()
        Me.txt_LicentieHouder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Sleutel = New System.Windows.Forms.MaskedTextBox()
        Me.lbl_Klein = New System.Windows.Forms.Label()
        Me.cbo_Lijst = New System.Windows.Forms.ComboBox()
        Me.cmd_Cancel = New System.Windows.Forms.Button()
        Me.cmd_Cancel2 = New System.Windows.Forms.Button()
        Me.cmd_DemoVersie = New System.Windows.Forms.Button()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_OkKlein = New System.Windows.Forms.Button()
        Me.LblSleutelInfo = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(713, 85)
        Me.Panel1.TabIndex = 27
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(440, 52)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(605, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'lbl_LicentieHouder
        '
        Me.lbl_LicentieHouder.AutoSize = True
        Me.lbl_LicentieHouder.Location = New System.Drawing.Point(21, 137)
        Me.lbl_LicentieHouder.Name = "lbl_LicentieHouder"
        Me.lbl_LicentieHouder.Size = New System.Drawing.Size(140, 13)
        Me.lbl_LicentieHouder.TabIndex = 29
        Me.lbl_LicentieHouder.Text = "Naam van de licentiehouder"
        '
        'txt_LicentieHouder
        '
        Me.txt_LicentieHouder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_LicentieHouder.Location = New System.Drawing.Point(167, 136)
        Me.txt_LicentieHouder.Name = "txt_LicentieHouder"
        Me.txt_LicentieHouder.Size = New System.Drawing.Size(302, 20)
        Me.txt_LicentieHouder.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 163)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Sleutel"
        '
        'txt_Sleutel
        '
        Me.txt_Sleutel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_Sleutel.Location = New System.Drawing.Point(167, 160)
        Me.txt_Sleutel.Mask = "AAAA-AAAA-AAAA-AAAA-AAAA"
        Me.txt_Sleutel.Name = "txt_Sleutel"
        Me.txt_Sleutel.Size = New System.Drawing.Size(143, 20)
        Me.txt_Sleutel.TabIndex = 31
        '
        'lbl_Klein
        '
        Me.lbl_Klein.Location = New System.Drawing.Point(21, 205)
        Me.lbl_Klein.Name = "lbl_Klein"
        Me.lbl_Klein.Size = New System.Drawing.Size(215, 66)
        Me.lbl_Klein.TabIndex = 33
        Me.lbl_Klein.Text = "Kies in de lijst uw administratie OF (als u de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "administratie nog mo" &
    "et maken) voer op de" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bovenste regel een nummer in (bijvoorbeeld " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "001" &
    ")."
        Me.lbl_Klein.Visible = False
        '
        'cbo_Lijst
        '
        Me.cbo_Lijst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cbo_Lijst.FormattingEnabled = True
        Me.cbo_Lijst.Location = New System.Drawing.Point(261, 205)
        Me.cbo_Lijst.Name = "cbo_Lijst"
        Me.cbo_Lijst.Size = New System.Drawing.Size(208, 98)
        Me.cbo_Lijst.TabIndex = 34
        Me.cbo_Lijst.Visible = False
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.Location = New System.Drawing.Point(607, 198)
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Cancel.TabIndex = 35
        Me.cmd_Cancel.Text = "&Cancel"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        '
        'cmd_Cancel2
        '
        Me.cmd_Cancel2.Location = New System.Drawing.Point(607, 198)
        Me.cmd_Cancel2.Name = "cmd_Cancel2"
        Me.cmd_Cancel2.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Cancel2.TabIndex = 35
        Me.cmd_Cancel2.Text = "&Cancel"
        Me.cmd_Cancel2.UseVisualStyleBackColor = True
        Me.cmd_Cancel2.Visible = False
        '
        'cmd_DemoVersie
        '
        Me.cmd_DemoVersie.Location = New System.Drawing.Point(607, 167)
        Me.cmd_DemoVersie.Name = "cmd_DemoVersie"
        Me.cmd_DemoVersie.Size = New System.Drawing.Size(95, 23)
        Me.cmd_DemoVersie.TabIndex = 34
        Me.cmd_DemoVersie.Text = "DemoLicentie"
        Me.cmd_DemoVersie.UseVisualStyleBackColor = True
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(607, 136)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 32
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'cmd_OkKlein
        '
        Me.cmd_OkKlein.Location = New System.Drawing.Point(607, 136)
        Me.cmd_OkKlein.Name = "cmd_OkKlein"
        Me.cmd_OkKlein.Size = New System.Drawing.Size(95, 23)
        Me.cmd_OkKlein.TabIndex = 33
        Me.cmd_OkKlein.Text = "&Ok"
        Me.cmd_OkKlein.UseVisualStyleBackColor = True
        Me.cmd_OkKlein.Visible = False
        '
        'LblSleutelInfo
        '
        Me.LblSleutelInfo.AutoSize = True
        Me.LblSleutelInfo.Location = New System.Drawing.Point(164, 183)
        Me.LblSleutelInfo.Name = "LblSleutelInfo"
        Me.LblSleutelInfo.Size = New System.Drawing.Size(87, 13)
        Me.LblSleutelInfo.TabIndex = 36
        Me.LblSleutelInfo.Text = "Sleutel informatie"
        '
        'frm_Sleutel2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 308)
        Me.Controls.Add(Me.LblSleutelInfo)
        Me.Controls.Add(Me.cmd_OkKlein)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.cmd_DemoVersie)
        Me.Controls.Add(Me.cmd_Cancel2)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cbo_Lijst)
        Me.Controls.Add(Me.lbl_Klein)
        Me.Controls.Add(Me.txt_Sleutel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_LicentieHouder)
        Me.Controls.Add(Me.lbl_LicentieHouder)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Sleutel2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sleutel licentiehouder"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents lbl_LicentieHouder As Label
    Friend WithEvents txt_LicentieHouder As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txt_Sleutel As MaskedTextBox
    Friend WithEvents lbl_Klein As Label
    Friend WithEvents cbo_Lijst As ComboBox
    Friend WithEvents cmd_Cancel As Button
    Friend WithEvents cmd_Cancel2 As Button
    Friend WithEvents cmd_DemoVersie As Button
    Friend WithEvents cmd_Ok As Button
    Friend WithEvents cmd_OkKlein As Button
    Friend WithEvents LblSleutelInfo As Label
End Class
