<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Export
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Export))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Export = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.PBwg = New System.Windows.Forms.ProgressBar()
        Me.grpSZ = New System.Windows.Forms.GroupBox()
        Me.lgsVerlof3 = New SelnoDor.SelnoDorNumberBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lgsVerlof4 = New SelnoDor.SelnoDorNumberBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lgsVerlof2 = New SelnoDor.SelnoDorNumberBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lgsVerlof1 = New SelnoDor.SelnoDorNumberBox()
        Me.lblVerlof1 = New System.Windows.Forms.Label()
        Me.lblVakgeld = New System.Windows.Forms.Label()
        Me.lgsResVakg = New SelnoDor.SelnoDorNumberBox()
        Me.PBemp = New System.Windows.Forms.ProgressBar()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.chkOntslagen = New System.Windows.Forms.CheckBox()
        Me.lsnJaar = New SelnoDor.SelnoDorNumberBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CD1 = New System.Windows.Forms.SaveFileDialog()
        Me.lsnDebnr = New SelnoDor.SelnoDorNumberBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lsnBedrijfnr = New SelnoDor.SelnoDorNumberBox()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSZ.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Controls.Add(Me.pcb_Logo)
        Me.Panel1.Location = New System.Drawing.Point(1, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(699, 99)
        Me.Panel1.TabIndex = 40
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
        Me.pcb_Logo.Location = New System.Drawing.Point(590, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 44)
        Me.pcb_Logo.TabIndex = 24
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Export
        '
        Me.cmd_Export.Location = New System.Drawing.Point(591, 131)
        Me.cmd_Export.Name = "cmd_Export"
        Me.cmd_Export.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Export.TabIndex = 42
        Me.cmd_Export.Text = "E&xport"
        Me.cmd_Export.UseVisualStyleBackColor = True
        '
        'cmd_Terug
        '
        Me.cmd_Terug.Location = New System.Drawing.Point(591, 160)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Terug.TabIndex = 43
        Me.cmd_Terug.Text = "&Terug"
        Me.cmd_Terug.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(591, 191)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 44
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'PBwg
        '
        Me.PBwg.Location = New System.Drawing.Point(24, 607)
        Me.PBwg.Name = "PBwg"
        Me.PBwg.Size = New System.Drawing.Size(662, 16)
        Me.PBwg.TabIndex = 45
        '
        'grpSZ
        '
        Me.grpSZ.Controls.Add(Me.lgsVerlof3)
        Me.grpSZ.Controls.Add(Me.Label3)
        Me.grpSZ.Controls.Add(Me.lgsVerlof4)
        Me.grpSZ.Controls.Add(Me.Label2)
        Me.grpSZ.Controls.Add(Me.lgsVerlof2)
        Me.grpSZ.Controls.Add(Me.Label1)
        Me.grpSZ.Controls.Add(Me.lgsVerlof1)
        Me.grpSZ.Controls.Add(Me.lblVerlof1)
        Me.grpSZ.Controls.Add(Me.lblVakgeld)
        Me.grpSZ.Controls.Add(Me.lgsResVakg)
        Me.grpSZ.Location = New System.Drawing.Point(24, 200)
        Me.grpSZ.Name = "grpSZ"
        Me.grpSZ.Size = New System.Drawing.Size(390, 168)
        Me.grpSZ.TabIndex = 48
        Me.grpSZ.TabStop = False
        Me.grpSZ.Text = "Reserveringen"
        '
        'lgsVerlof3
        '
        Me.lgsVerlof3.AantalDecimalen = 0
        Me.lgsVerlof3.AllowMinSign = False
        Me.lgsVerlof3.AutoFill = False
        Me.lgsVerlof3.Currency = False
        Me.lgsVerlof3.Location = New System.Drawing.Point(268, 104)
        Me.lgsVerlof3.MaxLength = 4
        Me.lgsVerlof3.Name = "lgsVerlof3"
        Me.lgsVerlof3.Percentage = False
        Me.lgsVerlof3.SelectAllOnFocus = True
        Me.lgsVerlof3.Size = New System.Drawing.Size(60, 20)
        Me.lgsVerlof3.TabIndex = 89
        Me.lgsVerlof3.Text = "0"
        Me.lgsVerlof3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgsVerlof3.VerplichtNegatief = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(196, 13)
        Me.Label3.TabIndex = 90
        Me.Label3.Text = "Nummer van de reservering verlofuren 3"
        '
        'lgsVerlof4
        '
        Me.lgsVerlof4.AantalDecimalen = 0
        Me.lgsVerlof4.AllowMinSign = False
        Me.lgsVerlof4.AutoFill = False
        Me.lgsVerlof4.Currency = False
        Me.lgsVerlof4.Location = New System.Drawing.Point(268, 130)
        Me.lgsVerlof4.MaxLength = 4
        Me.lgsVerlof4.Name = "lgsVerlof4"
        Me.lgsVerlof4.Percentage = False
        Me.lgsVerlof4.SelectAllOnFocus = True
        Me.lgsVerlof4.Size = New System.Drawing.Size(60, 20)
        Me.lgsVerlof4.TabIndex = 91
        Me.lgsVerlof4.Text = "0"
        Me.lgsVerlof4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgsVerlof4.VerplichtNegatief = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 13)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Nummer van de reservering verlofuren 4"
        '
        'lgsVerlof2
        '
        Me.lgsVerlof2.AantalDecimalen = 0
        Me.lgsVerlof2.AllowMinSign = False
        Me.lgsVerlof2.AutoFill = False
        Me.lgsVerlof2.Currency = False
        Me.lgsVerlof2.Location = New System.Drawing.Point(268, 78)
        Me.lgsVerlof2.MaxLength = 4
        Me.lgsVerlof2.Name = "lgsVerlof2"
        Me.lgsVerlof2.Percentage = False
        Me.lgsVerlof2.SelectAllOnFocus = True
        Me.lgsVerlof2.Size = New System.Drawing.Size(60, 20)
        Me.lgsVerlof2.TabIndex = 87
        Me.lgsVerlof2.Text = "0"
        Me.lgsVerlof2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgsVerlof2.VerplichtNegatief = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(196, 13)
        Me.Label1.TabIndex = 86
        Me.Label1.Text = "Nummer van de reservering verlofuren 2"
        '
        'lgsVerlof1
        '
        Me.lgsVerlof1.AantalDecimalen = 0
        Me.lgsVerlof1.AllowMinSign = False
        Me.lgsVerlof1.AutoFill = False
        Me.lgsVerlof1.Currency = False
        Me.lgsVerlof1.Location = New System.Drawing.Point(268, 54)
        Me.lgsVerlof1.MaxLength = 4
        Me.lgsVerlof1.Name = "lgsVerlof1"
        Me.lgsVerlof1.Percentage = False
        Me.lgsVerlof1.SelectAllOnFocus = True
        Me.lgsVerlof1.Size = New System.Drawing.Size(60, 20)
        Me.lgsVerlof1.TabIndex = 85
        Me.lgsVerlof1.Text = "9"
        Me.lgsVerlof1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgsVerlof1.VerplichtNegatief = False
        '
        'lblVerlof1
        '
        Me.lblVerlof1.AutoSize = True
        Me.lblVerlof1.Location = New System.Drawing.Point(15, 57)
        Me.lblVerlof1.Name = "lblVerlof1"
        Me.lblVerlof1.Size = New System.Drawing.Size(196, 13)
        Me.lblVerlof1.TabIndex = 84
        Me.lblVerlof1.Text = "Nummer van de reservering verlofuren 1"
        '
        'lblVakgeld
        '
        Me.lblVakgeld.AutoSize = True
        Me.lblVakgeld.Location = New System.Drawing.Point(15, 31)
        Me.lblVakgeld.Name = "lblVakgeld"
        Me.lblVakgeld.Size = New System.Drawing.Size(201, 13)
        Me.lblVakgeld.TabIndex = 83
        Me.lblVakgeld.Text = "Nummer van de reservering vakantiegeld"
        '
        'lgsResVakg
        '
        Me.lgsResVakg.AantalDecimalen = 0
        Me.lgsResVakg.AllowMinSign = False
        Me.lgsResVakg.AutoFill = False
        Me.lgsResVakg.Currency = False
        Me.lgsResVakg.Location = New System.Drawing.Point(268, 28)
        Me.lgsResVakg.MaxLength = 4
        Me.lgsResVakg.Name = "lgsResVakg"
        Me.lgsResVakg.Percentage = False
        Me.lgsResVakg.SelectAllOnFocus = True
        Me.lgsResVakg.Size = New System.Drawing.Size(60, 20)
        Me.lgsResVakg.TabIndex = 82
        Me.lgsResVakg.Text = "1"
        Me.lgsResVakg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgsResVakg.VerplichtNegatief = False
        '
        'PBemp
        '
        Me.PBemp.Location = New System.Drawing.Point(24, 629)
        Me.PBemp.Name = "PBemp"
        Me.PBemp.Size = New System.Drawing.Size(662, 16)
        Me.PBemp.TabIndex = 49
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(24, 382)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(661, 212)
        Me.LL.TabIndex = 50
        '
        'chkOntslagen
        '
        Me.chkOntslagen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOntslagen.Checked = True
        Me.chkOntslagen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOntslagen.Location = New System.Drawing.Point(198, 131)
        Me.chkOntslagen.Name = "chkOntslagen"
        Me.chkOntslagen.Size = New System.Drawing.Size(216, 24)
        Me.chkOntslagen.TabIndex = 51
        Me.chkOntslagen.Text = "Ontslagen werknemers meenemen"
        Me.chkOntslagen.UseVisualStyleBackColor = True
        '
        'lsnJaar
        '
        Me.lsnJaar.AantalDecimalen = 0
        Me.lsnJaar.AllowMinSign = False
        Me.lsnJaar.AutoFill = False
        Me.lsnJaar.Currency = False
        Me.lsnJaar.Location = New System.Drawing.Point(113, 133)
        Me.lsnJaar.MaxLength = 4
        Me.lsnJaar.Name = "lsnJaar"
        Me.lsnJaar.Percentage = False
        Me.lsnJaar.SelectAllOnFocus = True
        Me.lsnJaar.Size = New System.Drawing.Size(60, 20)
        Me.lsnJaar.TabIndex = 83
        Me.lsnJaar.Text = "0"
        Me.lsnJaar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lsnJaar.VerplichtNegatief = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 84
        Me.Label4.Text = "Jaar (startjaar)"
        '
        'lsnDebnr
        '
        Me.lsnDebnr.AantalDecimalen = 0
        Me.lsnDebnr.AllowMinSign = False
        Me.lsnDebnr.AutoFill = False
        Me.lsnDebnr.Currency = False
        Me.lsnDebnr.Location = New System.Drawing.Point(113, 163)
        Me.lsnDebnr.MaxLength = 10
        Me.lsnDebnr.Name = "lsnDebnr"
        Me.lsnDebnr.Percentage = False
        Me.lsnDebnr.SelectAllOnFocus = True
        Me.lsnDebnr.Size = New System.Drawing.Size(60, 20)
        Me.lsnDebnr.TabIndex = 85
        Me.lsnDebnr.Text = "000000"
        Me.lsnDebnr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lsnDebnr.VerplichtNegatief = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "Debiteurnummer"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(262, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 88
        Me.Label6.Text = "Bedrijfnummer"
        '
        'lsnBedrijfnr
        '
        Me.lsnBedrijfnr.AantalDecimalen = 0
        Me.lsnBedrijfnr.AllowMinSign = False
        Me.lsnBedrijfnr.AutoFill = False
        Me.lsnBedrijfnr.Currency = False
        Me.lsnBedrijfnr.Location = New System.Drawing.Point(354, 163)
        Me.lsnBedrijfnr.MaxLength = 10
        Me.lsnBedrijfnr.Name = "lsnBedrijfnr"
        Me.lsnBedrijfnr.Percentage = False
        Me.lsnBedrijfnr.SelectAllOnFocus = True
        Me.lsnBedrijfnr.Size = New System.Drawing.Size(60, 20)
        Me.lsnBedrijfnr.TabIndex = 87
        Me.lsnBedrijfnr.Text = "000"
        Me.lsnBedrijfnr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lsnBedrijfnr.VerplichtNegatief = False
        '
        'frm_Export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(698, 662)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lsnBedrijfnr)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lsnDebnr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lsnJaar)
        Me.Controls.Add(Me.chkOntslagen)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.PBemp)
        Me.Controls.Add(Me.grpSZ)
        Me.Controls.Add(Me.PBwg)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Export)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Export"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export Nmbrs"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSZ.ResumeLayout(False)
        Me.grpSZ.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Export As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents PBwg As System.Windows.Forms.ProgressBar
    Friend WithEvents grpSZ As System.Windows.Forms.GroupBox
    Friend WithEvents lblVakgeld As System.Windows.Forms.Label
    Friend WithEvents lgsResVakg As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgsVerlof3 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lgsVerlof4 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lgsVerlof2 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lgsVerlof1 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lblVerlof1 As System.Windows.Forms.Label
    Friend WithEvents PBemp As System.Windows.Forms.ProgressBar
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents chkOntslagen As System.Windows.Forms.CheckBox
    Friend WithEvents lsnJaar As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CD1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lsnDebnr As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lsnBedrijfnr As SelnoDor.SelnoDorNumberBox
End Class
