<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_01Datum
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_01Datum))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_KostPrijs = New System.Windows.Forms.Button()
        Me.cmd_SalarisSpecificatie = New System.Windows.Forms.Button()
        Me.lbl_Datum = New System.Windows.Forms.Label()
        Me.lvw_Slips = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmd_Selecteer = New System.Windows.Forms.Button()
        Me.lgs_ProductieDatum = New SelnoDor.SelnoDorDateBox()
        Me.lgs_ProductieDdTm = New SelnoDor.SelnoDorDateBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(771, 85)
        Me.Panel1.TabIndex = 28
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 12)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(567, 73)
        Me.lbl_FormTitle.TabIndex = 25
        Me.lbl_FormTitle.Text = "Zie formload"
        '
        'pcb_Logo
        '
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(645, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(646, 193)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 35
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(646, 164)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 34
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_KostPrijs
        '
        Me.cmd_KostPrijs.Location = New System.Drawing.Point(646, 135)
        Me.cmd_KostPrijs.Name = "cmd_KostPrijs"
        Me.cmd_KostPrijs.Size = New System.Drawing.Size(95, 23)
        Me.cmd_KostPrijs.TabIndex = 33
        Me.cmd_KostPrijs.Text = "&Kostprijs"
        Me.cmd_KostPrijs.UseVisualStyleBackColor = True
        '
        'cmd_SalarisSpecificatie
        '
        Me.cmd_SalarisSpecificatie.Location = New System.Drawing.Point(646, 106)
        Me.cmd_SalarisSpecificatie.Name = "cmd_SalarisSpecificatie"
        Me.cmd_SalarisSpecificatie.Size = New System.Drawing.Size(95, 23)
        Me.cmd_SalarisSpecificatie.TabIndex = 32
        Me.cmd_SalarisSpecificatie.Text = "&Salspec"
        Me.cmd_SalarisSpecificatie.UseVisualStyleBackColor = True
        '
        'lbl_Datum
        '
        Me.lbl_Datum.AutoSize = True
        Me.lbl_Datum.Location = New System.Drawing.Point(20, 109)
        Me.lbl_Datum.Name = "lbl_Datum"
        Me.lbl_Datum.Size = New System.Drawing.Size(130, 13)
        Me.lbl_Datum.TabIndex = 36
        Me.lbl_Datum.Text = "Geef productiedatum van "
        '
        'lvw_Slips
        '
        Me.lvw_Slips.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvw_Slips.FullRowSelect = True
        Me.lvw_Slips.Location = New System.Drawing.Point(23, 147)
        Me.lvw_Slips.Name = "lvw_Slips"
        Me.lvw_Slips.Size = New System.Drawing.Size(588, 230)
        Me.lvw_Slips.TabIndex = 38
        Me.lvw_Slips.UseCompatibleStateImageBehavior = False
        Me.lvw_Slips.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Werkgever"
        Me.ColumnHeader7.Width = 75
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Werknemer"
        Me.ColumnHeader8.Width = 75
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
        Me.ColumnHeader6.Width = 120
        '
        'cmd_Selecteer
        '
        Me.cmd_Selecteer.Location = New System.Drawing.Point(369, 106)
        Me.cmd_Selecteer.Name = "cmd_Selecteer"
        Me.cmd_Selecteer.Size = New System.Drawing.Size(60, 21)
        Me.cmd_Selecteer.TabIndex = 3
        Me.cmd_Selecteer.Text = "Selecteer"
        Me.cmd_Selecteer.UseVisualStyleBackColor = True
        '
        'lgs_ProductieDatum
        '
        Me.lgs_ProductieDatum.AllowZeros = True
        Me.lgs_ProductieDatum.Location = New System.Drawing.Point(171, 106)
        Me.lgs_ProductieDatum.Mask = "00/00/0000"
        Me.lgs_ProductieDatum.Name = "lgs_ProductieDatum"
        Me.lgs_ProductieDatum.SelectAllOnFocus = True
        Me.lgs_ProductieDatum.Size = New System.Drawing.Size(75, 20)
        Me.lgs_ProductieDatum.TabIndex = 0
        Me.lgs_ProductieDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lgs_ProductieDdTm
        '
        Me.lgs_ProductieDdTm.AllowZeros = True
        Me.lgs_ProductieDdTm.Location = New System.Drawing.Point(275, 106)
        Me.lgs_ProductieDdTm.Mask = "00/00/0000"
        Me.lgs_ProductieDdTm.Name = "lgs_ProductieDdTm"
        Me.lgs_ProductieDdTm.SelectAllOnFocus = True
        Me.lgs_ProductieDdTm.Size = New System.Drawing.Size(75, 20)
        Me.lgs_ProductieDdTm.TabIndex = 1
        Me.lgs_ProductieDdTm.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(248, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "t/m"
        '
        'frm_01Datum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 399)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lgs_ProductieDdTm)
        Me.Controls.Add(Me.cmd_Selecteer)
        Me.Controls.Add(Me.lvw_Slips)
        Me.Controls.Add(Me.lgs_ProductieDatum)
        Me.Controls.Add(Me.lbl_Datum)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_KostPrijs)
        Me.Controls.Add(Me.cmd_SalarisSpecificatie)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_01Datum"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "d"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_KostPrijs As System.Windows.Forms.Button
    Friend WithEvents cmd_SalarisSpecificatie As System.Windows.Forms.Button
    Friend WithEvents lbl_Datum As System.Windows.Forms.Label
    Friend WithEvents lgs_ProductieDatum As SelnoDor.SelnoDorDateBox
    Friend WithEvents lvw_Slips As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmd_Selecteer As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lgs_ProductieDdTm As SelnoDor.SelnoDorDateBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
