<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeuzePeriodeAfdeling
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKeuzePeriodeAfdeling))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.lgs_Periode = New SelnoDor.SelnoDorNumberBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmd_Zoek = New System.Windows.Forms.Button()
        Me.cmd_Verwijderen = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cbo_Afdeling = New System.Windows.Forms.ComboBox()
        Me.lbl_Afdeling = New System.Windows.Forms.Label()
        Me.lvw_Slips = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbl_Werkgever = New System.Windows.Forms.Label()
        Me.cmd_SelectieOmdraaien = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Panel1
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(3, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(904, 85)
        Me.Panel1.TabIndex = 25
        'lbl_FormTitle
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(32, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(39, 13)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Label1"
        'pcb_Logo
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(664, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(94, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        'lgs_Periode
        Me.lgs_Periode.AantalDecimalen = 0
        Me.lgs_Periode.AllowMinSign = False
        Me.lgs_Periode.AutoFill = False
        Me.lgs_Periode.Currency = False
        Me.lgs_Periode.Location = New System.Drawing.Point(139, 120)
        Me.lgs_Periode.MaxLength = 2
        Me.lgs_Periode.Name = "lgs_Periode"
        Me.lgs_Periode.Percentage = False
        Me.lgs_Periode.SelectAllOnFocus = True
        Me.lgs_Periode.Size = New System.Drawing.Size(41, 20)
        Me.lgs_Periode.TabIndex = 0
        Me.lgs_Periode.VerplichtNegatief = False
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Geef nummer periode"
        'cmd_Zoek
        Me.cmd_Zoek.Location = New System.Drawing.Point(431, 120)
        Me.cmd_Zoek.Name = "cmd_Zoek"
        Me.cmd_Zoek.Size = New System.Drawing.Size(44, 20)
        Me.cmd_Zoek.TabIndex = 2
        Me.cmd_Zoek.Text = "Zoek"
        Me.cmd_Zoek.UseVisualStyleBackColor = True
        'cmd_Verwijderen
        Me.cmd_Verwijderen.Location = New System.Drawing.Point(661, 146)
        Me.cmd_Verwijderen.Name = "cmd_Verwijderen"
        Me.cmd_Verwijderen.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Verwijderen.TabIndex = 3
        Me.cmd_Verwijderen.Text = "&Verwijderen"
        Me.cmd_Verwijderen.UseVisualStyleBackColor = True
        'cmd_Terug
        Me.cmd_Terug.Location = New System.Drawing.Point(661, 177)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Terug.TabIndex = 4
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        'cmd_Einde
        Me.cmd_Einde.Location = New System.Drawing.Point(661, 208)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 5
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        'cbo_Afdeling
        Me.cbo_Afdeling.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbo_Afdeling.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbo_Afdeling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Afdeling.FormattingEnabled = True
        Me.cbo_Afdeling.Location = New System.Drawing.Point(298, 120)
        Me.cbo_Afdeling.Name = "cbo_Afdeling"
        Me.cbo_Afdeling.Size = New System.Drawing.Size(121, 21)
        Me.cbo_Afdeling.TabIndex = 1
        'lbl_Afdeling
        Me.lbl_Afdeling.AutoSize = True
        Me.lbl_Afdeling.Location = New System.Drawing.Point(200, 124)
        Me.lbl_Afdeling.Name = "lbl_Afdeling"
        Me.lbl_Afdeling.Size = New System.Drawing.Size(92, 13)
        Me.lbl_Afdeling.TabIndex = 36
        Me.lbl_Afdeling.Text = "Selecteer afdeling"
        'lvw_Slips
        Me.lvw_Slips.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvw_Slips.FullRowSelect = True
        Me.lvw_Slips.Location = New System.Drawing.Point(28, 146)
        Me.lvw_Slips.Name = "lvw_Slips"
        Me.lvw_Slips.Size = New System.Drawing.Size(588, 262)
        Me.lvw_Slips.TabIndex = 39
        Me.lvw_Slips.UseCompatibleStateImageBehavior = False
        Me.lvw_Slips.View = System.Windows.Forms.View.Details
        'ColumnHeader7
        Me.ColumnHeader7.Text = "Werkgever"
        Me.ColumnHeader7.Width = 75
        'ColumnHeader8
        Me.ColumnHeader8.Text = "Werknemer"
        Me.ColumnHeader8.Width = 75
        'ColumnHeader1
        Me.ColumnHeader1.Text = "Per."
        Me.ColumnHeader1.Width = 40
        'ColumnHeader2
        Me.ColumnHeader2.Text = "Periodedd"
        Me.ColumnHeader2.Width = 70
        'ColumnHeader3
        Me.ColumnHeader3.Text = "Netto"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'ColumnHeader4
        Me.ColumnHeader4.Text = "1ste LK"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 50
        'ColumnHeader5
        Me.ColumnHeader5.Text = "Bedrag"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'ColumnHeader6
        Me.ColumnHeader6.Text = "Maakdatum/tijd"
        Me.ColumnHeader6.Width = 120
        'lbl_Werkgever
        Me.lbl_Werkgever.AutoSize = True
        Me.lbl_Werkgever.Location = New System.Drawing.Point(25, 98)
        Me.lbl_Werkgever.Name = "lbl_Werkgever"
        Me.lbl_Werkgever.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Werkgever.TabIndex = 40
        Me.lbl_Werkgever.Text = "Geef nummer periode"
        'cmd_SelectieOmdraaien
        Me.cmd_SelectieOmdraaien.Location = New System.Drawing.Point(28, 414)
        Me.cmd_SelectieOmdraaien.Name = "cmd_SelectieOmdraaien"
        Me.cmd_SelectieOmdraaien.Size = New System.Drawing.Size(105, 25)
        Me.cmd_SelectieOmdraaien.TabIndex = 41
        Me.cmd_SelectieOmdraaien.Text = "S&electie omdraaien"
        Me.cmd_SelectieOmdraaien.UseVisualStyleBackColor = True
        'frmKeuzePeriodeAfdeling
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 448)
        Me.Controls.Add(Me.cmd_SelectieOmdraaien)
        Me.Controls.Add(Me.lbl_Werkgever)
        Me.Controls.Add(Me.lvw_Slips)
        Me.Controls.Add(Me.lbl_Afdeling)
        Me.Controls.Add(Me.cbo_Afdeling)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Verwijderen)
        Me.Controls.Add(Me.cmd_Zoek)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lgs_Periode)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmKeuzePeriodeAfdeling"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Boekingen verwijderen"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lgs_Periode As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmd_Zoek As System.Windows.Forms.Button
    Friend WithEvents cmd_Verwijderen As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cbo_Afdeling As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Afdeling As System.Windows.Forms.Label
    Friend WithEvents lvw_Slips As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_Werkgever As System.Windows.Forms.Label
    Friend WithEvents cmd_SelectieOmdraaien As System.Windows.Forms.Button
End Class
