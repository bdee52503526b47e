<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBoek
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBoek))
        Me.CmdNw = New System.Windows.Forms.Button()
        Me.lblKop = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CmdChange = New System.Windows.Forms.Button()
        Me.CmdDel = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdGo = New System.Windows.Forms.Button()
        Me.CmdAnnuleer = New System.Windows.Forms.Button()
        Me.MebPerDatum = New System.Windows.Forms.MaskedTextBox()
        Me.LblDD = New System.Windows.Forms.Label()
        Me.LblBedrag = New System.Windows.Forms.Label()
        Me.GBedrag = New SelnoDor.SelnoDorNumberBox()
        Me.TxtTekst = New System.Windows.Forms.TextBox()
        Me.LblOmschr = New System.Windows.Forms.Label()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.LblKopje = New System.Windows.Forms.Label()
        Me.MnuRechts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToevoegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WijzigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerwijderenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnuleerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdReset = New System.Windows.Forms.Button()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MnuRechts.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdNw
        '
        Me.CmdNw.BackColor = System.Drawing.SystemColors.Control
        Me.CmdNw.Location = New System.Drawing.Point(601, 165)
        Me.CmdNw.Name = "CmdNw"
        Me.CmdNw.Size = New System.Drawing.Size(95, 23)
        Me.CmdNw.TabIndex = 80
        Me.CmdNw.Text = "&Nieuw"
        Me.CmdNw.UseVisualStyleBackColor = False
        '
        'lblKop
        '
        Me.lblKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblKop.Location = New System.Drawing.Point(9, 8)
        Me.lblKop.Name = "lblKop"
        Me.lblKop.Size = New System.Drawing.Size(575, 77)
        Me.lblKop.TabIndex = 79
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(601, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 78
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(-1, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(718, 98)
        Me.PictureBox1.TabIndex = 77
        Me.PictureBox1.TabStop = False
        '
        'CmdChange
        '
        Me.CmdChange.BackColor = System.Drawing.SystemColors.Control
        Me.CmdChange.Location = New System.Drawing.Point(601, 194)
        Me.CmdChange.Name = "CmdChange"
        Me.CmdChange.Size = New System.Drawing.Size(95, 23)
        Me.CmdChange.TabIndex = 81
        Me.CmdChange.Text = "&Wijzig"
        Me.CmdChange.UseVisualStyleBackColor = False
        '
        'CmdDel
        '
        Me.CmdDel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdDel.Location = New System.Drawing.Point(601, 223)
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(95, 23)
        Me.CmdDel.TabIndex = 82
        Me.CmdDel.Text = "&Verwijder"
        Me.CmdDel.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(601, 136)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 83
        Me.CmdExit.Text = "&OK"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdGo
        '
        Me.CmdGo.BackColor = System.Drawing.SystemColors.Control
        Me.CmdGo.Location = New System.Drawing.Point(601, 458)
        Me.CmdGo.Name = "CmdGo"
        Me.CmdGo.Size = New System.Drawing.Size(63, 23)
        Me.CmdGo.TabIndex = 92
        Me.CmdGo.Text = "&Ok"
        Me.CmdGo.UseVisualStyleBackColor = False
        Me.CmdGo.Visible = False
        '
        'CmdAnnuleer
        '
        Me.CmdAnnuleer.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAnnuleer.Location = New System.Drawing.Point(678, 458)
        Me.CmdAnnuleer.Name = "CmdAnnuleer"
        Me.CmdAnnuleer.Size = New System.Drawing.Size(18, 23)
        Me.CmdAnnuleer.TabIndex = 85
        Me.CmdAnnuleer.Text = "X"
        Me.CmdAnnuleer.UseVisualStyleBackColor = False
        Me.CmdAnnuleer.Visible = False
        '
        'MebPerDatum
        '
        Me.MebPerDatum.Location = New System.Drawing.Point(27, 460)
        Me.MebPerDatum.Mask = "##/##"
        Me.MebPerDatum.Name = "MebPerDatum"
        Me.MebPerDatum.Size = New System.Drawing.Size(55, 20)
        Me.MebPerDatum.TabIndex = 87
        Me.MebPerDatum.Visible = False
        '
        'LblDD
        '
        Me.LblDD.AutoSize = True
        Me.LblDD.Location = New System.Drawing.Point(24, 442)
        Me.LblDD.Name = "LblDD"
        Me.LblDD.Size = New System.Drawing.Size(38, 13)
        Me.LblDD.TabIndex = 88
        Me.LblDD.Text = "Datum"
        Me.LblDD.Visible = False
        '
        'LblBedrag
        '
        Me.LblBedrag.AutoSize = True
        Me.LblBedrag.Location = New System.Drawing.Point(103, 442)
        Me.LblBedrag.Name = "LblBedrag"
        Me.LblBedrag.Size = New System.Drawing.Size(80, 13)
        Me.LblBedrag.TabIndex = 89
        Me.LblBedrag.Text = "Bedrag incl btw"
        Me.LblBedrag.Visible = False
        '
        'GBedrag
        '
        Me.GBedrag.AantalDecimalen = 2
        Me.GBedrag.AllowMinSign = True
        Me.GBedrag.AutoFill = False
        Me.GBedrag.Currency = False
        Me.GBedrag.Location = New System.Drawing.Point(104, 460)
        Me.GBedrag.MaxLength = 10
        Me.GBedrag.Name = "GBedrag"
        Me.GBedrag.Percentage = False
        Me.GBedrag.SelectAllOnFocus = True
        Me.GBedrag.Size = New System.Drawing.Size(80, 20)
        Me.GBedrag.TabIndex = 90
        Me.GBedrag.VerplichtNegatief = False
        Me.GBedrag.Visible = False
        '
        'TxtTekst
        '
        Me.TxtTekst.Location = New System.Drawing.Point(200, 460)
        Me.TxtTekst.Name = "TxtTekst"
        Me.TxtTekst.Size = New System.Drawing.Size(383, 20)
        Me.TxtTekst.TabIndex = 91
        Me.TxtTekst.Visible = False
        '
        'LblOmschr
        '
        Me.LblOmschr.AutoSize = True
        Me.LblOmschr.Location = New System.Drawing.Point(199, 442)
        Me.LblOmschr.Name = "LblOmschr"
        Me.LblOmschr.Size = New System.Drawing.Size(67, 13)
        Me.LblOmschr.TabIndex = 92
        Me.LblOmschr.Text = "Omschrijving"
        Me.LblOmschr.Visible = False
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(28, 136)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(556, 303)
        Me.LL.TabIndex = 93
        '
        'LblKopje
        '
        Me.LblKopje.AutoSize = True
        Me.LblKopje.Location = New System.Drawing.Point(25, 117)
        Me.LblKopje.Name = "LblKopje"
        Me.LblKopje.Size = New System.Drawing.Size(89, 13)
        Me.LblKopje.TabIndex = 94
        Me.LblKopje.Text = "Boekregels WKR"
        '
        'MnuRechts
        '
        Me.MnuRechts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToevoegenToolStripMenuItem, Me.WijzigenToolStripMenuItem, Me.VerwijderenToolStripMenuItem, Me.AnnuleerToolStripMenuItem})
        Me.MnuRechts.Name = "MnuRechts"
        Me.MnuRechts.Size = New System.Drawing.Size(132, 92)
        '
        'ToevoegenToolStripMenuItem
        '
        Me.ToevoegenToolStripMenuItem.Name = "ToevoegenToolStripMenuItem"
        Me.ToevoegenToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.ToevoegenToolStripMenuItem.Text = "Toevoegen"
        '
        'WijzigenToolStripMenuItem
        '
        Me.WijzigenToolStripMenuItem.Name = "WijzigenToolStripMenuItem"
        Me.WijzigenToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.WijzigenToolStripMenuItem.Text = "Wijzigen"
        '
        'VerwijderenToolStripMenuItem
        '
        Me.VerwijderenToolStripMenuItem.Name = "VerwijderenToolStripMenuItem"
        Me.VerwijderenToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.VerwijderenToolStripMenuItem.Text = "Verwijderen"
        '
        'AnnuleerToolStripMenuItem
        '
        Me.AnnuleerToolStripMenuItem.Name = "AnnuleerToolStripMenuItem"
        Me.AnnuleerToolStripMenuItem.Size = New System.Drawing.Size(131, 22)
        Me.AnnuleerToolStripMenuItem.Text = "Annuleer"
        '
        'cmdReset
        '
        Me.cmdReset.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReset.Location = New System.Drawing.Point(601, 252)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(95, 23)
        Me.cmdReset.TabIndex = 95
        Me.cmdReset.Text = "Reset (leeg)"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'FrmBoek
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 499)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.LblKopje)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.LblOmschr)
        Me.Controls.Add(Me.TxtTekst)
        Me.Controls.Add(Me.GBedrag)
        Me.Controls.Add(Me.LblBedrag)
        Me.Controls.Add(Me.LblDD)
        Me.Controls.Add(Me.MebPerDatum)
        Me.Controls.Add(Me.CmdAnnuleer)
        Me.Controls.Add(Me.CmdGo)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdDel)
        Me.Controls.Add(Me.CmdChange)
        Me.Controls.Add(Me.CmdNw)
        Me.Controls.Add(Me.lblKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmBoek"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Boekingen WKR"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MnuRechts.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdNw As System.Windows.Forms.Button
    Friend WithEvents lblKop As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdChange As System.Windows.Forms.Button
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdGo As System.Windows.Forms.Button
    Friend WithEvents CmdAnnuleer As System.Windows.Forms.Button
    Friend WithEvents MebPerDatum As System.Windows.Forms.MaskedTextBox
    Friend WithEvents LblDD As System.Windows.Forms.Label
    Friend WithEvents LblBedrag As System.Windows.Forms.Label
    Friend WithEvents TxtTekst As System.Windows.Forms.TextBox
    Friend WithEvents LblOmschr As System.Windows.Forms.Label
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents LblKopje As System.Windows.Forms.Label
    Friend WithEvents MnuRechts As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToevoegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WijzigenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerwijderenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnuleerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GBedrag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents cmdReset As System.Windows.Forms.Button
End Class
