<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelnoDorScripts
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelnoDorScripts))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.grp_Scripts = New System.Windows.Forms.GroupBox()
        Me.rdb_Script5 = New System.Windows.Forms.RadioButton()
        Me.rdb_Script4 = New System.Windows.Forms.RadioButton()
        Me.rdb_Script3 = New System.Windows.Forms.RadioButton()
        Me.rdb_Script2 = New System.Windows.Forms.RadioButton()
        Me.rdb_Script1 = New System.Windows.Forms.RadioButton()
        Me.txt_Naam = New System.Windows.Forms.TextBox()
        Me.lbl_Naam = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Omschrijving = New System.Windows.Forms.TextBox()
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox()
        Me.lst_Scripts = New System.Windows.Forms.ListBox()
        Me.lbl_Werkgevers = New System.Windows.Forms.Label()
        Me.lbl_Script = New System.Windows.Forms.Label()
        Me.cmd_Opslaan = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_VoegToe = New System.Windows.Forms.Button()
        Me.cmd_Verwijder = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_Scripts.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(763, 99)
        Me.Panel1.TabIndex = 13
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(643, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(95, 58)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(12, 10)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(30, 13)
        Me.lbl_FormTitle.TabIndex = 1
        Me.lbl_FormTitle.Text = "tekst"
        '
        'grp_Scripts
        '
        Me.grp_Scripts.Controls.Add(Me.rdb_Script5)
        Me.grp_Scripts.Controls.Add(Me.rdb_Script4)
        Me.grp_Scripts.Controls.Add(Me.rdb_Script3)
        Me.grp_Scripts.Controls.Add(Me.rdb_Script2)
        Me.grp_Scripts.Controls.Add(Me.rdb_Script1)
        Me.grp_Scripts.Location = New System.Drawing.Point(3, 122)
        Me.grp_Scripts.Name = "grp_Scripts"
        Me.grp_Scripts.Size = New System.Drawing.Size(200, 146)
        Me.grp_Scripts.TabIndex = 14
        Me.grp_Scripts.TabStop = False
        Me.grp_Scripts.Text = "Scripts"
        '
        'rdb_Script5
        '
        Me.rdb_Script5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Script5.Location = New System.Drawing.Point(18, 114)
        Me.rdb_Script5.Name = "rdb_Script5"
        Me.rdb_Script5.Size = New System.Drawing.Size(160, 17)
        Me.rdb_Script5.TabIndex = 4
        Me.rdb_Script5.TabStop = True
        Me.rdb_Script5.Text = "Script 5"
        Me.rdb_Script5.UseVisualStyleBackColor = True
        '
        'rdb_Script4
        '
        Me.rdb_Script4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Script4.Location = New System.Drawing.Point(18, 91)
        Me.rdb_Script4.Name = "rdb_Script4"
        Me.rdb_Script4.Size = New System.Drawing.Size(160, 17)
        Me.rdb_Script4.TabIndex = 3
        Me.rdb_Script4.TabStop = True
        Me.rdb_Script4.Text = "Script 4"
        Me.rdb_Script4.UseVisualStyleBackColor = True
        '
        'rdb_Script3
        '
        Me.rdb_Script3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Script3.Location = New System.Drawing.Point(18, 68)
        Me.rdb_Script3.Name = "rdb_Script3"
        Me.rdb_Script3.Size = New System.Drawing.Size(160, 17)
        Me.rdb_Script3.TabIndex = 2
        Me.rdb_Script3.TabStop = True
        Me.rdb_Script3.Text = "Script 3"
        Me.rdb_Script3.UseVisualStyleBackColor = True
        '
        'rdb_Script2
        '
        Me.rdb_Script2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Script2.Location = New System.Drawing.Point(18, 45)
        Me.rdb_Script2.Name = "rdb_Script2"
        Me.rdb_Script2.Size = New System.Drawing.Size(160, 17)
        Me.rdb_Script2.TabIndex = 1
        Me.rdb_Script2.TabStop = True
        Me.rdb_Script2.Text = "Script 2"
        Me.rdb_Script2.UseVisualStyleBackColor = True
        '
        'rdb_Script1
        '
        Me.rdb_Script1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Script1.Location = New System.Drawing.Point(18, 22)
        Me.rdb_Script1.Name = "rdb_Script1"
        Me.rdb_Script1.Size = New System.Drawing.Size(160, 17)
        Me.rdb_Script1.TabIndex = 0
        Me.rdb_Script1.TabStop = True
        Me.rdb_Script1.Text = "Script1"
        Me.rdb_Script1.UseVisualStyleBackColor = True
        '
        'txt_Naam
        '
        Me.txt_Naam.Location = New System.Drawing.Point(15, 303)
        Me.txt_Naam.Name = "txt_Naam"
        Me.txt_Naam.Size = New System.Drawing.Size(100, 20)
        Me.txt_Naam.TabIndex = 15
        '
        'lbl_Naam
        '
        Me.lbl_Naam.AutoSize = True
        Me.lbl_Naam.Location = New System.Drawing.Point(16, 284)
        Me.lbl_Naam.Name = "lbl_Naam"
        Me.lbl_Naam.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Naam.TabIndex = 16
        Me.lbl_Naam.Text = "Naam (kort)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 337)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Omschrijving"
        '
        'txt_Omschrijving
        '
        Me.txt_Omschrijving.Location = New System.Drawing.Point(15, 356)
        Me.txt_Omschrijving.Name = "txt_Omschrijving"
        Me.txt_Omschrijving.Size = New System.Drawing.Size(188, 20)
        Me.txt_Omschrijving.TabIndex = 17
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(234, 144)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Werkgevers.Size = New System.Drawing.Size(155, 301)
        Me.lst_Werkgevers.Sorted = True
        Me.lst_Werkgevers.TabIndex = 19
        '
        'lst_Scripts
        '
        Me.lst_Scripts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lst_Scripts.FormattingEnabled = True
        Me.lst_Scripts.Location = New System.Drawing.Point(453, 144)
        Me.lst_Scripts.Name = "lst_Scripts"
        Me.lst_Scripts.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lst_Scripts.Size = New System.Drawing.Size(155, 301)
        Me.lst_Scripts.Sorted = True
        Me.lst_Scripts.TabIndex = 20
        '
        'lbl_Werkgevers
        '
        Me.lbl_Werkgevers.AutoSize = True
        Me.lbl_Werkgevers.Location = New System.Drawing.Point(231, 122)
        Me.lbl_Werkgevers.Name = "lbl_Werkgevers"
        Me.lbl_Werkgevers.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Werkgevers.TabIndex = 21
        Me.lbl_Werkgevers.Text = "Werkgevers"
        '
        'lbl_Script
        '
        Me.lbl_Script.AutoSize = True
        Me.lbl_Script.Location = New System.Drawing.Point(450, 122)
        Me.lbl_Script.Name = "lbl_Script"
        Me.lbl_Script.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Script.TabIndex = 22
        Me.lbl_Script.Text = "Script"
        '
        'cmd_Opslaan
        '
        Me.cmd_Opslaan.Location = New System.Drawing.Point(643, 122)
        Me.cmd_Opslaan.Name = "cmd_Opslaan"
        Me.cmd_Opslaan.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Opslaan.TabIndex = 23
        Me.cmd_Opslaan.Text = "Opslaan"
        Me.cmd_Opslaan.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(643, 151)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 24
        Me.cmd_Terug.Text = "Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(643, 180)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 25
        Me.cmd_Einde.Text = "Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_VoegToe
        '
        Me.cmd_VoegToe.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_VoegToe.Location = New System.Drawing.Point(403, 144)
        Me.cmd_VoegToe.Name = "cmd_VoegToe"
        Me.cmd_VoegToe.Size = New System.Drawing.Size(35, 35)
        Me.cmd_VoegToe.TabIndex = 26
        Me.cmd_VoegToe.Text = ">"
        Me.cmd_VoegToe.UseVisualStyleBackColor = True
        '
        'cmd_Verwijder
        '
        Me.cmd_Verwijder.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Verwijder.Location = New System.Drawing.Point(403, 185)
        Me.cmd_Verwijder.Name = "cmd_Verwijder"
        Me.cmd_Verwijder.Size = New System.Drawing.Size(35, 35)
        Me.cmd_Verwijder.TabIndex = 27
        Me.cmd_Verwijder.Text = "<"
        Me.cmd_Verwijder.UseVisualStyleBackColor = True
        '
        'SelnoDorScripts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmd_Verwijder)
        Me.Controls.Add(Me.cmd_VoegToe)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Opslaan)
        Me.Controls.Add(Me.lbl_Script)
        Me.Controls.Add(Me.lbl_Werkgevers)
        Me.Controls.Add(Me.lst_Scripts)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_Omschrijving)
        Me.Controls.Add(Me.lbl_Naam)
        Me.Controls.Add(Me.txt_Naam)
        Me.Controls.Add(Me.grp_Scripts)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SelnoDorScripts"
        Me.Size = New System.Drawing.Size(765, 460)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_Scripts.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents grp_Scripts As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_Script1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Script5 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Script4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Script3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Script2 As System.Windows.Forms.RadioButton
    Friend WithEvents txt_Naam As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Naam As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Omschrijving As System.Windows.Forms.TextBox
    Friend WithEvents lst_Werkgevers As System.Windows.Forms.ListBox
    Friend WithEvents lst_Scripts As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Werkgevers As System.Windows.Forms.Label
    Friend WithEvents lbl_Script As System.Windows.Forms.Label
    Friend WithEvents cmd_Opslaan As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_VoegToe As System.Windows.Forms.Button
    Friend WithEvents cmd_Verwijder As System.Windows.Forms.Button

End Class
