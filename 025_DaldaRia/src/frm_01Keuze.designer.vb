<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_01Keuze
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_01Keuze))
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.lbl_Werkgever = New System.Windows.Forms.Label()
        Me.lbl_Werknemer = New System.Windows.Forms.Label()
        Me.cmd_SalarisSpecificatie = New System.Windows.Forms.Button()
        Me.cmd_KostPrijs = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lbl_LayOutKeuze = New System.Windows.Forms.Label()
        Me.txt_Layout = New System.Windows.Forms.TextBox()
        Me.cmd_WijzigLayout = New System.Windows.Forms.Button()
        Me.lbl_Werknemer1 = New System.Windows.Forms.Label()
        Me.lbl_Werkgever1 = New System.Windows.Forms.Label()
        Me.lvw_Slips = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(524, 10)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(635, 85)
        Me.Panel1.TabIndex = 25
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(394, 39)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = resources.GetString("lbl_FormTitle.Text")
        '
        'lbl_Werkgever
        '
        Me.lbl_Werkgever.AutoSize = True
        Me.lbl_Werkgever.Location = New System.Drawing.Point(19, 116)
        Me.lbl_Werkgever.Name = "lbl_Werkgever"
        Me.lbl_Werkgever.Size = New System.Drawing.Size(63, 13)
        Me.lbl_Werkgever.TabIndex = 26
        Me.lbl_Werkgever.Text = "Werkgever:"
        '
        'lbl_Werknemer
        '
        Me.lbl_Werknemer.AutoSize = True
        Me.lbl_Werknemer.Location = New System.Drawing.Point(19, 137)
        Me.lbl_Werknemer.Name = "lbl_Werknemer"
        Me.lbl_Werknemer.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Werknemer.TabIndex = 27
        Me.lbl_Werknemer.Text = "Werknemer:"
        '
        'cmd_SalarisSpecificatie
        '
        Me.cmd_SalarisSpecificatie.Location = New System.Drawing.Point(527, 116)
        Me.cmd_SalarisSpecificatie.Name = "cmd_SalarisSpecificatie"
        Me.cmd_SalarisSpecificatie.Size = New System.Drawing.Size(95, 23)
        Me.cmd_SalarisSpecificatie.TabIndex = 28
        Me.cmd_SalarisSpecificatie.Text = "&Salspec"
        Me.cmd_SalarisSpecificatie.UseVisualStyleBackColor = True
        '
        'cmd_KostPrijs
        '
        Me.cmd_KostPrijs.Location = New System.Drawing.Point(527, 145)
        Me.cmd_KostPrijs.Name = "cmd_KostPrijs"
        Me.cmd_KostPrijs.Size = New System.Drawing.Size(95, 23)
        Me.cmd_KostPrijs.TabIndex = 29
        Me.cmd_KostPrijs.Text = "&Kostprijs"
        Me.cmd_KostPrijs.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(527, 174)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 30
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(527, 203)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 31
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_LayOutKeuze
        '
        Me.lbl_LayOutKeuze.AutoSize = True
        Me.lbl_LayOutKeuze.Location = New System.Drawing.Point(524, 287)
        Me.lbl_LayOutKeuze.Name = "lbl_LayOutKeuze"
        Me.lbl_LayOutKeuze.Size = New System.Drawing.Size(83, 13)
        Me.lbl_LayOutKeuze.TabIndex = 32
        Me.lbl_LayOutKeuze.Text = "Lay-out keuze ="
        '
        'txt_Layout
        '
        Me.txt_Layout.Enabled = False
        Me.txt_Layout.Location = New System.Drawing.Point(526, 303)
        Me.txt_Layout.Name = "txt_Layout"
        Me.txt_Layout.Size = New System.Drawing.Size(95, 20)
        Me.txt_Layout.TabIndex = 33
        Me.txt_Layout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmd_WijzigLayout
        '
        Me.cmd_WijzigLayout.Location = New System.Drawing.Point(526, 331)
        Me.cmd_WijzigLayout.Name = "cmd_WijzigLayout"
        Me.cmd_WijzigLayout.Size = New System.Drawing.Size(95, 23)
        Me.cmd_WijzigLayout.TabIndex = 34
        Me.cmd_WijzigLayout.Text = "&Lay-out wijzigen"
        Me.cmd_WijzigLayout.UseVisualStyleBackColor = True
        '
        'lbl_Werknemer1
        '
        Me.lbl_Werknemer1.AutoSize = True
        Me.lbl_Werknemer1.Location = New System.Drawing.Point(90, 137)
        Me.lbl_Werknemer1.Name = "lbl_Werknemer1"
        Me.lbl_Werknemer1.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Werknemer1.TabIndex = 36
        Me.lbl_Werknemer1.Text = "Werknemer:"
        '
        'lbl_Werkgever1
        '
        Me.lbl_Werkgever1.AutoSize = True
        Me.lbl_Werkgever1.Location = New System.Drawing.Point(90, 116)
        Me.lbl_Werkgever1.Name = "lbl_Werkgever1"
        Me.lbl_Werkgever1.Size = New System.Drawing.Size(63, 13)
        Me.lbl_Werkgever1.TabIndex = 35
        Me.lbl_Werkgever1.Text = "Werkgever:"
        '
        'lvw_Slips
        '
        Me.lvw_Slips.AllowColumnReorder = True
        Me.lvw_Slips.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvw_Slips.FullRowSelect = True
        Me.lvw_Slips.HideSelection = False
        Me.lvw_Slips.Location = New System.Drawing.Point(22, 180)
        Me.lvw_Slips.Name = "lvw_Slips"
        Me.lvw_Slips.Size = New System.Drawing.Size(479, 236)
        Me.lvw_Slips.TabIndex = 37
        Me.lvw_Slips.UseCompatibleStateImageBehavior = False
        Me.lvw_Slips.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Per."
        Me.ColumnHeader1.Width = 40
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Periodedd"
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Netto"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "1ste LK"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 50
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Bedrag"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Maakdatum/tijd"
        Me.ColumnHeader6.Width = 111
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Versie dd"
        Me.ColumnHeader7.Width = 75
        '
        'frm_01Keuze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 432)
        Me.Controls.Add(Me.lvw_Slips)
        Me.Controls.Add(Me.lbl_Werknemer1)
        Me.Controls.Add(Me.lbl_Werkgever1)
        Me.Controls.Add(Me.cmd_WijzigLayout)
        Me.Controls.Add(Me.txt_Layout)
        Me.Controls.Add(Me.lbl_LayOutKeuze)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_KostPrijs)
        Me.Controls.Add(Me.cmd_SalarisSpecificatie)
        Me.Controls.Add(Me.lbl_Werknemer)
        Me.Controls.Add(Me.lbl_Werkgever)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_01Keuze"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Printen Salarisspecificaties"
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents lbl_Werkgever As Label
    Friend WithEvents lbl_Werknemer As Label
    Friend WithEvents cmd_SalarisSpecificatie As Button
    Friend WithEvents cmd_KostPrijs As Button
    Friend WithEvents cmd_Terug As Button
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents lbl_LayOutKeuze As Label
    Friend WithEvents txt_Layout As TextBox
    Friend WithEvents cmd_WijzigLayout As Button
    Friend WithEvents lbl_Werknemer1 As Label
    Friend WithEvents lbl_Werkgever1 As Label
    Friend WithEvents lvw_Slips As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
End Class
