<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_MinimumLonen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_MinimumLonen))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.lbl_Januari = New System.Windows.Forms.Label()
        Me.lst_MinimumLoon1 = New System.Windows.Forms.ListBox()
        Me.lst_MinimumLoon2 = New System.Windows.Forms.ListBox()
        Me.lbl_Juli = New System.Windows.Forms.Label()
        Me.btn_BBL = New System.Windows.Forms.Button()
        Me.lbl_Keuze = New System.Windows.Forms.Label()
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
        Me.Panel1.Size = New System.Drawing.Size(527, 85)
        Me.Panel1.TabIndex = 32
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(364, 26)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "De wettelijke minimumlonen zijn meestal de tweede helft van het jaar anders" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dan de eerste " &
    "helft. LogiSal zorgt dmv updates voor de juiste bedragen."
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(417, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(419, 120)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 33
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'lbl_Januari
        '
        Me.lbl_Januari.AutoSize = True
        Me.lbl_Januari.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Januari.Location = New System.Drawing.Point(24, 120)
        Me.lbl_Januari.Name = "lbl_Januari"
        Me.lbl_Januari.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Januari.TabIndex = 34
        Me.lbl_Januari.Text = "1 januari"
        '
        'lst_MinimumLoon1
        '
        Me.lst_MinimumLoon1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_MinimumLoon1.FormattingEnabled = True
        Me.lst_MinimumLoon1.Location = New System.Drawing.Point(27, 146)
        Me.lst_MinimumLoon1.Name = "lst_MinimumLoon1"
        Me.lst_MinimumLoon1.Size = New System.Drawing.Size(371, 132)
        Me.lst_MinimumLoon1.TabIndex = 35
        '
        'lst_MinimumLoon2
        '
        Me.lst_MinimumLoon2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_MinimumLoon2.FormattingEnabled = True
        Me.lst_MinimumLoon2.Location = New System.Drawing.Point(27, 326)
        Me.lst_MinimumLoon2.Name = "lst_MinimumLoon2"
        Me.lst_MinimumLoon2.Size = New System.Drawing.Size(371, 132)
        Me.lst_MinimumLoon2.TabIndex = 37
        '
        'lbl_Juli
        '
        Me.lbl_Juli.AutoSize = True
        Me.lbl_Juli.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Juli.Location = New System.Drawing.Point(24, 300)
        Me.lbl_Juli.Name = "lbl_Juli"
        Me.lbl_Juli.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Juli.TabIndex = 36
        Me.lbl_Juli.Text = "1 juli"
        '
        'btn_BBL
        '
        Me.btn_BBL.Location = New System.Drawing.Point(419, 149)
        Me.btn_BBL.Name = "btn_BBL"
        Me.btn_BBL.Size = New System.Drawing.Size(95, 23)
        Me.btn_BBL.TabIndex = 38
        Me.btn_BBL.Text = "&BBL"
        Me.btn_BBL.UseVisualStyleBackColor = True
        '
        'lbl_Keuze
        '
        Me.lbl_Keuze.AutoSize = True
        Me.lbl_Keuze.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Keuze.Location = New System.Drawing.Point(134, 100)
        Me.lbl_Keuze.Name = "lbl_Keuze"
        Me.lbl_Keuze.Size = New System.Drawing.Size(57, 17)
        Me.lbl_Keuze.TabIndex = 39
        Me.lbl_Keuze.Text = "Label1"
        '
        'frm_MinimumLonen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 515)
        Me.Controls.Add(Me.lbl_Keuze)
        Me.Controls.Add(Me.btn_BBL)
        Me.Controls.Add(Me.lst_MinimumLoon2)
        Me.Controls.Add(Me.lbl_Juli)
        Me.Controls.Add(Me.lst_MinimumLoon1)
        Me.Controls.Add(Me.lbl_Januari)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_MinimumLonen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Minimumlonen"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents cmd_Ok As Button
    Friend WithEvents lbl_Januari As Label
    Friend WithEvents lst_MinimumLoon1 As ListBox
    Friend WithEvents lst_MinimumLoon2 As ListBox
    Friend WithEvents lbl_Juli As Label
    Friend WithEvents btn_BBL As Button
    Friend WithEvents lbl_Keuze As Label
End Class
