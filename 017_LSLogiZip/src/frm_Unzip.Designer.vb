<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Unzip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Unzip))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Dir = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Bestemming = New System.Windows.Forms.TextBox()
        Me.lbl_Bron = New System.Windows.Forms.Label()
        Me.txt_Bron = New System.Windows.Forms.TextBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.lbl_ZipBestanden = New System.Windows.Forms.Label()
        Me.lst_ZipBestanden = New System.Windows.Forms.ListBox()
        Me.lbl_Administraties = New System.Windows.Forms.Label()
        Me.lst_Administraties = New System.Windows.Forms.ListBox()
        Me.fbd_GetBron = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmd_Unzip = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(633, 85)
        Me.Panel1.TabIndex = 34
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(465, 64)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(505, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Dir
        '
        Me.cmd_Dir.Location = New System.Drawing.Point(435, 118)
        Me.cmd_Dir.Name = "cmd_Dir"
        Me.cmd_Dir.Size = New System.Drawing.Size(22, 20)
        Me.cmd_Dir.TabIndex = 1
        Me.cmd_Dir.Text = "..."
        Me.cmd_Dir.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Bestemming"
        '
        'txt_Bestemming
        '
        Me.txt_Bestemming.Enabled = False
        Me.txt_Bestemming.Location = New System.Drawing.Point(100, 144)
        Me.txt_Bestemming.Name = "txt_Bestemming"
        Me.txt_Bestemming.Size = New System.Drawing.Size(327, 20)
        Me.txt_Bestemming.TabIndex = 2
        '
        'lbl_Bron
        '
        Me.lbl_Bron.AutoSize = True
        Me.lbl_Bron.Location = New System.Drawing.Point(22, 121)
        Me.lbl_Bron.Name = "lbl_Bron"
        Me.lbl_Bron.Size = New System.Drawing.Size(29, 13)
        Me.lbl_Bron.TabIndex = 42
        Me.lbl_Bron.Text = "Bron"
        '
        'txt_Bron
        '
        Me.txt_Bron.Enabled = False
        Me.txt_Bron.Location = New System.Drawing.Point(100, 118)
        Me.txt_Bron.Name = "txt_Bron"
        Me.txt_Bron.Size = New System.Drawing.Size(327, 20)
        Me.txt_Bron.TabIndex = 0
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(508, 188)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(107, 23)
        Me.cmd_Einde.TabIndex = 7
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(508, 159)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(107, 23)
        Me.cmd_Terug.TabIndex = 6
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'lbl_ZipBestanden
        '
        Me.lbl_ZipBestanden.AutoSize = True
        Me.lbl_ZipBestanden.Location = New System.Drawing.Point(22, 188)
        Me.lbl_ZipBestanden.Name = "lbl_ZipBestanden"
        Me.lbl_ZipBestanden.Size = New System.Drawing.Size(72, 13)
        Me.lbl_ZipBestanden.TabIndex = 51
        Me.lbl_ZipBestanden.Text = "Zipbestanden"
        '
        'lst_ZipBestanden
        '
        Me.lst_ZipBestanden.FormattingEnabled = True
        Me.lst_ZipBestanden.Location = New System.Drawing.Point(25, 204)
        Me.lst_ZipBestanden.Name = "lst_ZipBestanden"
        Me.lst_ZipBestanden.Size = New System.Drawing.Size(199, 173)
        Me.lst_ZipBestanden.TabIndex = 3
        '
        'lbl_Administraties
        '
        Me.lbl_Administraties.AutoSize = True
        Me.lbl_Administraties.Location = New System.Drawing.Point(255, 188)
        Me.lbl_Administraties.Name = "lbl_Administraties"
        Me.lbl_Administraties.Size = New System.Drawing.Size(71, 13)
        Me.lbl_Administraties.TabIndex = 53
        Me.lbl_Administraties.Text = "Administraties"
        '
        'lst_Administraties
        '
        Me.lst_Administraties.FormattingEnabled = True
        Me.lst_Administraties.Location = New System.Drawing.Point(258, 204)
        Me.lst_Administraties.Name = "lst_Administraties"
        Me.lst_Administraties.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Administraties.Size = New System.Drawing.Size(199, 173)
        Me.lst_Administraties.TabIndex = 4
        '
        'cmd_Unzip
        '
        Me.cmd_Unzip.Enabled = False
        Me.cmd_Unzip.Location = New System.Drawing.Point(508, 118)
        Me.cmd_Unzip.Name = "cmd_Unzip"
        Me.cmd_Unzip.Size = New System.Drawing.Size(107, 35)
        Me.cmd_Unzip.TabIndex = 5
        Me.cmd_Unzip.Text = "&Administratie(s) terugzetten"
        Me.cmd_Unzip.UseVisualStyleBackColor = True
        '
        'frm_Unzip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(639, 397)
        Me.Controls.Add(Me.cmd_Unzip)
        Me.Controls.Add(Me.lbl_Administraties)
        Me.Controls.Add(Me.lst_Administraties)
        Me.Controls.Add(Me.lbl_ZipBestanden)
        Me.Controls.Add(Me.lst_ZipBestanden)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Dir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_Bestemming)
        Me.Controls.Add(Me.lbl_Bron)
        Me.Controls.Add(Me.txt_Bron)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Unzip"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LogiSal Unzip"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Dir As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Bestemming As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Bron As System.Windows.Forms.Label
    Friend WithEvents txt_Bron As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents lbl_ZipBestanden As Label
    Friend WithEvents lst_ZipBestanden As ListBox
    Friend WithEvents lbl_Administraties As Label
    Friend WithEvents lst_Administraties As ListBox
    Friend WithEvents fbd_GetBron As FolderBrowserDialog
    Friend WithEvents cmd_Unzip As Button
End Class
