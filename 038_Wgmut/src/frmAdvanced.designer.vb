Partial Class frmAdvanced
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvanced))
        Me.label1 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblNm = New System.Windows.Forms.Label
        Me.txtInhNaam = New System.Windows.Forms.TextBox
        Me.ChkAktief = New System.Windows.Forms.CheckBox
        Me.SStab1 = New System.Windows.Forms.TabControl
        Me.TabProcent = New System.Windows.Forms.TabPage
        Me.gbWaoLaagHoog = New System.Windows.Forms.GroupBox
        Me.rbWaoHoog = New System.Windows.Forms.RadioButton
        Me.rbWaoLaag = New System.Windows.Forms.RadioButton
        Me.FraProcent = New System.Windows.Forms.GroupBox
        Me.lblPr3 = New System.Windows.Forms.Label
        Me.GPrEmp3 = New SelnoDor.SelnoDorNumberBox
        Me.GPrEmp2 = New SelnoDor.SelnoDorNumberBox
        Me.GPrEmp1 = New SelnoDor.SelnoDorNumberBox
        Me.MebPrDd3 = New System.Windows.Forms.MaskedTextBox
        Me.MebPrDD2 = New System.Windows.Forms.MaskedTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GPrWg3 = New SelnoDor.SelnoDorNumberBox
        Me.GPrWg2 = New SelnoDor.SelnoDorNumberBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPr2 = New System.Windows.Forms.Label
        Me.GPrWg1 = New SelnoDor.SelnoDorNumberBox
        Me.lblInhBedragWg = New System.Windows.Forms.Label
        Me.GInhBedragWg = New SelnoDor.SelnoDorNumberBox
        Me.GInhBedragEmp = New SelnoDor.SelnoDorNumberBox
        Me.lblInhBedragEmp = New System.Windows.Forms.Label
        Me.FraRM = New System.Windows.Forms.GroupBox
        Me.OptRekenMethodeM = New System.Windows.Forms.RadioButton
        Me.OptRekenMethode1 = New System.Windows.Forms.RadioButton
        Me.OptRekenMethode0 = New System.Windows.Forms.RadioButton
        Me.LstBP = New System.Windows.Forms.ListBox
        Me.label12 = New System.Windows.Forms.Label
        Me.TabGrondslag = New System.Windows.Forms.TabPage
        Me.lblGrSpaww = New System.Windows.Forms.Label
        Me.FraVol = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.CmdVol = New System.Windows.Forms.Button
        Me.GVolOpslag = New SelnoDor.SelnoDorNumberBox
        Me.lblVO = New System.Windows.Forms.Label
        Me.chkVol = New System.Windows.Forms.CheckBox
        Me.FraEM = New System.Windows.Forms.GroupBox
        Me.GVitaliteit = New SelnoDor.SelnoDorNumberBox
        Me.lblVitaliteit = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblUitlegGrondslag = New System.Windows.Forms.Label
        Me.ChkByzBel = New System.Windows.Forms.CheckBox
        Me.ChkVakGeld = New System.Windows.Forms.CheckBox
        Me.lstGrondslag = New System.Windows.Forms.ListBox
        Me.TabFranMax = New System.Windows.Forms.TabPage
        Me.FraPGGM = New System.Windows.Forms.GroupBox
        Me.ChkFrJong = New System.Windows.Forms.CheckBox
        Me.GPggmFr = New SelnoDor.SelnoDorNumberBox
        Me.LblPggmFr = New System.Windows.Forms.Label
        Me.FrmFranSys = New System.Windows.Forms.GroupBox
        Me.OptFran5 = New System.Windows.Forms.RadioButton
        Me.OptFran4 = New System.Windows.Forms.RadioButton
        Me.OptFran3 = New System.Windows.Forms.RadioButton
        Me.OptFran2 = New System.Windows.Forms.RadioButton
        Me.OptFran1 = New System.Windows.Forms.RadioButton
        Me.OptFran0 = New System.Windows.Forms.RadioButton
        Me.lblFrM = New System.Windows.Forms.Label
        Me.GFranM = New SelnoDor.SelnoDorNumberBox
        Me.GFran = New SelnoDor.SelnoDorNumberBox
        Me.LblFr = New System.Windows.Forms.Label
        Me.FraMaxloon = New System.Windows.Forms.GroupBox
        Me.OptMD5 = New System.Windows.Forms.RadioButton
        Me.OptMD4 = New System.Windows.Forms.RadioButton
        Me.OptMD3 = New System.Windows.Forms.RadioButton
        Me.OptMD2 = New System.Windows.Forms.RadioButton
        Me.OptMD1 = New System.Windows.Forms.RadioButton
        Me.OptMD0 = New System.Windows.Forms.RadioButton
        Me.lblMlJ = New System.Windows.Forms.Label
        Me.GMaxlJaar = New SelnoDor.SelnoDorNumberBox
        Me.GMinL = New SelnoDor.SelnoDorNumberBox
        Me.GMaxDL = New SelnoDor.SelnoDorNumberBox
        Me.lblMinL = New System.Windows.Forms.Label
        Me.lblMDL = New System.Windows.Forms.Label
        Me.TabLeeftijd = New System.Windows.Forms.TabPage
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GGebJtm = New SelnoDor.SelnoDorNumberBox
        Me.GGebJVan = New SelnoDor.SelnoDorNumberBox
        Me.FrmLeeftijd = New System.Windows.Forms.GroupBox
        Me.OptOpEenJan = New System.Windows.Forms.RadioButton
        Me.OptBeginEindeMaand = New System.Windows.Forms.RadioButton
        Me.OptOpVerjaardag = New System.Windows.Forms.RadioButton
        Me.OptBeginBeginMaand = New System.Windows.Forms.RadioButton
        Me.OptOpPeriodedatum = New System.Windows.Forms.RadioButton
        Me.ChkGehJa = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GLeeftTM = New SelnoDor.SelnoDorNumberBox
        Me.ChkAG = New System.Windows.Forms.CheckBox
        Me.GLeeftVan = New SelnoDor.SelnoDorNumberBox
        Me.lblLG = New System.Windows.Forms.Label
        Me.TabJournaal = New System.Windows.Forms.TabPage
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.LstGrtBalans = New System.Windows.Forms.ListBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.LstGrtNetto = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.LstGrtWg = New System.Windows.Forms.ListBox
        Me.TabBehoort = New System.Windows.Forms.TabPage
        Me.ChkVut50 = New System.Windows.Forms.CheckBox
        Me.lblPensAang = New System.Windows.Forms.Label
        Me.txtPensAangNr = New System.Windows.Forms.TextBox
        Me.GUitzCN = New SelnoDor.SelnoDorNumberBox
        Me.LblUitzCN = New System.Windows.Forms.Label
        Me.lblWnsSrt = New System.Windows.Forms.Label
        Me.LstWnsSrt = New System.Windows.Forms.ListBox
        Me.FrGrWN = New System.Windows.Forms.GroupBox
        Me.ChN9 = New System.Windows.Forms.CheckBox
        Me.ChN8 = New System.Windows.Forms.CheckBox
        Me.ChN7 = New System.Windows.Forms.CheckBox
        Me.ChN6 = New System.Windows.Forms.CheckBox
        Me.ChN5 = New System.Windows.Forms.CheckBox
        Me.ChN3 = New System.Windows.Forms.CheckBox
        Me.ChN2 = New System.Windows.Forms.CheckBox
        Me.ChN1 = New System.Windows.Forms.CheckBox
        Me.ChN0 = New System.Windows.Forms.CheckBox
        Me.ChN4 = New System.Windows.Forms.CheckBox
        Me.FrmGrWg = New System.Windows.Forms.GroupBox
        Me.ChG9 = New System.Windows.Forms.CheckBox
        Me.ChG8 = New System.Windows.Forms.CheckBox
        Me.ChG7 = New System.Windows.Forms.CheckBox
        Me.ChG6 = New System.Windows.Forms.CheckBox
        Me.ChG5 = New System.Windows.Forms.CheckBox
        Me.ChG3 = New System.Windows.Forms.CheckBox
        Me.ChG2 = New System.Windows.Forms.CheckBox
        Me.ChG1 = New System.Windows.Forms.CheckBox
        Me.ChG0 = New System.Windows.Forms.CheckBox
        Me.ChG4 = New System.Windows.Forms.CheckBox
        Me.TabParttime = New System.Windows.Forms.TabPage
        Me.chkPtBoven1 = New System.Windows.Forms.CheckBox
        Me.ChkPtOU = New System.Windows.Forms.CheckBox
        Me.ChkPTfactor = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TabKoppel = New System.Windows.Forms.TabPage
        Me.btnZoek = New System.Windows.Forms.Button
        Me.txtZoekn = New System.Windows.Forms.TextBox
        Me.CmdKopp1 = New System.Windows.Forms.Button
        Me.LstLVP = New System.Windows.Forms.ListBox
        Me.cmdExit = New System.Windows.Forms.Button
        Me.CmdAlleEmpsUit = New System.Windows.Forms.Button
        Me.btnHerstel = New System.Windows.Forms.Button
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SStab1.SuspendLayout()
        Me.TabProcent.SuspendLayout()
        Me.gbWaoLaagHoog.SuspendLayout()
        Me.FraProcent.SuspendLayout()
        Me.FraRM.SuspendLayout()
        Me.TabGrondslag.SuspendLayout()
        Me.FraVol.SuspendLayout()
        Me.FraEM.SuspendLayout()
        Me.TabFranMax.SuspendLayout()
        Me.FraPGGM.SuspendLayout()
        Me.FrmFranSys.SuspendLayout()
        Me.FraMaxloon.SuspendLayout()
        Me.TabLeeftijd.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.FrmLeeftijd.SuspendLayout()
        Me.TabJournaal.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabBehoort.SuspendLayout()
        Me.FrGrWN.SuspendLayout()
        Me.FrmGrWg.SuspendLayout()
        Me.TabParttime.SuspendLayout()
        Me.TabKoppel.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label1.Location = New System.Drawing.Point(11, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(688, 74)
        Me.label1.TabIndex = 73
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(708, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 72
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(-1, -3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 98)
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'lblNm
        '
        Me.lblNm.AutoSize = True
        Me.lblNm.Location = New System.Drawing.Point(11, 108)
        Me.lblNm.Name = "lblNm"
        Me.lblNm.Size = New System.Drawing.Size(35, 13)
        Me.lblNm.TabIndex = 74
        Me.lblNm.Text = "Naam"
        '
        'txtInhNaam
        '
        Me.txtInhNaam.Location = New System.Drawing.Point(66, 106)
        Me.txtInhNaam.Name = "txtInhNaam"
        Me.txtInhNaam.Size = New System.Drawing.Size(275, 20)
        Me.txtInhNaam.TabIndex = 75
        '
        'ChkAktief
        '
        Me.ChkAktief.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAktief.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAktief.Location = New System.Drawing.Point(459, 107)
        Me.ChkAktief.Name = "ChkAktief"
        Me.ChkAktief.Size = New System.Drawing.Size(121, 18)
        Me.ChkAktief.TabIndex = 76
        Me.ChkAktief.Text = "Actief"
        Me.ChkAktief.UseVisualStyleBackColor = True
        '
        'SStab1
        '
        Me.SStab1.Controls.Add(Me.TabProcent)
        Me.SStab1.Controls.Add(Me.TabGrondslag)
        Me.SStab1.Controls.Add(Me.TabFranMax)
        Me.SStab1.Controls.Add(Me.TabLeeftijd)
        Me.SStab1.Controls.Add(Me.TabJournaal)
        Me.SStab1.Controls.Add(Me.TabBehoort)
        Me.SStab1.Controls.Add(Me.TabParttime)
        Me.SStab1.Controls.Add(Me.TabKoppel)
        Me.SStab1.ItemSize = New System.Drawing.Size(83, 18)
        Me.SStab1.Location = New System.Drawing.Point(17, 149)
        Me.SStab1.Name = "SStab1"
        Me.SStab1.SelectedIndex = 0
        Me.SStab1.Size = New System.Drawing.Size(670, 414)
        Me.SStab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SStab1.TabIndex = 77
        '
        'TabProcent
        '
        Me.TabProcent.BackColor = System.Drawing.SystemColors.Control
        Me.TabProcent.Controls.Add(Me.gbWaoLaagHoog)
        Me.TabProcent.Controls.Add(Me.FraProcent)
        Me.TabProcent.Controls.Add(Me.lblInhBedragWg)
        Me.TabProcent.Controls.Add(Me.GInhBedragWg)
        Me.TabProcent.Controls.Add(Me.GInhBedragEmp)
        Me.TabProcent.Controls.Add(Me.lblInhBedragEmp)
        Me.TabProcent.Controls.Add(Me.FraRM)
        Me.TabProcent.Controls.Add(Me.LstBP)
        Me.TabProcent.Controls.Add(Me.label12)
        Me.TabProcent.Location = New System.Drawing.Point(4, 22)
        Me.TabProcent.Name = "TabProcent"
        Me.TabProcent.Padding = New System.Windows.Forms.Padding(3)
        Me.TabProcent.Size = New System.Drawing.Size(662, 388)
        Me.TabProcent.TabIndex = 0
        Me.TabProcent.Text = "Procent"
        '
        'gbWaoLaagHoog
        '
        Me.gbWaoLaagHoog.Controls.Add(Me.rbWaoHoog)
        Me.gbWaoLaagHoog.Controls.Add(Me.rbWaoLaag)
        Me.gbWaoLaagHoog.Location = New System.Drawing.Point(36, 26)
        Me.gbWaoLaagHoog.Name = "gbWaoLaagHoog"
        Me.gbWaoLaagHoog.Size = New System.Drawing.Size(257, 98)
        Me.gbWaoLaagHoog.TabIndex = 85
        Me.gbWaoLaagHoog.TabStop = False
        Me.gbWaoLaagHoog.Text = "Aof laag of hoog"
        '
        'rbWaoHoog
        '
        Me.rbWaoHoog.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbWaoHoog.Location = New System.Drawing.Point(14, 47)
        Me.rbWaoHoog.Name = "rbWaoHoog"
        Me.rbWaoHoog.Size = New System.Drawing.Size(232, 19)
        Me.rbWaoHoog.TabIndex = 2
        Me.rbWaoHoog.TabStop = True
        Me.rbWaoHoog.Text = "Hoog"
        Me.rbWaoHoog.UseVisualStyleBackColor = True
        '
        'rbWaoLaag
        '
        Me.rbWaoLaag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbWaoLaag.Location = New System.Drawing.Point(14, 22)
        Me.rbWaoLaag.Name = "rbWaoLaag"
        Me.rbWaoLaag.Size = New System.Drawing.Size(232, 19)
        Me.rbWaoLaag.TabIndex = 0
        Me.rbWaoLaag.TabStop = True
        Me.rbWaoLaag.Text = "Laag"
        Me.rbWaoLaag.UseVisualStyleBackColor = True
        '
        'FraProcent
        '
        Me.FraProcent.Controls.Add(Me.lblPr3)
        Me.FraProcent.Controls.Add(Me.GPrEmp3)
        Me.FraProcent.Controls.Add(Me.GPrEmp2)
        Me.FraProcent.Controls.Add(Me.GPrEmp1)
        Me.FraProcent.Controls.Add(Me.MebPrDd3)
        Me.FraProcent.Controls.Add(Me.MebPrDD2)
        Me.FraProcent.Controls.Add(Me.Label3)
        Me.FraProcent.Controls.Add(Me.GPrWg3)
        Me.FraProcent.Controls.Add(Me.GPrWg2)
        Me.FraProcent.Controls.Add(Me.Label2)
        Me.FraProcent.Controls.Add(Me.lblPr2)
        Me.FraProcent.Controls.Add(Me.GPrWg1)
        Me.FraProcent.Location = New System.Drawing.Point(36, 193)
        Me.FraProcent.Name = "FraProcent"
        Me.FraProcent.Size = New System.Drawing.Size(318, 146)
        Me.FraProcent.TabIndex = 84
        Me.FraProcent.TabStop = False
        Me.FraProcent.Text = "Percentages"
        '
        'lblPr3
        '
        Me.lblPr3.Location = New System.Drawing.Point(207, 26)
        Me.lblPr3.Name = "lblPr3"
        Me.lblPr3.Size = New System.Drawing.Size(85, 18)
        Me.lblPr3.TabIndex = 93
        Me.lblPr3.Text = "% WN"
        Me.lblPr3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GPrEmp3
        '
        Me.GPrEmp3.AantalDecimalen = 4
        Me.GPrEmp3.AllowMinSign = False
        Me.GPrEmp3.AutoFill = False
        Me.GPrEmp3.Currency = False
        Me.GPrEmp3.Location = New System.Drawing.Point(207, 108)
        Me.GPrEmp3.MaxLength = 10
        Me.GPrEmp3.Name = "GPrEmp3"
        Me.GPrEmp3.Percentage = False
        Me.GPrEmp3.SelectAllOnFocus = True
        Me.GPrEmp3.Size = New System.Drawing.Size(86, 20)
        Me.GPrEmp3.TabIndex = 89
        Me.GPrEmp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPrEmp3.VerplichtNegatief = False
        '
        'GPrEmp2
        '
        Me.GPrEmp2.AantalDecimalen = 4
        Me.GPrEmp2.AllowMinSign = False
        Me.GPrEmp2.AutoFill = False
        Me.GPrEmp2.Currency = False
        Me.GPrEmp2.Location = New System.Drawing.Point(207, 82)
        Me.GPrEmp2.MaxLength = 10
        Me.GPrEmp2.Name = "GPrEmp2"
        Me.GPrEmp2.Percentage = False
        Me.GPrEmp2.SelectAllOnFocus = True
        Me.GPrEmp2.Size = New System.Drawing.Size(86, 20)
        Me.GPrEmp2.TabIndex = 86
        Me.GPrEmp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPrEmp2.VerplichtNegatief = False
        '
        'GPrEmp1
        '
        Me.GPrEmp1.AantalDecimalen = 4
        Me.GPrEmp1.AllowMinSign = False
        Me.GPrEmp1.AutoFill = False
        Me.GPrEmp1.Currency = False
        Me.GPrEmp1.Location = New System.Drawing.Point(207, 56)
        Me.GPrEmp1.MaxLength = 10
        Me.GPrEmp1.Name = "GPrEmp1"
        Me.GPrEmp1.Percentage = False
        Me.GPrEmp1.SelectAllOnFocus = True
        Me.GPrEmp1.Size = New System.Drawing.Size(86, 20)
        Me.GPrEmp1.TabIndex = 83
        Me.GPrEmp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPrEmp1.VerplichtNegatief = False
        '
        'MebPrDd3
        '
        Me.MebPrDd3.Location = New System.Drawing.Point(9, 108)
        Me.MebPrDd3.Mask = "##/##"
        Me.MebPrDd3.Name = "MebPrDd3"
        Me.MebPrDd3.Size = New System.Drawing.Size(60, 20)
        Me.MebPrDd3.TabIndex = 87
        '
        'MebPrDD2
        '
        Me.MebPrDD2.Location = New System.Drawing.Point(9, 82)
        Me.MebPrDD2.Mask = "##/##"
        Me.MebPrDD2.Name = "MebPrDD2"
        Me.MebPrDD2.Size = New System.Drawing.Size(60, 20)
        Me.MebPrDD2.TabIndex = 84
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 18)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "01-01"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GPrWg3
        '
        Me.GPrWg3.AantalDecimalen = 4
        Me.GPrWg3.AllowMinSign = False
        Me.GPrWg3.AutoFill = False
        Me.GPrWg3.Currency = False
        Me.GPrWg3.Location = New System.Drawing.Point(115, 108)
        Me.GPrWg3.MaxLength = 10
        Me.GPrWg3.Name = "GPrWg3"
        Me.GPrWg3.Percentage = False
        Me.GPrWg3.SelectAllOnFocus = True
        Me.GPrWg3.Size = New System.Drawing.Size(86, 20)
        Me.GPrWg3.TabIndex = 88
        Me.GPrWg3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPrWg3.VerplichtNegatief = False
        '
        'GPrWg2
        '
        Me.GPrWg2.AantalDecimalen = 4
        Me.GPrWg2.AllowMinSign = False
        Me.GPrWg2.AutoFill = False
        Me.GPrWg2.Currency = False
        Me.GPrWg2.Location = New System.Drawing.Point(115, 82)
        Me.GPrWg2.MaxLength = 10
        Me.GPrWg2.Name = "GPrWg2"
        Me.GPrWg2.Percentage = False
        Me.GPrWg2.SelectAllOnFocus = True
        Me.GPrWg2.Size = New System.Drawing.Size(86, 20)
        Me.GPrWg2.TabIndex = 85
        Me.GPrWg2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPrWg2.VerplichtNegatief = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 18)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Datum Ingang"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPr2
        '
        Me.lblPr2.Location = New System.Drawing.Point(116, 26)
        Me.lblPr2.Name = "lblPr2"
        Me.lblPr2.Size = New System.Drawing.Size(85, 18)
        Me.lblPr2.TabIndex = 83
        Me.lblPr2.Text = "% WG"
        Me.lblPr2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GPrWg1
        '
        Me.GPrWg1.AantalDecimalen = 4
        Me.GPrWg1.AllowMinSign = False
        Me.GPrWg1.AutoFill = False
        Me.GPrWg1.Currency = False
        Me.GPrWg1.Location = New System.Drawing.Point(115, 56)
        Me.GPrWg1.MaxLength = 10
        Me.GPrWg1.Name = "GPrWg1"
        Me.GPrWg1.Percentage = False
        Me.GPrWg1.SelectAllOnFocus = True
        Me.GPrWg1.Size = New System.Drawing.Size(86, 20)
        Me.GPrWg1.TabIndex = 82
        Me.GPrWg1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPrWg1.VerplichtNegatief = False
        '
        'lblInhBedragWg
        '
        Me.lblInhBedragWg.AutoSize = True
        Me.lblInhBedragWg.Location = New System.Drawing.Point(407, 329)
        Me.lblInhBedragWg.Name = "lblInhBedragWg"
        Me.lblInhBedragWg.Size = New System.Drawing.Size(119, 13)
        Me.lblInhBedragWg.TabIndex = 83
        Me.lblInhBedragWg.Text = "Bedrag werkgeversdeel"
        '
        'GInhBedragWg
        '
        Me.GInhBedragWg.AantalDecimalen = 2
        Me.GInhBedragWg.AllowMinSign = False
        Me.GInhBedragWg.AutoFill = False
        Me.GInhBedragWg.Currency = False
        Me.GInhBedragWg.Location = New System.Drawing.Point(541, 326)
        Me.GInhBedragWg.MaxLength = 10
        Me.GInhBedragWg.Name = "GInhBedragWg"
        Me.GInhBedragWg.Percentage = False
        Me.GInhBedragWg.SelectAllOnFocus = True
        Me.GInhBedragWg.Size = New System.Drawing.Size(86, 20)
        Me.GInhBedragWg.TabIndex = 82
        Me.GInhBedragWg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GInhBedragWg.VerplichtNegatief = False
        '
        'GInhBedragEmp
        '
        Me.GInhBedragEmp.AantalDecimalen = 2
        Me.GInhBedragEmp.AllowMinSign = False
        Me.GInhBedragEmp.AutoFill = False
        Me.GInhBedragEmp.Currency = False
        Me.GInhBedragEmp.Location = New System.Drawing.Point(541, 300)
        Me.GInhBedragEmp.MaxLength = 10
        Me.GInhBedragEmp.Name = "GInhBedragEmp"
        Me.GInhBedragEmp.Percentage = False
        Me.GInhBedragEmp.SelectAllOnFocus = True
        Me.GInhBedragEmp.Size = New System.Drawing.Size(86, 20)
        Me.GInhBedragEmp.TabIndex = 81
        Me.GInhBedragEmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GInhBedragEmp.VerplichtNegatief = False
        '
        'lblInhBedragEmp
        '
        Me.lblInhBedragEmp.AutoSize = True
        Me.lblInhBedragEmp.Location = New System.Drawing.Point(407, 303)
        Me.lblInhBedragEmp.Name = "lblInhBedragEmp"
        Me.lblInhBedragEmp.Size = New System.Drawing.Size(114, 13)
        Me.lblInhBedragEmp.TabIndex = 3
        Me.lblInhBedragEmp.Text = "Bedrag per werknemer"
        '
        'FraRM
        '
        Me.FraRM.Controls.Add(Me.OptRekenMethodeM)
        Me.FraRM.Controls.Add(Me.OptRekenMethode1)
        Me.FraRM.Controls.Add(Me.OptRekenMethode0)
        Me.FraRM.Location = New System.Drawing.Point(370, 193)
        Me.FraRM.Name = "FraRM"
        Me.FraRM.Size = New System.Drawing.Size(257, 101)
        Me.FraRM.TabIndex = 2
        Me.FraRM.TabStop = False
        Me.FraRM.Text = "Rekenmethode"
        '
        'OptRekenMethodeM
        '
        Me.OptRekenMethodeM.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptRekenMethodeM.Location = New System.Drawing.Point(14, 47)
        Me.OptRekenMethodeM.Name = "OptRekenMethodeM"
        Me.OptRekenMethodeM.Size = New System.Drawing.Size(232, 19)
        Me.OptRekenMethodeM.TabIndex = 2
        Me.OptRekenMethodeM.TabStop = True
        Me.OptRekenMethodeM.Text = "Periode Max over alles"
        Me.OptRekenMethodeM.UseVisualStyleBackColor = True
        '
        'OptRekenMethode1
        '
        Me.OptRekenMethode1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptRekenMethode1.Location = New System.Drawing.Point(14, 76)
        Me.OptRekenMethode1.Name = "OptRekenMethode1"
        Me.OptRekenMethode1.Size = New System.Drawing.Size(232, 19)
        Me.OptRekenMethode1.TabIndex = 1
        Me.OptRekenMethode1.TabStop = True
        Me.OptRekenMethode1.Text = "Cumulatief rekenen"
        Me.OptRekenMethode1.UseVisualStyleBackColor = True
        '
        'OptRekenMethode0
        '
        Me.OptRekenMethode0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptRekenMethode0.Location = New System.Drawing.Point(14, 22)
        Me.OptRekenMethode0.Name = "OptRekenMethode0"
        Me.OptRekenMethode0.Size = New System.Drawing.Size(232, 19)
        Me.OptRekenMethode0.TabIndex = 0
        Me.OptRekenMethode0.TabStop = True
        Me.OptRekenMethode0.Text = "Periode Max niet over byzloon"
        Me.OptRekenMethode0.UseVisualStyleBackColor = True
        '
        'LstBP
        '
        Me.LstBP.FormattingEnabled = True
        Me.LstBP.Items.AddRange(New Object() {"Percentage", "Bedrag per keer", "Bedrag per dag", "Bedrag per normaal uur", "Bedrag per uur incl overuur", "Bedrag per jaar"})
        Me.LstBP.Location = New System.Drawing.Point(370, 42)
        Me.LstBP.Name = "LstBP"
        Me.LstBP.Size = New System.Drawing.Size(224, 82)
        Me.LstBP.TabIndex = 1
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(367, 26)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(157, 13)
        Me.label12.TabIndex = 0
        Me.label12.Text = "Percentage of Nominaal bedrag"
        '
        'TabGrondslag
        '
        Me.TabGrondslag.BackColor = System.Drawing.SystemColors.Control
        Me.TabGrondslag.Controls.Add(Me.lblGrSpaww)
        Me.TabGrondslag.Controls.Add(Me.FraVol)
        Me.TabGrondslag.Controls.Add(Me.FraEM)
        Me.TabGrondslag.Location = New System.Drawing.Point(4, 22)
        Me.TabGrondslag.Name = "TabGrondslag"
        Me.TabGrondslag.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGrondslag.Size = New System.Drawing.Size(662, 388)
        Me.TabGrondslag.TabIndex = 1
        Me.TabGrondslag.Text = "Grondslag"
        '
        'lblGrSpaww
        '
        Me.lblGrSpaww.AutoSize = True
        Me.lblGrSpaww.Location = New System.Drawing.Point(30, 126)
        Me.lblGrSpaww.Name = "lblGrSpaww"
        Me.lblGrSpaww.Size = New System.Drawing.Size(480, 13)
        Me.lblGrSpaww.TabIndex = 2
        Me.lblGrSpaww.Text = "De premie SPAWW wordt berekend over het fiscale begrip Loon In Geld (kolom 3 van d" & _
            "e loonstaat)."
        Me.lblGrSpaww.Visible = False
        '
        'FraVol
        '
        Me.FraVol.Controls.Add(Me.Label14)
        Me.FraVol.Controls.Add(Me.CmdVol)
        Me.FraVol.Controls.Add(Me.GVolOpslag)
        Me.FraVol.Controls.Add(Me.lblVO)
        Me.FraVol.Controls.Add(Me.chkVol)
        Me.FraVol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraVol.Location = New System.Drawing.Point(33, 25)
        Me.FraVol.Name = "FraVol"
        Me.FraVol.Size = New System.Drawing.Size(612, 89)
        Me.FraVol.TabIndex = 1
        Me.FraVol.TabStop = False
        Me.FraVol.Text = "Systeem 1: Premie wordt berekend over het 'vast overeengekomen loon' op 1 januari" & _
            ":"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(9, 26)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(581, 13)
        Me.Label14.TabIndex = 84
        Me.Label14.Text = "Als dit systeem aan staat dan wordt dit toegepast mits 'vast overeengekomen loon'" & _
            " is ingevuld bij Werknemer tab LoonED."
        '
        'CmdVol
        '
        Me.CmdVol.Location = New System.Drawing.Point(581, 49)
        Me.CmdVol.Name = "CmdVol"
        Me.CmdVol.Size = New System.Drawing.Size(15, 21)
        Me.CmdVol.TabIndex = 83
        Me.CmdVol.Text = "?"
        Me.CmdVol.UseVisualStyleBackColor = True
        '
        'GVolOpslag
        '
        Me.GVolOpslag.AantalDecimalen = 2
        Me.GVolOpslag.AllowMinSign = False
        Me.GVolOpslag.AutoFill = False
        Me.GVolOpslag.Currency = False
        Me.GVolOpslag.Location = New System.Drawing.Point(489, 49)
        Me.GVolOpslag.MaxLength = 10
        Me.GVolOpslag.Name = "GVolOpslag"
        Me.GVolOpslag.Percentage = False
        Me.GVolOpslag.SelectAllOnFocus = True
        Me.GVolOpslag.Size = New System.Drawing.Size(86, 20)
        Me.GVolOpslag.TabIndex = 82
        Me.GVolOpslag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GVolOpslag.VerplichtNegatief = False
        '
        'lblVO
        '
        Me.lblVO.AutoSize = True
        Me.lblVO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVO.Location = New System.Drawing.Point(353, 53)
        Me.lblVO.Name = "lblVO"
        Me.lblVO.Size = New System.Drawing.Size(100, 13)
        Me.lblVO.TabIndex = 3
        Me.lblVO.Text = "Opslag in % op loon"
        '
        'chkVol
        '
        Me.chkVol.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVol.Location = New System.Drawing.Point(12, 47)
        Me.chkVol.Name = "chkVol"
        Me.chkVol.Size = New System.Drawing.Size(220, 25)
        Me.chkVol.TabIndex = 2
        Me.chkVol.Text = "Toepassen systeem 1"
        Me.chkVol.UseVisualStyleBackColor = True
        '
        'FraEM
        '
        Me.FraEM.Controls.Add(Me.GVitaliteit)
        Me.FraEM.Controls.Add(Me.lblVitaliteit)
        Me.FraEM.Controls.Add(Me.Label15)
        Me.FraEM.Controls.Add(Me.lblUitlegGrondslag)
        Me.FraEM.Controls.Add(Me.ChkByzBel)
        Me.FraEM.Controls.Add(Me.ChkVakGeld)
        Me.FraEM.Controls.Add(Me.lstGrondslag)
        Me.FraEM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraEM.Location = New System.Drawing.Point(32, 142)
        Me.FraEM.Name = "FraEM"
        Me.FraEM.Size = New System.Drawing.Size(613, 230)
        Me.FraEM.TabIndex = 0
        Me.FraEM.TabStop = False
        Me.FraEM.Text = "Systeem 2:  Premie wordt elke maand berekend over grondslag:"
        '
        'GVitaliteit
        '
        Me.GVitaliteit.AantalDecimalen = 2
        Me.GVitaliteit.AllowMinSign = False
        Me.GVitaliteit.AutoFill = False
        Me.GVitaliteit.Currency = False
        Me.GVitaliteit.Location = New System.Drawing.Point(490, 123)
        Me.GVitaliteit.MaxLength = 10
        Me.GVitaliteit.Name = "GVitaliteit"
        Me.GVitaliteit.Percentage = False
        Me.GVitaliteit.SelectAllOnFocus = True
        Me.GVitaliteit.Size = New System.Drawing.Size(86, 20)
        Me.GVitaliteit.TabIndex = 83
        Me.GVitaliteit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GVitaliteit.VerplichtNegatief = False
        '
        'lblVitaliteit
        '
        Me.lblVitaliteit.AutoSize = True
        Me.lblVitaliteit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVitaliteit.Location = New System.Drawing.Point(284, 126)
        Me.lblVitaliteit.Name = "lblVitaliteit"
        Me.lblVitaliteit.Size = New System.Drawing.Size(153, 13)
        Me.lblVitaliteit.TabIndex = 5
        Me.lblVitaliteit.Text = "Toeslag in % (vitaliteitsregeling)"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(212, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Grondslag waarover wordt berekend"
        '
        'lblUitlegGrondslag
        '
        Me.lblUitlegGrondslag.AutoSize = True
        Me.lblUitlegGrondslag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUitlegGrondslag.Location = New System.Drawing.Point(10, 26)
        Me.lblUitlegGrondslag.Name = "lblUitlegGrondslag"
        Me.lblUitlegGrondslag.Size = New System.Drawing.Size(578, 13)
        Me.lblUitlegGrondslag.TabIndex = 3
        Me.lblUitlegGrondslag.Text = "Dit systeem wordt toegepast als 'vast overeengekomen loon' niet aan staat of bij " & _
            "Werknemer tab LoonED niet is ingevuld."
        '
        'ChkByzBel
        '
        Me.ChkByzBel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkByzBel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkByzBel.Location = New System.Drawing.Point(283, 85)
        Me.ChkByzBel.Name = "ChkByzBel"
        Me.ChkByzBel.Size = New System.Drawing.Size(293, 17)
        Me.ChkByzBel.TabIndex = 2
        Me.ChkByzBel.Text = "Deze inhouding ook berekenen over bijzondere beloning"
        Me.ChkByzBel.UseVisualStyleBackColor = True
        '
        'ChkVakGeld
        '
        Me.ChkVakGeld.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVakGeld.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVakGeld.Location = New System.Drawing.Point(283, 62)
        Me.ChkVakGeld.Name = "ChkVakGeld"
        Me.ChkVakGeld.Size = New System.Drawing.Size(293, 17)
        Me.ChkVakGeld.TabIndex = 1
        Me.ChkVakGeld.Text = "Vakantiegeld bij het loon voor de grondslag optellen"
        Me.ChkVakGeld.UseVisualStyleBackColor = True
        '
        'lstGrondslag
        '
        Me.lstGrondslag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGrondslag.FormattingEnabled = True
        Me.lstGrondslag.Location = New System.Drawing.Point(13, 62)
        Me.lstGrondslag.Name = "lstGrondslag"
        Me.lstGrondslag.Size = New System.Drawing.Size(220, 160)
        Me.lstGrondslag.TabIndex = 0
        '
        'TabFranMax
        '
        Me.TabFranMax.BackColor = System.Drawing.SystemColors.Control
        Me.TabFranMax.Controls.Add(Me.FraPGGM)
        Me.TabFranMax.Controls.Add(Me.FrmFranSys)
        Me.TabFranMax.Controls.Add(Me.FraMaxloon)
        Me.TabFranMax.Location = New System.Drawing.Point(4, 22)
        Me.TabFranMax.Name = "TabFranMax"
        Me.TabFranMax.Size = New System.Drawing.Size(662, 388)
        Me.TabFranMax.TabIndex = 2
        Me.TabFranMax.Text = "Fran/Max"
        '
        'FraPGGM
        '
        Me.FraPGGM.Controls.Add(Me.ChkFrJong)
        Me.FraPGGM.Controls.Add(Me.GPggmFr)
        Me.FraPGGM.Controls.Add(Me.LblPggmFr)
        Me.FraPGGM.Location = New System.Drawing.Point(12, 306)
        Me.FraPGGM.Name = "FraPGGM"
        Me.FraPGGM.Size = New System.Drawing.Size(605, 75)
        Me.FraPGGM.TabIndex = 2
        Me.FraPGGM.TabStop = False
        Me.FraPGGM.Text = "Bijzondere zaken"
        Me.FraPGGM.Visible = False
        '
        'ChkFrJong
        '
        Me.ChkFrJong.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFrJong.Location = New System.Drawing.Point(17, 41)
        Me.ChkFrJong.Name = "ChkFrJong"
        Me.ChkFrJong.Size = New System.Drawing.Size(567, 17)
        Me.ChkFrJong.TabIndex = 87
        Me.ChkFrJong.Text = "Franchise (AP ZorgWelz) (minimumloon + vakantiegeld bij jongeren < 23 jaar)"
        Me.ChkFrJong.UseVisualStyleBackColor = True
        '
        'GPggmFr
        '
        Me.GPggmFr.AantalDecimalen = 2
        Me.GPggmFr.AllowMinSign = False
        Me.GPggmFr.AutoFill = False
        Me.GPggmFr.Currency = False
        Me.GPggmFr.Location = New System.Drawing.Point(482, 15)
        Me.GPggmFr.MaxLength = 10
        Me.GPggmFr.Name = "GPggmFr"
        Me.GPggmFr.Percentage = False
        Me.GPggmFr.SelectAllOnFocus = True
        Me.GPggmFr.Size = New System.Drawing.Size(103, 20)
        Me.GPggmFr.TabIndex = 86
        Me.GPggmFr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPggmFr.VerplichtNegatief = False
        '
        'LblPggmFr
        '
        Me.LblPggmFr.AutoSize = True
        Me.LblPggmFr.Location = New System.Drawing.Point(17, 18)
        Me.LblPggmFr.Name = "LblPggmFr"
        Me.LblPggmFr.Size = New System.Drawing.Size(332, 13)
        Me.LblPggmFr.TabIndex = 0
        Me.LblPggmFr.Text = "Bedrag van de grens van de salarisafhankelijke franchise (ZorgWelz)"
        '
        'FrmFranSys
        '
        Me.FrmFranSys.Controls.Add(Me.OptFran5)
        Me.FrmFranSys.Controls.Add(Me.OptFran4)
        Me.FrmFranSys.Controls.Add(Me.OptFran3)
        Me.FrmFranSys.Controls.Add(Me.OptFran2)
        Me.FrmFranSys.Controls.Add(Me.OptFran1)
        Me.FrmFranSys.Controls.Add(Me.OptFran0)
        Me.FrmFranSys.Controls.Add(Me.lblFrM)
        Me.FrmFranSys.Controls.Add(Me.GFranM)
        Me.FrmFranSys.Controls.Add(Me.GFran)
        Me.FrmFranSys.Controls.Add(Me.LblFr)
        Me.FrmFranSys.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrmFranSys.Location = New System.Drawing.Point(338, 19)
        Me.FrmFranSys.Name = "FrmFranSys"
        Me.FrmFranSys.Size = New System.Drawing.Size(280, 265)
        Me.FrmFranSys.TabIndex = 1
        Me.FrmFranSys.TabStop = False
        Me.FrmFranSys.Text = "Franchise"
        '
        'OptFran5
        '
        Me.OptFran5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFran5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFran5.Location = New System.Drawing.Point(20, 186)
        Me.OptFran5.Name = "OptFran5"
        Me.OptFran5.Size = New System.Drawing.Size(238, 19)
        Me.OptFran5.TabIndex = 92
        Me.OptFran5.TabStop = True
        Me.OptFran5.Text = "Uurbedrag x gewerkte uren incl overuren"
        Me.OptFran5.UseVisualStyleBackColor = True
        '
        'OptFran4
        '
        Me.OptFran4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFran4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFran4.Location = New System.Drawing.Point(20, 167)
        Me.OptFran4.Name = "OptFran4"
        Me.OptFran4.Size = New System.Drawing.Size(238, 19)
        Me.OptFran4.TabIndex = 91
        Me.OptFran4.TabStop = True
        Me.OptFran4.Text = "Uurbedrag x gewerkte uren ex overuren"
        Me.OptFran4.UseVisualStyleBackColor = True
        '
        'OptFran3
        '
        Me.OptFran3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFran3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFran3.Location = New System.Drawing.Point(20, 148)
        Me.OptFran3.Name = "OptFran3"
        Me.OptFran3.Size = New System.Drawing.Size(238, 19)
        Me.OptFran3.TabIndex = 90
        Me.OptFran3.TabStop = True
        Me.OptFran3.Text = "Dagbedrag x gewerkte dagen"
        Me.OptFran3.UseVisualStyleBackColor = True
        '
        'OptFran2
        '
        Me.OptFran2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFran2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFran2.Location = New System.Drawing.Point(20, 129)
        Me.OptFran2.Name = "OptFran2"
        Me.OptFran2.Size = New System.Drawing.Size(238, 19)
        Me.OptFran2.TabIndex = 89
        Me.OptFran2.TabStop = True
        Me.OptFran2.Text = "Bedrag per tijdvak (bijv maand)"
        Me.OptFran2.UseVisualStyleBackColor = True
        '
        'OptFran1
        '
        Me.OptFran1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFran1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFran1.Location = New System.Drawing.Point(20, 110)
        Me.OptFran1.Name = "OptFran1"
        Me.OptFran1.Size = New System.Drawing.Size(238, 19)
        Me.OptFran1.TabIndex = 88
        Me.OptFran1.TabStop = True
        Me.OptFran1.Text = "Jaarbedrag herleiden naar tijdvak"
        Me.OptFran1.UseVisualStyleBackColor = True
        '
        'OptFran0
        '
        Me.OptFran0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFran0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptFran0.Location = New System.Drawing.Point(20, 91)
        Me.OptFran0.Name = "OptFran0"
        Me.OptFran0.Size = New System.Drawing.Size(238, 19)
        Me.OptFran0.TabIndex = 87
        Me.OptFran0.TabStop = True
        Me.OptFran0.Text = "Niet van toepassing"
        Me.OptFran0.UseVisualStyleBackColor = True
        '
        'lblFrM
        '
        Me.lblFrM.AutoSize = True
        Me.lblFrM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrM.Location = New System.Drawing.Point(14, 223)
        Me.lblFrM.Name = "lblFrM"
        Me.lblFrM.Size = New System.Drawing.Size(113, 13)
        Me.lblFrM.TabIndex = 86
        Me.lblFrM.Text = "Franchise max per jaar"
        '
        'GFranM
        '
        Me.GFranM.AantalDecimalen = 6
        Me.GFranM.AllowMinSign = False
        Me.GFranM.AutoFill = False
        Me.GFranM.Currency = False
        Me.GFranM.Location = New System.Drawing.Point(156, 220)
        Me.GFranM.MaxLength = 12
        Me.GFranM.Name = "GFranM"
        Me.GFranM.Percentage = False
        Me.GFranM.SelectAllOnFocus = True
        Me.GFranM.Size = New System.Drawing.Size(103, 20)
        Me.GFranM.TabIndex = 85
        Me.GFranM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GFranM.VerplichtNegatief = False
        '
        'GFran
        '
        Me.GFran.AantalDecimalen = 6
        Me.GFran.AllowMinSign = False
        Me.GFran.AutoFill = False
        Me.GFran.Currency = False
        Me.GFran.Location = New System.Drawing.Point(156, 29)
        Me.GFran.MaxLength = 12
        Me.GFran.Name = "GFran"
        Me.GFran.Percentage = False
        Me.GFran.SelectAllOnFocus = True
        Me.GFran.Size = New System.Drawing.Size(103, 20)
        Me.GFran.TabIndex = 83
        Me.GFran.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GFran.VerplichtNegatief = False
        '
        'LblFr
        '
        Me.LblFr.AutoSize = True
        Me.LblFr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblFr.Location = New System.Drawing.Point(14, 32)
        Me.LblFr.Name = "LblFr"
        Me.LblFr.Size = New System.Drawing.Size(87, 13)
        Me.LblFr.TabIndex = 0
        Me.LblFr.Text = "Bedrag franchise"
        '
        'FraMaxloon
        '
        Me.FraMaxloon.Controls.Add(Me.OptMD5)
        Me.FraMaxloon.Controls.Add(Me.OptMD4)
        Me.FraMaxloon.Controls.Add(Me.OptMD3)
        Me.FraMaxloon.Controls.Add(Me.OptMD2)
        Me.FraMaxloon.Controls.Add(Me.OptMD1)
        Me.FraMaxloon.Controls.Add(Me.OptMD0)
        Me.FraMaxloon.Controls.Add(Me.lblMlJ)
        Me.FraMaxloon.Controls.Add(Me.GMaxlJaar)
        Me.FraMaxloon.Controls.Add(Me.GMinL)
        Me.FraMaxloon.Controls.Add(Me.GMaxDL)
        Me.FraMaxloon.Controls.Add(Me.lblMinL)
        Me.FraMaxloon.Controls.Add(Me.lblMDL)
        Me.FraMaxloon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraMaxloon.Location = New System.Drawing.Point(12, 19)
        Me.FraMaxloon.Name = "FraMaxloon"
        Me.FraMaxloon.Size = New System.Drawing.Size(280, 265)
        Me.FraMaxloon.TabIndex = 0
        Me.FraMaxloon.TabStop = False
        Me.FraMaxloon.Text = "Maximum loon"
        '
        'OptMD5
        '
        Me.OptMD5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMD5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMD5.Location = New System.Drawing.Point(20, 186)
        Me.OptMD5.Name = "OptMD5"
        Me.OptMD5.Size = New System.Drawing.Size(238, 19)
        Me.OptMD5.TabIndex = 92
        Me.OptMD5.TabStop = True
        Me.OptMD5.Text = "Uurbedrag x gewerkte uren incl overuren"
        Me.OptMD5.UseVisualStyleBackColor = True
        '
        'OptMD4
        '
        Me.OptMD4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMD4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMD4.Location = New System.Drawing.Point(20, 167)
        Me.OptMD4.Name = "OptMD4"
        Me.OptMD4.Size = New System.Drawing.Size(238, 19)
        Me.OptMD4.TabIndex = 91
        Me.OptMD4.TabStop = True
        Me.OptMD4.Text = "Uurbedrag x gewerkte uren ex overuren"
        Me.OptMD4.UseVisualStyleBackColor = True
        '
        'OptMD3
        '
        Me.OptMD3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMD3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMD3.Location = New System.Drawing.Point(20, 148)
        Me.OptMD3.Name = "OptMD3"
        Me.OptMD3.Size = New System.Drawing.Size(238, 19)
        Me.OptMD3.TabIndex = 90
        Me.OptMD3.TabStop = True
        Me.OptMD3.Text = "Dagbedrag x gewerkte dagen"
        Me.OptMD3.UseVisualStyleBackColor = True
        '
        'OptMD2
        '
        Me.OptMD2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMD2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMD2.Location = New System.Drawing.Point(20, 129)
        Me.OptMD2.Name = "OptMD2"
        Me.OptMD2.Size = New System.Drawing.Size(238, 19)
        Me.OptMD2.TabIndex = 89
        Me.OptMD2.TabStop = True
        Me.OptMD2.Text = "Bedrag per tijdvak (bijv maand)"
        Me.OptMD2.UseVisualStyleBackColor = True
        '
        'OptMD1
        '
        Me.OptMD1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMD1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMD1.Location = New System.Drawing.Point(20, 110)
        Me.OptMD1.Name = "OptMD1"
        Me.OptMD1.Size = New System.Drawing.Size(238, 19)
        Me.OptMD1.TabIndex = 88
        Me.OptMD1.TabStop = True
        Me.OptMD1.Text = "Jaarbedrag herleiden naar tijdvak"
        Me.OptMD1.UseVisualStyleBackColor = True
        '
        'OptMD0
        '
        Me.OptMD0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMD0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OptMD0.Location = New System.Drawing.Point(20, 91)
        Me.OptMD0.Name = "OptMD0"
        Me.OptMD0.Size = New System.Drawing.Size(238, 19)
        Me.OptMD0.TabIndex = 87
        Me.OptMD0.TabStop = True
        Me.OptMD0.Text = "Niet van toepassing"
        Me.OptMD0.UseVisualStyleBackColor = True
        '
        'lblMlJ
        '
        Me.lblMlJ.AutoSize = True
        Me.lblMlJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMlJ.Location = New System.Drawing.Point(14, 223)
        Me.lblMlJ.Name = "lblMlJ"
        Me.lblMlJ.Size = New System.Drawing.Size(65, 13)
        Me.lblMlJ.TabIndex = 86
        Me.lblMlJ.Text = "Max per jaar"
        '
        'GMaxlJaar
        '
        Me.GMaxlJaar.AantalDecimalen = 6
        Me.GMaxlJaar.AllowMinSign = False
        Me.GMaxlJaar.AutoFill = False
        Me.GMaxlJaar.Currency = False
        Me.GMaxlJaar.Location = New System.Drawing.Point(155, 220)
        Me.GMaxlJaar.MaxLength = 14
        Me.GMaxlJaar.Name = "GMaxlJaar"
        Me.GMaxlJaar.Percentage = False
        Me.GMaxlJaar.SelectAllOnFocus = True
        Me.GMaxlJaar.Size = New System.Drawing.Size(104, 20)
        Me.GMaxlJaar.TabIndex = 85
        Me.GMaxlJaar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GMaxlJaar.VerplichtNegatief = False
        '
        'GMinL
        '
        Me.GMinL.AantalDecimalen = 6
        Me.GMinL.AllowMinSign = False
        Me.GMinL.AutoFill = False
        Me.GMinL.Currency = False
        Me.GMinL.Location = New System.Drawing.Point(155, 55)
        Me.GMinL.MaxLength = 12
        Me.GMinL.Name = "GMinL"
        Me.GMinL.Percentage = False
        Me.GMinL.SelectAllOnFocus = True
        Me.GMinL.Size = New System.Drawing.Size(104, 20)
        Me.GMinL.TabIndex = 84
        Me.GMinL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GMinL.VerplichtNegatief = False
        '
        'GMaxDL
        '
        Me.GMaxDL.AantalDecimalen = 6
        Me.GMaxDL.AllowMinSign = False
        Me.GMaxDL.AutoFill = False
        Me.GMaxDL.Currency = False
        Me.GMaxDL.Location = New System.Drawing.Point(155, 29)
        Me.GMaxDL.MaxLength = 14
        Me.GMaxDL.Name = "GMaxDL"
        Me.GMaxDL.Percentage = False
        Me.GMaxDL.SelectAllOnFocus = True
        Me.GMaxDL.Size = New System.Drawing.Size(104, 20)
        Me.GMaxDL.TabIndex = 83
        Me.GMaxDL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GMaxDL.VerplichtNegatief = False
        '
        'lblMinL
        '
        Me.lblMinL.AutoSize = True
        Me.lblMinL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMinL.Location = New System.Drawing.Point(14, 57)
        Me.lblMinL.Name = "lblMinL"
        Me.lblMinL.Size = New System.Drawing.Size(107, 13)
        Me.lblMinL.TabIndex = 1
        Me.lblMinL.Text = "Bedrag minimum loon"
        '
        'lblMDL
        '
        Me.lblMDL.AutoSize = True
        Me.lblMDL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMDL.Location = New System.Drawing.Point(14, 32)
        Me.lblMDL.Name = "lblMDL"
        Me.lblMDL.Size = New System.Drawing.Size(110, 13)
        Me.lblMDL.TabIndex = 0
        Me.lblMDL.Text = "Bedrag maximum loon"
        '
        'TabLeeftijd
        '
        Me.TabLeeftijd.BackColor = System.Drawing.SystemColors.Control
        Me.TabLeeftijd.Controls.Add(Me.Frame3)
        Me.TabLeeftijd.Controls.Add(Me.FrmLeeftijd)
        Me.TabLeeftijd.Controls.Add(Me.lblLG)
        Me.TabLeeftijd.Location = New System.Drawing.Point(4, 22)
        Me.TabLeeftijd.Name = "TabLeeftijd"
        Me.TabLeeftijd.Size = New System.Drawing.Size(662, 388)
        Me.TabLeeftijd.TabIndex = 4
        Me.TabLeeftijd.Text = "Leeftijd"
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.GGebJtm)
        Me.Frame3.Controls.Add(Me.GGebJVan)
        Me.Frame3.Location = New System.Drawing.Point(367, 83)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(212, 110)
        Me.Frame3.TabIndex = 2
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Geboortejaar"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "Geboortejaar tot"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "Geboortejaar van"
        '
        'GGebJtm
        '
        Me.GGebJtm.AantalDecimalen = 0
        Me.GGebJtm.AllowMinSign = False
        Me.GGebJtm.AutoFill = False
        Me.GGebJtm.Currency = False
        Me.GGebJtm.Location = New System.Drawing.Point(132, 58)
        Me.GGebJtm.MaxLength = 10
        Me.GGebJtm.Name = "GGebJtm"
        Me.GGebJtm.Percentage = False
        Me.GGebJtm.SelectAllOnFocus = True
        Me.GGebJtm.Size = New System.Drawing.Size(46, 20)
        Me.GGebJtm.TabIndex = 94
        Me.GGebJtm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GGebJtm.VerplichtNegatief = False
        '
        'GGebJVan
        '
        Me.GGebJVan.AantalDecimalen = 0
        Me.GGebJVan.AllowMinSign = False
        Me.GGebJVan.AutoFill = False
        Me.GGebJVan.Currency = False
        Me.GGebJVan.Location = New System.Drawing.Point(132, 32)
        Me.GGebJVan.MaxLength = 10
        Me.GGebJVan.Name = "GGebJVan"
        Me.GGebJVan.Percentage = False
        Me.GGebJVan.SelectAllOnFocus = True
        Me.GGebJVan.Size = New System.Drawing.Size(46, 20)
        Me.GGebJVan.TabIndex = 93
        Me.GGebJVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GGebJVan.VerplichtNegatief = False
        '
        'FrmLeeftijd
        '
        Me.FrmLeeftijd.Controls.Add(Me.OptOpEenJan)
        Me.FrmLeeftijd.Controls.Add(Me.OptBeginEindeMaand)
        Me.FrmLeeftijd.Controls.Add(Me.OptOpVerjaardag)
        Me.FrmLeeftijd.Controls.Add(Me.OptBeginBeginMaand)
        Me.FrmLeeftijd.Controls.Add(Me.OptOpPeriodedatum)
        Me.FrmLeeftijd.Controls.Add(Me.ChkGehJa)
        Me.FrmLeeftijd.Controls.Add(Me.Label5)
        Me.FrmLeeftijd.Controls.Add(Me.Label4)
        Me.FrmLeeftijd.Controls.Add(Me.GLeeftTM)
        Me.FrmLeeftijd.Controls.Add(Me.ChkAG)
        Me.FrmLeeftijd.Controls.Add(Me.GLeeftVan)
        Me.FrmLeeftijd.Location = New System.Drawing.Point(24, 83)
        Me.FrmLeeftijd.Name = "FrmLeeftijd"
        Me.FrmLeeftijd.Size = New System.Drawing.Size(260, 267)
        Me.FrmLeeftijd.TabIndex = 1
        Me.FrmLeeftijd.TabStop = False
        Me.FrmLeeftijd.Text = "Leeftijd"
        '
        'OptOpEenJan
        '
        Me.OptOpEenJan.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptOpEenJan.Location = New System.Drawing.Point(14, 234)
        Me.OptOpEenJan.Name = "OptOpEenJan"
        Me.OptOpEenJan.Size = New System.Drawing.Size(213, 21)
        Me.OptOpEenJan.TabIndex = 92
        Me.OptOpEenJan.TabStop = True
        Me.OptOpEenJan.Text = "Leeftijd 1 januari"
        Me.OptOpEenJan.UseVisualStyleBackColor = True
        '
        'OptBeginEindeMaand
        '
        Me.OptBeginEindeMaand.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBeginEindeMaand.Location = New System.Drawing.Point(14, 189)
        Me.OptBeginEindeMaand.Name = "OptBeginEindeMaand"
        Me.OptBeginEindeMaand.Size = New System.Drawing.Size(213, 21)
        Me.OptBeginEindeMaand.TabIndex = 90
        Me.OptBeginEindeMaand.TabStop = True
        Me.OptBeginEindeMaand.Text = "Eerste vd maand tm laatste vd mnd"
        Me.OptBeginEindeMaand.UseVisualStyleBackColor = True
        '
        'OptOpVerjaardag
        '
        Me.OptOpVerjaardag.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptOpVerjaardag.Location = New System.Drawing.Point(14, 211)
        Me.OptOpVerjaardag.Name = "OptOpVerjaardag"
        Me.OptOpVerjaardag.Size = New System.Drawing.Size(213, 21)
        Me.OptOpVerjaardag.TabIndex = 91
        Me.OptOpVerjaardag.TabStop = True
        Me.OptOpVerjaardag.Text = "Verjaardag"
        Me.OptOpVerjaardag.UseVisualStyleBackColor = True
        '
        'OptBeginBeginMaand
        '
        Me.OptBeginBeginMaand.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBeginBeginMaand.Location = New System.Drawing.Point(14, 167)
        Me.OptBeginBeginMaand.Name = "OptBeginBeginMaand"
        Me.OptBeginBeginMaand.Size = New System.Drawing.Size(213, 21)
        Me.OptBeginBeginMaand.TabIndex = 89
        Me.OptBeginBeginMaand.TabStop = True
        Me.OptBeginBeginMaand.Text = "Eerste vd maand tm eerste vd mnd"
        Me.OptBeginBeginMaand.UseVisualStyleBackColor = True
        '
        'OptOpPeriodedatum
        '
        Me.OptOpPeriodedatum.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptOpPeriodedatum.Location = New System.Drawing.Point(14, 146)
        Me.OptOpPeriodedatum.Name = "OptOpPeriodedatum"
        Me.OptOpPeriodedatum.Size = New System.Drawing.Size(213, 21)
        Me.OptOpPeriodedatum.TabIndex = 88
        Me.OptOpPeriodedatum.TabStop = True
        Me.OptOpPeriodedatum.Text = "Leeftijd op periodedatum"
        Me.OptOpPeriodedatum.UseVisualStyleBackColor = True
        '
        'ChkGehJa
        '
        Me.ChkGehJa.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkGehJa.Location = New System.Drawing.Point(13, 111)
        Me.ChkGehJa.Name = "ChkGehJa"
        Me.ChkGehJa.Size = New System.Drawing.Size(214, 18)
        Me.ChkGehJa.TabIndex = 87
        Me.ChkGehJa.Text = "Te jong en gehuwd wel premie"
        Me.ChkGehJa.UseVisualStyleBackColor = True
        Me.ChkGehJa.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 89
        Me.Label5.Text = "Tot"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 88
        Me.Label4.Text = "Van"
        '
        'GLeeftTM
        '
        Me.GLeeftTM.AantalDecimalen = 0
        Me.GLeeftTM.AllowMinSign = False
        Me.GLeeftTM.AutoFill = False
        Me.GLeeftTM.Currency = False
        Me.GLeeftTM.Location = New System.Drawing.Point(181, 58)
        Me.GLeeftTM.MaxLength = 10
        Me.GLeeftTM.Name = "GLeeftTM"
        Me.GLeeftTM.Percentage = False
        Me.GLeeftTM.SelectAllOnFocus = True
        Me.GLeeftTM.Size = New System.Drawing.Size(46, 20)
        Me.GLeeftTM.TabIndex = 85
        Me.GLeeftTM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GLeeftTM.VerplichtNegatief = False
        '
        'ChkAG
        '
        Me.ChkAG.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAG.Location = New System.Drawing.Point(14, 87)
        Me.ChkAG.Name = "ChkAG"
        Me.ChkAG.Size = New System.Drawing.Size(213, 18)
        Me.ChkAG.TabIndex = 86
        Me.ChkAG.Text = "Tot Aow-gerechtigde leeftijd"
        Me.ChkAG.UseVisualStyleBackColor = True
        '
        'GLeeftVan
        '
        Me.GLeeftVan.AantalDecimalen = 0
        Me.GLeeftVan.AllowMinSign = False
        Me.GLeeftVan.AutoFill = False
        Me.GLeeftVan.Currency = False
        Me.GLeeftVan.Location = New System.Drawing.Point(181, 32)
        Me.GLeeftVan.MaxLength = 10
        Me.GLeeftVan.Name = "GLeeftVan"
        Me.GLeeftVan.Percentage = False
        Me.GLeeftVan.SelectAllOnFocus = True
        Me.GLeeftVan.Size = New System.Drawing.Size(46, 20)
        Me.GLeeftVan.TabIndex = 84
        Me.GLeeftVan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GLeeftVan.VerplichtNegatief = False
        '
        'lblLG
        '
        Me.lblLG.Location = New System.Drawing.Point(21, 18)
        Me.lblLG.Name = "lblLG"
        Me.lblLG.Size = New System.Drawing.Size(628, 72)
        Me.lblLG.TabIndex = 0
        Me.lblLG.Text = resources.GetString("lblLG.Text")
        '
        'TabJournaal
        '
        Me.TabJournaal.BackColor = System.Drawing.SystemColors.Control
        Me.TabJournaal.Controls.Add(Me.Frame2)
        Me.TabJournaal.Controls.Add(Me.Frame1)
        Me.TabJournaal.Location = New System.Drawing.Point(4, 22)
        Me.TabJournaal.Name = "TabJournaal"
        Me.TabJournaal.Size = New System.Drawing.Size(662, 388)
        Me.TabJournaal.TabIndex = 5
        Me.TabJournaal.Text = "Journaal"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.LstGrtBalans)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.Location = New System.Drawing.Point(343, 24)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(241, 352)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Credit"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(19, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Grootboekrek. balans"
        '
        'LstGrtBalans
        '
        Me.LstGrtBalans.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstGrtBalans.FormattingEnabled = True
        Me.LstGrtBalans.Location = New System.Drawing.Point(16, 31)
        Me.LstGrtBalans.Name = "LstGrtBalans"
        Me.LstGrtBalans.Size = New System.Drawing.Size(213, 134)
        Me.LstGrtBalans.TabIndex = 0
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Controls.Add(Me.LstGrtNetto)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.LstGrtWg)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.Location = New System.Drawing.Point(78, 24)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(241, 352)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Debet"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(19, 186)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Grootboekrek netto"
        '
        'LstGrtNetto
        '
        Me.LstGrtNetto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstGrtNetto.FormattingEnabled = True
        Me.LstGrtNetto.Location = New System.Drawing.Point(16, 202)
        Me.LstGrtNetto.Name = "LstGrtNetto"
        Me.LstGrtNetto.Size = New System.Drawing.Size(213, 134)
        Me.LstGrtNetto.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(19, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(149, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Grootboekrek kosten WGdeel"
        '
        'LstGrtWg
        '
        Me.LstGrtWg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstGrtWg.FormattingEnabled = True
        Me.LstGrtWg.Location = New System.Drawing.Point(16, 31)
        Me.LstGrtWg.Name = "LstGrtWg"
        Me.LstGrtWg.Size = New System.Drawing.Size(213, 134)
        Me.LstGrtWg.TabIndex = 0
        '
        'TabBehoort
        '
        Me.TabBehoort.BackColor = System.Drawing.SystemColors.Control
        Me.TabBehoort.Controls.Add(Me.ChkVut50)
        Me.TabBehoort.Controls.Add(Me.lblPensAang)
        Me.TabBehoort.Controls.Add(Me.txtPensAangNr)
        Me.TabBehoort.Controls.Add(Me.GUitzCN)
        Me.TabBehoort.Controls.Add(Me.LblUitzCN)
        Me.TabBehoort.Controls.Add(Me.lblWnsSrt)
        Me.TabBehoort.Controls.Add(Me.LstWnsSrt)
        Me.TabBehoort.Controls.Add(Me.FrGrWN)
        Me.TabBehoort.Controls.Add(Me.FrmGrWg)
        Me.TabBehoort.Location = New System.Drawing.Point(4, 22)
        Me.TabBehoort.Name = "TabBehoort"
        Me.TabBehoort.Size = New System.Drawing.Size(662, 388)
        Me.TabBehoort.TabIndex = 6
        Me.TabBehoort.Text = "BehoortTot"
        '
        'ChkVut50
        '
        Me.ChkVut50.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVut50.Location = New System.Drawing.Point(27, 320)
        Me.ChkVut50.Name = "ChkVut50"
        Me.ChkVut50.Size = New System.Drawing.Size(599, 44)
        Me.ChkVut50.TabIndex = 88
        Me.ChkVut50.Text = "Dit is een VUT-premie PrePensioen omslagregeling die voor 50% aftrekbaar is en wa" & _
            "arvoor de werkgever 52% eindheffing dient te betalen"
        Me.ChkVut50.UseVisualStyleBackColor = True
        Me.ChkVut50.Visible = False
        '
        'lblPensAang
        '
        Me.lblPensAang.AutoSize = True
        Me.lblPensAang.Location = New System.Drawing.Point(389, 276)
        Me.lblPensAang.Name = "lblPensAang"
        Me.lblPensAang.Size = New System.Drawing.Size(71, 13)
        Me.lblPensAang.TabIndex = 87
        Me.lblPensAang.Text = "Product code"
        '
        'txtPensAangNr
        '
        Me.txtPensAangNr.Location = New System.Drawing.Point(472, 273)
        Me.txtPensAangNr.Name = "txtPensAangNr"
        Me.txtPensAangNr.Size = New System.Drawing.Size(154, 20)
        Me.txtPensAangNr.TabIndex = 86
        '
        'GUitzCN
        '
        Me.GUitzCN.AantalDecimalen = 0
        Me.GUitzCN.AllowMinSign = False
        Me.GUitzCN.AutoFill = False
        Me.GUitzCN.Currency = False
        Me.GUitzCN.Location = New System.Drawing.Point(580, 192)
        Me.GUitzCN.MaxLength = 10
        Me.GUitzCN.Name = "GUitzCN"
        Me.GUitzCN.Percentage = False
        Me.GUitzCN.SelectAllOnFocus = True
        Me.GUitzCN.Size = New System.Drawing.Size(46, 20)
        Me.GUitzCN.TabIndex = 85
        Me.GUitzCN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GUitzCN.VerplichtNegatief = False
        '
        'LblUitzCN
        '
        Me.LblUitzCN.AutoSize = True
        Me.LblUitzCN.Location = New System.Drawing.Point(394, 195)
        Me.LblUitzCN.Name = "LblUitzCN"
        Me.LblUitzCN.Size = New System.Drawing.Size(126, 13)
        Me.LblUitzCN.TabIndex = 4
        Me.LblUitzCN.Text = "Uitzend: Contractnummer"
        '
        'lblWnsSrt
        '
        Me.lblWnsSrt.AutoSize = True
        Me.lblWnsSrt.Location = New System.Drawing.Point(391, 36)
        Me.lblWnsSrt.Name = "lblWnsSrt"
        Me.lblWnsSrt.Size = New System.Drawing.Size(122, 13)
        Me.lblWnsSrt.TabIndex = 3
        Me.lblWnsSrt.Text = "Werknemersverzekering"
        '
        'LstWnsSrt
        '
        Me.LstWnsSrt.FormattingEnabled = True
        Me.LstWnsSrt.Items.AddRange(New Object() {"Awf=Alg. WerkloosheidsFonds", "Vervallen", "Aof", "WHK=WerkHervattingsKas", "Zvw", "Zvw-laag", "Ufo", "Geen keuze"})
        Me.LstWnsSrt.Location = New System.Drawing.Point(392, 54)
        Me.LstWnsSrt.Name = "LstWnsSrt"
        Me.LstWnsSrt.Size = New System.Drawing.Size(234, 121)
        Me.LstWnsSrt.TabIndex = 2
        '
        'FrGrWN
        '
        Me.FrGrWN.Controls.Add(Me.ChN9)
        Me.FrGrWN.Controls.Add(Me.ChN8)
        Me.FrGrWN.Controls.Add(Me.ChN7)
        Me.FrGrWN.Controls.Add(Me.ChN6)
        Me.FrGrWN.Controls.Add(Me.ChN5)
        Me.FrGrWN.Controls.Add(Me.ChN3)
        Me.FrGrWN.Controls.Add(Me.ChN2)
        Me.FrGrWN.Controls.Add(Me.ChN1)
        Me.FrGrWN.Controls.Add(Me.ChN0)
        Me.FrGrWN.Controls.Add(Me.ChN4)
        Me.FrGrWN.Location = New System.Drawing.Point(197, 31)
        Me.FrGrWN.Name = "FrGrWN"
        Me.FrGrWN.Size = New System.Drawing.Size(151, 262)
        Me.FrGrWN.TabIndex = 1
        Me.FrGrWN.TabStop = False
        Me.FrGrWN.Text = "WN deel"
        '
        'ChN9
        '
        Me.ChN9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN9.Location = New System.Drawing.Point(19, 226)
        Me.ChN9.Name = "ChN9"
        Me.ChN9.Size = New System.Drawing.Size(110, 25)
        Me.ChN9.TabIndex = 9
        Me.ChN9.Text = "Netto"
        Me.ChN9.UseVisualStyleBackColor = True
        '
        'ChN8
        '
        Me.ChN8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN8.Location = New System.Drawing.Point(19, 203)
        Me.ChN8.Name = "ChN8"
        Me.ChN8.Size = New System.Drawing.Size(110, 25)
        Me.ChN8.TabIndex = 8
        Me.ChN8.Text = "Vakantie"
        Me.ChN8.UseVisualStyleBackColor = True
        '
        'ChN7
        '
        Me.ChN7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN7.Location = New System.Drawing.Point(19, 180)
        Me.ChN7.Name = "ChN7"
        Me.ChN7.Size = New System.Drawing.Size(110, 25)
        Me.ChN7.TabIndex = 7
        Me.ChN7.Text = "Grondslag 8"
        Me.ChN7.UseVisualStyleBackColor = True
        '
        'ChN6
        '
        Me.ChN6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN6.Location = New System.Drawing.Point(19, 157)
        Me.ChN6.Name = "ChN6"
        Me.ChN6.Size = New System.Drawing.Size(110, 25)
        Me.ChN6.TabIndex = 6
        Me.ChN6.Text = "Svwloon"
        Me.ChN6.UseVisualStyleBackColor = True
        '
        'ChN5
        '
        Me.ChN5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN5.Location = New System.Drawing.Point(19, 134)
        Me.ChN5.Name = "ChN5"
        Me.ChN5.Size = New System.Drawing.Size(110, 25)
        Me.ChN5.TabIndex = 5
        Me.ChN5.Text = "ZvwLoon"
        Me.ChN5.UseVisualStyleBackColor = True
        '
        'ChN3
        '
        Me.ChN3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN3.Location = New System.Drawing.Point(19, 88)
        Me.ChN3.Name = "ChN3"
        Me.ChN3.Size = New System.Drawing.Size(110, 25)
        Me.ChN3.TabIndex = 4
        Me.ChN3.Text = "Grondslag 4"
        Me.ChN3.UseVisualStyleBackColor = True
        '
        'ChN2
        '
        Me.ChN2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN2.Location = New System.Drawing.Point(19, 65)
        Me.ChN2.Name = "ChN2"
        Me.ChN2.Size = New System.Drawing.Size(110, 25)
        Me.ChN2.TabIndex = 3
        Me.ChN2.Text = "Grondslag 3"
        Me.ChN2.UseVisualStyleBackColor = True
        '
        'ChN1
        '
        Me.ChN1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN1.Location = New System.Drawing.Point(19, 42)
        Me.ChN1.Name = "ChN1"
        Me.ChN1.Size = New System.Drawing.Size(110, 25)
        Me.ChN1.TabIndex = 2
        Me.ChN1.Text = "Pensioen"
        Me.ChN1.UseVisualStyleBackColor = True
        '
        'ChN0
        '
        Me.ChN0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN0.Location = New System.Drawing.Point(19, 19)
        Me.ChN0.Name = "ChN0"
        Me.ChN0.Size = New System.Drawing.Size(110, 25)
        Me.ChN0.TabIndex = 1
        Me.ChN0.Text = "Loon"
        Me.ChN0.UseVisualStyleBackColor = True
        '
        'ChN4
        '
        Me.ChN4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChN4.Location = New System.Drawing.Point(19, 111)
        Me.ChN4.Name = "ChN4"
        Me.ChN4.Size = New System.Drawing.Size(110, 25)
        Me.ChN4.TabIndex = 0
        Me.ChN4.Text = "Loon Loonheffing"
        Me.ChN4.UseVisualStyleBackColor = True
        '
        'FrmGrWg
        '
        Me.FrmGrWg.Controls.Add(Me.ChG9)
        Me.FrmGrWg.Controls.Add(Me.ChG8)
        Me.FrmGrWg.Controls.Add(Me.ChG7)
        Me.FrmGrWg.Controls.Add(Me.ChG6)
        Me.FrmGrWg.Controls.Add(Me.ChG5)
        Me.FrmGrWg.Controls.Add(Me.ChG3)
        Me.FrmGrWg.Controls.Add(Me.ChG2)
        Me.FrmGrWg.Controls.Add(Me.ChG1)
        Me.FrmGrWg.Controls.Add(Me.ChG0)
        Me.FrmGrWg.Controls.Add(Me.ChG4)
        Me.FrmGrWg.Location = New System.Drawing.Point(26, 31)
        Me.FrmGrWg.Name = "FrmGrWg"
        Me.FrmGrWg.Size = New System.Drawing.Size(152, 262)
        Me.FrmGrWg.TabIndex = 0
        Me.FrmGrWg.TabStop = False
        Me.FrmGrWg.Text = "WG deel"
        '
        'ChG9
        '
        Me.ChG9.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG9.Location = New System.Drawing.Point(19, 226)
        Me.ChG9.Name = "ChG9"
        Me.ChG9.Size = New System.Drawing.Size(110, 25)
        Me.ChG9.TabIndex = 9
        Me.ChG9.Text = "Netto"
        Me.ChG9.UseVisualStyleBackColor = True
        '
        'ChG8
        '
        Me.ChG8.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG8.Location = New System.Drawing.Point(19, 203)
        Me.ChG8.Name = "ChG8"
        Me.ChG8.Size = New System.Drawing.Size(110, 25)
        Me.ChG8.TabIndex = 8
        Me.ChG8.Text = "Vakantie"
        Me.ChG8.UseVisualStyleBackColor = True
        '
        'ChG7
        '
        Me.ChG7.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG7.Location = New System.Drawing.Point(19, 180)
        Me.ChG7.Name = "ChG7"
        Me.ChG7.Size = New System.Drawing.Size(110, 25)
        Me.ChG7.TabIndex = 7
        Me.ChG7.Text = "Grondslag 8"
        Me.ChG7.UseVisualStyleBackColor = True
        '
        'ChG6
        '
        Me.ChG6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG6.Location = New System.Drawing.Point(19, 157)
        Me.ChG6.Name = "ChG6"
        Me.ChG6.Size = New System.Drawing.Size(110, 25)
        Me.ChG6.TabIndex = 6
        Me.ChG6.Text = "Svwloon"
        Me.ChG6.UseVisualStyleBackColor = True
        '
        'ChG5
        '
        Me.ChG5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG5.Location = New System.Drawing.Point(19, 134)
        Me.ChG5.Name = "ChG5"
        Me.ChG5.Size = New System.Drawing.Size(110, 25)
        Me.ChG5.TabIndex = 5
        Me.ChG5.Text = "ZvwLoon"
        Me.ChG5.UseVisualStyleBackColor = True
        '
        'ChG3
        '
        Me.ChG3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG3.Location = New System.Drawing.Point(19, 88)
        Me.ChG3.Name = "ChG3"
        Me.ChG3.Size = New System.Drawing.Size(110, 25)
        Me.ChG3.TabIndex = 4
        Me.ChG3.Text = "Grondslag 4"
        Me.ChG3.UseVisualStyleBackColor = True
        '
        'ChG2
        '
        Me.ChG2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG2.Location = New System.Drawing.Point(19, 65)
        Me.ChG2.Name = "ChG2"
        Me.ChG2.Size = New System.Drawing.Size(110, 25)
        Me.ChG2.TabIndex = 3
        Me.ChG2.Text = "Grondslag 3"
        Me.ChG2.UseVisualStyleBackColor = True
        '
        'ChG1
        '
        Me.ChG1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG1.Location = New System.Drawing.Point(19, 42)
        Me.ChG1.Name = "ChG1"
        Me.ChG1.Size = New System.Drawing.Size(110, 25)
        Me.ChG1.TabIndex = 2
        Me.ChG1.Text = "Pensioen"
        Me.ChG1.UseVisualStyleBackColor = True
        '
        'ChG0
        '
        Me.ChG0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG0.Location = New System.Drawing.Point(19, 19)
        Me.ChG0.Name = "ChG0"
        Me.ChG0.Size = New System.Drawing.Size(110, 25)
        Me.ChG0.TabIndex = 1
        Me.ChG0.Text = "Loon"
        Me.ChG0.UseVisualStyleBackColor = True
        '
        'ChG4
        '
        Me.ChG4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChG4.Location = New System.Drawing.Point(19, 111)
        Me.ChG4.Name = "ChG4"
        Me.ChG4.Size = New System.Drawing.Size(110, 25)
        Me.ChG4.TabIndex = 0
        Me.ChG4.Text = "Loon Loonheffing"
        Me.ChG4.UseVisualStyleBackColor = True
        '
        'TabParttime
        '
        Me.TabParttime.BackColor = System.Drawing.SystemColors.Control
        Me.TabParttime.Controls.Add(Me.chkPtBoven1)
        Me.TabParttime.Controls.Add(Me.ChkPtOU)
        Me.TabParttime.Controls.Add(Me.ChkPTfactor)
        Me.TabParttime.Controls.Add(Me.Label11)
        Me.TabParttime.Location = New System.Drawing.Point(4, 22)
        Me.TabParttime.Name = "TabParttime"
        Me.TabParttime.Size = New System.Drawing.Size(662, 388)
        Me.TabParttime.TabIndex = 7
        Me.TabParttime.Text = "Parttime"
        '
        'chkPtBoven1
        '
        Me.chkPtBoven1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPtBoven1.Location = New System.Drawing.Point(76, 178)
        Me.chkPtBoven1.Name = "chkPtBoven1"
        Me.chkPtBoven1.Size = New System.Drawing.Size(346, 19)
        Me.chkPtBoven1.TabIndex = 3
        Me.chkPtBoven1.Text = "Factor mag boven 1"
        Me.chkPtBoven1.UseVisualStyleBackColor = True
        '
        'ChkPtOU
        '
        Me.ChkPtOU.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPtOU.Location = New System.Drawing.Point(76, 142)
        Me.ChkPtOU.Name = "ChkPtOU"
        Me.ChkPtOU.Size = New System.Drawing.Size(346, 19)
        Me.ChkPtOU.TabIndex = 2
        Me.ChkPtOU.Text = "Bij het bepalen van de PartTimeFactor de overuren meetellen"
        Me.ChkPtOU.UseVisualStyleBackColor = True
        '
        'ChkPTfactor
        '
        Me.ChkPTfactor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPTfactor.Location = New System.Drawing.Point(76, 106)
        Me.ChkPTfactor.Name = "ChkPTfactor"
        Me.ChkPTfactor.Size = New System.Drawing.Size(346, 19)
        Me.ChkPTfactor.TabIndex = 1
        Me.ChkPTfactor.Text = "Parttimers verhoudingsgewijs berekenen"
        Me.ChkPTfactor.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(73, 37)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(349, 27)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Instelling toepassing PartTime Factor"
        '
        'TabKoppel
        '
        Me.TabKoppel.BackColor = System.Drawing.SystemColors.Control
        Me.TabKoppel.Controls.Add(Me.btnZoek)
        Me.TabKoppel.Controls.Add(Me.txtZoekn)
        Me.TabKoppel.Controls.Add(Me.CmdKopp1)
        Me.TabKoppel.Controls.Add(Me.LstLVP)
        Me.TabKoppel.Location = New System.Drawing.Point(4, 22)
        Me.TabKoppel.Name = "TabKoppel"
        Me.TabKoppel.Size = New System.Drawing.Size(662, 388)
        Me.TabKoppel.TabIndex = 8
        Me.TabKoppel.Text = "Koppel"
        '
        'btnZoek
        '
        Me.btnZoek.BackColor = System.Drawing.SystemColors.Control
        Me.btnZoek.Location = New System.Drawing.Point(114, 347)
        Me.btnZoek.Name = "btnZoek"
        Me.btnZoek.Size = New System.Drawing.Size(95, 23)
        Me.btnZoek.TabIndex = 79
        Me.btnZoek.Text = "Zoeken"
        Me.btnZoek.UseVisualStyleBackColor = True
        '
        'txtZoekn
        '
        Me.txtZoekn.Location = New System.Drawing.Point(19, 349)
        Me.txtZoekn.Name = "txtZoekn"
        Me.txtZoekn.Size = New System.Drawing.Size(89, 20)
        Me.txtZoekn.TabIndex = 3
        '
        'CmdKopp1
        '
        Me.CmdKopp1.Location = New System.Drawing.Point(464, 342)
        Me.CmdKopp1.Name = "CmdKopp1"
        Me.CmdKopp1.Size = New System.Drawing.Size(173, 33)
        Me.CmdKopp1.TabIndex = 2
        Me.CmdKopp1.Text = "%% Bijwerken adhv koppeling"
        Me.CmdKopp1.UseVisualStyleBackColor = True
        '
        'LstLVP
        '
        Me.LstLVP.Location = New System.Drawing.Point(19, 15)
        Me.LstLVP.Name = "LstLVP"
        Me.LstLVP.Size = New System.Drawing.Size(618, 316)
        Me.LstLVP.TabIndex = 1
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Location = New System.Drawing.Point(708, 149)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(95, 23)
        Me.cmdExit.TabIndex = 78
        Me.cmdExit.Text = "&OK"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'CmdAlleEmpsUit
        '
        Me.CmdAlleEmpsUit.Location = New System.Drawing.Point(721, 516)
        Me.CmdAlleEmpsUit.Name = "CmdAlleEmpsUit"
        Me.CmdAlleEmpsUit.Size = New System.Drawing.Size(81, 42)
        Me.CmdAlleEmpsUit.TabIndex = 79
        Me.CmdAlleEmpsUit.Text = "Werknemers uitzetten"
        Me.CmdAlleEmpsUit.UseVisualStyleBackColor = True
        '
        'btnHerstel
        '
        Me.btnHerstel.BackColor = System.Drawing.SystemColors.Control
        Me.btnHerstel.Location = New System.Drawing.Point(708, 178)
        Me.btnHerstel.Name = "btnHerstel"
        Me.btnHerstel.Size = New System.Drawing.Size(95, 23)
        Me.btnHerstel.TabIndex = 80
        Me.btnHerstel.Text = "&Herstel"
        Me.btnHerstel.UseVisualStyleBackColor = True
        '
        'frmAdvanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 575)
        Me.Controls.Add(Me.btnHerstel)
        Me.Controls.Add(Me.CmdAlleEmpsUit)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.SStab1)
        Me.Controls.Add(Me.ChkAktief)
        Me.Controls.Add(Me.txtInhNaam)
        Me.Controls.Add(Me.lblNm)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAdvanced"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Geavanceerd"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SStab1.ResumeLayout(False)
        Me.TabProcent.ResumeLayout(False)
        Me.TabProcent.PerformLayout()
        Me.gbWaoLaagHoog.ResumeLayout(False)
        Me.FraProcent.ResumeLayout(False)
        Me.FraProcent.PerformLayout()
        Me.FraRM.ResumeLayout(False)
        Me.TabGrondslag.ResumeLayout(False)
        Me.TabGrondslag.PerformLayout()
        Me.FraVol.ResumeLayout(False)
        Me.FraVol.PerformLayout()
        Me.FraEM.ResumeLayout(False)
        Me.FraEM.PerformLayout()
        Me.TabFranMax.ResumeLayout(False)
        Me.FraPGGM.ResumeLayout(False)
        Me.FraPGGM.PerformLayout()
        Me.FrmFranSys.ResumeLayout(False)
        Me.FrmFranSys.PerformLayout()
        Me.FraMaxloon.ResumeLayout(False)
        Me.FraMaxloon.PerformLayout()
        Me.TabLeeftijd.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.FrmLeeftijd.ResumeLayout(False)
        Me.FrmLeeftijd.PerformLayout()
        Me.TabJournaal.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.TabBehoort.ResumeLayout(False)
        Me.TabBehoort.PerformLayout()
        Me.FrGrWN.ResumeLayout(False)
        Me.FrmGrWg.ResumeLayout(False)
        Me.TabParttime.ResumeLayout(False)
        Me.TabKoppel.ResumeLayout(False)
        Me.TabKoppel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
