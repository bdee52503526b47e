Partial Class FrmSlipZien
    Inherits System.Windows.Forms.Form

    'Windows Form Designer generated code
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSlipZien))
        Me.label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblPer = New System.Windows.Forms.Label()
        Me.lblPerDat = New System.Windows.Forms.Label()
        Me.lblTijdvak = New System.Windows.Forms.Label()
        Me.lblDagen = New System.Windows.Forms.Label()
        Me.lblZiekte = New System.Windows.Forms.Label()
        Me.lblUrenDP = New System.Windows.Forms.Label()
        Me.lblOveruren = New System.Windows.Forms.Label()
        Me.lblLft = New System.Windows.Forms.Label()
        Me.lblAowRechtEindMnd = New System.Windows.Forms.Label()
        Me.lblPTfact = New System.Windows.Forms.Label()
        Me.lblByz2 = New System.Windows.Forms.Label()
        Me.lblTest1 = New System.Windows.Forms.Label()
        Me.lblTest2 = New System.Windows.Forms.Label()
        Me.SStab1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.FgNB = New System.Windows.Forms.DataGridView()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.FGWG = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblTijdkop = New System.Windows.Forms.Label()
        Me.GHandMin3 = New SelnoDor.SelnoDorNumberBox()
        Me.GHandPlus3 = New SelnoDor.SelnoDorNumberBox()
        Me.GHandMin2 = New SelnoDor.SelnoDorNumberBox()
        Me.GHandPlus2 = New SelnoDor.SelnoDorNumberBox()
        Me.GHandMin1 = New SelnoDor.SelnoDorNumberBox()
        Me.GhandPlus1 = New SelnoDor.SelnoDorNumberBox()
        Me.GHandMin0 = New SelnoDor.SelnoDorNumberBox()
        Me.GHandPlus0 = New SelnoDor.SelnoDorNumberBox()
        Me.lblTvtEind3 = New System.Windows.Forms.Label()
        Me.lblTvtEind2 = New System.Windows.Forms.Label()
        Me.lblTvtEind1 = New System.Windows.Forms.Label()
        Me.lblTvtEind0 = New System.Windows.Forms.Label()
        Me.lblAutoPlus3 = New System.Windows.Forms.Label()
        Me.lblAutoPlus2 = New System.Windows.Forms.Label()
        Me.lblAutoPlus1 = New System.Windows.Forms.Label()
        Me.lblAutoPlus0 = New System.Windows.Forms.Label()
        Me.lblTvtBegin3 = New System.Windows.Forms.Label()
        Me.lblTvtBegin2 = New System.Windows.Forms.Label()
        Me.lblTvtBegin1 = New System.Windows.Forms.Label()
        Me.lblTvtBegin0 = New System.Windows.Forms.Label()
        Me.lblTvtOm3 = New System.Windows.Forms.Label()
        Me.lblTvtOm2 = New System.Windows.Forms.Label()
        Me.lblTvtOm1 = New System.Windows.Forms.Label()
        Me.lblTvtOm0 = New System.Windows.Forms.Label()
        Me.lblSNkop5 = New System.Windows.Forms.Label()
        Me.lblSNkop4 = New System.Windows.Forms.Label()
        Me.lblSNkop3 = New System.Windows.Forms.Label()
        Me.lblSNkop2 = New System.Windows.Forms.Label()
        Me.lblSNkop1 = New System.Windows.Forms.Label()
        Me.lblSNKop0 = New System.Windows.Forms.Label()
        Me.CmdVolg = New System.Windows.Forms.Button()
        Me.CmdBenA = New System.Windows.Forms.Button()
        Me.CmdBoekEinde = New System.Windows.Forms.Button()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.cmdAndere = New System.Windows.Forms.Button()
        Me.cmdEinde = New System.Windows.Forms.Button()
        Me.cmdLHhand = New System.Windows.Forms.Button()
        Me.CmdProforma = New System.Windows.Forms.Button()
        Me.CmdControleWaarden = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdBoekEnPrint = New System.Windows.Forms.Button()
        Me.SStab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.FgNB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.FGWG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(12, 21)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(55, 13)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Periode(n)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Datum"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Tabel/Kort/Inw"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Dagen"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 105)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Ziekted."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Uren(over)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 147)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Leeftijd"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "PTfactor"
        '
        'lblPer
        '
        Me.lblPer.AutoSize = True
        Me.lblPer.Location = New System.Drawing.Point(94, 21)
        Me.lblPer.Name = "lblPer"
        Me.lblPer.Size = New System.Drawing.Size(31, 13)
        Me.lblPer.TabIndex = 9
        Me.lblPer.Text = "Leeg"
        '
        'lblPerDat
        '
        Me.lblPerDat.AutoSize = True
        Me.lblPerDat.Location = New System.Drawing.Point(94, 42)
        Me.lblPerDat.Name = "lblPerDat"
        Me.lblPerDat.Size = New System.Drawing.Size(31, 13)
        Me.lblPerDat.TabIndex = 10
        Me.lblPerDat.Text = "Leeg"
        '
        'lblTijdvak
        '
        Me.lblTijdvak.AutoSize = True
        Me.lblTijdvak.Location = New System.Drawing.Point(94, 63)
        Me.lblTijdvak.Name = "lblTijdvak"
        Me.lblTijdvak.Size = New System.Drawing.Size(31, 13)
        Me.lblTijdvak.TabIndex = 11
        Me.lblTijdvak.Text = "Leeg"
        '
        'lblDagen
        '
        Me.lblDagen.AutoSize = True
        Me.lblDagen.Location = New System.Drawing.Point(94, 84)
        Me.lblDagen.Name = "lblDagen"
        Me.lblDagen.Size = New System.Drawing.Size(31, 13)
        Me.lblDagen.TabIndex = 12
        Me.lblDagen.Text = "Leeg"
        '
        'lblZiekte
        '
        Me.lblZiekte.AutoSize = True
        Me.lblZiekte.Location = New System.Drawing.Point(94, 105)
        Me.lblZiekte.Name = "lblZiekte"
        Me.lblZiekte.Size = New System.Drawing.Size(31, 13)
        Me.lblZiekte.TabIndex = 13
        Me.lblZiekte.Text = "Leeg"
        '
        'lblUrenDP
        '
        Me.lblUrenDP.AutoSize = True
        Me.lblUrenDP.Location = New System.Drawing.Point(94, 126)
        Me.lblUrenDP.Name = "lblUrenDP"
        Me.lblUrenDP.Size = New System.Drawing.Size(31, 13)
        Me.lblUrenDP.TabIndex = 14
        Me.lblUrenDP.Text = "Leeg"
        '
        'lblOveruren
        '
        Me.lblOveruren.AutoSize = True
        Me.lblOveruren.Location = New System.Drawing.Point(141, 126)
        Me.lblOveruren.Name = "lblOveruren"
        Me.lblOveruren.Size = New System.Drawing.Size(31, 13)
        Me.lblOveruren.TabIndex = 15
        Me.lblOveruren.Text = "Leeg"
        '
        'lblLft
        '
        Me.lblLft.AutoSize = True
        Me.lblLft.Location = New System.Drawing.Point(94, 147)
        Me.lblLft.Name = "lblLft"
        Me.lblLft.Size = New System.Drawing.Size(31, 13)
        Me.lblLft.TabIndex = 16
        Me.lblLft.Text = "Leeg"
        '
        'lblAowRechtEindMnd
        '
        Me.lblAowRechtEindMnd.AutoSize = True
        Me.lblAowRechtEindMnd.Location = New System.Drawing.Point(140, 147)
        Me.lblAowRechtEindMnd.Name = "lblAowRechtEindMnd"
        Me.lblAowRechtEindMnd.Size = New System.Drawing.Size(31, 13)
        Me.lblAowRechtEindMnd.TabIndex = 17
        Me.lblAowRechtEindMnd.Text = "Leeg"
        '
        'lblPTfact
        '
        Me.lblPTfact.AutoSize = True
        Me.lblPTfact.Location = New System.Drawing.Point(94, 168)
        Me.lblPTfact.Name = "lblPTfact"
        Me.lblPTfact.Size = New System.Drawing.Size(31, 13)
        Me.lblPTfact.TabIndex = 18
        Me.lblPTfact.Text = "Leeg"
        '
        'lblByz2
        '
        Me.lblByz2.AutoSize = True
        Me.lblByz2.Location = New System.Drawing.Point(12, 210)
        Me.lblByz2.Name = "lblByz2"
        Me.lblByz2.Size = New System.Drawing.Size(31, 13)
        Me.lblByz2.TabIndex = 20
        Me.lblByz2.Text = "Leeg"
        '
        'lblTest1
        '
        Me.lblTest1.AutoSize = True
        Me.lblTest1.Location = New System.Drawing.Point(12, 286)
        Me.lblTest1.Name = "lblTest1"
        Me.lblTest1.Size = New System.Drawing.Size(31, 13)
        Me.lblTest1.TabIndex = 21
        Me.lblTest1.Text = "Leeg"
        Me.lblTest1.Visible = False
        '
        'lblTest2
        '
        Me.lblTest2.AutoSize = True
        Me.lblTest2.Location = New System.Drawing.Point(135, 286)
        Me.lblTest2.Name = "lblTest2"
        Me.lblTest2.Size = New System.Drawing.Size(31, 13)
        Me.lblTest2.TabIndex = 25
        Me.lblTest2.Text = "Leeg"
        Me.lblTest2.Visible = False
        '
        'SStab1
        '
        Me.SStab1.Controls.Add(Me.TabPage1)
        Me.SStab1.Controls.Add(Me.TabPage2)
        Me.SStab1.Controls.Add(Me.TabPage4)
        Me.SStab1.ItemSize = New System.Drawing.Size(159, 18)
        Me.SStab1.Location = New System.Drawing.Point(226, 19)
        Me.SStab1.Name = "SStab1"
        Me.SStab1.SelectedIndex = 0
        Me.SStab1.ShowToolTips = True
        Me.SStab1.Size = New System.Drawing.Size(482, 465)
        Me.SStab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SStab1.TabIndex = 26
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.FgNB)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(474, 439)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Bruto Netto"
        '
        'FgNB
        '
        Me.FgNB.AllowUserToAddRows = False
        Me.FgNB.AllowUserToDeleteRows = False
        Me.FgNB.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FgNB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FgNB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FgNB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.FgNB.Location = New System.Drawing.Point(19, 17)
        Me.FgNB.Name = "FgNB"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FgNB.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FgNB.Size = New System.Drawing.Size(440, 410)
        Me.FgNB.TabIndex = 10
        '
        'Column2
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column2.FillWeight = 200.0!
        Me.Column2.HeaderText = "Omschrijving"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 154
        '
        'Column3
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column3.HeaderText = "Grondslag"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 80
        '
        'Column4
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column4.HeaderText = "Bedrag"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 80
        '
        'Column5
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column5.HeaderText = "%/Aantal"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 80
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.FGWG)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(474, 439)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Kosten"
        '
        'FGWG
        '
        Me.FGWG.AllowUserToAddRows = False
        Me.FGWG.AllowUserToDeleteRows = False
        Me.FGWG.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGWG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.FGWG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGWG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.FGWG.Location = New System.Drawing.Point(17, 14)
        Me.FGWG.Name = "FGWG"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGWG.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.FGWG.Size = New System.Drawing.Size(440, 410)
        Me.FGWG.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn1.FillWeight = 200.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Omschrijving"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 154
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn2.HeaderText = "Grondslag"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 80
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn3.HeaderText = "Bedrag"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 80
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn4.HeaderText = "%/Aantal"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 80
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.lblTijdkop)
        Me.TabPage4.Controls.Add(Me.GHandMin3)
        Me.TabPage4.Controls.Add(Me.GHandPlus3)
        Me.TabPage4.Controls.Add(Me.GHandMin2)
        Me.TabPage4.Controls.Add(Me.GHandPlus2)
        Me.TabPage4.Controls.Add(Me.GHandMin1)
        Me.TabPage4.Controls.Add(Me.GhandPlus1)
        Me.TabPage4.Controls.Add(Me.GHandMin0)
        Me.TabPage4.Controls.Add(Me.GHandPlus0)
        Me.TabPage4.Controls.Add(Me.lblTvtEind3)
        Me.TabPage4.Controls.Add(Me.lblTvtEind2)
        Me.TabPage4.Controls.Add(Me.lblTvtEind1)
        Me.TabPage4.Controls.Add(Me.lblTvtEind0)
        Me.TabPage4.Controls.Add(Me.lblAutoPlus3)
        Me.TabPage4.Controls.Add(Me.lblAutoPlus2)
        Me.TabPage4.Controls.Add(Me.lblAutoPlus1)
        Me.TabPage4.Controls.Add(Me.lblAutoPlus0)
        Me.TabPage4.Controls.Add(Me.lblTvtBegin3)
        Me.TabPage4.Controls.Add(Me.lblTvtBegin2)
        Me.TabPage4.Controls.Add(Me.lblTvtBegin1)
        Me.TabPage4.Controls.Add(Me.lblTvtBegin0)
        Me.TabPage4.Controls.Add(Me.lblTvtOm3)
        Me.TabPage4.Controls.Add(Me.lblTvtOm2)
        Me.TabPage4.Controls.Add(Me.lblTvtOm1)
        Me.TabPage4.Controls.Add(Me.lblTvtOm0)
        Me.TabPage4.Controls.Add(Me.lblSNkop5)
        Me.TabPage4.Controls.Add(Me.lblSNkop4)
        Me.TabPage4.Controls.Add(Me.lblSNkop3)
        Me.TabPage4.Controls.Add(Me.lblSNkop2)
        Me.TabPage4.Controls.Add(Me.lblSNkop1)
        Me.TabPage4.Controls.Add(Me.lblSNKop0)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(474, 439)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Tijd"
        '
        'lblTijdkop
        '
        Me.lblTijdkop.AutoSize = True
        Me.lblTijdkop.Location = New System.Drawing.Point(26, 25)
        Me.lblTijdkop.Name = "lblTijdkop"
        Me.lblTijdkop.Size = New System.Drawing.Size(39, 13)
        Me.lblTijdkop.TabIndex = 38
        Me.lblTijdkop.Text = "Label9"
        '
        'GHandMin3
        '
        Me.GHandMin3.AantalDecimalen = 2
        Me.GHandMin3.AllowMinSign = False
        Me.GHandMin3.AutoFill = False
        Me.GHandMin3.Currency = False
        Me.GHandMin3.Location = New System.Drawing.Point(324, 327)
        Me.GHandMin3.MaxLength = 10
        Me.GHandMin3.Name = "GHandMin3"
        Me.GHandMin3.Percentage = False
        Me.GHandMin3.SelectAllOnFocus = True
        Me.GHandMin3.Size = New System.Drawing.Size(44, 20)
        Me.GHandMin3.TabIndex = 37
        Me.GHandMin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GHandMin3.VerplichtNegatief = False
        '
        'GHandPlus3
        '
        Me.GHandPlus3.AantalDecimalen = 2
        Me.GHandPlus3.AllowMinSign = False
        Me.GHandPlus3.AutoFill = False
        Me.GHandPlus3.Currency = False
        Me.GHandPlus3.Location = New System.Drawing.Point(252, 327)
        Me.GHandPlus3.MaxLength = 10
        Me.GHandPlus3.Name = "GHandPlus3"
        Me.GHandPlus3.Percentage = False
        Me.GHandPlus3.SelectAllOnFocus = True
        Me.GHandPlus3.Size = New System.Drawing.Size(44, 20)
        Me.GHandPlus3.TabIndex = 36
        Me.GHandPlus3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GHandPlus3.VerplichtNegatief = False
        '
        'GHandMin2
        '
        Me.GHandMin2.AantalDecimalen = 2
        Me.GHandMin2.AllowMinSign = False
        Me.GHandMin2.AutoFill = False
        Me.GHandMin2.Currency = False
        Me.GHandMin2.Location = New System.Drawing.Point(324, 288)
        Me.GHandMin2.MaxLength = 10
        Me.GHandMin2.Name = "GHandMin2"
        Me.GHandMin2.Percentage = False
        Me.GHandMin2.SelectAllOnFocus = True
        Me.GHandMin2.Size = New System.Drawing.Size(44, 20)
        Me.GHandMin2.TabIndex = 35
        Me.GHandMin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GHandMin2.VerplichtNegatief = False
        '
        'GHandPlus2
        '
        Me.GHandPlus2.AantalDecimalen = 2
        Me.GHandPlus2.AllowMinSign = False
        Me.GHandPlus2.AutoFill = False
        Me.GHandPlus2.Currency = False
        Me.GHandPlus2.Location = New System.Drawing.Point(252, 288)
        Me.GHandPlus2.MaxLength = 10
        Me.GHandPlus2.Name = "GHandPlus2"
        Me.GHandPlus2.Percentage = False
        Me.GHandPlus2.SelectAllOnFocus = True
        Me.GHandPlus2.Size = New System.Drawing.Size(44, 20)
        Me.GHandPlus2.TabIndex = 34
        Me.GHandPlus2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GHandPlus2.VerplichtNegatief = False
        '
        'GHandMin1
        '
        Me.GHandMin1.AantalDecimalen = 2
        Me.GHandMin1.AllowMinSign = False
        Me.GHandMin1.AutoFill = False
        Me.GHandMin1.Currency = False
        Me.GHandMin1.Location = New System.Drawing.Point(324, 249)
        Me.GHandMin1.MaxLength = 10
        Me.GHandMin1.Name = "GHandMin1"
        Me.GHandMin1.Percentage = False
        Me.GHandMin1.SelectAllOnFocus = True
        Me.GHandMin1.Size = New System.Drawing.Size(44, 20)
        Me.GHandMin1.TabIndex = 33
        Me.GHandMin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GHandMin1.VerplichtNegatief = False
        '
        'GhandPlus1
        '
        Me.GhandPlus1.AantalDecimalen = 2
        Me.GhandPlus1.AllowMinSign = False
        Me.GhandPlus1.AutoFill = False
        Me.GhandPlus1.Currency = False
        Me.GhandPlus1.Location = New System.Drawing.Point(252, 249)
        Me.GhandPlus1.MaxLength = 10
        Me.GhandPlus1.Name = "GhandPlus1"
        Me.GhandPlus1.Percentage = False
        Me.GhandPlus1.SelectAllOnFocus = True
        Me.GhandPlus1.Size = New System.Drawing.Size(44, 20)
        Me.GhandPlus1.TabIndex = 32
        Me.GhandPlus1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GhandPlus1.VerplichtNegatief = False
        '
        'GHandMin0
        '
        Me.GHandMin0.AantalDecimalen = 2
        Me.GHandMin0.AllowMinSign = False
        Me.GHandMin0.AutoFill = False
        Me.GHandMin0.Currency = False
        Me.GHandMin0.Location = New System.Drawing.Point(324, 210)
        Me.GHandMin0.MaxLength = 10
        Me.GHandMin0.Name = "GHandMin0"
        Me.GHandMin0.Percentage = False
        Me.GHandMin0.SelectAllOnFocus = True
        Me.GHandMin0.Size = New System.Drawing.Size(44, 20)
        Me.GHandMin0.TabIndex = 31
        Me.GHandMin0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GHandMin0.VerplichtNegatief = False
        '
        'GHandPlus0
        '
        Me.GHandPlus0.AantalDecimalen = 2
        Me.GHandPlus0.AllowMinSign = False
        Me.GHandPlus0.AutoFill = False
        Me.GHandPlus0.Currency = False
        Me.GHandPlus0.Location = New System.Drawing.Point(252, 210)
        Me.GHandPlus0.MaxLength = 10
        Me.GHandPlus0.Name = "GHandPlus0"
        Me.GHandPlus0.Percentage = False
        Me.GHandPlus0.SelectAllOnFocus = True
        Me.GHandPlus0.Size = New System.Drawing.Size(44, 20)
        Me.GHandPlus0.TabIndex = 30
        Me.GHandPlus0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GHandPlus0.VerplichtNegatief = False
        '
        'lblTvtEind3
        '
        Me.lblTvtEind3.AutoSize = True
        Me.lblTvtEind3.Location = New System.Drawing.Point(388, 333)
        Me.lblTvtEind3.Name = "lblTvtEind3"
        Me.lblTvtEind3.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtEind3.TabIndex = 29
        Me.lblTvtEind3.Text = "0.00"
        Me.lblTvtEind3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtEind2
        '
        Me.lblTvtEind2.AutoSize = True
        Me.lblTvtEind2.Location = New System.Drawing.Point(388, 294)
        Me.lblTvtEind2.Name = "lblTvtEind2"
        Me.lblTvtEind2.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtEind2.TabIndex = 28
        Me.lblTvtEind2.Text = "0.00"
        Me.lblTvtEind2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtEind1
        '
        Me.lblTvtEind1.AutoSize = True
        Me.lblTvtEind1.Location = New System.Drawing.Point(388, 255)
        Me.lblTvtEind1.Name = "lblTvtEind1"
        Me.lblTvtEind1.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtEind1.TabIndex = 27
        Me.lblTvtEind1.Text = "0.00"
        Me.lblTvtEind1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtEind0
        '
        Me.lblTvtEind0.AutoSize = True
        Me.lblTvtEind0.Location = New System.Drawing.Point(388, 216)
        Me.lblTvtEind0.Name = "lblTvtEind0"
        Me.lblTvtEind0.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtEind0.TabIndex = 26
        Me.lblTvtEind0.Text = "0.00"
        Me.lblTvtEind0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAutoPlus3
        '
        Me.lblAutoPlus3.AutoSize = True
        Me.lblAutoPlus3.Location = New System.Drawing.Point(188, 333)
        Me.lblAutoPlus3.Name = "lblAutoPlus3"
        Me.lblAutoPlus3.Size = New System.Drawing.Size(28, 13)
        Me.lblAutoPlus3.TabIndex = 17
        Me.lblAutoPlus3.Text = "0.00"
        Me.lblAutoPlus3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAutoPlus2
        '
        Me.lblAutoPlus2.AutoSize = True
        Me.lblAutoPlus2.Location = New System.Drawing.Point(188, 294)
        Me.lblAutoPlus2.Name = "lblAutoPlus2"
        Me.lblAutoPlus2.Size = New System.Drawing.Size(28, 13)
        Me.lblAutoPlus2.TabIndex = 16
        Me.lblAutoPlus2.Text = "0.00"
        Me.lblAutoPlus2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAutoPlus1
        '
        Me.lblAutoPlus1.AutoSize = True
        Me.lblAutoPlus1.Location = New System.Drawing.Point(188, 255)
        Me.lblAutoPlus1.Name = "lblAutoPlus1"
        Me.lblAutoPlus1.Size = New System.Drawing.Size(28, 13)
        Me.lblAutoPlus1.TabIndex = 15
        Me.lblAutoPlus1.Text = "0.00"
        Me.lblAutoPlus1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAutoPlus0
        '
        Me.lblAutoPlus0.AutoSize = True
        Me.lblAutoPlus0.Location = New System.Drawing.Point(188, 216)
        Me.lblAutoPlus0.Name = "lblAutoPlus0"
        Me.lblAutoPlus0.Size = New System.Drawing.Size(28, 13)
        Me.lblAutoPlus0.TabIndex = 14
        Me.lblAutoPlus0.Text = "0.00"
        Me.lblAutoPlus0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtBegin3
        '
        Me.lblTvtBegin3.AutoSize = True
        Me.lblTvtBegin3.Location = New System.Drawing.Point(130, 333)
        Me.lblTvtBegin3.Name = "lblTvtBegin3"
        Me.lblTvtBegin3.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtBegin3.TabIndex = 13
        Me.lblTvtBegin3.Text = "0.00"
        Me.lblTvtBegin3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtBegin2
        '
        Me.lblTvtBegin2.AutoSize = True
        Me.lblTvtBegin2.Location = New System.Drawing.Point(130, 294)
        Me.lblTvtBegin2.Name = "lblTvtBegin2"
        Me.lblTvtBegin2.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtBegin2.TabIndex = 12
        Me.lblTvtBegin2.Text = "0.00"
        Me.lblTvtBegin2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtBegin1
        '
        Me.lblTvtBegin1.AutoSize = True
        Me.lblTvtBegin1.Location = New System.Drawing.Point(130, 255)
        Me.lblTvtBegin1.Name = "lblTvtBegin1"
        Me.lblTvtBegin1.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtBegin1.TabIndex = 11
        Me.lblTvtBegin1.Text = "0.00"
        Me.lblTvtBegin1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtBegin0
        '
        Me.lblTvtBegin0.AutoSize = True
        Me.lblTvtBegin0.Location = New System.Drawing.Point(130, 216)
        Me.lblTvtBegin0.Name = "lblTvtBegin0"
        Me.lblTvtBegin0.Size = New System.Drawing.Size(28, 13)
        Me.lblTvtBegin0.TabIndex = 10
        Me.lblTvtBegin0.Text = "0.00"
        Me.lblTvtBegin0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTvtOm3
        '
        Me.lblTvtOm3.AutoSize = True
        Me.lblTvtOm3.Location = New System.Drawing.Point(26, 333)
        Me.lblTvtOm3.Name = "lblTvtOm3"
        Me.lblTvtOm3.Size = New System.Drawing.Size(21, 13)
        Me.lblTvtOm3.TabIndex = 9
        Me.lblTvtOm3.Text = "Vrij"
        '
        'lblTvtOm2
        '
        Me.lblTvtOm2.AutoSize = True
        Me.lblTvtOm2.Location = New System.Drawing.Point(26, 294)
        Me.lblTvtOm2.Name = "lblTvtOm2"
        Me.lblTvtOm2.Size = New System.Drawing.Size(21, 13)
        Me.lblTvtOm2.TabIndex = 8
        Me.lblTvtOm2.Text = "Vrij"
        '
        'lblTvtOm1
        '
        Me.lblTvtOm1.AutoSize = True
        Me.lblTvtOm1.Location = New System.Drawing.Point(26, 255)
        Me.lblTvtOm1.Name = "lblTvtOm1"
        Me.lblTvtOm1.Size = New System.Drawing.Size(21, 13)
        Me.lblTvtOm1.TabIndex = 7
        Me.lblTvtOm1.Text = "Vrij"
        '
        'lblTvtOm0
        '
        Me.lblTvtOm0.AutoSize = True
        Me.lblTvtOm0.Location = New System.Drawing.Point(26, 216)
        Me.lblTvtOm0.Name = "lblTvtOm0"
        Me.lblTvtOm0.Size = New System.Drawing.Size(21, 13)
        Me.lblTvtOm0.TabIndex = 6
        Me.lblTvtOm0.Text = "Vrij"
        '
        'lblSNkop5
        '
        Me.lblSNkop5.AutoSize = True
        Me.lblSNkop5.Location = New System.Drawing.Point(388, 148)
        Me.lblSNkop5.Name = "lblSNkop5"
        Me.lblSNkop5.Size = New System.Drawing.Size(28, 13)
        Me.lblSNkop5.TabIndex = 5
        Me.lblSNkop5.Text = "Eind"
        '
        'lblSNkop4
        '
        Me.lblSNkop4.AutoSize = True
        Me.lblSNkop4.Location = New System.Drawing.Point(327, 148)
        Me.lblSNkop4.Name = "lblSNkop4"
        Me.lblSNkop4.Size = New System.Drawing.Size(44, 13)
        Me.lblSNkop4.TabIndex = 4
        Me.lblSNkop4.Text = "Hand-/-"
        '
        'lblSNkop3
        '
        Me.lblSNkop3.AutoSize = True
        Me.lblSNkop3.Location = New System.Drawing.Point(260, 148)
        Me.lblSNkop3.Name = "lblSNkop3"
        Me.lblSNkop3.Size = New System.Drawing.Size(39, 13)
        Me.lblSNkop3.TabIndex = 3
        Me.lblSNkop3.Text = "Hand+"
        '
        'lblSNkop2
        '
        Me.lblSNkop2.AutoSize = True
        Me.lblSNkop2.Location = New System.Drawing.Point(180, 148)
        Me.lblSNkop2.Name = "lblSNkop2"
        Me.lblSNkop2.Size = New System.Drawing.Size(35, 13)
        Me.lblSNkop2.TabIndex = 2
        Me.lblSNkop2.Text = "Auto+"
        '
        'lblSNkop1
        '
        Me.lblSNkop1.AutoSize = True
        Me.lblSNkop1.Location = New System.Drawing.Point(127, 148)
        Me.lblSNkop1.Name = "lblSNkop1"
        Me.lblSNkop1.Size = New System.Drawing.Size(34, 13)
        Me.lblSNkop1.TabIndex = 1
        Me.lblSNkop1.Text = "Begin"
        '
        'lblSNKop0
        '
        Me.lblSNKop0.AutoSize = True
        Me.lblSNKop0.Location = New System.Drawing.Point(26, 148)
        Me.lblSNKop0.Name = "lblSNKop0"
        Me.lblSNKop0.Size = New System.Drawing.Size(77, 13)
        Me.lblSNKop0.TabIndex = 0
        Me.lblSNKop0.Text = "Nr-Naam Resv"
        '
        'CmdVolg
        '
        Me.CmdVolg.Location = New System.Drawing.Point(725, 17)
        Me.CmdVolg.Name = "CmdVolg"
        Me.CmdVolg.Size = New System.Drawing.Size(124, 23)
        Me.CmdVolg.TabIndex = 0
        Me.CmdVolg.Text = "&Boeken en volgende"
        Me.CmdVolg.UseVisualStyleBackColor = True
        '
        'CmdBenA
        '
        Me.CmdBenA.Location = New System.Drawing.Point(725, 46)
        Me.CmdBenA.Name = "CmdBenA"
        Me.CmdBenA.Size = New System.Drawing.Size(124, 23)
        Me.CmdBenA.TabIndex = 1
        Me.CmdBenA.Text = "Boeken en andere"
        Me.CmdBenA.UseVisualStyleBackColor = True
        '
        'CmdBoekEinde
        '
        Me.CmdBoekEinde.Location = New System.Drawing.Point(725, 104)
        Me.CmdBoekEinde.Name = "CmdBoekEinde"
        Me.CmdBoekEinde.Size = New System.Drawing.Size(124, 23)
        Me.CmdBoekEinde.TabIndex = 3
        Me.CmdBoekEinde.Text = "Boeken en einde"
        Me.CmdBoekEinde.UseVisualStyleBackColor = True
        '
        'CmdTerug
        '
        Me.CmdTerug.Location = New System.Drawing.Point(725, 168)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(124, 23)
        Me.CmdTerug.TabIndex = 4
        Me.CmdTerug.Text = "&Terug"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'cmdAndere
        '
        Me.cmdAndere.Location = New System.Drawing.Point(725, 197)
        Me.cmdAndere.Name = "cmdAndere"
        Me.cmdAndere.Size = New System.Drawing.Size(124, 23)
        Me.cmdAndere.TabIndex = 5
        Me.cmdAndere.Text = "&Andere werknemer"
        Me.cmdAndere.UseVisualStyleBackColor = True
        '
        'cmdEinde
        '
        Me.cmdEinde.Location = New System.Drawing.Point(725, 226)
        Me.cmdEinde.Name = "cmdEinde"
        Me.cmdEinde.Size = New System.Drawing.Size(124, 23)
        Me.cmdEinde.TabIndex = 6
        Me.cmdEinde.Text = "&Einde"
        Me.cmdEinde.UseVisualStyleBackColor = True
        '
        'cmdLHhand
        '
        Me.cmdLHhand.Location = New System.Drawing.Point(817, 426)
        Me.cmdLHhand.Name = "cmdLHhand"
        Me.cmdLHhand.Size = New System.Drawing.Size(32, 23)
        Me.cmdLHhand.TabIndex = 8
        Me.cmdLHhand.Text = "&LH"
        Me.cmdLHhand.UseVisualStyleBackColor = True
        '
        'CmdProforma
        '
        Me.CmdProforma.Location = New System.Drawing.Point(725, 455)
        Me.CmdProforma.Name = "CmdProforma"
        Me.CmdProforma.Size = New System.Drawing.Size(124, 23)
        Me.CmdProforma.TabIndex = 9
        Me.CmdProforma.Text = "Print Pro&forma"
        Me.CmdProforma.UseVisualStyleBackColor = True
        '
        'CmdControleWaarden
        '
        Me.CmdControleWaarden.Location = New System.Drawing.Point(779, 426)
        Me.CmdControleWaarden.Name = "CmdControleWaarden"
        Me.CmdControleWaarden.Size = New System.Drawing.Size(32, 23)
        Me.CmdControleWaarden.TabIndex = 7
        Me.CmdControleWaarden.Text = "&C"
        Me.CmdControleWaarden.UseVisualStyleBackColor = True
        '
        'cmdBoekEnPrint
        '
        Me.cmdBoekEnPrint.Location = New System.Drawing.Point(725, 75)
        Me.cmdBoekEnPrint.Name = "cmdBoekEnPrint"
        Me.cmdBoekEnPrint.Size = New System.Drawing.Size(124, 23)
        Me.cmdBoekEnPrint.TabIndex = 2
        Me.cmdBoekEnPrint.Text = "Boeken en &printen"
        Me.cmdBoekEnPrint.UseVisualStyleBackColor = True
        '
        'FrmSlipZien
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(861, 513)
        Me.Controls.Add(Me.CmdControleWaarden)
        Me.Controls.Add(Me.CmdProforma)
        Me.Controls.Add(Me.cmdLHhand)
        Me.Controls.Add(Me.cmdEinde)
        Me.Controls.Add(Me.cmdAndere)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.CmdBoekEinde)
        Me.Controls.Add(Me.CmdBenA)
        Me.Controls.Add(Me.cmdBoekEnPrint)
        Me.Controls.Add(Me.CmdVolg)
        Me.Controls.Add(Me.SStab1)
        Me.Controls.Add(Me.lblTest2)
        Me.Controls.Add(Me.lblTest1)
        Me.Controls.Add(Me.lblByz2)
        Me.Controls.Add(Me.lblPTfact)
        Me.Controls.Add(Me.lblAowRechtEindMnd)
        Me.Controls.Add(Me.lblLft)
        Me.Controls.Add(Me.lblOveruren)
        Me.Controls.Add(Me.lblUrenDP)
        Me.Controls.Add(Me.lblZiekte)
        Me.Controls.Add(Me.lblDagen)
        Me.Controls.Add(Me.lblTijdvak)
        Me.Controls.Add(Me.lblPerDat)
        Me.Controls.Add(Me.lblPer)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmSlipZien"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Resultaat Berekenen"
        Me.SStab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.FgNB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.FGWG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
