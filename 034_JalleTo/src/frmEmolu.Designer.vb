Partial Class frmEmolu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmolu))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lstLK = New System.Windows.Forms.ListBox()
        Me.cmdBoodschapje = New System.Windows.Forms.Button()
        Me.lblByz = New System.Windows.Forms.Label()
        Me.la1 = New System.Windows.Forms.Label()
        Me.la3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblByzPerc = New System.Windows.Forms.Label()
        Me.lblTG = New System.Windows.Forms.Label()
        Me.lblOntslag = New System.Windows.Forms.Label()
        Me.lblContract = New System.Windows.Forms.Label()
        Me.lblInDienst = New System.Windows.Forms.Label()
        Me.lblSofi = New System.Windows.Forms.Label()
        Me.lblTijdvak = New System.Windows.Forms.Label()
        Me.lblNaam = New System.Windows.Forms.Label()
        Me.lblUitDienst = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblUren = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ChkVertrUitbetLoon = New System.Windows.Forms.CheckBox()
        Me.lstIncLL = New System.Windows.Forms.ListBox()
        Me.FG2 = New System.Windows.Forms.DataGridView()
        Me.ColLknr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColOmschr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBedrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColAant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblLKkies = New System.Windows.Forms.Label()
        Me.rtbBood = New System.Windows.Forms.RichTextBox()
        Me.MnuLKrechts = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WijzigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerwijderenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeegToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToevoegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnuleerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblGu2E = New System.Windows.Forms.Label()
        Me.lblGu2A = New System.Windows.Forms.Label()
        Me.cmdUitvoeren = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblLaagsteUurloon = New System.Windows.Forms.Label()
        Me.LA2 = New System.Windows.Forms.Label()
        Me.GU2 = New SelnoDor.SelnoDorNumberBox()
        Me.GLK = New SelnoDor.SelnoDorNumberBox()
        Me.GLD = New SelnoDor.SelnoDorNumberBox()
        Me.GZD = New SelnoDor.SelnoDorNumberBox()
        Me.Gkms = New SelnoDor.SelnoDorNumberBox()
        Me.GAfwBUL = New SelnoDor.SelnoDorNumberBox()
        Me.GafwNUL = New SelnoDor.SelnoDorNumberBox()
        Me.Guren = New SelnoDor.SelnoDorNumberBox()
        Me.CmdBereken = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdReser = New System.Windows.Forms.Button()
        Me.CmdOBestje = New System.Windows.Forms.Button()
        Me.cd1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblPdat = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdToevoeg = New System.Windows.Forms.Button()
        Me.CmdWis = New System.Windows.Forms.Button()
        Me.CmdLeeg = New System.Windows.Forms.Button()
        Me.CmdWijzig = New System.Windows.Forms.Button()
        Me.lblPijl = New System.Windows.Forms.Label()
        Me.GrpZiekProcent = New System.Windows.Forms.GroupBox()
        Me.BtnZiekProcentAnn = New System.Windows.Forms.Button()
        Me.BtnZiekProcentOK = New System.Windows.Forms.Button()
        Me.GZiekProcent = New SelnoDor.SelnoDorNumberBox()
        Me.lblZiekProcent = New System.Windows.Forms.Label()
        Me.Cmd0BestjeWg = New System.Windows.Forms.Button()
        Me.lblIncLL = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FG2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MnuLKrechts.SuspendLayout()
        Me.GrpZiekProcent.SuspendLayout()
        Me.SuspendLayout()
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(634, 417)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(130, 43)
        Me.LL.TabIndex = 0
        Me.LL.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(3, -2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(761, 98)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(650, 7)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'lstLK
        '
        Me.lstLK.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.lstLK.Location = New System.Drawing.Point(250, 391)
        Me.lstLK.Name = "lstLK"
        Me.lstLK.Size = New System.Drawing.Size(202, 173)
        Me.lstLK.TabIndex = 41
        Me.lstLK.Visible = False
        '
        'cmdBoodschapje
        '
        Me.cmdBoodschapje.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBoodschapje.Location = New System.Drawing.Point(650, 475)
        Me.cmdBoodschapje.Name = "cmdBoodschapje"
        Me.cmdBoodschapje.Size = New System.Drawing.Size(100, 23)
        Me.cmdBoodschapje.TabIndex = 60
        Me.cmdBoodschapje.Text = "&Notities"
        Me.cmdBoodschapje.UseVisualStyleBackColor = False
        '
        'lblByz
        '
        Me.lblByz.BackColor = System.Drawing.SystemColors.Control
        Me.lblByz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblByz.Location = New System.Drawing.Point(18, 324)
        Me.lblByz.MinimumSize = New System.Drawing.Size(170, 0)
        Me.lblByz.Name = "lblByz"
        Me.lblByz.Size = New System.Drawing.Size(210, 30)
        Me.lblByz.TabIndex = 10
        Me.lblByz.Text = "Geen bijzonderheid"
        Me.lblByz.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'la1
        '
        Me.la1.AutoSize = True
        Me.la1.Location = New System.Drawing.Point(12, 108)
        Me.la1.Name = "la1"
        Me.la1.Size = New System.Drawing.Size(55, 13)
        Me.la1.TabIndex = 11
        Me.la1.Text = "Periode(n)"
        '
        'la3
        '
        Me.la3.AutoSize = True
        Me.la3.Location = New System.Drawing.Point(12, 130)
        Me.la3.Name = "la3"
        Me.la3.Size = New System.Drawing.Size(49, 13)
        Me.la3.TabIndex = 12
        Me.la3.Text = "Loon per"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "BSN"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 174)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Datum in dienst"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 196)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Contract t/m"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 218)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Uit dienst"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 240)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "LH korting"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 262)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "% Byz. Beloning"
        '
        'lblByzPerc
        '
        Me.lblByzPerc.AutoSize = True
        Me.lblByzPerc.Location = New System.Drawing.Point(115, 262)
        Me.lblByzPerc.Name = "lblByzPerc"
        Me.lblByzPerc.Size = New System.Drawing.Size(82, 13)
        Me.lblByzPerc.TabIndex = 26
        Me.lblByzPerc.Text = "% Byz. Beloning"
        '
        'lblTG
        '
        Me.lblTG.AutoSize = True
        Me.lblTG.Location = New System.Drawing.Point(115, 240)
        Me.lblTG.Name = "lblTG"
        Me.lblTG.Size = New System.Drawing.Size(56, 13)
        Me.lblTG.TabIndex = 25
        Me.lblTG.Text = "LH korting"
        '
        'lblOntslag
        '
        Me.lblOntslag.AutoSize = True
        Me.lblOntslag.Location = New System.Drawing.Point(115, 218)
        Me.lblOntslag.Name = "lblOntslag"
        Me.lblOntslag.Size = New System.Drawing.Size(27, 13)
        Me.lblOntslag.TabIndex = 24
        Me.lblOntslag.Text = "Nee"
        '
        'lblContract
        '
        Me.lblContract.AutoSize = True
        Me.lblContract.Location = New System.Drawing.Point(115, 196)
        Me.lblContract.Name = "lblContract"
        Me.lblContract.Size = New System.Drawing.Size(66, 13)
        Me.lblContract.TabIndex = 23
        Me.lblContract.Text = "Contract t/m"
        '
        'lblInDienst
        '
        Me.lblInDienst.AutoSize = True
        Me.lblInDienst.Location = New System.Drawing.Point(115, 174)
        Me.lblInDienst.Name = "lblInDienst"
        Me.lblInDienst.Size = New System.Drawing.Size(80, 13)
        Me.lblInDienst.TabIndex = 22
        Me.lblInDienst.Text = "Datum in dienst"
        '
        'lblSofi
        '
        Me.lblSofi.AutoSize = True
        Me.lblSofi.Location = New System.Drawing.Point(115, 152)
        Me.lblSofi.Name = "lblSofi"
        Me.lblSofi.Size = New System.Drawing.Size(62, 13)
        Me.lblSofi.TabIndex = 21
        Me.lblSofi.Text = "Sofinummer"
        '
        'lblTijdvak
        '
        Me.lblTijdvak.AutoSize = True
        Me.lblTijdvak.Location = New System.Drawing.Point(115, 130)
        Me.lblTijdvak.Name = "lblTijdvak"
        Me.lblTijdvak.Size = New System.Drawing.Size(49, 13)
        Me.lblTijdvak.TabIndex = 20
        Me.lblTijdvak.Text = "Loon per"
        '
        'lblNaam
        '
        Me.lblNaam.AutoSize = True
        Me.lblNaam.Location = New System.Drawing.Point(115, 108)
        Me.lblNaam.Name = "lblNaam"
        Me.lblNaam.Size = New System.Drawing.Size(55, 13)
        Me.lblNaam.TabIndex = 19
        Me.lblNaam.Text = "Periode(n)"
        Me.ToolTip1.SetToolTip(Me.lblNaam, "Achtereenvolgens ziet u Periode die u boekt (Aantal perioden inclusief deze) (Hoo" & _
        "gste geboekte periode)")
        '
        'lblUitDienst
        '
        Me.lblUitDienst.AutoSize = True
        Me.lblUitDienst.Location = New System.Drawing.Point(149, 218)
        Me.lblUitDienst.Name = "lblUitDienst"
        Me.lblUitDienst.Size = New System.Drawing.Size(39, 13)
        Me.lblUitDienst.TabIndex = 27
        Me.lblUitDienst.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(247, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Looncodes van deze werknemer:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 491)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 13)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "Afw. Netto Uurloon"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 469)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Afw. Bruto Uurloon"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 447)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 13)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Aantal/kms"
        '
        'lblUren
        '
        Me.lblUren.AutoSize = True
        Me.lblUren.Location = New System.Drawing.Point(12, 381)
        Me.lblUren.Name = "lblUren"
        Me.lblUren.Size = New System.Drawing.Size(71, 13)
        Me.lblUren.TabIndex = 33
        Me.lblUren.Text = "Gewone uren"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 426)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Ziektedagen"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 403)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(104, 13)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "Loondagen (incl ZD)"
        '
        'ChkVertrUitbetLoon
        '
        Me.ChkVertrUitbetLoon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVertrUitbetLoon.Location = New System.Drawing.Point(10, 514)
        Me.ChkVertrUitbetLoon.MinimumSize = New System.Drawing.Size(207, 0)
        Me.ChkVertrUitbetLoon.Name = "ChkVertrUitbetLoon"
        Me.ChkVertrUitbetLoon.Size = New System.Drawing.Size(213, 17)
        Me.ChkVertrUitbetLoon.TabIndex = 40
        Me.ChkVertrUitbetLoon.Text = "Dit is vertraagd uitbetaald loon"
        Me.ChkVertrUitbetLoon.UseVisualStyleBackColor = True
        '
        'lstIncLL
        '
        Me.lstIncLL.FormattingEnabled = True
        Me.lstIncLL.Items.AddRange(New Object() {"Nvt", "Onbetaald verlof", "Staking", "Ziekte", "Kindverlof"})
        Me.lstIncLL.Location = New System.Drawing.Point(133, 534)
        Me.lstIncLL.Name = "lstIncLL"
        Me.lstIncLL.Size = New System.Drawing.Size(92, 30)
        Me.lstIncLL.TabIndex = 18
        '
        'FG2
        '
        Me.FG2.AllowUserToAddRows = False
        Me.FG2.AllowUserToDeleteRows = False
        Me.FG2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Me.FG2.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FG2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FG2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FG2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColLknr, Me.ColOmschr, Me.ColBedrag, Me.ColAant})
        Me.FG2.Location = New System.Drawing.Point(250, 124)
        Me.FG2.MultiSelect = False
        Me.FG2.Name = "FG2"
        Me.FG2.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FG2.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FG2.RowTemplate.Height = 20
        Me.FG2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FG2.Size = New System.Drawing.Size(369, 201)
        Me.FG2.TabIndex = 7
        '
        'ColLknr
        '
        Me.ColLknr.Frozen = True
        Me.ColLknr.HeaderText = "Nr"
        Me.ColLknr.MinimumWidth = 36
        Me.ColLknr.Name = "ColLknr"
        Me.ColLknr.ReadOnly = True
        Me.ColLknr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColLknr.Width = 36
        '
        'ColOmschr
        '
        Me.ColOmschr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColOmschr.FillWeight = 200.0!
        Me.ColOmschr.HeaderText = "Omschrijving"
        Me.ColOmschr.MinimumWidth = 154
        Me.ColOmschr.Name = "ColOmschr"
        Me.ColOmschr.ReadOnly = True
        Me.ColOmschr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColOmschr.Width = 154
        '
        'ColBedrag
        '
        Me.ColBedrag.HeaderText = "Bedrag"
        Me.ColBedrag.MinimumWidth = 70
        Me.ColBedrag.Name = "ColBedrag"
        Me.ColBedrag.ReadOnly = True
        Me.ColBedrag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColBedrag.Width = 70
        '
        'ColAant
        '
        Me.ColAant.HeaderText = "Aantal"
        Me.ColAant.MinimumWidth = 66
        Me.ColAant.Name = "ColAant"
        Me.ColAant.ReadOnly = True
        Me.ColAant.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColAant.Width = 66
        '
        'lblLKkies
        '
        Me.lblLKkies.AutoSize = True
        Me.lblLKkies.Location = New System.Drawing.Point(247, 374)
        Me.lblLKkies.Name = "lblLKkies"
        Me.lblLKkies.Size = New System.Drawing.Size(60, 13)
        Me.lblLKkies.TabIndex = 48
        Me.lblLKkies.Text = "Looncodes"
        Me.lblLKkies.Visible = False
        '
        'rtbBood
        '
        Me.rtbBood.Location = New System.Drawing.Point(528, 535)
        Me.rtbBood.Name = "rtbBood"
        Me.rtbBood.Size = New System.Drawing.Size(91, 29)
        Me.rtbBood.TabIndex = 58
        Me.rtbBood.Text = ""
        Me.rtbBood.Visible = False
        '
        'MnuLKrechts
        '
        Me.MnuLKrechts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WijzigenToolStripMenuItem, Me.VerwijderenToolStripMenuItem, Me.LeegToolStripMenuItem, Me.ToevoegenToolStripMenuItem, Me.AnnuleerToolStripMenuItem, Me.WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem, Me.WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem})
        Me.MnuLKrechts.Name = "MnuLKrechts"
        Me.MnuLKrechts.Size = New System.Drawing.Size(301, 158)
        '
        'WijzigenToolStripMenuItem
        '
        Me.WijzigenToolStripMenuItem.Name = "WijzigenToolStripMenuItem"
        Me.WijzigenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.WijzigenToolStripMenuItem.Text = "Wijzigen"
        '
        'VerwijderenToolStripMenuItem
        '
        Me.VerwijderenToolStripMenuItem.Name = "VerwijderenToolStripMenuItem"
        Me.VerwijderenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.VerwijderenToolStripMenuItem.Text = "Verwijderen"
        '
        'LeegToolStripMenuItem
        '
        Me.LeegToolStripMenuItem.Name = "LeegToolStripMenuItem"
        Me.LeegToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.LeegToolStripMenuItem.Text = "Leeg"
        '
        'ToevoegenToolStripMenuItem
        '
        Me.ToevoegenToolStripMenuItem.Name = "ToevoegenToolStripMenuItem"
        Me.ToevoegenToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.ToevoegenToolStripMenuItem.Text = "Toevoegen"
        '
        'AnnuleerToolStripMenuItem
        '
        Me.AnnuleerToolStripMenuItem.Name = "AnnuleerToolStripMenuItem"
        Me.AnnuleerToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.AnnuleerToolStripMenuItem.Text = "Annuleer"
        '
        'WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem
        '
        Me.WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem.Name = "WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem"
        Me.WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.WijzigenOmschrijvingLoonkodeeenmaligToolStripMenuItem.Text = "Wijzigen omschrijving looncode (eenmalig)"
        '
        'WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem
        '
        Me.WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Name = "WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem"
        Me.WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Text = "Wijzigen vast overeengekomen loon (eenmalig)"
        Me.WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem.Visible = False
        '
        'lblGu2E
        '
        Me.lblGu2E.AutoSize = True
        Me.lblGu2E.Location = New System.Drawing.Point(476, 381)
        Me.lblGu2E.Name = "lblGu2E"
        Me.lblGu2E.Size = New System.Drawing.Size(41, 13)
        Me.lblGu2E.TabIndex = 60
        Me.lblGu2E.Text = "Bedrag"
        Me.lblGu2E.Visible = False
        '
        'lblGu2A
        '
        Me.lblGu2A.AutoSize = True
        Me.lblGu2A.Location = New System.Drawing.Point(476, 403)
        Me.lblGu2A.Name = "lblGu2A"
        Me.lblGu2A.Size = New System.Drawing.Size(37, 13)
        Me.lblGu2A.TabIndex = 61
        Me.lblGu2A.Text = "Aantal"
        Me.lblGu2A.Visible = False
        '
        'cmdUitvoeren
        '
        Me.cmdUitvoeren.Location = New System.Drawing.Point(546, 426)
        Me.cmdUitvoeren.Name = "cmdUitvoeren"
        Me.cmdUitvoeren.Size = New System.Drawing.Size(74, 23)
        Me.cmdUitvoeren.TabIndex = 7
        Me.cmdUitvoeren.Text = "&OK"
        Me.cmdUitvoeren.UseVisualStyleBackColor = True
        Me.cmdUitvoeren.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(546, 455)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(74, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Annuleer"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.Visible = False
        '
        'lblLaagsteUurloon
        '
        Me.lblLaagsteUurloon.AutoSize = True
        Me.lblLaagsteUurloon.Location = New System.Drawing.Point(626, 378)
        Me.lblLaagsteUurloon.Name = "lblLaagsteUurloon"
        Me.lblLaagsteUurloon.Size = New System.Drawing.Size(86, 13)
        Me.lblLaagsteUurloon.TabIndex = 64
        Me.lblLaagsteUurloon.Text = "<<eerste uurloon"
        Me.lblLaagsteUurloon.Visible = False
        '
        'LA2
        '
        Me.LA2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LA2.Location = New System.Drawing.Point(16, 7)
        Me.LA2.Name = "LA2"
        Me.LA2.Size = New System.Drawing.Size(628, 89)
        Me.LA2.TabIndex = 67
        '
        'GU2
        '
        Me.GU2.AantalDecimalen = 2
        Me.GU2.AllowMinSign = True
        Me.GU2.AutoFill = False
        Me.GU2.Currency = False
        Me.GU2.Location = New System.Drawing.Point(545, 374)
        Me.GU2.MaxLength = 12
        Me.GU2.Name = "GU2"
        Me.GU2.Percentage = False
        Me.GU2.SelectAllOnFocus = True
        Me.GU2.Size = New System.Drawing.Size(75, 20)
        Me.GU2.TabIndex = 5
        Me.GU2.Text = "0.00"
        Me.GU2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GU2.VerplichtNegatief = False
        Me.GU2.Visible = False
        '
        'GLK
        '
        Me.GLK.AantalDecimalen = 2
        Me.GLK.AllowMinSign = True
        Me.GLK.AutoFill = False
        Me.GLK.Currency = False
        Me.GLK.Location = New System.Drawing.Point(545, 400)
        Me.GLK.MaxLength = 12
        Me.GLK.Name = "GLK"
        Me.GLK.Percentage = False
        Me.GLK.SelectAllOnFocus = True
        Me.GLK.Size = New System.Drawing.Size(75, 20)
        Me.GLK.TabIndex = 6
        Me.GLK.Text = "0.00"
        Me.GLK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GLK.VerplichtNegatief = False
        Me.GLK.Visible = False
        '
        'GLD
        '
        Me.GLD.AantalDecimalen = 2
        Me.GLD.AllowMinSign = False
        Me.GLD.AutoFill = False
        Me.GLD.Currency = False
        Me.GLD.Location = New System.Drawing.Point(152, 399)
        Me.GLD.MaxLength = 6
        Me.GLD.Name = "GLD"
        Me.GLD.Percentage = False
        Me.GLD.SelectAllOnFocus = True
        Me.GLD.Size = New System.Drawing.Size(70, 20)
        Me.GLD.TabIndex = 13
        Me.GLD.Text = "0.00"
        Me.GLD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GLD.VerplichtNegatief = False
        '
        'GZD
        '
        Me.GZD.AantalDecimalen = 2
        Me.GZD.AllowMinSign = False
        Me.GZD.AutoFill = False
        Me.GZD.Currency = False
        Me.GZD.Location = New System.Drawing.Point(152, 422)
        Me.GZD.MaxLength = 6
        Me.GZD.Name = "GZD"
        Me.GZD.Percentage = False
        Me.GZD.SelectAllOnFocus = True
        Me.GZD.Size = New System.Drawing.Size(70, 20)
        Me.GZD.TabIndex = 14
        Me.GZD.Text = "0.00"
        Me.GZD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GZD.VerplichtNegatief = False
        '
        'Gkms
        '
        Me.Gkms.AantalDecimalen = 2
        Me.Gkms.AllowMinSign = False
        Me.Gkms.AutoFill = False
        Me.Gkms.Currency = False
        Me.Gkms.Location = New System.Drawing.Point(152, 444)
        Me.Gkms.MaxLength = 12
        Me.Gkms.Name = "Gkms"
        Me.Gkms.Percentage = False
        Me.Gkms.SelectAllOnFocus = True
        Me.Gkms.Size = New System.Drawing.Size(70, 20)
        Me.Gkms.TabIndex = 15
        Me.Gkms.Text = "0.00"
        Me.Gkms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Gkms.VerplichtNegatief = False
        '
        'GAfwBUL
        '
        Me.GAfwBUL.AantalDecimalen = 2
        Me.GAfwBUL.AllowMinSign = False
        Me.GAfwBUL.AutoFill = False
        Me.GAfwBUL.Currency = False
        Me.GAfwBUL.Location = New System.Drawing.Point(152, 466)
        Me.GAfwBUL.MaxLength = 10
        Me.GAfwBUL.Name = "GAfwBUL"
        Me.GAfwBUL.Percentage = False
        Me.GAfwBUL.SelectAllOnFocus = True
        Me.GAfwBUL.Size = New System.Drawing.Size(70, 20)
        Me.GAfwBUL.TabIndex = 16
        Me.GAfwBUL.Text = "0.00"
        Me.GAfwBUL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GAfwBUL.VerplichtNegatief = False
        '
        'GafwNUL
        '
        Me.GafwNUL.AantalDecimalen = 2
        Me.GafwNUL.AllowMinSign = False
        Me.GafwNUL.AutoFill = False
        Me.GafwNUL.Currency = False
        Me.GafwNUL.Location = New System.Drawing.Point(152, 488)
        Me.GafwNUL.MaxLength = 10
        Me.GafwNUL.Name = "GafwNUL"
        Me.GafwNUL.Percentage = False
        Me.GafwNUL.SelectAllOnFocus = True
        Me.GafwNUL.Size = New System.Drawing.Size(70, 20)
        Me.GafwNUL.TabIndex = 17
        Me.GafwNUL.Text = "0.00"
        Me.GafwNUL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GafwNUL.VerplichtNegatief = False
        '
        'Guren
        '
        Me.Guren.AantalDecimalen = 2
        Me.Guren.AllowMinSign = False
        Me.Guren.AutoFill = False
        Me.Guren.Currency = False
        Me.Guren.Location = New System.Drawing.Point(152, 378)
        Me.Guren.MaxLength = 10
        Me.Guren.Name = "Guren"
        Me.Guren.Percentage = False
        Me.Guren.SelectAllOnFocus = True
        Me.Guren.Size = New System.Drawing.Size(70, 20)
        Me.Guren.TabIndex = 12
        Me.Guren.Text = "0.00"
        Me.Guren.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Guren.VerplichtNegatief = False
        '
        'CmdBereken
        '
        Me.CmdBereken.Location = New System.Drawing.Point(650, 124)
        Me.CmdBereken.Name = "CmdBereken"
        Me.CmdBereken.Size = New System.Drawing.Size(100, 23)
        Me.CmdBereken.TabIndex = 0
        Me.CmdBereken.Text = "&Bereken het loon"
        Me.CmdBereken.UseVisualStyleBackColor = True
        '
        'CmdTerug
        '
        Me.CmdTerug.Location = New System.Drawing.Point(650, 153)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(100, 23)
        Me.CmdTerug.TabIndex = 9
        Me.CmdTerug.Text = "Ter&ug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(650, 182)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(100, 23)
        Me.CmdExit.TabIndex = 10
        Me.CmdExit.Text = "&Einde"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdReser
        '
        Me.CmdReser.Location = New System.Drawing.Point(650, 316)
        Me.CmdReser.Name = "CmdReser"
        Me.CmdReser.Size = New System.Drawing.Size(100, 38)
        Me.CmdReser.TabIndex = 47
        Me.CmdReser.Text = "Vrijval &reserveringen"
        Me.CmdReser.UseVisualStyleBackColor = True
        '
        'CmdOBestje
        '
        Me.CmdOBestje.Location = New System.Drawing.Point(650, 504)
        Me.CmdOBestje.Name = "CmdOBestje"
        Me.CmdOBestje.Size = New System.Drawing.Size(100, 23)
        Me.CmdOBestje.TabIndex = 59
        Me.CmdOBestje.Text = "Bestand Wn"
        Me.CmdOBestje.UseVisualStyleBackColor = True
        '
        'cd1
        '
        Me.cd1.FileName = "OpenFileDialog1"
        '
        'lblPdat
        '
        Me.lblPdat.AutoSize = True
        Me.lblPdat.Location = New System.Drawing.Point(167, 108)
        Me.lblPdat.Name = "lblPdat"
        Me.lblPdat.Size = New System.Drawing.Size(0, 13)
        Me.lblPdat.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.lblPdat, "Periodedatum. Laatste dag van de periode.")
        '
        'CmdToevoeg
        '
        Me.CmdToevoeg.Location = New System.Drawing.Point(250, 331)
        Me.CmdToevoeg.Name = "CmdToevoeg"
        Me.CmdToevoeg.Size = New System.Drawing.Size(95, 23)
        Me.CmdToevoeg.TabIndex = 1
        Me.CmdToevoeg.Text = "&Toevoegen"
        Me.CmdToevoeg.UseVisualStyleBackColor = True
        '
        'CmdWis
        '
        Me.CmdWis.Location = New System.Drawing.Point(351, 331)
        Me.CmdWis.Name = "CmdWis"
        Me.CmdWis.Size = New System.Drawing.Size(95, 23)
        Me.CmdWis.TabIndex = 3
        Me.CmdWis.Text = "&Verwijderen"
        Me.CmdWis.UseVisualStyleBackColor = True
        '
        'CmdLeeg
        '
        Me.CmdLeeg.Location = New System.Drawing.Point(452, 331)
        Me.CmdLeeg.Name = "CmdLeeg"
        Me.CmdLeeg.Size = New System.Drawing.Size(65, 23)
        Me.CmdLeeg.TabIndex = 98
        Me.CmdLeeg.Text = "&Leeg"
        Me.CmdLeeg.UseVisualStyleBackColor = True
        '
        'CmdWijzig
        '
        Me.CmdWijzig.Location = New System.Drawing.Point(525, 331)
        Me.CmdWijzig.Name = "CmdWijzig"
        Me.CmdWijzig.Size = New System.Drawing.Size(95, 23)
        Me.CmdWijzig.TabIndex = 99
        Me.CmdWijzig.Text = "&Wijzig"
        Me.CmdWijzig.UseVisualStyleBackColor = True
        '
        'lblPijl
        '
        Me.lblPijl.AutoSize = True
        Me.lblPijl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPijl.Location = New System.Drawing.Point(223, 381)
        Me.lblPijl.Name = "lblPijl"
        Me.lblPijl.Size = New System.Drawing.Size(21, 13)
        Me.lblPijl.TabIndex = 100
        Me.lblPijl.Text = "<<"
        Me.lblPijl.Visible = False
        '
        'GrpZiekProcent
        '
        Me.GrpZiekProcent.Controls.Add(Me.BtnZiekProcentAnn)
        Me.GrpZiekProcent.Controls.Add(Me.BtnZiekProcentOK)
        Me.GrpZiekProcent.Controls.Add(Me.GZiekProcent)
        Me.GrpZiekProcent.Controls.Add(Me.lblZiekProcent)
        Me.GrpZiekProcent.Location = New System.Drawing.Point(250, 374)
        Me.GrpZiekProcent.Name = "GrpZiekProcent"
        Me.GrpZiekProcent.Size = New System.Drawing.Size(282, 190)
        Me.GrpZiekProcent.TabIndex = 105
        Me.GrpZiekProcent.TabStop = False
        Me.GrpZiekProcent.Text = "Ziekengeld percentage"
        Me.GrpZiekProcent.Visible = False
        '
        'BtnZiekProcentAnn
        '
        Me.BtnZiekProcentAnn.Location = New System.Drawing.Point(214, 76)
        Me.BtnZiekProcentAnn.Name = "BtnZiekProcentAnn"
        Me.BtnZiekProcentAnn.Size = New System.Drawing.Size(59, 20)
        Me.BtnZiekProcentAnn.TabIndex = 108
        Me.BtnZiekProcentAnn.Text = "&Annuleer"
        Me.BtnZiekProcentAnn.UseVisualStyleBackColor = True
        Me.BtnZiekProcentAnn.Visible = False
        '
        'BtnZiekProcentOK
        '
        Me.BtnZiekProcentOK.Location = New System.Drawing.Point(214, 50)
        Me.BtnZiekProcentOK.Name = "BtnZiekProcentOK"
        Me.BtnZiekProcentOK.Size = New System.Drawing.Size(59, 20)
        Me.BtnZiekProcentOK.TabIndex = 107
        Me.BtnZiekProcentOK.Text = "&OK"
        Me.BtnZiekProcentOK.UseVisualStyleBackColor = True
        Me.BtnZiekProcentOK.Visible = False
        '
        'GZiekProcent
        '
        Me.GZiekProcent.AantalDecimalen = 2
        Me.GZiekProcent.AllowMinSign = False
        Me.GZiekProcent.AutoFill = False
        Me.GZiekProcent.Currency = False
        Me.GZiekProcent.Location = New System.Drawing.Point(214, 25)
        Me.GZiekProcent.MaxLength = 12
        Me.GZiekProcent.Name = "GZiekProcent"
        Me.GZiekProcent.Percentage = False
        Me.GZiekProcent.SelectAllOnFocus = True
        Me.GZiekProcent.Size = New System.Drawing.Size(59, 20)
        Me.GZiekProcent.TabIndex = 106
        Me.GZiekProcent.Text = "0.00"
        Me.GZiekProcent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GZiekProcent.VerplichtNegatief = False
        Me.GZiekProcent.Visible = False
        '
        'lblZiekProcent
        '
        Me.lblZiekProcent.Location = New System.Drawing.Point(6, 25)
        Me.lblZiekProcent.Name = "lblZiekProcent"
        Me.lblZiekProcent.Size = New System.Drawing.Size(202, 140)
        Me.lblZiekProcent.TabIndex = 105
        Me.lblZiekProcent.Text = "Percentage ziekengeld"
        Me.lblZiekProcent.Visible = False
        '
        'Cmd0BestjeWg
        '
        Me.Cmd0BestjeWg.Location = New System.Drawing.Point(650, 533)
        Me.Cmd0BestjeWg.Name = "Cmd0BestjeWg"
        Me.Cmd0BestjeWg.Size = New System.Drawing.Size(100, 23)
        Me.Cmd0BestjeWg.TabIndex = 106
        Me.Cmd0BestjeWg.Text = "Bestand Wg"
        Me.Cmd0BestjeWg.UseVisualStyleBackColor = True
        '
        'lblIncLL
        '
        Me.lblIncLL.AutoSize = True
        Me.lblIncLL.Location = New System.Drawing.Point(12, 538)
        Me.lblIncLL.Name = "lblIncLL"
        Me.lblIncLL.Size = New System.Drawing.Size(108, 13)
        Me.lblIncLL.TabIndex = 107
        Me.lblIncLL.Text = "Incidenteel lager loon"
        '
        'frmEmolu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(763, 576)
        Me.Controls.Add(Me.lblIncLL)
        Me.Controls.Add(Me.Cmd0BestjeWg)
        Me.Controls.Add(Me.GrpZiekProcent)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.lblPijl)
        Me.Controls.Add(Me.CmdWijzig)
        Me.Controls.Add(Me.CmdLeeg)
        Me.Controls.Add(Me.CmdWis)
        Me.Controls.Add(Me.CmdToevoeg)
        Me.Controls.Add(Me.lblPdat)
        Me.Controls.Add(Me.CmdOBestje)
        Me.Controls.Add(Me.CmdReser)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.CmdBereken)
        Me.Controls.Add(Me.Guren)
        Me.Controls.Add(Me.GafwNUL)
        Me.Controls.Add(Me.GAfwBUL)
        Me.Controls.Add(Me.Gkms)
        Me.Controls.Add(Me.GZD)
        Me.Controls.Add(Me.GLD)
        Me.Controls.Add(Me.GLK)
        Me.Controls.Add(Me.GU2)
        Me.Controls.Add(Me.LA2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblLaagsteUurloon)
        Me.Controls.Add(Me.cmdUitvoeren)
        Me.Controls.Add(Me.lblGu2A)
        Me.Controls.Add(Me.lblGu2E)
        Me.Controls.Add(Me.rtbBood)
        Me.Controls.Add(Me.lblLKkies)
        Me.Controls.Add(Me.FG2)
        Me.Controls.Add(Me.lstIncLL)
        Me.Controls.Add(Me.ChkVertrUitbetLoon)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblUren)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblUitDienst)
        Me.Controls.Add(Me.lblByzPerc)
        Me.Controls.Add(Me.lblTG)
        Me.Controls.Add(Me.lblOntslag)
        Me.Controls.Add(Me.lblContract)
        Me.Controls.Add(Me.lblInDienst)
        Me.Controls.Add(Me.lblSofi)
        Me.Controls.Add(Me.lblTijdvak)
        Me.Controls.Add(Me.lblNaam)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.la3)
        Me.Controls.Add(Me.la1)
        Me.Controls.Add(Me.lblByz)
        Me.Controls.Add(Me.cmdBoodschapje)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lstLK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmEmolu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Berekenen Loon"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FG2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MnuLKrechts.ResumeLayout(False)
        Me.GrpZiekProcent.ResumeLayout(False)
        Me.GrpZiekProcent.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
End Class
