Partial Class frmWgMut
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWgMut))
        Me.lblPicKop = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.CmdAndere = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdRTB = New System.Windows.Forms.Button()
        Me.CmdAfd = New System.Windows.Forms.Button()
        Me.cmdGrootboek = New System.Windows.Forms.Button()
        Me.cmdGrondies = New System.Windows.Forms.Button()
        Me.cmdCaoEmps = New System.Windows.Forms.Button()
        Me.label9 = New System.Windows.Forms.Label()
        Me.lblNr = New System.Windows.Forms.Label()
        Me.lblNaam = New System.Windows.Forms.Label()
        Me.txtNaam = New System.Windows.Forms.TextBox()
        Me.label15 = New System.Windows.Forms.Label()
        Me.txtZoeknaam = New System.Windows.Forms.TextBox()
        Me.SStab1 = New System.Windows.Forms.TabControl()
        Me.TabAlgemeen = New System.Windows.Forms.TabPage()
        Me.lblSector = New System.Windows.Forms.Label()
        Me.lsbSect = New System.Windows.Forms.ListBox()
        Me.btnSector = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblSectortekst = New System.Windows.Forms.Label()
        Me.lblPensUitv = New System.Windows.Forms.Label()
        Me.LblKvk = New System.Windows.Forms.Label()
        Me.txtKvk = New System.Windows.Forms.TextBox()
        Me.txt_RelIntPol = New System.Windows.Forms.TextBox()
        Me.lblMaxORT = New System.Windows.Forms.Label()
        Me.GMaxUurlORT = New SelnoDor.SelnoDorNumberBox()
        Me.txtCaoAgra = New System.Windows.Forms.TextBox()
        Me.lblCaoAgra = New System.Windows.Forms.Label()
        Me.lgs_Grek = New SelnoDor.SelnoDorIbanBox()
        Me.lgs_Iban = New SelnoDor.SelnoDorIbanBox()
        Me.TxtPC = New System.Windows.Forms.MaskedTextBox()
        Me.GIntPolis = New System.Windows.Forms.TextBox()
        Me.CmdF1An = New System.Windows.Forms.Button()
        Me.CmdPvfDigi = New System.Windows.Forms.Button()
        Me.GUren = New SelnoDor.SelnoDorNumberBox()
        Me.MebUvi = New System.Windows.Forms.MaskedTextBox()
        Me.GGrek = New SelnoDor.SelnoDorNumberBox()
        Me.txtGBic = New System.Windows.Forms.TextBox()
        Me.txtPvfAchmea = New System.Windows.Forms.TextBox()
        Me.lblPvfAchmea = New System.Windows.Forms.Label()
        Me.lblGSaldo = New System.Windows.Forms.Label()
        Me.lblGRek = New System.Windows.Forms.Label()
        Me.lblRelIntPol = New System.Windows.Forms.Label()
        Me.lblIntPolis = New System.Windows.Forms.Label()
        Me.lblUvi = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_PC = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMeldNweEmp = New System.Windows.Forms.TextBox()
        Me.txtMelding = New System.Windows.Forms.TextBox()
        Me.txtBoodsch = New System.Windows.Forms.TextBox()
        Me.MebLBnr = New System.Windows.Forms.MaskedTextBox()
        Me.txtBBic = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtFaxnr = New System.Windows.Forms.TextBox()
        Me.txtTelnr = New System.Windows.Forms.TextBox()
        Me.txtContact = New System.Windows.Forms.TextBox()
        Me.txtPlaats = New System.Windows.Forms.TextBox()
        Me.txtHuisnr = New System.Windows.Forms.TextBox()
        Me.txtStraat = New System.Windows.Forms.TextBox()
        Me.txtOffNaam = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabInhoudingen = New System.Windows.Forms.TabPage()
        Me.CmdLVP = New System.Windows.Forms.Button()
        Me.MebPerDat = New System.Windows.Forms.MaskedTextBox()
        Me.lblPerDatum = New System.Windows.Forms.Label()
        Me.SStab2 = New System.Windows.Forms.TabControl()
        Me.SubTabInhWnVerz = New System.Windows.Forms.TabPage()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.FGW = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubTabInhPensioen = New System.Windows.Forms.TabPage()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.FgP = New System.Windows.Forms.DataGridView()
        Me.ColNaam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColActief = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColFran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColMaxL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPercWG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColPercWN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubTabInhSocF = New System.Windows.Forms.TabPage()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.FGsf = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabIndelingSlip = New System.Windows.Forms.TabPage()
        Me.LstLayouts = New System.Windows.Forms.ListBox()
        Me.GrpBoxLayout = New System.Windows.Forms.GroupBox()
        Me.cmd_LayOut = New System.Windows.Forms.Button()
        Me.cmdGoLogo = New System.Windows.Forms.Button()
        Me.BtnLayoutNr = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ChkCheckRest = New System.Windows.Forms.CheckBox()
        Me.ChkNmLogiSal = New System.Windows.Forms.CheckBox()
        Me.ChkNLHrest = New System.Windows.Forms.CheckBox()
        Me.ChkNmLicHoud = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.FraOpties = New System.Windows.Forms.GroupBox()
        Me.ChkOntslagen = New System.Windows.Forms.CheckBox()
        Me.ChkGrijs = New System.Windows.Forms.CheckBox()
        Me.chkEngels = New System.Windows.Forms.CheckBox()
        Me.chkSamVoeg = New System.Windows.Forms.CheckBox()
        Me.chkMaandName = New System.Windows.Forms.CheckBox()
        Me.FraPrOpSl = New System.Windows.Forms.GroupBox()
        Me.chkUrenSlip = New System.Windows.Forms.CheckBox()
        Me.chkGeenBSN = New System.Windows.Forms.CheckBox()
        Me.chkOfficieelNetto = New System.Windows.Forms.CheckBox()
        Me.ChkPrPtf = New System.Windows.Forms.CheckBox()
        Me.chkAduur = New System.Windows.Forms.CheckBox()
        Me.chkAKopSl = New System.Windows.Forms.CheckBox()
        Me.chkAfdOpSl = New System.Windows.Forms.CheckBox()
        Me.chkBerOpSl = New System.Windows.Forms.CheckBox()
        Me.chkOntOpSl = New System.Windows.Forms.CheckBox()
        Me.chkMinloon = New System.Windows.Forms.CheckBox()
        Me.ChkZD = New System.Windows.Forms.CheckBox()
        Me.GZP = New SelnoDor.SelnoDorNumberBox()
        Me.GZD = New SelnoDor.SelnoDorNumberBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.FraLoongeg = New System.Windows.Forms.GroupBox()
        Me.OptBasUur3 = New System.Windows.Forms.RadioButton()
        Me.OptBasUur2 = New System.Windows.Forms.RadioButton()
        Me.OptBasUur1 = New System.Windows.Forms.RadioButton()
        Me.OptBasUur0 = New System.Windows.Forms.RadioButton()
        Me.TabExport = New System.Windows.Forms.TabPage()
        Me.SStabExport = New System.Windows.Forms.TabControl()
        Me.SubTabExpBH = New System.Windows.Forms.TabPage()
        Me.CmdExport = New System.Windows.Forms.Button()
        Me.FrmPos = New System.Windows.Forms.GroupBox()
        Me.GGrtPos = New SelnoDor.SelnoDorNumberBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.FrmAfd = New System.Windows.Forms.GroupBox()
        Me.OptAfd1 = New System.Windows.Forms.RadioButton()
        Me.OptAfd0 = New System.Windows.Forms.RadioButton()
        Me.FrmTekst = New System.Windows.Forms.GroupBox()
        Me.OptBRtekst2 = New System.Windows.Forms.RadioButton()
        Me.OptBRtekst1 = New System.Windows.Forms.RadioButton()
        Me.OptBRtekst0 = New System.Windows.Forms.RadioButton()
        Me.cmdZA = New System.Windows.Forms.Button()
        Me.txtBestand = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.LstBP = New System.Windows.Forms.ListBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.SubTabOpslagPDF = New System.Windows.Forms.TabPage()
        Me.ChkWwVragen = New System.Windows.Forms.CheckBox()
        Me.txtWachtwoord = New System.Windows.Forms.TextBox()
        Me.lblWachtwoord = New System.Windows.Forms.Label()
        Me.FrmPrSl = New System.Windows.Forms.GroupBox()
        Me.OptPrSl2 = New System.Windows.Forms.RadioButton()
        Me.OptPrSl1 = New System.Windows.Forms.RadioButton()
        Me.OptPrSl0 = New System.Windows.Forms.RadioButton()
        Me.cmdZA2 = New System.Windows.Forms.Button()
        Me.txtPdfOpslag = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.SubTabNorratec = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblNorratecHelp = New System.Windows.Forms.Label()
        Me.lblNorratecHelpHeader = New System.Windows.Forms.Label()
        Me.gbSendSlipMethod = New System.Windows.Forms.GroupBox()
        Me.rbNorratecAndEmailWithPdf = New System.Windows.Forms.RadioButton()
        Me.rbNorratecAndEmail = New System.Windows.Forms.RadioButton()
        Me.rbNorratecOnly = New System.Windows.Forms.RadioButton()
        Me.rbEmailWithPdf = New System.Windows.Forms.RadioButton()
        Me.TabReservering = New System.Windows.Forms.TabPage()
        Me.btn_ZetAanBijEmps = New System.Windows.Forms.Button()
        Me.btn_ZetUitBijEmps = New System.Windows.Forms.Button()
        Me.ChkTellerRes = New System.Windows.Forms.CheckBox()
        Me.ChkAutoVrijval = New System.Windows.Forms.CheckBox()
        Me.ChkFranUren = New System.Windows.Forms.CheckBox()
        Me.ChkUitzend = New System.Windows.Forms.CheckBox()
        Me.lgs_BankNrRes = New SelnoDor.SelnoDorIbanBox()
        Me.ChkVakBonLA = New System.Windows.Forms.CheckBox()
        Me.lblRes2 = New System.Windows.Forms.Label()
        Me.LblRes5 = New System.Windows.Forms.Label()
        Me.LblRes4 = New System.Windows.Forms.Label()
        Me.LblRes1 = New System.Windows.Forms.Label()
        Me.ChkCumJN = New System.Windows.Forms.CheckBox()
        Me.GResBedrag = New SelnoDor.SelnoDorNumberBox()
        Me.GResPlafond = New SelnoDor.SelnoDorNumberBox()
        Me.GResVloer = New SelnoDor.SelnoDorNumberBox()
        Me.GResProc = New SelnoDor.SelnoDorNumberBox()
        Me.lblResGrtCred = New System.Windows.Forms.Label()
        Me.lblResGrtDeb = New System.Windows.Forms.Label()
        Me.lblResLkUitk = New System.Windows.Forms.Label()
        Me.lblResLkInh = New System.Windows.Forms.Label()
        Me.ComResGrtCred = New System.Windows.Forms.ComboBox()
        Me.ComResGrtDeb = New System.Windows.Forms.ComboBox()
        Me.ComResLkUitk = New System.Windows.Forms.ComboBox()
        Me.ComResLkInh = New System.Windows.Forms.ComboBox()
        Me.ComResOpbouw = New System.Windows.Forms.ComboBox()
        Me.txtBicRes = New System.Windows.Forms.TextBox()
        Me.lblRes3 = New System.Windows.Forms.Label()
        Me.lblBanknrResv = New System.Windows.Forms.Label()
        Me.LblProdCodePA = New System.Windows.Forms.Label()
        Me.TxtProdCodePA = New System.Windows.Forms.TextBox()
        Me.GResVrijPer = New SelnoDor.SelnoDorNumberBox()
        Me.lblRes6 = New System.Windows.Forms.Label()
        Me.ChkResByzL = New System.Windows.Forms.CheckBox()
        Me.ChkVakBon = New System.Windows.Forms.CheckBox()
        Me.ChkUitkVrijv = New System.Windows.Forms.CheckBox()
        Me.ChkResPrJN = New System.Windows.Forms.CheckBox()
        Me.FraResWE = New System.Windows.Forms.GroupBox()
        Me.OptResWe2 = New System.Windows.Forms.RadioButton()
        Me.OptResWE1 = New System.Windows.Forms.RadioButton()
        Me.OptResWE0 = New System.Windows.Forms.RadioButton()
        Me.txtResNaam = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ChkResAktief = New System.Windows.Forms.CheckBox()
        Me.ComRes = New System.Windows.Forms.ListBox()
        Me.TabLoonaangifte = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GStartPeriodeLA = New SelnoDor.SelnoDorNumberBox()
        Me.ChkLaPrEmps = New System.Windows.Forms.CheckBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.MebLaTvEind12 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin12 = New SelnoDor.SelnoDorDateBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.MebLaTvEind11 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin11 = New SelnoDor.SelnoDorDateBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.MebLaTvEind10 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin10 = New SelnoDor.SelnoDorDateBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.MebLaTvEind9 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin9 = New SelnoDor.SelnoDorDateBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.MebLaTvEind8 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin8 = New SelnoDor.SelnoDorDateBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.MebLaTvEind7 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin7 = New SelnoDor.SelnoDorDateBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.MebLaTvEind6 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin6 = New SelnoDor.SelnoDorDateBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.MebLaTvEind5 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin5 = New SelnoDor.SelnoDorDateBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.MebLaTvEind4 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin4 = New SelnoDor.SelnoDorDateBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.MebLaTvEind3 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin3 = New SelnoDor.SelnoDorDateBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.MebLaTvEind2 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin2 = New SelnoDor.SelnoDorDateBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.MebLaTvEind1 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin1 = New SelnoDor.SelnoDorDateBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.MebLaTvEind0 = New SelnoDor.SelnoDorDateBox()
        Me.MebLaTvBegin0 = New SelnoDor.SelnoDorDateBox()
        Me.chkPerDat = New System.Windows.Forms.CheckBox()
        Me.ChkMeldKopie = New System.Windows.Forms.CheckBox()
        Me.lstLaTv = New System.Windows.Forms.ListBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TabDiversen = New System.Windows.Forms.TabPage()
        Me.chk_VerhogenUren = New System.Windows.Forms.CheckBox()
        Me.ChkSchijn = New System.Windows.Forms.CheckBox()
        Me.GGroepscode = New SelnoDor.SelnoDorNumberBox()
        Me.lblGroep = New System.Windows.Forms.Label()
        Me.chkLHmagMin = New System.Windows.Forms.CheckBox()
        Me.FraDU = New System.Windows.Forms.GroupBox()
        Me.lblSystDag3 = New System.Windows.Forms.Label()
        Me.lblSystDag2 = New System.Windows.Forms.Label()
        Me.lblSystDag1 = New System.Windows.Forms.Label()
        Me.lblSystDag0 = New System.Windows.Forms.Label()
        Me.lblSystDag = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.OptSystDag3 = New System.Windows.Forms.RadioButton()
        Me.OptSystDag2 = New System.Windows.Forms.RadioButton()
        Me.OptSystDag1 = New System.Windows.Forms.RadioButton()
        Me.OptSystDag0 = New System.Windows.Forms.RadioButton()
        Me.lblSysUur = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OptSystUur3 = New System.Windows.Forms.RadioButton()
        Me.OptSystUur2 = New System.Windows.Forms.RadioButton()
        Me.OptSystUur1 = New System.Windows.Forms.RadioButton()
        Me.OptSystUur0 = New System.Windows.Forms.RadioButton()
        Me.CmdZoek = New System.Windows.Forms.Button()
        Me.TxtCaoZoek = New System.Windows.Forms.TextBox()
        Me.LstCao = New System.Windows.Forms.ListBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.FrmBetaal = New System.Windows.Forms.GroupBox()
        Me.TxtBGCOmschr = New System.Windows.Forms.TextBox()
        Me.TxtBetaalNaam = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.FraMeld = New System.Windows.Forms.GroupBox()
        Me.ChkMeldEindContractPlus = New System.Windows.Forms.CheckBox()
        Me.ChkMeldEindContractMin = New System.Windows.Forms.CheckBox()
        Me.ChkPelsalixIndienstPlus = New System.Windows.Forms.CheckBox()
        Me.ChkPelsalixIndienstMin = New System.Windows.Forms.CheckBox()
        Me.ChkPelsalixVerjaarPlus = New System.Windows.Forms.CheckBox()
        Me.ChkPelsalixVerjaarMin = New System.Windows.Forms.CheckBox()
        Me.ChkMeldEindContract = New System.Windows.Forms.CheckBox()
        Me.ChkPelsalixInDienst = New System.Windows.Forms.CheckBox()
        Me.ChkPelsalixVerjaar = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CD1 = New System.Windows.Forms.SaveFileDialog()
        Me.CmdVorige = New System.Windows.Forms.Button()
        Me.CmdVolgnr = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblEmpCao = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmd_UwBestand = New System.Windows.Forms.Button()
        Me.ofd_Import = New System.Windows.Forms.OpenFileDialog()
        Me.btnZipHD = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SStab1.SuspendLayout()
        Me.TabAlgemeen.SuspendLayout()
        Me.TabInhoudingen.SuspendLayout()
        Me.SStab2.SuspendLayout()
        Me.SubTabInhWnVerz.SuspendLayout()
        CType(Me.FGW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SubTabInhPensioen.SuspendLayout()
        CType(Me.FgP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SubTabInhSocF.SuspendLayout()
        CType(Me.FGsf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabIndelingSlip.SuspendLayout()
        Me.GrpBoxLayout.SuspendLayout()
        Me.FraOpties.SuspendLayout()
        Me.FraPrOpSl.SuspendLayout()
        Me.FraLoongeg.SuspendLayout()
        Me.TabExport.SuspendLayout()
        Me.SStabExport.SuspendLayout()
        Me.SubTabExpBH.SuspendLayout()
        Me.FrmPos.SuspendLayout()
        Me.FrmAfd.SuspendLayout()
        Me.FrmTekst.SuspendLayout()
        Me.SubTabOpslagPDF.SuspendLayout()
        Me.FrmPrSl.SuspendLayout()
        Me.SubTabNorratec.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gbSendSlipMethod.SuspendLayout()
        Me.TabReservering.SuspendLayout()
        Me.FraResWE.SuspendLayout()
        Me.TabLoonaangifte.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabDiversen.SuspendLayout()
        Me.FraDU.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FrmBetaal.SuspendLayout()
        Me.FraMeld.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPicKop
        '
        Me.lblPicKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPicKop.Location = New System.Drawing.Point(12, 9)
        Me.lblPicKop.Name = "lblPicKop"
        Me.lblPicKop.Size = New System.Drawing.Size(688, 87)
        Me.lblPicKop.TabIndex = 70
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, -2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 98)
        Me.PictureBox1.TabIndex = 68
        Me.PictureBox1.TabStop = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdExit.Location = New System.Drawing.Point(708, 186)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(95, 23)
        Me.cmdExit.TabIndex = 30
        Me.cmdExit.Text = "&Einde"
        Me.cmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'CmdAndere
        '
        Me.CmdAndere.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAndere.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CmdAndere.Location = New System.Drawing.Point(708, 215)
        Me.CmdAndere.Name = "CmdAndere"
        Me.CmdAndere.Size = New System.Drawing.Size(95, 23)
        Me.CmdAndere.TabIndex = 31
        Me.CmdAndere.Text = "&Terug"
        Me.CmdAndere.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdPrint.Location = New System.Drawing.Point(708, 244)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(95, 23)
        Me.cmdPrint.TabIndex = 32
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdRTB
        '
        Me.cmdRTB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRTB.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdRTB.Location = New System.Drawing.Point(708, 326)
        Me.cmdRTB.Name = "cmdRTB"
        Me.cmdRTB.Size = New System.Drawing.Size(95, 23)
        Me.cmdRTB.TabIndex = 33
        Me.cmdRTB.Text = "&Notities"
        Me.cmdRTB.UseVisualStyleBackColor = True
        '
        'CmdAfd
        '
        Me.CmdAfd.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAfd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CmdAfd.Location = New System.Drawing.Point(708, 355)
        Me.CmdAfd.Name = "CmdAfd"
        Me.CmdAfd.Size = New System.Drawing.Size(95, 23)
        Me.CmdAfd.TabIndex = 34
        Me.CmdAfd.Text = "&Afdelingen"
        Me.CmdAfd.UseVisualStyleBackColor = True
        '
        'cmdGrootboek
        '
        Me.cmdGrootboek.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrootboek.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdGrootboek.Location = New System.Drawing.Point(708, 384)
        Me.cmdGrootboek.Name = "cmdGrootboek"
        Me.cmdGrootboek.Size = New System.Drawing.Size(95, 23)
        Me.cmdGrootboek.TabIndex = 35
        Me.cmdGrootboek.Text = "&Grootboek"
        Me.cmdGrootboek.UseVisualStyleBackColor = True
        '
        'cmdGrondies
        '
        Me.cmdGrondies.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrondies.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdGrondies.Location = New System.Drawing.Point(708, 413)
        Me.cmdGrondies.Name = "cmdGrondies"
        Me.cmdGrondies.Size = New System.Drawing.Size(95, 23)
        Me.cmdGrondies.TabIndex = 36
        Me.cmdGrondies.Text = "Grond&slagen"
        Me.cmdGrondies.UseVisualStyleBackColor = True
        '
        'cmdCaoEmps
        '
        Me.cmdCaoEmps.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCaoEmps.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdCaoEmps.Location = New System.Drawing.Point(708, 532)
        Me.cmdCaoEmps.Name = "cmdCaoEmps"
        Me.cmdCaoEmps.Size = New System.Drawing.Size(95, 60)
        Me.cmdCaoEmps.TabIndex = 80
        Me.cmdCaoEmps.Text = "Code Cao naar alle werknemers kopieren"
        Me.cmdCaoEmps.UseVisualStyleBackColor = True
        Me.cmdCaoEmps.Visible = False
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(19, 120)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(23, 15)
        Me.label9.TabIndex = 81
        Me.label9.Text = "Nr."
        '
        'lblNr
        '
        Me.lblNr.AutoSize = True
        Me.lblNr.Location = New System.Drawing.Point(46, 120)
        Me.lblNr.Name = "lblNr"
        Me.lblNr.Size = New System.Drawing.Size(35, 15)
        Me.lblNr.TabIndex = 82
        Me.lblNr.Text = "Leeg"
        '
        'lblNaam
        '
        Me.lblNaam.AutoSize = True
        Me.lblNaam.Location = New System.Drawing.Point(83, 120)
        Me.lblNaam.Name = "lblNaam"
        Me.lblNaam.Size = New System.Drawing.Size(41, 15)
        Me.lblNaam.TabIndex = 83
        Me.lblNaam.Text = "Naam"
        '
        'txtNaam
        '
        Me.txtNaam.Location = New System.Drawing.Point(124, 118)
        Me.txtNaam.Name = "txtNaam"
        Me.txtNaam.Size = New System.Drawing.Size(234, 20)
        Me.txtNaam.TabIndex = 0
        '
        'label15
        '
        Me.label15.AutoSize = True
        Me.label15.Location = New System.Drawing.Point(397, 121)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(66, 15)
        Me.label15.TabIndex = 85
        Me.label15.Text = "Zoeknaam"
        '
        'txtZoeknaam
        '
        Me.txtZoeknaam.Location = New System.Drawing.Point(475, 118)
        Me.txtZoeknaam.Name = "txtZoeknaam"
        Me.txtZoeknaam.Size = New System.Drawing.Size(212, 20)
        Me.txtZoeknaam.TabIndex = 1
        '
        'SStab1
        '
        Me.SStab1.Controls.Add(Me.TabAlgemeen)
        Me.SStab1.Controls.Add(Me.TabInhoudingen)
        Me.SStab1.Controls.Add(Me.TabIndelingSlip)
        Me.SStab1.Controls.Add(Me.TabExport)
        Me.SStab1.Controls.Add(Me.TabReservering)
        Me.SStab1.Controls.Add(Me.TabLoonaangifte)
        Me.SStab1.Controls.Add(Me.TabDiversen)
        Me.SStab1.Location = New System.Drawing.Point(12, 144)
        Me.SStab1.Name = "SStab1"
        Me.SStab1.SelectedIndex = 0
        Me.SStab1.Size = New System.Drawing.Size(675, 448)
        Me.SStab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SStab1.TabIndex = 2
        Me.SStab1.TabStop = False
        '
        'TabAlgemeen
        '
        Me.TabAlgemeen.BackColor = System.Drawing.SystemColors.Control
        Me.TabAlgemeen.Controls.Add(Me.lblSector)
        Me.TabAlgemeen.Controls.Add(Me.lsbSect)
        Me.TabAlgemeen.Controls.Add(Me.btnSector)
        Me.TabAlgemeen.Controls.Add(Me.Label18)
        Me.TabAlgemeen.Controls.Add(Me.lblSectortekst)
        Me.TabAlgemeen.Controls.Add(Me.lblPensUitv)
        Me.TabAlgemeen.Controls.Add(Me.LblKvk)
        Me.TabAlgemeen.Controls.Add(Me.txtKvk)
        Me.TabAlgemeen.Controls.Add(Me.txt_RelIntPol)
        Me.TabAlgemeen.Controls.Add(Me.lblMaxORT)
        Me.TabAlgemeen.Controls.Add(Me.GMaxUurlORT)
        Me.TabAlgemeen.Controls.Add(Me.txtCaoAgra)
        Me.TabAlgemeen.Controls.Add(Me.lblCaoAgra)
        Me.TabAlgemeen.Controls.Add(Me.lgs_Grek)
        Me.TabAlgemeen.Controls.Add(Me.lgs_Iban)
        Me.TabAlgemeen.Controls.Add(Me.TxtPC)
        Me.TabAlgemeen.Controls.Add(Me.GIntPolis)
        Me.TabAlgemeen.Controls.Add(Me.CmdF1An)
        Me.TabAlgemeen.Controls.Add(Me.CmdPvfDigi)
        Me.TabAlgemeen.Controls.Add(Me.GUren)
        Me.TabAlgemeen.Controls.Add(Me.MebUvi)
        Me.TabAlgemeen.Controls.Add(Me.GGrek)
        Me.TabAlgemeen.Controls.Add(Me.txtGBic)
        Me.TabAlgemeen.Controls.Add(Me.txtPvfAchmea)
        Me.TabAlgemeen.Controls.Add(Me.lblPvfAchmea)
        Me.TabAlgemeen.Controls.Add(Me.lblGSaldo)
        Me.TabAlgemeen.Controls.Add(Me.lblGRek)
        Me.TabAlgemeen.Controls.Add(Me.lblRelIntPol)
        Me.TabAlgemeen.Controls.Add(Me.lblIntPolis)
        Me.TabAlgemeen.Controls.Add(Me.lblUvi)
        Me.TabAlgemeen.Controls.Add(Me.Label17)
        Me.TabAlgemeen.Controls.Add(Me.Label16)
        Me.TabAlgemeen.Controls.Add(Me.Label14)
        Me.TabAlgemeen.Controls.Add(Me.Label13)
        Me.TabAlgemeen.Controls.Add(Me.Label12)
        Me.TabAlgemeen.Controls.Add(Me.Label11)
        Me.TabAlgemeen.Controls.Add(Me.Label10)
        Me.TabAlgemeen.Controls.Add(Me.Label8)
        Me.TabAlgemeen.Controls.Add(Me.Label7)
        Me.TabAlgemeen.Controls.Add(Me.Label6)
        Me.TabAlgemeen.Controls.Add(Me.Label5)
        Me.TabAlgemeen.Controls.Add(Me.lbl_PC)
        Me.TabAlgemeen.Controls.Add(Me.Label3)
        Me.TabAlgemeen.Controls.Add(Me.txtMeldNweEmp)
        Me.TabAlgemeen.Controls.Add(Me.txtMelding)
        Me.TabAlgemeen.Controls.Add(Me.txtBoodsch)
        Me.TabAlgemeen.Controls.Add(Me.MebLBnr)
        Me.TabAlgemeen.Controls.Add(Me.txtBBic)
        Me.TabAlgemeen.Controls.Add(Me.txtEmail)
        Me.TabAlgemeen.Controls.Add(Me.txtFaxnr)
        Me.TabAlgemeen.Controls.Add(Me.txtTelnr)
        Me.TabAlgemeen.Controls.Add(Me.txtContact)
        Me.TabAlgemeen.Controls.Add(Me.txtPlaats)
        Me.TabAlgemeen.Controls.Add(Me.txtHuisnr)
        Me.TabAlgemeen.Controls.Add(Me.txtStraat)
        Me.TabAlgemeen.Controls.Add(Me.txtOffNaam)
        Me.TabAlgemeen.Controls.Add(Me.Label2)
        Me.TabAlgemeen.Controls.Add(Me.Label1)
        Me.TabAlgemeen.Location = New System.Drawing.Point(4, 22)
        Me.TabAlgemeen.Name = "TabAlgemeen"
        Me.TabAlgemeen.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAlgemeen.Size = New System.Drawing.Size(667, 422)
        Me.TabAlgemeen.TabIndex = 0
        Me.TabAlgemeen.Text = "Algemeen"
        '
        'lblSector
        '
        Me.lblSector.Location = New System.Drawing.Point(424, 18)
        Me.lblSector.Name = "lblSector"
        Me.lblSector.Size = New System.Drawing.Size(206, 13)
        Me.lblSector.TabIndex = 51
        Me.lblSector.Text = "Sectorindeling"
        Me.lblSector.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lsbSect
        '
        Me.lsbSect.FormattingEnabled = True
        Me.lsbSect.HorizontalScrollbar = True
        Me.lsbSect.Location = New System.Drawing.Point(275, 78)
        Me.lsbSect.Name = "lsbSect"
        Me.lsbSect.Size = New System.Drawing.Size(79, 17)
        Me.lsbSect.TabIndex = 50
        Me.lsbSect.Visible = False
        '
        'btnSector
        '
        Me.btnSector.BackColor = System.Drawing.SystemColors.Control
        Me.btnSector.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSector.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSector.Location = New System.Drawing.Point(639, 12)
        Me.btnSector.Name = "btnSector"
        Me.btnSector.Size = New System.Drawing.Size(27, 23)
        Me.btnSector.TabIndex = 49
        Me.btnSector.Text = "W"
        Me.btnSector.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSector.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.ToolTip1.SetToolTip(Me.btnSector, "Wijzig sector (beter is Klik op Terug en Herstel)")
        Me.btnSector.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(360, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(173, 15)
        Me.Label18.TabIndex = 48
        Me.Label18.Text = "Pensioen bericht en uitvoerder"
        Me.ToolTip1.SetToolTip(Me.Label18, "Berichtsoort (PA/UPA/RENLAVIO) en uitvoerder")
        '
        'lblSectortekst
        '
        Me.lblSectortekst.AutoSize = True
        Me.lblSectortekst.Location = New System.Drawing.Point(360, 17)
        Me.lblSectortekst.Name = "lblSectortekst"
        Me.lblSectortekst.Size = New System.Drawing.Size(42, 15)
        Me.lblSectortekst.TabIndex = 46
        Me.lblSectortekst.Text = "Sector"
        Me.lblSectortekst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPensUitv
        '
        Me.lblPensUitv.Location = New System.Drawing.Point(560, 43)
        Me.lblPensUitv.Name = "lblPensUitv"
        Me.lblPensUitv.Size = New System.Drawing.Size(73, 14)
        Me.lblPensUitv.TabIndex = 30
        Me.lblPensUitv.Text = "PensUitv"
        Me.lblPensUitv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPensUitv, "Geeft aan berichtsoort (PA/UPA/AGP) en uitvoerder.")
        '
        'LblKvk
        '
        Me.LblKvk.AutoSize = True
        Me.LblKvk.Location = New System.Drawing.Point(14, 302)
        Me.LblKvk.Name = "LblKvk"
        Me.LblKvk.Size = New System.Drawing.Size(42, 15)
        Me.LblKvk.TabIndex = 44
        Me.LblKvk.Text = "Nr Kvk"
        '
        'txtKvk
        '
        Me.txtKvk.Location = New System.Drawing.Point(142, 299)
        Me.txtKvk.Name = "txtKvk"
        Me.txtKvk.Size = New System.Drawing.Size(162, 20)
        Me.txtKvk.TabIndex = 14
        '
        'txt_RelIntPol
        '
        Me.txt_RelIntPol.Location = New System.Drawing.Point(545, 195)
        Me.txt_RelIntPol.Name = "txt_RelIntPol"
        Me.txt_RelIntPol.Size = New System.Drawing.Size(85, 20)
        Me.txt_RelIntPol.TabIndex = 21
        '
        'lblMaxORT
        '
        Me.lblMaxORT.AutoSize = True
        Me.lblMaxORT.Location = New System.Drawing.Point(360, 94)
        Me.lblMaxORT.Name = "lblMaxORT"
        Me.lblMaxORT.Size = New System.Drawing.Size(104, 15)
        Me.lblMaxORT.TabIndex = 43
        Me.lblMaxORT.Text = "Max uurloon ORT"
        Me.lblMaxORT.Visible = False
        '
        'GMaxUurlORT
        '
        Me.GMaxUurlORT.AantalDecimalen = 2
        Me.GMaxUurlORT.AllowMinSign = False
        Me.GMaxUurlORT.AutoFill = False
        Me.GMaxUurlORT.Currency = False
        Me.GMaxUurlORT.Location = New System.Drawing.Point(545, 91)
        Me.GMaxUurlORT.MaxLength = 10
        Me.GMaxUurlORT.Name = "GMaxUurlORT"
        Me.GMaxUurlORT.Percentage = False
        Me.GMaxUurlORT.SelectAllOnFocus = True
        Me.GMaxUurlORT.Size = New System.Drawing.Size(85, 20)
        Me.GMaxUurlORT.TabIndex = 17
        Me.GMaxUurlORT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GMaxUurlORT.VerplichtNegatief = False
        Me.GMaxUurlORT.Visible = False
        '
        'txtCaoAgra
        '
        Me.txtCaoAgra.Location = New System.Drawing.Point(545, 119)
        Me.txtCaoAgra.Name = "txtCaoAgra"
        Me.txtCaoAgra.Size = New System.Drawing.Size(85, 20)
        Me.txtCaoAgra.TabIndex = 18
        Me.txtCaoAgra.Visible = False
        '
        'lblCaoAgra
        '
        Me.lblCaoAgra.AutoSize = True
        Me.lblCaoAgra.Location = New System.Drawing.Point(360, 122)
        Me.lblCaoAgra.Name = "lblCaoAgra"
        Me.lblCaoAgra.Size = New System.Drawing.Size(84, 15)
        Me.lblCaoAgra.TabIndex = 40
        Me.lblCaoAgra.Text = "Caocode Agra"
        Me.lblCaoAgra.Visible = False
        '
        'lgs_Grek
        '
        Me.lgs_Grek.AllowEmptyField = True
        Me.lgs_Grek.Location = New System.Drawing.Point(415, 220)
        Me.lgs_Grek.MaxLength = 34
        Me.lgs_Grek.Name = "lgs_Grek"
        Me.lgs_Grek.NoErrorMessage = False
        Me.lgs_Grek.SelectAllOnFocus = True
        Me.lgs_Grek.Size = New System.Drawing.Size(128, 20)
        Me.lgs_Grek.TabIndex = 22
        '
        'lgs_Iban
        '
        Me.lgs_Iban.AllowEmptyField = True
        Me.lgs_Iban.Location = New System.Drawing.Point(142, 247)
        Me.lgs_Iban.MaxLength = 34
        Me.lgs_Iban.Name = "lgs_Iban"
        Me.lgs_Iban.NoErrorMessage = False
        Me.lgs_Iban.SelectAllOnFocus = True
        Me.lgs_Iban.Size = New System.Drawing.Size(122, 20)
        Me.lgs_Iban.TabIndex = 11
        '
        'TxtPC
        '
        Me.TxtPC.AsciiOnly = True
        Me.TxtPC.Location = New System.Drawing.Point(142, 93)
        Me.TxtPC.Mask = "#### ??"
        Me.TxtPC.Name = "TxtPC"
        Me.TxtPC.Size = New System.Drawing.Size(82, 20)
        Me.TxtPC.TabIndex = 5
        '
        'GIntPolis
        '
        Me.GIntPolis.Location = New System.Drawing.Point(545, 170)
        Me.GIntPolis.Name = "GIntPolis"
        Me.GIntPolis.Size = New System.Drawing.Size(85, 20)
        Me.GIntPolis.TabIndex = 20
        Me.GIntPolis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GIntPolis.Visible = False
        '
        'CmdF1An
        '
        Me.CmdF1An.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdF1An.Location = New System.Drawing.Point(639, 145)
        Me.CmdF1An.Name = "CmdF1An"
        Me.CmdF1An.Size = New System.Drawing.Size(27, 23)
        Me.CmdF1An.TabIndex = 26
        Me.CmdF1An.Text = "?"
        Me.CmdF1An.UseVisualStyleBackColor = True
        '
        'CmdPvfDigi
        '
        Me.CmdPvfDigi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPvfDigi.Location = New System.Drawing.Point(639, 270)
        Me.CmdPvfDigi.Name = "CmdPvfDigi"
        Me.CmdPvfDigi.Size = New System.Drawing.Size(27, 23)
        Me.CmdPvfDigi.TabIndex = 27
        Me.CmdPvfDigi.Text = "!"
        Me.CmdPvfDigi.UseVisualStyleBackColor = True
        '
        'GUren
        '
        Me.GUren.AantalDecimalen = 2
        Me.GUren.AllowMinSign = False
        Me.GUren.AutoFill = False
        Me.GUren.Currency = False
        Me.GUren.Location = New System.Drawing.Point(545, 65)
        Me.GUren.MaxLength = 10
        Me.GUren.Name = "GUren"
        Me.GUren.Percentage = False
        Me.GUren.SelectAllOnFocus = True
        Me.GUren.Size = New System.Drawing.Size(85, 20)
        Me.GUren.TabIndex = 16
        Me.GUren.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GUren.VerplichtNegatief = False
        '
        'MebUvi
        '
        Me.MebUvi.Location = New System.Drawing.Point(497, 145)
        Me.MebUvi.Mask = "###-############"
        Me.MebUvi.Name = "MebUvi"
        Me.MebUvi.Size = New System.Drawing.Size(133, 20)
        Me.MebUvi.TabIndex = 19
        '
        'GGrek
        '
        Me.GGrek.AantalDecimalen = 2
        Me.GGrek.AllowMinSign = False
        Me.GGrek.AutoFill = False
        Me.GGrek.Currency = False
        Me.GGrek.Location = New System.Drawing.Point(545, 246)
        Me.GGrek.MaxLength = 10
        Me.GGrek.Name = "GGrek"
        Me.GGrek.Percentage = False
        Me.GGrek.SelectAllOnFocus = True
        Me.GGrek.Size = New System.Drawing.Size(85, 20)
        Me.GGrek.TabIndex = 24
        Me.GGrek.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GGrek.VerplichtNegatief = False
        '
        'txtGBic
        '
        Me.txtGBic.Location = New System.Drawing.Point(545, 220)
        Me.txtGBic.Name = "txtGBic"
        Me.txtGBic.Size = New System.Drawing.Size(85, 20)
        Me.txtGBic.TabIndex = 23
        '
        'txtPvfAchmea
        '
        Me.txtPvfAchmea.Location = New System.Drawing.Point(497, 272)
        Me.txtPvfAchmea.Name = "txtPvfAchmea"
        Me.txtPvfAchmea.Size = New System.Drawing.Size(133, 20)
        Me.txtPvfAchmea.TabIndex = 25
        '
        'lblPvfAchmea
        '
        Me.lblPvfAchmea.AutoSize = True
        Me.lblPvfAchmea.Location = New System.Drawing.Point(360, 275)
        Me.lblPvfAchmea.Name = "lblPvfAchmea"
        Me.lblPvfAchmea.Size = New System.Drawing.Size(93, 15)
        Me.lblPvfAchmea.TabIndex = 37
        Me.lblPvfAchmea.Text = "Stipp-aansluitnr"
        '
        'lblGSaldo
        '
        Me.lblGSaldo.AutoSize = True
        Me.lblGSaldo.Location = New System.Drawing.Point(360, 249)
        Me.lblGSaldo.Name = "lblGSaldo"
        Me.lblGSaldo.Size = New System.Drawing.Size(72, 15)
        Me.lblGSaldo.TabIndex = 36
        Me.lblGSaldo.Text = "G-rek Saldo"
        '
        'lblGRek
        '
        Me.lblGRek.AutoSize = True
        Me.lblGRek.Location = New System.Drawing.Point(360, 223)
        Me.lblGRek.Name = "lblGRek"
        Me.lblGRek.Size = New System.Drawing.Size(42, 15)
        Me.lblGRek.TabIndex = 35
        Me.lblGRek.Text = "G-Rek"
        '
        'lblRelIntPol
        '
        Me.lblRelIntPol.AutoSize = True
        Me.lblRelIntPol.Location = New System.Drawing.Point(360, 197)
        Me.lblRelIntPol.Name = "lblRelIntPol"
        Me.lblRelIntPol.Size = New System.Drawing.Size(169, 15)
        Me.lblRelIntPol.TabIndex = 34
        Me.lblRelIntPol.Text = "Relatie ID pensioenuitvoerder"
        '
        'lblIntPolis
        '
        Me.lblIntPolis.AutoSize = True
        Me.lblIntPolis.Location = New System.Drawing.Point(360, 173)
        Me.lblIntPolis.Name = "lblIntPolis"
        Me.lblIntPolis.Size = New System.Drawing.Size(182, 15)
        Me.lblIntPolis.TabIndex = 33
        Me.lblIntPolis.Text = "Bedrijfstakcode Syntrus Achmea"
        Me.lblIntPolis.Visible = False
        '
        'lblUvi
        '
        Me.lblUvi.AutoSize = True
        Me.lblUvi.Location = New System.Drawing.Point(360, 147)
        Me.lblUvi.Name = "lblUvi"
        Me.lblUvi.Size = New System.Drawing.Size(83, 15)
        Me.lblUvi.TabIndex = 32
        Me.lblUvi.Text = "Aansluitnr UVI"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(360, 67)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(171, 15)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Standaard werkuren per week"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 387)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(147, 15)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Melding Nwe Werknemer"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(15, 361)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(117, 15)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Melding bij Bereken"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 335)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(108, 15)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Boodschap op slip"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 276)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(133, 15)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Loonheffingennummer"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(15, 250)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 15)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "IBAN/BIC"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 15)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Email adres"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 198)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 15)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Faxnummer"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 15)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Telefoonnummer"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 15)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Contactpersoon"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 15)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Plaatsnaam"
        '
        'lbl_PC
        '
        Me.lbl_PC.AutoSize = True
        Me.lbl_PC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_PC.Location = New System.Drawing.Point(15, 96)
        Me.lbl_PC.Name = "lbl_PC"
        Me.lbl_PC.Size = New System.Drawing.Size(79, 17)
        Me.lbl_PC.TabIndex = 20
        Me.lbl_PC.Text = "Postcode NL"
        Me.ToolTip1.SetToolTip(Me.lbl_PC, "Klik om te veranderen Nederland/Buitenland")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 15)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Huisnummer"
        '
        'txtMeldNweEmp
        '
        Me.txtMeldNweEmp.Location = New System.Drawing.Point(142, 384)
        Me.txtMeldNweEmp.Name = "txtMeldNweEmp"
        Me.txtMeldNweEmp.Size = New System.Drawing.Size(488, 20)
        Me.txtMeldNweEmp.TabIndex = 28
        '
        'txtMelding
        '
        Me.txtMelding.Location = New System.Drawing.Point(142, 358)
        Me.txtMelding.Name = "txtMelding"
        Me.txtMelding.Size = New System.Drawing.Size(488, 20)
        Me.txtMelding.TabIndex = 27
        '
        'txtBoodsch
        '
        Me.txtBoodsch.Location = New System.Drawing.Point(142, 332)
        Me.txtBoodsch.Name = "txtBoodsch"
        Me.txtBoodsch.Size = New System.Drawing.Size(488, 20)
        Me.txtBoodsch.TabIndex = 26
        '
        'MebLBnr
        '
        Me.MebLBnr.Culture = New System.Globalization.CultureInfo("en-US")
        Me.MebLBnr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MebLBnr.Location = New System.Drawing.Point(142, 273)
        Me.MebLBnr.Mask = "####.##.###.L.##"
        Me.MebLBnr.Name = "MebLBnr"
        Me.MebLBnr.Size = New System.Drawing.Size(162, 23)
        Me.MebLBnr.TabIndex = 13
        '
        'txtBBic
        '
        Me.txtBBic.Location = New System.Drawing.Point(267, 247)
        Me.txtBBic.Name = "txtBBic"
        Me.txtBBic.Size = New System.Drawing.Size(75, 20)
        Me.txtBBic.TabIndex = 12
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(142, 221)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(162, 20)
        Me.txtEmail.TabIndex = 10
        '
        'txtFaxnr
        '
        Me.txtFaxnr.Location = New System.Drawing.Point(142, 195)
        Me.txtFaxnr.Name = "txtFaxnr"
        Me.txtFaxnr.Size = New System.Drawing.Size(162, 20)
        Me.txtFaxnr.TabIndex = 9
        '
        'txtTelnr
        '
        Me.txtTelnr.Location = New System.Drawing.Point(142, 171)
        Me.txtTelnr.Name = "txtTelnr"
        Me.txtTelnr.Size = New System.Drawing.Size(162, 20)
        Me.txtTelnr.TabIndex = 8
        '
        'txtContact
        '
        Me.txtContact.Location = New System.Drawing.Point(142, 145)
        Me.txtContact.Name = "txtContact"
        Me.txtContact.Size = New System.Drawing.Size(162, 20)
        Me.txtContact.TabIndex = 7
        '
        'txtPlaats
        '
        Me.txtPlaats.Location = New System.Drawing.Point(142, 119)
        Me.txtPlaats.Name = "txtPlaats"
        Me.txtPlaats.Size = New System.Drawing.Size(162, 20)
        Me.txtPlaats.TabIndex = 6
        '
        'txtHuisnr
        '
        Me.txtHuisnr.Location = New System.Drawing.Point(142, 67)
        Me.txtHuisnr.Name = "txtHuisnr"
        Me.txtHuisnr.Size = New System.Drawing.Size(82, 20)
        Me.txtHuisnr.TabIndex = 4
        '
        'txtStraat
        '
        Me.txtStraat.Location = New System.Drawing.Point(142, 41)
        Me.txtStraat.Name = "txtStraat"
        Me.txtStraat.Size = New System.Drawing.Size(162, 20)
        Me.txtStraat.TabIndex = 3
        '
        'txtOffNaam
        '
        Me.txtOffNaam.Location = New System.Drawing.Point(142, 15)
        Me.txtOffNaam.Name = "txtOffNaam"
        Me.txtOffNaam.Size = New System.Drawing.Size(162, 20)
        Me.txtOffNaam.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Straat"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Officiele naam"
        '
        'TabInhoudingen
        '
        Me.TabInhoudingen.BackColor = System.Drawing.SystemColors.Control
        Me.TabInhoudingen.Controls.Add(Me.CmdLVP)
        Me.TabInhoudingen.Controls.Add(Me.MebPerDat)
        Me.TabInhoudingen.Controls.Add(Me.lblPerDatum)
        Me.TabInhoudingen.Controls.Add(Me.SStab2)
        Me.TabInhoudingen.Location = New System.Drawing.Point(4, 22)
        Me.TabInhoudingen.Name = "TabInhoudingen"
        Me.TabInhoudingen.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInhoudingen.Size = New System.Drawing.Size(667, 422)
        Me.TabInhoudingen.TabIndex = 1
        Me.TabInhoudingen.Text = "Inhoudingen"
        '
        'CmdLVP
        '
        Me.CmdLVP.BackColor = System.Drawing.SystemColors.Control
        Me.CmdLVP.Location = New System.Drawing.Point(474, 373)
        Me.CmdLVP.Name = "CmdLVP"
        Me.CmdLVP.Size = New System.Drawing.Size(181, 25)
        Me.CmdLVP.TabIndex = 3
        Me.CmdLVP.Text = "Bijwerken %% adhv fondsenlijst"
        Me.CmdLVP.UseVisualStyleBackColor = False
        '
        'MebPerDat
        '
        Me.MebPerDat.Location = New System.Drawing.Point(168, 378)
        Me.MebPerDat.Mask = "##/##"
        Me.MebPerDat.Name = "MebPerDat"
        Me.MebPerDat.Size = New System.Drawing.Size(68, 20)
        Me.MebPerDat.TabIndex = 2
        '
        'lblPerDatum
        '
        Me.lblPerDatum.AutoSize = True
        Me.lblPerDatum.Location = New System.Drawing.Point(19, 381)
        Me.lblPerDatum.Name = "lblPerDatum"
        Me.lblPerDatum.Size = New System.Drawing.Size(154, 15)
        Me.lblPerDatum.TabIndex = 1
        Me.lblPerDatum.Text = "Peildatum = Periodedatum"
        '
        'SStab2
        '
        Me.SStab2.Controls.Add(Me.SubTabInhWnVerz)
        Me.SStab2.Controls.Add(Me.SubTabInhPensioen)
        Me.SStab2.Controls.Add(Me.SubTabInhSocF)
        Me.SStab2.ItemSize = New System.Drawing.Size(210, 18)
        Me.SStab2.Location = New System.Drawing.Point(11, 11)
        Me.SStab2.Name = "SStab2"
        Me.SStab2.SelectedIndex = 0
        Me.SStab2.Size = New System.Drawing.Size(644, 345)
        Me.SStab2.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SStab2.TabIndex = 0
        '
        'SubTabInhWnVerz
        '
        Me.SubTabInhWnVerz.BackColor = System.Drawing.SystemColors.Control
        Me.SubTabInhWnVerz.Controls.Add(Me.Label28)
        Me.SubTabInhWnVerz.Controls.Add(Me.FGW)
        Me.SubTabInhWnVerz.Location = New System.Drawing.Point(4, 22)
        Me.SubTabInhWnVerz.Name = "SubTabInhWnVerz"
        Me.SubTabInhWnVerz.Padding = New System.Windows.Forms.Padding(3)
        Me.SubTabInhWnVerz.Size = New System.Drawing.Size(636, 319)
        Me.SubTabInhWnVerz.TabIndex = 1
        Me.SubTabInhWnVerz.Text = "Werknemersverzekeringen"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(7, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(270, 17)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Dubbelklik op een regel voor details"
        '
        'FGW
        '
        Me.FGW.AllowUserToAddRows = False
        Me.FGW.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGW.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.FGW.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGW.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.FGW.Location = New System.Drawing.Point(3, 28)
        Me.FGW.MultiSelect = False
        Me.FGW.Name = "FGW"
        Me.FGW.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGW.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.FGW.RowHeadersWidth = 51
        Me.FGW.Size = New System.Drawing.Size(630, 283)
        Me.FGW.TabIndex = 3
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.FillWeight = 200.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Naam"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 200
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Actief"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 40
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Franchise"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 90
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "MaxLoon"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 90
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "%WG"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn5.Width = 80
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "%WN"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 80
        '
        'SubTabInhPensioen
        '
        Me.SubTabInhPensioen.BackColor = System.Drawing.SystemColors.Control
        Me.SubTabInhPensioen.Controls.Add(Me.Label27)
        Me.SubTabInhPensioen.Controls.Add(Me.FgP)
        Me.SubTabInhPensioen.Location = New System.Drawing.Point(4, 22)
        Me.SubTabInhPensioen.Name = "SubTabInhPensioen"
        Me.SubTabInhPensioen.Padding = New System.Windows.Forms.Padding(3)
        Me.SubTabInhPensioen.Size = New System.Drawing.Size(636, 319)
        Me.SubTabInhPensioen.TabIndex = 0
        Me.SubTabInhPensioen.Text = "Pensioenachtigen"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(7, 9)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(270, 17)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Dubbelklik op een regel voor details"
        '
        'FgP
        '
        Me.FgP.AllowUserToAddRows = False
        Me.FgP.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FgP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FgP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FgP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColNaam, Me.ColActief, Me.ColFran, Me.ColMaxL, Me.ColPercWG, Me.ColPercWN})
        Me.FgP.Location = New System.Drawing.Point(3, 28)
        Me.FgP.MultiSelect = False
        Me.FgP.Name = "FgP"
        Me.FgP.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FgP.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.FgP.RowHeadersWidth = 51
        Me.FgP.Size = New System.Drawing.Size(630, 288)
        Me.FgP.TabIndex = 1
        '
        'ColNaam
        '
        Me.ColNaam.FillWeight = 200.0!
        Me.ColNaam.HeaderText = "Naam"
        Me.ColNaam.MinimumWidth = 6
        Me.ColNaam.Name = "ColNaam"
        Me.ColNaam.ReadOnly = True
        Me.ColNaam.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColNaam.Width = 200
        '
        'ColActief
        '
        Me.ColActief.HeaderText = "Actief"
        Me.ColActief.MinimumWidth = 6
        Me.ColActief.Name = "ColActief"
        Me.ColActief.ReadOnly = True
        Me.ColActief.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColActief.Width = 40
        '
        'ColFran
        '
        Me.ColFran.HeaderText = "Franchise"
        Me.ColFran.MinimumWidth = 6
        Me.ColFran.Name = "ColFran"
        Me.ColFran.ReadOnly = True
        Me.ColFran.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColFran.Width = 90
        '
        'ColMaxL
        '
        Me.ColMaxL.HeaderText = "MaxLoon"
        Me.ColMaxL.MinimumWidth = 6
        Me.ColMaxL.Name = "ColMaxL"
        Me.ColMaxL.ReadOnly = True
        Me.ColMaxL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColMaxL.Width = 90
        '
        'ColPercWG
        '
        Me.ColPercWG.HeaderText = "%WG"
        Me.ColPercWG.MinimumWidth = 6
        Me.ColPercWG.Name = "ColPercWG"
        Me.ColPercWG.ReadOnly = True
        Me.ColPercWG.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColPercWG.Width = 80
        '
        'ColPercWN
        '
        Me.ColPercWN.HeaderText = "%WN"
        Me.ColPercWN.MinimumWidth = 6
        Me.ColPercWN.Name = "ColPercWN"
        Me.ColPercWN.ReadOnly = True
        Me.ColPercWN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColPercWN.Width = 80
        '
        'SubTabInhSocF
        '
        Me.SubTabInhSocF.BackColor = System.Drawing.SystemColors.Control
        Me.SubTabInhSocF.Controls.Add(Me.Label29)
        Me.SubTabInhSocF.Controls.Add(Me.FGsf)
        Me.SubTabInhSocF.Location = New System.Drawing.Point(4, 22)
        Me.SubTabInhSocF.Name = "SubTabInhSocF"
        Me.SubTabInhSocF.Size = New System.Drawing.Size(636, 319)
        Me.SubTabInhSocF.TabIndex = 2
        Me.SubTabInhSocF.Text = "Sociale Fondsen e.d."
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(7, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(270, 17)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Dubbelklik op een regel voor details"
        '
        'FGsf
        '
        Me.FGsf.AllowUserToAddRows = False
        Me.FGsf.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGsf.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.FGsf.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FGsf.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        Me.FGsf.Location = New System.Drawing.Point(3, 28)
        Me.FGsf.MultiSelect = False
        Me.FGsf.Name = "FGsf"
        Me.FGsf.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FGsf.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.FGsf.RowHeadersWidth = 51
        Me.FGsf.Size = New System.Drawing.Size(630, 283)
        Me.FGsf.TabIndex = 3
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.FillWeight = 200.0!
        Me.DataGridViewTextBoxColumn7.HeaderText = "Naam"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn7.Width = 200
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Actief"
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 40
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Franchise"
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn9.Width = 90
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "MaxLoon"
        Me.DataGridViewTextBoxColumn10.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn10.Width = 90
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "%WG"
        Me.DataGridViewTextBoxColumn11.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn11.Width = 80
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "%WN"
        Me.DataGridViewTextBoxColumn12.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn12.Width = 80
        '
        'TabIndelingSlip
        '
        Me.TabIndelingSlip.BackColor = System.Drawing.SystemColors.Control
        Me.TabIndelingSlip.Controls.Add(Me.LstLayouts)
        Me.TabIndelingSlip.Controls.Add(Me.GrpBoxLayout)
        Me.TabIndelingSlip.Controls.Add(Me.ChkCheckRest)
        Me.TabIndelingSlip.Controls.Add(Me.ChkNmLogiSal)
        Me.TabIndelingSlip.Controls.Add(Me.ChkNLHrest)
        Me.TabIndelingSlip.Controls.Add(Me.ChkNmLicHoud)
        Me.TabIndelingSlip.Controls.Add(Me.Label21)
        Me.TabIndelingSlip.Controls.Add(Me.FraOpties)
        Me.TabIndelingSlip.Controls.Add(Me.FraPrOpSl)
        Me.TabIndelingSlip.Controls.Add(Me.GZP)
        Me.TabIndelingSlip.Controls.Add(Me.GZD)
        Me.TabIndelingSlip.Controls.Add(Me.Label20)
        Me.TabIndelingSlip.Controls.Add(Me.FraLoongeg)
        Me.TabIndelingSlip.Location = New System.Drawing.Point(4, 22)
        Me.TabIndelingSlip.Name = "TabIndelingSlip"
        Me.TabIndelingSlip.Size = New System.Drawing.Size(667, 422)
        Me.TabIndelingSlip.TabIndex = 2
        Me.TabIndelingSlip.Text = "Indeling Slip"
        '
        'LstLayouts
        '
        Me.LstLayouts.FormattingEnabled = True
        Me.LstLayouts.Location = New System.Drawing.Point(224, 132)
        Me.LstLayouts.Name = "LstLayouts"
        Me.LstLayouts.Size = New System.Drawing.Size(109, 56)
        Me.LstLayouts.TabIndex = 96
        Me.LstLayouts.Visible = False
        '
        'GrpBoxLayout
        '
        Me.GrpBoxLayout.Controls.Add(Me.cmd_LayOut)
        Me.GrpBoxLayout.Controls.Add(Me.cmdGoLogo)
        Me.GrpBoxLayout.Controls.Add(Me.BtnLayoutNr)
        Me.GrpBoxLayout.Controls.Add(Me.Label19)
        Me.GrpBoxLayout.Location = New System.Drawing.Point(435, 20)
        Me.GrpBoxLayout.Name = "GrpBoxLayout"
        Me.GrpBoxLayout.Size = New System.Drawing.Size(209, 75)
        Me.GrpBoxLayout.TabIndex = 97
        Me.GrpBoxLayout.TabStop = False
        Me.GrpBoxLayout.Text = "Layout"
        '
        'cmd_LayOut
        '
        Me.cmd_LayOut.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_LayOut.Location = New System.Drawing.Point(110, 38)
        Me.cmd_LayOut.Name = "cmd_LayOut"
        Me.cmd_LayOut.Size = New System.Drawing.Size(95, 23)
        Me.cmd_LayOut.TabIndex = 98
        Me.cmd_LayOut.Text = "Naar Layout"
        Me.cmd_LayOut.UseVisualStyleBackColor = False
        '
        'cmdGoLogo
        '
        Me.cmdGoLogo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGoLogo.Location = New System.Drawing.Point(9, 38)
        Me.cmdGoLogo.Name = "cmdGoLogo"
        Me.cmdGoLogo.Size = New System.Drawing.Size(95, 23)
        Me.cmdGoLogo.TabIndex = 97
        Me.cmdGoLogo.Text = "Logo"
        Me.cmdGoLogo.UseVisualStyleBackColor = False
        '
        'BtnLayoutNr
        '
        Me.BtnLayoutNr.BackColor = System.Drawing.Color.White
        Me.BtnLayoutNr.Location = New System.Drawing.Point(110, 9)
        Me.BtnLayoutNr.Name = "BtnLayoutNr"
        Me.BtnLayoutNr.Size = New System.Drawing.Size(95, 23)
        Me.BtnLayoutNr.TabIndex = 96
        Me.BtnLayoutNr.Text = "LayoutNr"
        Me.BtnLayoutNr.UseVisualStyleBackColor = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(97, 15)
        Me.Label19.TabIndex = 77
        Me.Label19.Text = "Lay-out nummer"
        '
        'ChkCheckRest
        '
        Me.ChkCheckRest.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCheckRest.Location = New System.Drawing.Point(24, 374)
        Me.ChkCheckRest.Name = "ChkCheckRest"
        Me.ChkCheckRest.Size = New System.Drawing.Size(380, 18)
        Me.ChkCheckRest.TabIndex = 93
        Me.ChkCheckRest.Text = "Onderdruk naam LogiSal op overige prints"
        Me.ChkCheckRest.UseVisualStyleBackColor = True
        '
        'ChkNmLogiSal
        '
        Me.ChkNmLogiSal.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNmLogiSal.Location = New System.Drawing.Point(24, 353)
        Me.ChkNmLogiSal.Name = "ChkNmLogiSal"
        Me.ChkNmLogiSal.Size = New System.Drawing.Size(380, 18)
        Me.ChkNmLogiSal.TabIndex = 92
        Me.ChkNmLogiSal.Text = "Onderdruk naam LogiSal op salarisspecificatie"
        Me.ChkNmLogiSal.UseVisualStyleBackColor = True
        '
        'ChkNLHrest
        '
        Me.ChkNLHrest.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNLHrest.Location = New System.Drawing.Point(24, 332)
        Me.ChkNLHrest.Name = "ChkNLHrest"
        Me.ChkNLHrest.Size = New System.Drawing.Size(380, 18)
        Me.ChkNLHrest.TabIndex = 91
        Me.ChkNLHrest.Text = "Onderdruk naam licentiehouder op overige prints"
        Me.ChkNLHrest.UseVisualStyleBackColor = True
        '
        'ChkNmLicHoud
        '
        Me.ChkNmLicHoud.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkNmLicHoud.Location = New System.Drawing.Point(24, 311)
        Me.ChkNmLicHoud.Name = "ChkNmLicHoud"
        Me.ChkNmLicHoud.Size = New System.Drawing.Size(380, 18)
        Me.ChkNmLicHoud.TabIndex = 90
        Me.ChkNmLicHoud.Text = "Onderdruk naam licentiehouder op salarisspecificatie"
        Me.ChkNmLicHoud.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(438, 134)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(141, 15)
        Me.Label21.TabIndex = 88
        Me.Label21.Text = "Standaard % ziekengeld"
        '
        'FraOpties
        '
        Me.FraOpties.Controls.Add(Me.ChkOntslagen)
        Me.FraOpties.Controls.Add(Me.ChkGrijs)
        Me.FraOpties.Controls.Add(Me.chkEngels)
        Me.FraOpties.Controls.Add(Me.chkSamVoeg)
        Me.FraOpties.Controls.Add(Me.chkMaandName)
        Me.FraOpties.Location = New System.Drawing.Point(18, 144)
        Me.FraOpties.Name = "FraOpties"
        Me.FraOpties.Size = New System.Drawing.Size(405, 144)
        Me.FraOpties.TabIndex = 85
        Me.FraOpties.TabStop = False
        Me.FraOpties.Text = "Diverse opties"
        '
        'ChkOntslagen
        '
        Me.ChkOntslagen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkOntslagen.Location = New System.Drawing.Point(6, 106)
        Me.ChkOntslagen.Name = "ChkOntslagen"
        Me.ChkOntslagen.Size = New System.Drawing.Size(380, 18)
        Me.ChkOntslagen.TabIndex = 90
        Me.ChkOntslagen.Text = "Default ontslagen werknemers niet tonen bij Bereken"
        Me.ChkOntslagen.UseVisualStyleBackColor = True
        '
        'ChkGrijs
        '
        Me.ChkGrijs.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkGrijs.Location = New System.Drawing.Point(6, 86)
        Me.ChkGrijs.Name = "ChkGrijs"
        Me.ChkGrijs.Size = New System.Drawing.Size(380, 18)
        Me.ChkGrijs.TabIndex = 89
        Me.ChkGrijs.Text = "Grijze achtergronden kopregels overige prints uitzetten"
        Me.ChkGrijs.UseVisualStyleBackColor = True
        '
        'chkEngels
        '
        Me.chkEngels.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEngels.Location = New System.Drawing.Point(6, 65)
        Me.chkEngels.Name = "chkEngels"
        Me.chkEngels.Size = New System.Drawing.Size(380, 18)
        Me.chkEngels.TabIndex = 87
        Me.chkEngels.Text = "Salarisspecificatie in Engels"
        Me.chkEngels.UseVisualStyleBackColor = True
        '
        'chkSamVoeg
        '
        Me.chkSamVoeg.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSamVoeg.Location = New System.Drawing.Point(6, 44)
        Me.chkSamVoeg.Name = "chkSamVoeg"
        Me.chkSamVoeg.Size = New System.Drawing.Size(380, 18)
        Me.chkSamVoeg.TabIndex = 85
        Me.chkSamVoeg.Text = "Samenvoegen gewoon en bijzonder loon bij Bereken en PrintenSlips"
        Me.chkSamVoeg.UseVisualStyleBackColor = True
        '
        'chkMaandName
        '
        Me.chkMaandName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaandName.Location = New System.Drawing.Point(6, 23)
        Me.chkMaandName.Name = "chkMaandName"
        Me.chkMaandName.Size = New System.Drawing.Size(380, 18)
        Me.chkMaandName.TabIndex = 83
        Me.chkMaandName.Text = "Bij maandloners: achterwege laten naam van de maand (bij periodenr)."
        Me.chkMaandName.UseVisualStyleBackColor = True
        '
        'FraPrOpSl
        '
        Me.FraPrOpSl.Controls.Add(Me.chkUrenSlip)
        Me.FraPrOpSl.Controls.Add(Me.chkGeenBSN)
        Me.FraPrOpSl.Controls.Add(Me.chkOfficieelNetto)
        Me.FraPrOpSl.Controls.Add(Me.ChkPrPtf)
        Me.FraPrOpSl.Controls.Add(Me.chkAduur)
        Me.FraPrOpSl.Controls.Add(Me.chkAKopSl)
        Me.FraPrOpSl.Controls.Add(Me.chkAfdOpSl)
        Me.FraPrOpSl.Controls.Add(Me.chkBerOpSl)
        Me.FraPrOpSl.Controls.Add(Me.chkOntOpSl)
        Me.FraPrOpSl.Controls.Add(Me.chkMinloon)
        Me.FraPrOpSl.Controls.Add(Me.ChkZD)
        Me.FraPrOpSl.Location = New System.Drawing.Point(435, 160)
        Me.FraPrOpSl.Name = "FraPrOpSl"
        Me.FraPrOpSl.Size = New System.Drawing.Size(210, 256)
        Me.FraPrOpSl.TabIndex = 84
        Me.FraPrOpSl.TabStop = False
        Me.FraPrOpSl.Text = "Printen op Salarisspecificatie"
        '
        'chkUrenSlip
        '
        Me.chkUrenSlip.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUrenSlip.Location = New System.Drawing.Point(6, 226)
        Me.chkUrenSlip.Name = "chkUrenSlip"
        Me.chkUrenSlip.Size = New System.Drawing.Size(188, 18)
        Me.chkUrenSlip.TabIndex = 94
        Me.chkUrenSlip.Text = "Totaal aantal verloonde uren"
        Me.ToolTip1.SetToolTip(Me.chkUrenSlip, "Afdrukken totaal aantal gewerkte uren op salarisspecificatie in Basisgegevens")
        Me.chkUrenSlip.UseVisualStyleBackColor = True
        '
        'chkGeenBSN
        '
        Me.chkGeenBSN.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGeenBSN.Location = New System.Drawing.Point(6, 206)
        Me.chkGeenBSN.Name = "chkGeenBSN"
        Me.chkGeenBSN.Size = New System.Drawing.Size(188, 18)
        Me.chkGeenBSN.TabIndex = 93
        Me.chkGeenBSN.Text = "BSN niet printen"
        Me.ToolTip1.SetToolTip(Me.chkGeenBSN, "Er wordt geen BSN geprint op Salspec Jaaropgaaf  en Verzamelloonstaat")
        Me.chkGeenBSN.UseVisualStyleBackColor = True
        '
        'chkOfficieelNetto
        '
        Me.chkOfficieelNetto.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOfficieelNetto.Location = New System.Drawing.Point(6, 186)
        Me.chkOfficieelNetto.Name = "chkOfficieelNetto"
        Me.chkOfficieelNetto.Size = New System.Drawing.Size(188, 18)
        Me.chkOfficieelNetto.TabIndex = 92
        Me.chkOfficieelNetto.Text = "Tussentelling netto loon"
        Me.chkOfficieelNetto.UseVisualStyleBackColor = True
        '
        'ChkPrPtf
        '
        Me.ChkPrPtf.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPrPtf.Location = New System.Drawing.Point(6, 166)
        Me.ChkPrPtf.Name = "ChkPrPtf"
        Me.ChkPrPtf.Size = New System.Drawing.Size(188, 18)
        Me.ChkPrPtf.TabIndex = 91
        Me.ChkPrPtf.Text = "Parttimefactor"
        Me.ChkPrPtf.UseVisualStyleBackColor = True
        '
        'chkAduur
        '
        Me.chkAduur.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAduur.Location = New System.Drawing.Point(6, 82)
        Me.chkAduur.Name = "chkAduur"
        Me.chkAduur.Size = New System.Drawing.Size(188, 18)
        Me.chkAduur.TabIndex = 90
        Me.chkAduur.Text = "Arbeidsduur"
        Me.chkAduur.UseVisualStyleBackColor = True
        '
        'chkAKopSl
        '
        Me.chkAKopSl.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAKopSl.Location = New System.Drawing.Point(6, 124)
        Me.chkAKopSl.Name = "chkAKopSl"
        Me.chkAKopSl.Size = New System.Drawing.Size(188, 18)
        Me.chkAKopSl.TabIndex = 88
        Me.chkAKopSl.Text = "Arbeidskorting"
        Me.chkAKopSl.UseVisualStyleBackColor = True
        '
        'chkAfdOpSl
        '
        Me.chkAfdOpSl.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAfdOpSl.Location = New System.Drawing.Point(6, 61)
        Me.chkAfdOpSl.Name = "chkAfdOpSl"
        Me.chkAfdOpSl.Size = New System.Drawing.Size(188, 18)
        Me.chkAfdOpSl.TabIndex = 87
        Me.chkAfdOpSl.Text = "Afdeling"
        Me.chkAfdOpSl.UseVisualStyleBackColor = True
        '
        'chkBerOpSl
        '
        Me.chkBerOpSl.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBerOpSl.Location = New System.Drawing.Point(6, 40)
        Me.chkBerOpSl.Name = "chkBerOpSl"
        Me.chkBerOpSl.Size = New System.Drawing.Size(188, 18)
        Me.chkBerOpSl.TabIndex = 86
        Me.chkBerOpSl.Text = "Beroep"
        Me.chkBerOpSl.UseVisualStyleBackColor = True
        '
        'chkOntOpSl
        '
        Me.chkOntOpSl.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOntOpSl.Location = New System.Drawing.Point(6, 103)
        Me.chkOntOpSl.Name = "chkOntOpSl"
        Me.chkOntOpSl.Size = New System.Drawing.Size(188, 18)
        Me.chkOntOpSl.TabIndex = 85
        Me.chkOntOpSl.Text = "Ontslagdatum (als van toepassing)"
        Me.chkOntOpSl.UseVisualStyleBackColor = True
        '
        'chkMinloon
        '
        Me.chkMinloon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMinloon.Location = New System.Drawing.Point(6, 19)
        Me.chkMinloon.Name = "chkMinloon"
        Me.chkMinloon.Size = New System.Drawing.Size(188, 18)
        Me.chkMinloon.TabIndex = 84
        Me.chkMinloon.Text = "Minimumloon"
        Me.chkMinloon.UseVisualStyleBackColor = True
        '
        'ChkZD
        '
        Me.ChkZD.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkZD.Location = New System.Drawing.Point(6, 145)
        Me.ChkZD.Name = "ChkZD"
        Me.ChkZD.Size = New System.Drawing.Size(188, 18)
        Me.ChkZD.TabIndex = 83
        Me.ChkZD.Text = "Ziektedagen"
        Me.ChkZD.UseVisualStyleBackColor = True
        '
        'GZP
        '
        Me.GZP.AantalDecimalen = 0
        Me.GZP.AllowMinSign = False
        Me.GZP.AutoFill = False
        Me.GZP.Currency = False
        Me.GZP.Location = New System.Drawing.Point(559, 131)
        Me.GZP.MaxLength = 10
        Me.GZP.Name = "GZP"
        Me.GZP.Percentage = False
        Me.GZP.SelectAllOnFocus = True
        Me.GZP.Size = New System.Drawing.Size(86, 20)
        Me.GZP.TabIndex = 81
        Me.GZP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GZP.VerplichtNegatief = False
        '
        'GZD
        '
        Me.GZD.AantalDecimalen = 0
        Me.GZD.AllowMinSign = False
        Me.GZD.AutoFill = False
        Me.GZD.Currency = False
        Me.GZD.Location = New System.Drawing.Point(559, 105)
        Me.GZD.MaxLength = 10
        Me.GZD.Name = "GZD"
        Me.GZD.Percentage = False
        Me.GZD.SelectAllOnFocus = True
        Me.GZD.Size = New System.Drawing.Size(86, 20)
        Me.GZD.TabIndex = 80
        Me.GZD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GZD.VerplichtNegatief = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(438, 108)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(125, 15)
        Me.Label20.TabIndex = 79
        Me.Label20.Text = "Looncode ziekengeld"
        '
        'FraLoongeg
        '
        Me.FraLoongeg.Controls.Add(Me.OptBasUur3)
        Me.FraLoongeg.Controls.Add(Me.OptBasUur2)
        Me.FraLoongeg.Controls.Add(Me.OptBasUur1)
        Me.FraLoongeg.Controls.Add(Me.OptBasUur0)
        Me.FraLoongeg.Location = New System.Drawing.Point(18, 20)
        Me.FraLoongeg.Name = "FraLoongeg"
        Me.FraLoongeg.Size = New System.Drawing.Size(405, 111)
        Me.FraLoongeg.TabIndex = 86
        Me.FraLoongeg.TabStop = False
        Me.FraLoongeg.Text = "Loongegevens in sectie basisgegevens"
        '
        'OptBasUur3
        '
        Me.OptBasUur3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBasUur3.Location = New System.Drawing.Point(12, 78)
        Me.OptBasUur3.Name = "OptBasUur3"
        Me.OptBasUur3.Size = New System.Drawing.Size(373, 21)
        Me.OptBasUur3.TabIndex = 93
        Me.OptBasUur3.TabStop = True
        Me.OptBasUur3.Text = "Niets vermelden"
        Me.OptBasUur3.UseVisualStyleBackColor = True
        '
        'OptBasUur2
        '
        Me.OptBasUur2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBasUur2.Location = New System.Drawing.Point(12, 58)
        Me.OptBasUur2.Name = "OptBasUur2"
        Me.OptBasUur2.Size = New System.Drawing.Size(373, 21)
        Me.OptBasUur2.TabIndex = 92
        Me.OptBasUur2.TabStop = True
        Me.OptBasUur2.Text = "Zowel maandloon als uurloon"
        Me.OptBasUur2.UseVisualStyleBackColor = True
        '
        'OptBasUur1
        '
        Me.OptBasUur1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBasUur1.Location = New System.Drawing.Point(12, 40)
        Me.OptBasUur1.Name = "OptBasUur1"
        Me.OptBasUur1.Size = New System.Drawing.Size(373, 21)
        Me.OptBasUur1.TabIndex = 91
        Me.OptBasUur1.TabStop = True
        Me.OptBasUur1.Text = "Altijd uurloon (ook bij maandloners)"
        Me.OptBasUur1.UseVisualStyleBackColor = True
        '
        'OptBasUur0
        '
        Me.OptBasUur0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptBasUur0.Location = New System.Drawing.Point(12, 22)
        Me.OptBasUur0.Name = "OptBasUur0"
        Me.OptBasUur0.Size = New System.Drawing.Size(373, 21)
        Me.OptBasUur0.TabIndex = 90
        Me.OptBasUur0.TabStop = True
        Me.OptBasUur0.Text = "Standaard: Maandloon bij maandloners/Uurloon bij uurloners enz."
        Me.OptBasUur0.UseVisualStyleBackColor = True
        '
        'TabExport
        '
        Me.TabExport.BackColor = System.Drawing.SystemColors.Control
        Me.TabExport.Controls.Add(Me.SStabExport)
        Me.TabExport.Location = New System.Drawing.Point(4, 22)
        Me.TabExport.Name = "TabExport"
        Me.TabExport.Size = New System.Drawing.Size(667, 422)
        Me.TabExport.TabIndex = 3
        Me.TabExport.Text = "Export"
        '
        'SStabExport
        '
        Me.SStabExport.Controls.Add(Me.SubTabExpBH)
        Me.SStabExport.Controls.Add(Me.SubTabOpslagPDF)
        Me.SStabExport.Controls.Add(Me.SubTabNorratec)
        Me.SStabExport.ItemSize = New System.Drawing.Size(155, 18)
        Me.SStabExport.Location = New System.Drawing.Point(8, 13)
        Me.SStabExport.Name = "SStabExport"
        Me.SStabExport.SelectedIndex = 0
        Me.SStabExport.Size = New System.Drawing.Size(645, 394)
        Me.SStabExport.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SStabExport.TabIndex = 0
        '
        'SubTabExpBH
        '
        Me.SubTabExpBH.BackColor = System.Drawing.SystemColors.Control
        Me.SubTabExpBH.Controls.Add(Me.CmdExport)
        Me.SubTabExpBH.Controls.Add(Me.FrmPos)
        Me.SubTabExpBH.Controls.Add(Me.FrmAfd)
        Me.SubTabExpBH.Controls.Add(Me.FrmTekst)
        Me.SubTabExpBH.Controls.Add(Me.cmdZA)
        Me.SubTabExpBH.Controls.Add(Me.txtBestand)
        Me.SubTabExpBH.Controls.Add(Me.Label23)
        Me.SubTabExpBH.Controls.Add(Me.LstBP)
        Me.SubTabExpBH.Controls.Add(Me.Label22)
        Me.SubTabExpBH.Location = New System.Drawing.Point(4, 22)
        Me.SubTabExpBH.Name = "SubTabExpBH"
        Me.SubTabExpBH.Padding = New System.Windows.Forms.Padding(3)
        Me.SubTabExpBH.Size = New System.Drawing.Size(637, 368)
        Me.SubTabExpBH.TabIndex = 0
        Me.SubTabExpBH.Text = "Export Boekhoudpakket"
        '
        'CmdExport
        '
        Me.CmdExport.Location = New System.Drawing.Point(425, 251)
        Me.CmdExport.Name = "CmdExport"
        Me.CmdExport.Size = New System.Drawing.Size(114, 27)
        Me.CmdExport.TabIndex = 8
        Me.CmdExport.Text = "Meer instellingen ..."
        Me.CmdExport.UseVisualStyleBackColor = True
        '
        'FrmPos
        '
        Me.FrmPos.Controls.Add(Me.GGrtPos)
        Me.FrmPos.Controls.Add(Me.Label24)
        Me.FrmPos.Location = New System.Drawing.Point(322, 178)
        Me.FrmPos.Name = "FrmPos"
        Me.FrmPos.Size = New System.Drawing.Size(217, 43)
        Me.FrmPos.TabIndex = 7
        Me.FrmPos.TabStop = False
        Me.FrmPos.Text = "Lengte grootboekrekeningnummer"
        '
        'GGrtPos
        '
        Me.GGrtPos.AantalDecimalen = 0
        Me.GGrtPos.AllowMinSign = False
        Me.GGrtPos.AutoFill = False
        Me.GGrtPos.Currency = False
        Me.GGrtPos.Location = New System.Drawing.Point(148, 14)
        Me.GGrtPos.MaxLength = 10
        Me.GGrtPos.Name = "GGrtPos"
        Me.GGrtPos.Percentage = False
        Me.GGrtPos.SelectAllOnFocus = True
        Me.GGrtPos.Size = New System.Drawing.Size(50, 20)
        Me.GGrtPos.TabIndex = 2
        Me.GGrtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GGrtPos.VerplichtNegatief = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(141, 15)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Geef op 4, 5 of 6 posities"
        '
        'FrmAfd
        '
        Me.FrmAfd.Controls.Add(Me.OptAfd1)
        Me.FrmAfd.Controls.Add(Me.OptAfd0)
        Me.FrmAfd.Location = New System.Drawing.Point(323, 112)
        Me.FrmAfd.Name = "FrmAfd"
        Me.FrmAfd.Size = New System.Drawing.Size(216, 60)
        Me.FrmAfd.TabIndex = 6
        Me.FrmAfd.TabStop = False
        Me.FrmAfd.Text = "Journaalpost per afdeling"
        '
        'OptAfd1
        '
        Me.OptAfd1.AutoSize = True
        Me.OptAfd1.Location = New System.Drawing.Point(13, 37)
        Me.OptAfd1.Name = "OptAfd1"
        Me.OptAfd1.Size = New System.Drawing.Size(51, 19)
        Me.OptAfd1.TabIndex = 1
        Me.OptAfd1.TabStop = True
        Me.OptAfd1.Text = "Nee"
        Me.OptAfd1.UseVisualStyleBackColor = True
        '
        'OptAfd0
        '
        Me.OptAfd0.AutoSize = True
        Me.OptAfd0.Location = New System.Drawing.Point(13, 17)
        Me.OptAfd0.Name = "OptAfd0"
        Me.OptAfd0.Size = New System.Drawing.Size(41, 19)
        Me.OptAfd0.TabIndex = 0
        Me.OptAfd0.TabStop = True
        Me.OptAfd0.Text = "Ja"
        Me.OptAfd0.UseVisualStyleBackColor = True
        '
        'FrmTekst
        '
        Me.FrmTekst.Controls.Add(Me.OptBRtekst2)
        Me.FrmTekst.Controls.Add(Me.OptBRtekst1)
        Me.FrmTekst.Controls.Add(Me.OptBRtekst0)
        Me.FrmTekst.Location = New System.Drawing.Point(323, 24)
        Me.FrmTekst.Name = "FrmTekst"
        Me.FrmTekst.Size = New System.Drawing.Size(216, 82)
        Me.FrmTekst.TabIndex = 5
        Me.FrmTekst.TabStop = False
        Me.FrmTekst.Text = "Omschrijving van de boekregel"
        '
        'OptBRtekst2
        '
        Me.OptBRtekst2.AutoSize = True
        Me.OptBRtekst2.Location = New System.Drawing.Point(13, 59)
        Me.OptBRtekst2.Name = "OptBRtekst2"
        Me.OptBRtekst2.Size = New System.Drawing.Size(220, 19)
        Me.OptBRtekst2.TabIndex = 2
        Me.OptBRtekst2.TabStop = True
        Me.OptBRtekst2.Text = "Door u bij elke boeking op te geven"
        Me.OptBRtekst2.UseVisualStyleBackColor = True
        '
        'OptBRtekst1
        '
        Me.OptBRtekst1.AutoSize = True
        Me.OptBRtekst1.Location = New System.Drawing.Point(13, 37)
        Me.OptBRtekst1.Name = "OptBRtekst1"
        Me.OptBRtekst1.Size = New System.Drawing.Size(66, 19)
        Me.OptBRtekst1.TabIndex = 1
        Me.OptBRtekst1.TabStop = True
        Me.OptBRtekst1.Text = "Salaris"
        Me.OptBRtekst1.UseVisualStyleBackColor = True
        '
        'OptBRtekst0
        '
        Me.OptBRtekst0.AutoSize = True
        Me.OptBRtekst0.Location = New System.Drawing.Point(13, 17)
        Me.OptBRtekst0.Name = "OptBRtekst0"
        Me.OptBRtekst0.Size = New System.Drawing.Size(183, 19)
        Me.OptBRtekst0.TabIndex = 0
        Me.OptBRtekst0.TabStop = True
        Me.OptBRtekst0.Text = "Naam vd grootboekrekening"
        Me.OptBRtekst0.UseVisualStyleBackColor = True
        '
        'cmdZA
        '
        Me.cmdZA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZA.Location = New System.Drawing.Point(582, 292)
        Me.cmdZA.Name = "cmdZA"
        Me.cmdZA.Size = New System.Drawing.Size(37, 23)
        Me.cmdZA.TabIndex = 4
        Me.cmdZA.Text = "\..."
        Me.cmdZA.UseVisualStyleBackColor = True
        '
        'txtBestand
        '
        Me.txtBestand.Location = New System.Drawing.Point(225, 294)
        Me.txtBestand.Name = "txtBestand"
        Me.txtBestand.Size = New System.Drawing.Size(351, 20)
        Me.txtBestand.TabIndex = 3
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(24, 297)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(216, 15)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Plaats en naam van het exportbestand"
        '
        'LstBP
        '
        Me.LstBP.FormattingEnabled = True
        Me.LstBP.Location = New System.Drawing.Point(27, 40)
        Me.LstBP.Name = "LstBP"
        Me.LstBP.Size = New System.Drawing.Size(224, 238)
        Me.LstBP.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(24, 24)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(122, 15)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Naam van het pakket"
        '
        'SubTabOpslagPDF
        '
        Me.SubTabOpslagPDF.BackColor = System.Drawing.SystemColors.Control
        Me.SubTabOpslagPDF.Controls.Add(Me.ChkWwVragen)
        Me.SubTabOpslagPDF.Controls.Add(Me.txtWachtwoord)
        Me.SubTabOpslagPDF.Controls.Add(Me.lblWachtwoord)
        Me.SubTabOpslagPDF.Controls.Add(Me.FrmPrSl)
        Me.SubTabOpslagPDF.Controls.Add(Me.cmdZA2)
        Me.SubTabOpslagPDF.Controls.Add(Me.txtPdfOpslag)
        Me.SubTabOpslagPDF.Controls.Add(Me.Label26)
        Me.SubTabOpslagPDF.Location = New System.Drawing.Point(4, 22)
        Me.SubTabOpslagPDF.Name = "SubTabOpslagPDF"
        Me.SubTabOpslagPDF.Size = New System.Drawing.Size(637, 368)
        Me.SubTabOpslagPDF.TabIndex = 3
        Me.SubTabOpslagPDF.Text = "Opslag PDF en Slips"
        '
        'ChkWwVragen
        '
        Me.ChkWwVragen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkWwVragen.Location = New System.Drawing.Point(409, 118)
        Me.ChkWwVragen.Name = "ChkWwVragen"
        Me.ChkWwVragen.Size = New System.Drawing.Size(153, 17)
        Me.ChkWwVragen.TabIndex = 48
        Me.ChkWwVragen.Text = "WW vragen onderdrukken"
        Me.ChkWwVragen.UseVisualStyleBackColor = True
        '
        'txtWachtwoord
        '
        Me.txtWachtwoord.Location = New System.Drawing.Point(241, 116)
        Me.txtWachtwoord.Name = "txtWachtwoord"
        Me.txtWachtwoord.Size = New System.Drawing.Size(162, 20)
        Me.txtWachtwoord.TabIndex = 47
        '
        'lblWachtwoord
        '
        Me.lblWachtwoord.AutoSize = True
        Me.lblWachtwoord.Location = New System.Drawing.Point(93, 119)
        Me.lblWachtwoord.Name = "lblWachtwoord"
        Me.lblWachtwoord.Size = New System.Drawing.Size(119, 15)
        Me.lblWachtwoord.TabIndex = 46
        Me.lblWachtwoord.Text = "Wachtwoord op PDF"
        '
        'FrmPrSl
        '
        Me.FrmPrSl.Controls.Add(Me.OptPrSl2)
        Me.FrmPrSl.Controls.Add(Me.OptPrSl1)
        Me.FrmPrSl.Controls.Add(Me.OptPrSl0)
        Me.FrmPrSl.Location = New System.Drawing.Point(96, 154)
        Me.FrmPrSl.Name = "FrmPrSl"
        Me.FrmPrSl.Size = New System.Drawing.Size(307, 82)
        Me.FrmPrSl.TabIndex = 14
        Me.FrmPrSl.TabStop = False
        Me.FrmPrSl.Text = "Opslagnaam PDF van 1 salspec van 1 werknemer"
        '
        'OptPrSl2
        '
        Me.OptPrSl2.AutoSize = True
        Me.OptPrSl2.Location = New System.Drawing.Point(13, 59)
        Me.OptPrSl2.Name = "OptPrSl2"
        Me.OptPrSl2.Size = New System.Drawing.Size(223, 19)
        Me.OptPrSl2.TabIndex = 2
        Me.OptPrSl2.TabStop = True
        Me.OptPrSl2.Text = "Naam en voorletters en voorvoegsel"
        Me.OptPrSl2.UseVisualStyleBackColor = True
        '
        'OptPrSl1
        '
        Me.OptPrSl1.AutoSize = True
        Me.OptPrSl1.Location = New System.Drawing.Point(13, 37)
        Me.OptPrSl1.Name = "OptPrSl1"
        Me.OptPrSl1.Size = New System.Drawing.Size(115, 19)
        Me.OptPrSl1.TabIndex = 1
        Me.OptPrSl1.TabStop = True
        Me.OptPrSl1.Text = "BSN en periode"
        Me.OptPrSl1.UseVisualStyleBackColor = True
        '
        'OptPrSl0
        '
        Me.OptPrSl0.AutoSize = True
        Me.OptPrSl0.Location = New System.Drawing.Point(13, 17)
        Me.OptPrSl0.Name = "OptPrSl0"
        Me.OptPrSl0.Size = New System.Drawing.Size(280, 19)
        Me.OptPrSl0.TabIndex = 0
        Me.OptPrSl0.TabStop = True
        Me.OptPrSl0.Text = "Werkgever en werknemer nummer en periode"
        Me.OptPrSl0.UseVisualStyleBackColor = True
        '
        'cmdZA2
        '
        Me.cmdZA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZA2.Location = New System.Drawing.Point(525, 78)
        Me.cmdZA2.Name = "cmdZA2"
        Me.cmdZA2.Size = New System.Drawing.Size(37, 23)
        Me.cmdZA2.TabIndex = 13
        Me.cmdZA2.Text = "\..."
        Me.cmdZA2.UseVisualStyleBackColor = True
        '
        'txtPdfOpslag
        '
        Me.txtPdfOpslag.Location = New System.Drawing.Point(94, 81)
        Me.txtPdfOpslag.Name = "txtPdfOpslag"
        Me.txtPdfOpslag.Size = New System.Drawing.Size(425, 20)
        Me.txtPdfOpslag.TabIndex = 12
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(93, 65)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(198, 15)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "Default opslagmap voor PDF-prints"
        '
        'SubTabNorratec
        '
        Me.SubTabNorratec.Controls.Add(Me.Panel1)
        Me.SubTabNorratec.Controls.Add(Me.gbSendSlipMethod)
        Me.SubTabNorratec.Location = New System.Drawing.Point(4, 22)
        Me.SubTabNorratec.Name = "SubTabNorratec"
        Me.SubTabNorratec.Padding = New System.Windows.Forms.Padding(3)
        Me.SubTabNorratec.Size = New System.Drawing.Size(637, 368)
        Me.SubTabNorratec.TabIndex = 4
        Me.SubTabNorratec.Text = "Versturen slips"
        Me.SubTabNorratec.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.Controls.Add(Me.lblNorratecHelp)
        Me.Panel1.Controls.Add(Me.lblNorratecHelpHeader)
        Me.Panel1.Location = New System.Drawing.Point(18, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(597, 199)
        Me.Panel1.TabIndex = 1
        '
        'lblNorratecHelp
        '
        Me.lblNorratecHelp.AutoSize = True
        Me.lblNorratecHelp.Location = New System.Drawing.Point(4, 37)
        Me.lblNorratecHelp.Name = "lblNorratecHelp"
        Me.lblNorratecHelp.Size = New System.Drawing.Size(180, 15)
        Me.lblNorratecHelp.TabIndex = 1
        Me.lblNorratecHelp.Text = "(wordt vanuit de code geplaatst)"
        '
        'lblNorratecHelpHeader
        '
        Me.lblNorratecHelpHeader.AutoSize = True
        Me.lblNorratecHelpHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNorratecHelpHeader.Location = New System.Drawing.Point(3, 8)
        Me.lblNorratecHelpHeader.Name = "lblNorratecHelpHeader"
        Me.lblNorratecHelpHeader.Size = New System.Drawing.Size(304, 29)
        Me.lblNorratecHelpHeader.TabIndex = 0
        Me.lblNorratecHelpHeader.Text = "Logisal Medewerker App"
        '
        'gbSendSlipMethod
        '
        Me.gbSendSlipMethod.Controls.Add(Me.rbNorratecAndEmailWithPdf)
        Me.gbSendSlipMethod.Controls.Add(Me.rbNorratecAndEmail)
        Me.gbSendSlipMethod.Controls.Add(Me.rbNorratecOnly)
        Me.gbSendSlipMethod.Controls.Add(Me.rbEmailWithPdf)
        Me.gbSendSlipMethod.Location = New System.Drawing.Point(25, 238)
        Me.gbSendSlipMethod.Name = "gbSendSlipMethod"
        Me.gbSendSlipMethod.Size = New System.Drawing.Size(590, 98)
        Me.gbSendSlipMethod.TabIndex = 0
        Me.gbSendSlipMethod.TabStop = False
        Me.gbSendSlipMethod.Text = "Afhandeling loonstroken"
        '
        'rbNorratecAndEmailWithPdf
        '
        Me.rbNorratecAndEmailWithPdf.AutoSize = True
        Me.rbNorratecAndEmailWithPdf.Location = New System.Drawing.Point(33, 20)
        Me.rbNorratecAndEmailWithPdf.Name = "rbNorratecAndEmailWithPdf"
        Me.rbNorratecAndEmailWithPdf.Size = New System.Drawing.Size(173, 19)
        Me.rbNorratecAndEmailWithPdf.TabIndex = 1
        Me.rbNorratecAndEmailWithPdf.TabStop = True
        Me.rbNorratecAndEmailWithPdf.Text = "Medewerker App activeren"
        Me.rbNorratecAndEmailWithPdf.UseVisualStyleBackColor = True
        '
        'rbNorratecAndEmail
        '
        Me.rbNorratecAndEmail.AutoSize = True
        Me.rbNorratecAndEmail.Enabled = False
        Me.rbNorratecAndEmail.Location = New System.Drawing.Point(33, 69)
        Me.rbNorratecAndEmail.Name = "rbNorratecAndEmail"
        Me.rbNorratecAndEmail.Size = New System.Drawing.Size(261, 19)
        Me.rbNorratecAndEmail.TabIndex = 2
        Me.rbNorratecAndEmail.TabStop = True
        Me.rbNorratecAndEmail.Text = "Per e-mail en uploaden (medewerker app)"
        Me.rbNorratecAndEmail.UseVisualStyleBackColor = True
        Me.rbNorratecAndEmail.Visible = False
        '
        'rbNorratecOnly
        '
        Me.rbNorratecOnly.AutoSize = True
        Me.rbNorratecOnly.Enabled = False
        Me.rbNorratecOnly.Location = New System.Drawing.Point(377, 69)
        Me.rbNorratecOnly.Name = "rbNorratecOnly"
        Me.rbNorratecOnly.Size = New System.Drawing.Size(221, 19)
        Me.rbNorratecOnly.TabIndex = 3
        Me.rbNorratecOnly.TabStop = True
        Me.rbNorratecOnly.Text = "Alleen uploaden (medewerker app)"
        Me.rbNorratecOnly.UseVisualStyleBackColor = True
        Me.rbNorratecOnly.Visible = False
        '
        'rbEmailWithPdf
        '
        Me.rbEmailWithPdf.AutoSize = True
        Me.rbEmailWithPdf.Location = New System.Drawing.Point(33, 46)
        Me.rbEmailWithPdf.Name = "rbEmailWithPdf"
        Me.rbEmailWithPdf.Size = New System.Drawing.Size(187, 19)
        Me.rbEmailWithPdf.TabIndex = 0
        Me.rbEmailWithPdf.TabStop = True
        Me.rbEmailWithPdf.Text = "Medewerker App deactiveren"
        Me.rbEmailWithPdf.UseVisualStyleBackColor = True
        '
        'TabReservering
        '
        Me.TabReservering.BackColor = System.Drawing.SystemColors.Control
        Me.TabReservering.Controls.Add(Me.btn_ZetAanBijEmps)
        Me.TabReservering.Controls.Add(Me.btn_ZetUitBijEmps)
        Me.TabReservering.Controls.Add(Me.ChkTellerRes)
        Me.TabReservering.Controls.Add(Me.ChkAutoVrijval)
        Me.TabReservering.Controls.Add(Me.ChkFranUren)
        Me.TabReservering.Controls.Add(Me.ChkUitzend)
        Me.TabReservering.Controls.Add(Me.lgs_BankNrRes)
        Me.TabReservering.Controls.Add(Me.ChkVakBonLA)
        Me.TabReservering.Controls.Add(Me.lblRes2)
        Me.TabReservering.Controls.Add(Me.LblRes5)
        Me.TabReservering.Controls.Add(Me.LblRes4)
        Me.TabReservering.Controls.Add(Me.LblRes1)
        Me.TabReservering.Controls.Add(Me.ChkCumJN)
        Me.TabReservering.Controls.Add(Me.GResBedrag)
        Me.TabReservering.Controls.Add(Me.GResPlafond)
        Me.TabReservering.Controls.Add(Me.GResVloer)
        Me.TabReservering.Controls.Add(Me.GResProc)
        Me.TabReservering.Controls.Add(Me.lblResGrtCred)
        Me.TabReservering.Controls.Add(Me.lblResGrtDeb)
        Me.TabReservering.Controls.Add(Me.lblResLkUitk)
        Me.TabReservering.Controls.Add(Me.lblResLkInh)
        Me.TabReservering.Controls.Add(Me.ComResGrtCred)
        Me.TabReservering.Controls.Add(Me.ComResGrtDeb)
        Me.TabReservering.Controls.Add(Me.ComResLkUitk)
        Me.TabReservering.Controls.Add(Me.ComResLkInh)
        Me.TabReservering.Controls.Add(Me.ComResOpbouw)
        Me.TabReservering.Controls.Add(Me.txtBicRes)
        Me.TabReservering.Controls.Add(Me.lblRes3)
        Me.TabReservering.Controls.Add(Me.lblBanknrResv)
        Me.TabReservering.Controls.Add(Me.LblProdCodePA)
        Me.TabReservering.Controls.Add(Me.TxtProdCodePA)
        Me.TabReservering.Controls.Add(Me.GResVrijPer)
        Me.TabReservering.Controls.Add(Me.lblRes6)
        Me.TabReservering.Controls.Add(Me.ChkResByzL)
        Me.TabReservering.Controls.Add(Me.ChkVakBon)
        Me.TabReservering.Controls.Add(Me.ChkUitkVrijv)
        Me.TabReservering.Controls.Add(Me.ChkResPrJN)
        Me.TabReservering.Controls.Add(Me.FraResWE)
        Me.TabReservering.Controls.Add(Me.txtResNaam)
        Me.TabReservering.Controls.Add(Me.Label30)
        Me.TabReservering.Controls.Add(Me.ChkResAktief)
        Me.TabReservering.Controls.Add(Me.ComRes)
        Me.TabReservering.Location = New System.Drawing.Point(4, 22)
        Me.TabReservering.Name = "TabReservering"
        Me.TabReservering.Size = New System.Drawing.Size(667, 422)
        Me.TabReservering.TabIndex = 4
        Me.TabReservering.Text = "Reservering"
        '
        'btn_ZetAanBijEmps
        '
        Me.btn_ZetAanBijEmps.Location = New System.Drawing.Point(541, 388)
        Me.btn_ZetAanBijEmps.Name = "btn_ZetAanBijEmps"
        Me.btn_ZetAanBijEmps.Size = New System.Drawing.Size(119, 21)
        Me.btn_ZetAanBijEmps.TabIndex = 120
        Me.btn_ZetAanBijEmps.Text = "Alle werknemers aan"
        Me.ToolTip1.SetToolTip(Me.btn_ZetAanBijEmps, "Hiermee zet u de geselecteerde reservering bij alle werknemers aan.")
        Me.btn_ZetAanBijEmps.UseVisualStyleBackColor = True
        '
        'btn_ZetUitBijEmps
        '
        Me.btn_ZetUitBijEmps.Location = New System.Drawing.Point(416, 388)
        Me.btn_ZetUitBijEmps.Name = "btn_ZetUitBijEmps"
        Me.btn_ZetUitBijEmps.Size = New System.Drawing.Size(119, 21)
        Me.btn_ZetUitBijEmps.TabIndex = 119
        Me.btn_ZetUitBijEmps.Text = "Alle werknemers uit"
        Me.ToolTip1.SetToolTip(Me.btn_ZetUitBijEmps, "Hiermee zet u de geselecteerde reservering bij alle werknemers uit.")
        Me.btn_ZetUitBijEmps.UseVisualStyleBackColor = True
        '
        'ChkTellerRes
        '
        Me.ChkTellerRes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkTellerRes.Location = New System.Drawing.Point(410, 230)
        Me.ChkTellerRes.Name = "ChkTellerRes"
        Me.ChkTellerRes.Size = New System.Drawing.Size(218, 18)
        Me.ChkTellerRes.TabIndex = 118
        Me.ChkTellerRes.Text = "Deze reservering telt voorgaanden"
        Me.ChkTellerRes.UseVisualStyleBackColor = True
        Me.ChkTellerRes.Visible = False
        '
        'ChkAutoVrijval
        '
        Me.ChkAutoVrijval.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkAutoVrijval.Location = New System.Drawing.Point(411, 84)
        Me.ChkAutoVrijval.Name = "ChkAutoVrijval"
        Me.ChkAutoVrijval.Size = New System.Drawing.Size(218, 18)
        Me.ChkAutoVrijval.TabIndex = 117
        Me.ChkAutoVrijval.Text = "Default vrijval elke periode (nwe wn)"
        Me.ChkAutoVrijval.UseVisualStyleBackColor = True
        '
        'ChkFranUren
        '
        Me.ChkFranUren.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkFranUren.Location = New System.Drawing.Point(410, 214)
        Me.ChkFranUren.Name = "ChkFranUren"
        Me.ChkFranUren.Size = New System.Drawing.Size(218, 18)
        Me.ChkFranUren.TabIndex = 116
        Me.ChkFranUren.Text = "Uren verhogen met % reservering (!)"
        Me.ChkFranUren.UseVisualStyleBackColor = True
        Me.ChkFranUren.Visible = False
        '
        'ChkUitzend
        '
        Me.ChkUitzend.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUitzend.Location = New System.Drawing.Point(410, 198)
        Me.ChkUitzend.Name = "ChkUitzend"
        Me.ChkUitzend.Size = New System.Drawing.Size(218, 18)
        Me.ChkUitzend.TabIndex = 115
        Me.ChkUitzend.Text = "Stipp uitkering uren in geld"
        Me.ChkUitzend.UseVisualStyleBackColor = True
        '
        'lgs_BankNrRes
        '
        Me.lgs_BankNrRes.AllowEmptyField = True
        Me.lgs_BankNrRes.Location = New System.Drawing.Point(144, 211)
        Me.lgs_BankNrRes.MaxLength = 34
        Me.lgs_BankNrRes.Name = "lgs_BankNrRes"
        Me.lgs_BankNrRes.NoErrorMessage = False
        Me.lgs_BankNrRes.SelectAllOnFocus = True
        Me.lgs_BankNrRes.Size = New System.Drawing.Size(128, 20)
        Me.lgs_BankNrRes.TabIndex = 94
        '
        'ChkVakBonLA
        '
        Me.ChkVakBonLA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVakBonLA.Location = New System.Drawing.Point(411, 120)
        Me.ChkVakBonLA.Name = "ChkVakBonLA"
        Me.ChkVakBonLA.Size = New System.Drawing.Size(67, 18)
        Me.ChkVakBonLA.TabIndex = 114
        Me.ChkVakBonLA.Text = "VakBon"
        Me.ChkVakBonLA.UseVisualStyleBackColor = True
        Me.ChkVakBonLA.Visible = False
        '
        'lblRes2
        '
        Me.lblRes2.AutoSize = True
        Me.lblRes2.Location = New System.Drawing.Point(413, 319)
        Me.lblRes2.Name = "lblRes2"
        Me.lblRes2.Size = New System.Drawing.Size(47, 15)
        Me.lblRes2.TabIndex = 113
        Me.lblRes2.Text = "Bedrag"
        '
        'LblRes5
        '
        Me.LblRes5.AutoSize = True
        Me.LblRes5.Location = New System.Drawing.Point(413, 293)
        Me.LblRes5.Name = "LblRes5"
        Me.LblRes5.Size = New System.Drawing.Size(147, 15)
        Me.LblRes5.TabIndex = 112
        Me.LblRes5.Text = "Maximumbedrag per jaar"
        '
        'LblRes4
        '
        Me.LblRes4.AutoSize = True
        Me.LblRes4.Location = New System.Drawing.Point(413, 267)
        Me.LblRes4.Name = "LblRes4"
        Me.LblRes4.Size = New System.Drawing.Size(144, 15)
        Me.LblRes4.TabIndex = 111
        Me.LblRes4.Text = "Minimumbedrag per jaar"
        '
        'LblRes1
        '
        Me.LblRes1.AutoSize = True
        Me.LblRes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblRes1.Location = New System.Drawing.Point(413, 41)
        Me.LblRes1.Name = "LblRes1"
        Me.LblRes1.Size = New System.Drawing.Size(91, 17)
        Me.LblRes1.TabIndex = 110
        Me.LblRes1.Text = "Percentage"
        '
        'ChkCumJN
        '
        Me.ChkCumJN.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkCumJN.Location = New System.Drawing.Point(411, 342)
        Me.ChkCumJN.Name = "ChkCumJN"
        Me.ChkCumJN.Size = New System.Drawing.Size(217, 18)
        Me.ChkCumJN.TabIndex = 109
        Me.ChkCumJN.Text = "Cumulatief bijhouden"
        Me.ChkCumJN.UseVisualStyleBackColor = True
        Me.ChkCumJN.Visible = False
        '
        'GResBedrag
        '
        Me.GResBedrag.AantalDecimalen = 2
        Me.GResBedrag.AllowMinSign = False
        Me.GResBedrag.AutoFill = False
        Me.GResBedrag.Currency = False
        Me.GResBedrag.Location = New System.Drawing.Point(550, 316)
        Me.GResBedrag.MaxLength = 10
        Me.GResBedrag.Name = "GResBedrag"
        Me.GResBedrag.Percentage = False
        Me.GResBedrag.SelectAllOnFocus = True
        Me.GResBedrag.Size = New System.Drawing.Size(78, 20)
        Me.GResBedrag.TabIndex = 108
        Me.GResBedrag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GResBedrag.VerplichtNegatief = False
        '
        'GResPlafond
        '
        Me.GResPlafond.AantalDecimalen = 2
        Me.GResPlafond.AllowMinSign = False
        Me.GResPlafond.AutoFill = False
        Me.GResPlafond.Currency = False
        Me.GResPlafond.Location = New System.Drawing.Point(550, 290)
        Me.GResPlafond.MaxLength = 10
        Me.GResPlafond.Name = "GResPlafond"
        Me.GResPlafond.Percentage = False
        Me.GResPlafond.SelectAllOnFocus = True
        Me.GResPlafond.Size = New System.Drawing.Size(78, 20)
        Me.GResPlafond.TabIndex = 107
        Me.GResPlafond.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GResPlafond.VerplichtNegatief = False
        '
        'GResVloer
        '
        Me.GResVloer.AantalDecimalen = 2
        Me.GResVloer.AllowMinSign = False
        Me.GResVloer.AutoFill = False
        Me.GResVloer.Currency = False
        Me.GResVloer.Location = New System.Drawing.Point(550, 264)
        Me.GResVloer.MaxLength = 10
        Me.GResVloer.Name = "GResVloer"
        Me.GResVloer.Percentage = False
        Me.GResVloer.SelectAllOnFocus = True
        Me.GResVloer.Size = New System.Drawing.Size(78, 20)
        Me.GResVloer.TabIndex = 106
        Me.GResVloer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GResVloer.VerplichtNegatief = False
        '
        'GResProc
        '
        Me.GResProc.AantalDecimalen = 4
        Me.GResProc.AllowMinSign = False
        Me.GResProc.AutoFill = False
        Me.GResProc.Currency = False
        Me.GResProc.Location = New System.Drawing.Point(549, 38)
        Me.GResProc.MaxLength = 10
        Me.GResProc.Name = "GResProc"
        Me.GResProc.Percentage = False
        Me.GResProc.SelectAllOnFocus = True
        Me.GResProc.Size = New System.Drawing.Size(79, 20)
        Me.GResProc.TabIndex = 105
        Me.GResProc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GResProc.VerplichtNegatief = False
        '
        'lblResGrtCred
        '
        Me.lblResGrtCred.AutoSize = True
        Me.lblResGrtCred.Location = New System.Drawing.Point(18, 372)
        Me.lblResGrtCred.Name = "lblResGrtCred"
        Me.lblResGrtCred.Size = New System.Drawing.Size(88, 15)
        Me.lblResGrtCred.TabIndex = 104
        Me.lblResGrtCred.Text = "Journaal credit"
        '
        'lblResGrtDeb
        '
        Me.lblResGrtDeb.AutoSize = True
        Me.lblResGrtDeb.Location = New System.Drawing.Point(18, 345)
        Me.lblResGrtDeb.Name = "lblResGrtDeb"
        Me.lblResGrtDeb.Size = New System.Drawing.Size(89, 15)
        Me.lblResGrtDeb.TabIndex = 103
        Me.lblResGrtDeb.Text = "Journaal debet"
        '
        'lblResLkUitk
        '
        Me.lblResLkUitk.AutoSize = True
        Me.lblResLkUitk.Location = New System.Drawing.Point(18, 312)
        Me.lblResLkUitk.Name = "lblResLkUitk"
        Me.lblResLkUitk.Size = New System.Drawing.Size(112, 15)
        Me.lblResLkUitk.TabIndex = 102
        Me.lblResLkUitk.Text = "Looncode uitkering"
        '
        'lblResLkInh
        '
        Me.lblResLkInh.AutoSize = True
        Me.lblResLkInh.Location = New System.Drawing.Point(18, 285)
        Me.lblResLkInh.Name = "lblResLkInh"
        Me.lblResLkInh.Size = New System.Drawing.Size(120, 15)
        Me.lblResLkInh.TabIndex = 101
        Me.lblResLkInh.Text = "Looncode inhouding"
        '
        'ComResGrtCred
        '
        Me.ComResGrtCred.FormattingEnabled = True
        Me.ComResGrtCred.Location = New System.Drawing.Point(173, 369)
        Me.ComResGrtCred.Name = "ComResGrtCred"
        Me.ComResGrtCred.Size = New System.Drawing.Size(185, 21)
        Me.ComResGrtCred.TabIndex = 100
        '
        'ComResGrtDeb
        '
        Me.ComResGrtDeb.FormattingEnabled = True
        Me.ComResGrtDeb.Location = New System.Drawing.Point(173, 342)
        Me.ComResGrtDeb.Name = "ComResGrtDeb"
        Me.ComResGrtDeb.Size = New System.Drawing.Size(185, 21)
        Me.ComResGrtDeb.TabIndex = 99
        '
        'ComResLkUitk
        '
        Me.ComResLkUitk.FormattingEnabled = True
        Me.ComResLkUitk.Location = New System.Drawing.Point(173, 309)
        Me.ComResLkUitk.Name = "ComResLkUitk"
        Me.ComResLkUitk.Size = New System.Drawing.Size(185, 21)
        Me.ComResLkUitk.TabIndex = 98
        '
        'ComResLkInh
        '
        Me.ComResLkInh.FormattingEnabled = True
        Me.ComResLkInh.Location = New System.Drawing.Point(173, 282)
        Me.ComResLkInh.Name = "ComResLkInh"
        Me.ComResLkInh.Size = New System.Drawing.Size(185, 21)
        Me.ComResLkInh.TabIndex = 97
        '
        'ComResOpbouw
        '
        Me.ComResOpbouw.FormattingEnabled = True
        Me.ComResOpbouw.Location = New System.Drawing.Point(173, 245)
        Me.ComResOpbouw.Name = "ComResOpbouw"
        Me.ComResOpbouw.Size = New System.Drawing.Size(185, 21)
        Me.ComResOpbouw.TabIndex = 96
        '
        'txtBicRes
        '
        Me.txtBicRes.Location = New System.Drawing.Point(278, 211)
        Me.txtBicRes.Name = "txtBicRes"
        Me.txtBicRes.Size = New System.Drawing.Size(80, 20)
        Me.txtBicRes.TabIndex = 95
        '
        'lblRes3
        '
        Me.lblRes3.AutoSize = True
        Me.lblRes3.Location = New System.Drawing.Point(18, 248)
        Me.lblRes3.Name = "lblRes3"
        Me.lblRes3.Size = New System.Drawing.Size(137, 15)
        Me.lblRes3.TabIndex = 93
        Me.lblRes3.Text = "Opbouw over grondslag"
        '
        'lblBanknrResv
        '
        Me.lblBanknrResv.AutoSize = True
        Me.lblBanknrResv.Location = New System.Drawing.Point(18, 214)
        Me.lblBanknrResv.Name = "lblBanknrResv"
        Me.lblBanknrResv.Size = New System.Drawing.Size(93, 15)
        Me.lblBanknrResv.TabIndex = 92
        Me.lblBanknrResv.Text = "Bank IBAN / BIC"
        '
        'LblProdCodePA
        '
        Me.LblProdCodePA.AutoSize = True
        Me.LblProdCodePA.Location = New System.Drawing.Point(18, 188)
        Me.LblProdCodePA.Name = "LblProdCodePA"
        Me.LblProdCodePA.Size = New System.Drawing.Size(169, 15)
        Me.LblProdCodePA.TabIndex = 91
        Me.LblProdCodePA.Text = "ProductCode Syntrus Achmea"
        '
        'TxtProdCodePA
        '
        Me.TxtProdCodePA.Location = New System.Drawing.Point(261, 185)
        Me.TxtProdCodePA.Name = "TxtProdCodePA"
        Me.TxtProdCodePA.Size = New System.Drawing.Size(97, 20)
        Me.TxtProdCodePA.TabIndex = 90
        '
        'GResVrijPer
        '
        Me.GResVrijPer.AantalDecimalen = 0
        Me.GResVrijPer.AllowMinSign = False
        Me.GResVrijPer.AutoFill = False
        Me.GResVrijPer.Currency = False
        Me.GResVrijPer.Location = New System.Drawing.Point(580, 155)
        Me.GResVrijPer.MaxLength = 10
        Me.GResVrijPer.Name = "GResVrijPer"
        Me.GResVrijPer.Percentage = False
        Me.GResVrijPer.SelectAllOnFocus = True
        Me.GResVrijPer.Size = New System.Drawing.Size(48, 20)
        Me.GResVrijPer.TabIndex = 89
        Me.GResVrijPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GResVrijPer.VerplichtNegatief = False
        '
        'lblRes6
        '
        Me.lblRes6.AutoSize = True
        Me.lblRes6.Location = New System.Drawing.Point(413, 158)
        Me.lblRes6.Name = "lblRes6"
        Me.lblRes6.Size = New System.Drawing.Size(97, 15)
        Me.lblRes6.TabIndex = 88
        Me.lblRes6.Text = "Vrijval in periode"
        '
        'ChkResByzL
        '
        Me.ChkResByzL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkResByzL.Location = New System.Drawing.Point(411, 138)
        Me.ChkResByzL.Name = "ChkResByzL"
        Me.ChkResByzL.Size = New System.Drawing.Size(218, 18)
        Me.ChkResByzL.TabIndex = 87
        Me.ChkResByzL.Text = "Ook toepassen op bijzonder loon"
        Me.ChkResByzL.UseVisualStyleBackColor = True
        '
        'ChkVakBon
        '
        Me.ChkVakBon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVakBon.Location = New System.Drawing.Point(502, 120)
        Me.ChkVakBon.Name = "ChkVakBon"
        Me.ChkVakBon.Size = New System.Drawing.Size(127, 18)
        Me.ChkVakBon.TabIndex = 86
        Me.ChkVakBon.Text = "Vakbon 99% belast"
        Me.ChkVakBon.UseVisualStyleBackColor = True
        Me.ChkVakBon.Visible = False
        '
        'ChkUitkVrijv
        '
        Me.ChkUitkVrijv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkUitkVrijv.Location = New System.Drawing.Point(411, 102)
        Me.ChkUitkVrijv.Name = "ChkUitkVrijv"
        Me.ChkUitkVrijv.Size = New System.Drawing.Size(218, 18)
        Me.ChkUitkVrijv.TabIndex = 85
        Me.ChkUitkVrijv.Text = "Als vrijval dan stand naar 0"
        Me.ChkUitkVrijv.UseVisualStyleBackColor = True
        '
        'ChkResPrJN
        '
        Me.ChkResPrJN.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkResPrJN.Location = New System.Drawing.Point(411, 67)
        Me.ChkResPrJN.Name = "ChkResPrJN"
        Me.ChkResPrJN.Size = New System.Drawing.Size(218, 18)
        Me.ChkResPrJN.TabIndex = 84
        Me.ChkResPrJN.Text = "Printen op salarisspecificatie"
        Me.ChkResPrJN.UseVisualStyleBackColor = True
        '
        'FraResWE
        '
        Me.FraResWE.Controls.Add(Me.OptResWe2)
        Me.FraResWE.Controls.Add(Me.OptResWE1)
        Me.FraResWE.Controls.Add(Me.OptResWE0)
        Me.FraResWE.Location = New System.Drawing.Point(197, 49)
        Me.FraResWE.Name = "FraResWE"
        Me.FraResWE.Size = New System.Drawing.Size(161, 87)
        Me.FraResWE.TabIndex = 4
        Me.FraResWE.TabStop = False
        Me.FraResWE.Text = "Kosten zijn voor"
        '
        'OptResWe2
        '
        Me.OptResWe2.AutoSize = True
        Me.OptResWe2.Location = New System.Drawing.Point(18, 56)
        Me.OptResWe2.Name = "OptResWe2"
        Me.OptResWe2.Size = New System.Drawing.Size(134, 19)
        Me.OptResWe2.TabIndex = 2
        Me.OptResWe2.TabStop = True
        Me.OptResWe2.Text = "Niemand (geen kp)"
        Me.OptResWe2.UseVisualStyleBackColor = True
        '
        'OptResWE1
        '
        Me.OptResWE1.AutoSize = True
        Me.OptResWE1.Location = New System.Drawing.Point(18, 37)
        Me.OptResWE1.Name = "OptResWE1"
        Me.OptResWE1.Size = New System.Drawing.Size(92, 19)
        Me.OptResWE1.TabIndex = 1
        Me.OptResWE1.TabStop = True
        Me.OptResWE1.Text = "Werknemer"
        Me.OptResWE1.UseVisualStyleBackColor = True
        '
        'OptResWE0
        '
        Me.OptResWE0.AutoSize = True
        Me.OptResWE0.Location = New System.Drawing.Point(18, 18)
        Me.OptResWE0.Name = "OptResWE0"
        Me.OptResWE0.Size = New System.Drawing.Size(86, 19)
        Me.OptResWE0.TabIndex = 0
        Me.OptResWE0.TabStop = True
        Me.OptResWE0.Text = "Werkgever"
        Me.OptResWE0.UseVisualStyleBackColor = True
        '
        'txtResNaam
        '
        Me.txtResNaam.Location = New System.Drawing.Point(468, 14)
        Me.txtResNaam.Name = "txtResNaam"
        Me.txtResNaam.Size = New System.Drawing.Size(160, 20)
        Me.txtResNaam.TabIndex = 3
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(413, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(49, 17)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "Naam"
        '
        'ChkResAktief
        '
        Me.ChkResAktief.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkResAktief.Location = New System.Drawing.Point(197, 8)
        Me.ChkResAktief.Name = "ChkResAktief"
        Me.ChkResAktief.Size = New System.Drawing.Size(161, 25)
        Me.ChkResAktief.TabIndex = 1
        Me.ChkResAktief.Text = "Actief"
        Me.ChkResAktief.UseVisualStyleBackColor = True
        '
        'ComRes
        '
        Me.ComRes.FormattingEnabled = True
        Me.ComRes.Location = New System.Drawing.Point(21, 15)
        Me.ComRes.Name = "ComRes"
        Me.ComRes.Size = New System.Drawing.Size(153, 121)
        Me.ComRes.TabIndex = 0
        '
        'TabLoonaangifte
        '
        Me.TabLoonaangifte.BackColor = System.Drawing.SystemColors.Control
        Me.TabLoonaangifte.Controls.Add(Me.Label4)
        Me.TabLoonaangifte.Controls.Add(Me.GStartPeriodeLA)
        Me.TabLoonaangifte.Controls.Add(Me.ChkLaPrEmps)
        Me.TabLoonaangifte.Controls.Add(Me.Frame1)
        Me.TabLoonaangifte.Controls.Add(Me.chkPerDat)
        Me.TabLoonaangifte.Controls.Add(Me.ChkMeldKopie)
        Me.TabLoonaangifte.Controls.Add(Me.lstLaTv)
        Me.TabLoonaangifte.Controls.Add(Me.Label31)
        Me.TabLoonaangifte.Location = New System.Drawing.Point(4, 22)
        Me.TabLoonaangifte.Name = "TabLoonaangifte"
        Me.TabLoonaangifte.Size = New System.Drawing.Size(667, 422)
        Me.TabLoonaangifte.TabIndex = 5
        Me.TabLoonaangifte.Text = "Loonaangifte"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 276)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 15)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "Aangeven vanaf periode"
        Me.ToolTip1.SetToolTip(Me.Label4, "Als het bedrijf in dit jaar begint dan geeft u hier de periode-vanaf op.")
        '
        'GStartPeriodeLA
        '
        Me.GStartPeriodeLA.AantalDecimalen = 0
        Me.GStartPeriodeLA.AllowMinSign = False
        Me.GStartPeriodeLA.AutoFill = True
        Me.GStartPeriodeLA.Currency = False
        Me.GStartPeriodeLA.Location = New System.Drawing.Point(304, 273)
        Me.GStartPeriodeLA.MaxLength = 2
        Me.GStartPeriodeLA.Name = "GStartPeriodeLA"
        Me.GStartPeriodeLA.Percentage = False
        Me.GStartPeriodeLA.SelectAllOnFocus = True
        Me.GStartPeriodeLA.Size = New System.Drawing.Size(24, 20)
        Me.GStartPeriodeLA.TabIndex = 96
        Me.GStartPeriodeLA.VerplichtNegatief = False
        '
        'ChkLaPrEmps
        '
        Me.ChkLaPrEmps.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLaPrEmps.Location = New System.Drawing.Point(22, 302)
        Me.ChkLaPrEmps.Name = "ChkLaPrEmps"
        Me.ChkLaPrEmps.Size = New System.Drawing.Size(306, 18)
        Me.ChkLaPrEmps.TabIndex = 88
        Me.ChkLaPrEmps.Text = "Printen Spec Werknemers op Loonaangifte"
        Me.ChkLaPrEmps.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.Label44)
        Me.Frame1.Controls.Add(Me.MebLaTvEind12)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin12)
        Me.Frame1.Controls.Add(Me.Label43)
        Me.Frame1.Controls.Add(Me.MebLaTvEind11)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin11)
        Me.Frame1.Controls.Add(Me.Label42)
        Me.Frame1.Controls.Add(Me.MebLaTvEind10)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin10)
        Me.Frame1.Controls.Add(Me.Label41)
        Me.Frame1.Controls.Add(Me.MebLaTvEind9)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin9)
        Me.Frame1.Controls.Add(Me.Label40)
        Me.Frame1.Controls.Add(Me.MebLaTvEind8)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin8)
        Me.Frame1.Controls.Add(Me.Label39)
        Me.Frame1.Controls.Add(Me.MebLaTvEind7)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin7)
        Me.Frame1.Controls.Add(Me.Label38)
        Me.Frame1.Controls.Add(Me.MebLaTvEind6)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin6)
        Me.Frame1.Controls.Add(Me.Label37)
        Me.Frame1.Controls.Add(Me.MebLaTvEind5)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin5)
        Me.Frame1.Controls.Add(Me.Label36)
        Me.Frame1.Controls.Add(Me.MebLaTvEind4)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin4)
        Me.Frame1.Controls.Add(Me.Label35)
        Me.Frame1.Controls.Add(Me.MebLaTvEind3)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin3)
        Me.Frame1.Controls.Add(Me.Label34)
        Me.Frame1.Controls.Add(Me.MebLaTvEind2)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin2)
        Me.Frame1.Controls.Add(Me.Label33)
        Me.Frame1.Controls.Add(Me.MebLaTvEind1)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin1)
        Me.Frame1.Controls.Add(Me.Label32)
        Me.Frame1.Controls.Add(Me.MebLaTvEind0)
        Me.Frame1.Controls.Add(Me.MebLaTvBegin0)
        Me.Frame1.Location = New System.Drawing.Point(401, 20)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(176, 360)
        Me.Frame1.TabIndex = 87
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Datumgrenzen tijdvakken"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(11, 333)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(21, 15)
        Me.Label44.TabIndex = 38
        Me.Label44.Text = "13"
        '
        'MebLaTvEind12
        '
        Me.MebLaTvEind12.AllowZeros = True
        Me.MebLaTvEind12.Enabled = False
        Me.MebLaTvEind12.Location = New System.Drawing.Point(92, 330)
        Me.MebLaTvEind12.Mask = "00/00"
        Me.MebLaTvEind12.Name = "MebLaTvEind12"
        Me.MebLaTvEind12.SelectAllOnFocus = True
        Me.MebLaTvEind12.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind12.TabIndex = 37
        Me.MebLaTvEind12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin12
        '
        Me.MebLaTvBegin12.AllowZeros = True
        Me.MebLaTvBegin12.Enabled = False
        Me.MebLaTvBegin12.Location = New System.Drawing.Point(30, 330)
        Me.MebLaTvBegin12.Mask = "00/00"
        Me.MebLaTvBegin12.Name = "MebLaTvBegin12"
        Me.MebLaTvBegin12.SelectAllOnFocus = True
        Me.MebLaTvBegin12.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin12.TabIndex = 36
        Me.MebLaTvBegin12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(11, 308)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(21, 15)
        Me.Label43.TabIndex = 35
        Me.Label43.Text = "12"
        '
        'MebLaTvEind11
        '
        Me.MebLaTvEind11.AllowZeros = True
        Me.MebLaTvEind11.Enabled = False
        Me.MebLaTvEind11.Location = New System.Drawing.Point(92, 305)
        Me.MebLaTvEind11.Mask = "00/00"
        Me.MebLaTvEind11.Name = "MebLaTvEind11"
        Me.MebLaTvEind11.SelectAllOnFocus = True
        Me.MebLaTvEind11.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind11.TabIndex = 34
        Me.MebLaTvEind11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin11
        '
        Me.MebLaTvBegin11.AllowZeros = True
        Me.MebLaTvBegin11.Enabled = False
        Me.MebLaTvBegin11.Location = New System.Drawing.Point(30, 305)
        Me.MebLaTvBegin11.Mask = "00/00"
        Me.MebLaTvBegin11.Name = "MebLaTvBegin11"
        Me.MebLaTvBegin11.SelectAllOnFocus = True
        Me.MebLaTvBegin11.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin11.TabIndex = 33
        Me.MebLaTvBegin11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(11, 282)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(21, 15)
        Me.Label42.TabIndex = 32
        Me.Label42.Text = "11"
        '
        'MebLaTvEind10
        '
        Me.MebLaTvEind10.AllowZeros = True
        Me.MebLaTvEind10.Enabled = False
        Me.MebLaTvEind10.Location = New System.Drawing.Point(92, 279)
        Me.MebLaTvEind10.Mask = "00/00"
        Me.MebLaTvEind10.Name = "MebLaTvEind10"
        Me.MebLaTvEind10.SelectAllOnFocus = True
        Me.MebLaTvEind10.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind10.TabIndex = 31
        Me.MebLaTvEind10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin10
        '
        Me.MebLaTvBegin10.AllowZeros = True
        Me.MebLaTvBegin10.Enabled = False
        Me.MebLaTvBegin10.Location = New System.Drawing.Point(30, 279)
        Me.MebLaTvBegin10.Mask = "00/00"
        Me.MebLaTvBegin10.Name = "MebLaTvBegin10"
        Me.MebLaTvBegin10.SelectAllOnFocus = True
        Me.MebLaTvBegin10.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin10.TabIndex = 30
        Me.MebLaTvBegin10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(11, 256)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(21, 15)
        Me.Label41.TabIndex = 29
        Me.Label41.Text = "10"
        '
        'MebLaTvEind9
        '
        Me.MebLaTvEind9.AllowZeros = True
        Me.MebLaTvEind9.Enabled = False
        Me.MebLaTvEind9.Location = New System.Drawing.Point(92, 253)
        Me.MebLaTvEind9.Mask = "00/00"
        Me.MebLaTvEind9.Name = "MebLaTvEind9"
        Me.MebLaTvEind9.SelectAllOnFocus = True
        Me.MebLaTvEind9.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind9.TabIndex = 28
        Me.MebLaTvEind9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin9
        '
        Me.MebLaTvBegin9.AllowZeros = True
        Me.MebLaTvBegin9.Enabled = False
        Me.MebLaTvBegin9.Location = New System.Drawing.Point(30, 253)
        Me.MebLaTvBegin9.Mask = "00/00"
        Me.MebLaTvBegin9.Name = "MebLaTvBegin9"
        Me.MebLaTvBegin9.SelectAllOnFocus = True
        Me.MebLaTvBegin9.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin9.TabIndex = 27
        Me.MebLaTvBegin9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(11, 230)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(14, 15)
        Me.Label40.TabIndex = 26
        Me.Label40.Text = "9"
        '
        'MebLaTvEind8
        '
        Me.MebLaTvEind8.AllowZeros = True
        Me.MebLaTvEind8.Enabled = False
        Me.MebLaTvEind8.Location = New System.Drawing.Point(92, 227)
        Me.MebLaTvEind8.Mask = "00/00"
        Me.MebLaTvEind8.Name = "MebLaTvEind8"
        Me.MebLaTvEind8.SelectAllOnFocus = True
        Me.MebLaTvEind8.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind8.TabIndex = 25
        Me.MebLaTvEind8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin8
        '
        Me.MebLaTvBegin8.AllowZeros = True
        Me.MebLaTvBegin8.Enabled = False
        Me.MebLaTvBegin8.Location = New System.Drawing.Point(30, 227)
        Me.MebLaTvBegin8.Mask = "00/00"
        Me.MebLaTvBegin8.Name = "MebLaTvBegin8"
        Me.MebLaTvBegin8.SelectAllOnFocus = True
        Me.MebLaTvBegin8.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin8.TabIndex = 24
        Me.MebLaTvBegin8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(11, 204)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(14, 15)
        Me.Label39.TabIndex = 23
        Me.Label39.Text = "8"
        '
        'MebLaTvEind7
        '
        Me.MebLaTvEind7.AllowZeros = True
        Me.MebLaTvEind7.Enabled = False
        Me.MebLaTvEind7.Location = New System.Drawing.Point(92, 201)
        Me.MebLaTvEind7.Mask = "00/00"
        Me.MebLaTvEind7.Name = "MebLaTvEind7"
        Me.MebLaTvEind7.SelectAllOnFocus = True
        Me.MebLaTvEind7.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind7.TabIndex = 22
        Me.MebLaTvEind7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin7
        '
        Me.MebLaTvBegin7.AllowZeros = True
        Me.MebLaTvBegin7.Enabled = False
        Me.MebLaTvBegin7.Location = New System.Drawing.Point(30, 201)
        Me.MebLaTvBegin7.Mask = "00/00"
        Me.MebLaTvBegin7.Name = "MebLaTvBegin7"
        Me.MebLaTvBegin7.SelectAllOnFocus = True
        Me.MebLaTvBegin7.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin7.TabIndex = 21
        Me.MebLaTvBegin7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(11, 178)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(14, 15)
        Me.Label38.TabIndex = 20
        Me.Label38.Text = "7"
        '
        'MebLaTvEind6
        '
        Me.MebLaTvEind6.AllowZeros = True
        Me.MebLaTvEind6.Enabled = False
        Me.MebLaTvEind6.Location = New System.Drawing.Point(92, 175)
        Me.MebLaTvEind6.Mask = "00/00"
        Me.MebLaTvEind6.Name = "MebLaTvEind6"
        Me.MebLaTvEind6.SelectAllOnFocus = True
        Me.MebLaTvEind6.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind6.TabIndex = 19
        Me.MebLaTvEind6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin6
        '
        Me.MebLaTvBegin6.AllowZeros = True
        Me.MebLaTvBegin6.Enabled = False
        Me.MebLaTvBegin6.Location = New System.Drawing.Point(30, 175)
        Me.MebLaTvBegin6.Mask = "00/00"
        Me.MebLaTvBegin6.Name = "MebLaTvBegin6"
        Me.MebLaTvBegin6.SelectAllOnFocus = True
        Me.MebLaTvBegin6.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin6.TabIndex = 18
        Me.MebLaTvBegin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(11, 152)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(14, 15)
        Me.Label37.TabIndex = 17
        Me.Label37.Text = "6"
        '
        'MebLaTvEind5
        '
        Me.MebLaTvEind5.AllowZeros = True
        Me.MebLaTvEind5.Enabled = False
        Me.MebLaTvEind5.Location = New System.Drawing.Point(92, 149)
        Me.MebLaTvEind5.Mask = "00/00"
        Me.MebLaTvEind5.Name = "MebLaTvEind5"
        Me.MebLaTvEind5.SelectAllOnFocus = True
        Me.MebLaTvEind5.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind5.TabIndex = 16
        Me.MebLaTvEind5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin5
        '
        Me.MebLaTvBegin5.AllowZeros = True
        Me.MebLaTvBegin5.Enabled = False
        Me.MebLaTvBegin5.Location = New System.Drawing.Point(30, 149)
        Me.MebLaTvBegin5.Mask = "00/00"
        Me.MebLaTvBegin5.Name = "MebLaTvBegin5"
        Me.MebLaTvBegin5.SelectAllOnFocus = True
        Me.MebLaTvBegin5.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin5.TabIndex = 15
        Me.MebLaTvBegin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(11, 126)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(14, 15)
        Me.Label36.TabIndex = 14
        Me.Label36.Text = "5"
        '
        'MebLaTvEind4
        '
        Me.MebLaTvEind4.AllowZeros = True
        Me.MebLaTvEind4.Enabled = False
        Me.MebLaTvEind4.Location = New System.Drawing.Point(92, 123)
        Me.MebLaTvEind4.Mask = "00/00"
        Me.MebLaTvEind4.Name = "MebLaTvEind4"
        Me.MebLaTvEind4.SelectAllOnFocus = True
        Me.MebLaTvEind4.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind4.TabIndex = 13
        Me.MebLaTvEind4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin4
        '
        Me.MebLaTvBegin4.AllowZeros = True
        Me.MebLaTvBegin4.Enabled = False
        Me.MebLaTvBegin4.Location = New System.Drawing.Point(30, 123)
        Me.MebLaTvBegin4.Mask = "00/00"
        Me.MebLaTvBegin4.Name = "MebLaTvBegin4"
        Me.MebLaTvBegin4.SelectAllOnFocus = True
        Me.MebLaTvBegin4.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin4.TabIndex = 12
        Me.MebLaTvBegin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(11, 100)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(14, 15)
        Me.Label35.TabIndex = 11
        Me.Label35.Text = "4"
        '
        'MebLaTvEind3
        '
        Me.MebLaTvEind3.AllowZeros = True
        Me.MebLaTvEind3.Enabled = False
        Me.MebLaTvEind3.Location = New System.Drawing.Point(92, 97)
        Me.MebLaTvEind3.Mask = "00/00"
        Me.MebLaTvEind3.Name = "MebLaTvEind3"
        Me.MebLaTvEind3.SelectAllOnFocus = True
        Me.MebLaTvEind3.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind3.TabIndex = 10
        Me.MebLaTvEind3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin3
        '
        Me.MebLaTvBegin3.AllowZeros = True
        Me.MebLaTvBegin3.Enabled = False
        Me.MebLaTvBegin3.Location = New System.Drawing.Point(30, 97)
        Me.MebLaTvBegin3.Mask = "00/00"
        Me.MebLaTvBegin3.Name = "MebLaTvBegin3"
        Me.MebLaTvBegin3.SelectAllOnFocus = True
        Me.MebLaTvBegin3.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin3.TabIndex = 9
        Me.MebLaTvBegin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(11, 74)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(14, 15)
        Me.Label34.TabIndex = 8
        Me.Label34.Text = "3"
        '
        'MebLaTvEind2
        '
        Me.MebLaTvEind2.AllowZeros = True
        Me.MebLaTvEind2.Enabled = False
        Me.MebLaTvEind2.Location = New System.Drawing.Point(92, 71)
        Me.MebLaTvEind2.Mask = "00/00"
        Me.MebLaTvEind2.Name = "MebLaTvEind2"
        Me.MebLaTvEind2.SelectAllOnFocus = True
        Me.MebLaTvEind2.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind2.TabIndex = 7
        Me.MebLaTvEind2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin2
        '
        Me.MebLaTvBegin2.AllowZeros = True
        Me.MebLaTvBegin2.Enabled = False
        Me.MebLaTvBegin2.Location = New System.Drawing.Point(30, 71)
        Me.MebLaTvBegin2.Mask = "00/00"
        Me.MebLaTvBegin2.Name = "MebLaTvBegin2"
        Me.MebLaTvBegin2.SelectAllOnFocus = True
        Me.MebLaTvBegin2.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin2.TabIndex = 6
        Me.MebLaTvBegin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(11, 48)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(14, 15)
        Me.Label33.TabIndex = 5
        Me.Label33.Text = "2"
        '
        'MebLaTvEind1
        '
        Me.MebLaTvEind1.AllowZeros = True
        Me.MebLaTvEind1.Enabled = False
        Me.MebLaTvEind1.Location = New System.Drawing.Point(92, 45)
        Me.MebLaTvEind1.Mask = "00/00"
        Me.MebLaTvEind1.Name = "MebLaTvEind1"
        Me.MebLaTvEind1.SelectAllOnFocus = True
        Me.MebLaTvEind1.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind1.TabIndex = 4
        Me.MebLaTvEind1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin1
        '
        Me.MebLaTvBegin1.AllowZeros = True
        Me.MebLaTvBegin1.Enabled = False
        Me.MebLaTvBegin1.Location = New System.Drawing.Point(30, 45)
        Me.MebLaTvBegin1.Mask = "00/00"
        Me.MebLaTvBegin1.Name = "MebLaTvBegin1"
        Me.MebLaTvBegin1.SelectAllOnFocus = True
        Me.MebLaTvBegin1.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin1.TabIndex = 3
        Me.MebLaTvBegin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(11, 22)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(14, 15)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "1"
        '
        'MebLaTvEind0
        '
        Me.MebLaTvEind0.AllowZeros = True
        Me.MebLaTvEind0.Enabled = False
        Me.MebLaTvEind0.Location = New System.Drawing.Point(92, 19)
        Me.MebLaTvEind0.Mask = "00/00"
        Me.MebLaTvEind0.Name = "MebLaTvEind0"
        Me.MebLaTvEind0.SelectAllOnFocus = True
        Me.MebLaTvEind0.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvEind0.TabIndex = 1
        Me.MebLaTvEind0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MebLaTvBegin0
        '
        Me.MebLaTvBegin0.AllowZeros = True
        Me.MebLaTvBegin0.Enabled = False
        Me.MebLaTvBegin0.Location = New System.Drawing.Point(30, 19)
        Me.MebLaTvBegin0.Mask = "00/00"
        Me.MebLaTvBegin0.Name = "MebLaTvBegin0"
        Me.MebLaTvBegin0.SelectAllOnFocus = True
        Me.MebLaTvBegin0.Size = New System.Drawing.Size(47, 20)
        Me.MebLaTvBegin0.TabIndex = 0
        Me.MebLaTvBegin0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkPerDat
        '
        Me.chkPerDat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPerDat.Location = New System.Drawing.Point(22, 351)
        Me.chkPerDat.Name = "chkPerDat"
        Me.chkPerDat.Size = New System.Drawing.Size(306, 18)
        Me.chkPerDat.TabIndex = 86
        Me.chkPerDat.Text = "Periodenr en datum gebruiken bij Bereken"
        Me.chkPerDat.UseVisualStyleBackColor = True
        '
        'ChkMeldKopie
        '
        Me.ChkMeldKopie.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMeldKopie.Location = New System.Drawing.Point(22, 327)
        Me.ChkMeldKopie.Name = "ChkMeldKopie"
        Me.ChkMeldKopie.Size = New System.Drawing.Size(306, 18)
        Me.ChkMeldKopie.TabIndex = 85
        Me.ChkMeldKopie.Text = "Geen melding Maak Kopie na loonaangifte"
        Me.ChkMeldKopie.UseVisualStyleBackColor = True
        '
        'lstLaTv
        '
        Me.lstLaTv.FormattingEnabled = True
        Me.lstLaTv.Items.AddRange(New Object() {"Maand", "4 weken", "Halfjaar", "Jaar"})
        Me.lstLaTv.Location = New System.Drawing.Point(22, 45)
        Me.lstLaTv.Name = "lstLaTv"
        Me.lstLaTv.Size = New System.Drawing.Size(85, 56)
        Me.lstLaTv.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(19, 25)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(116, 15)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Loonaangifte tijdvak"
        '
        'TabDiversen
        '
        Me.TabDiversen.BackColor = System.Drawing.SystemColors.Control
        Me.TabDiversen.Controls.Add(Me.chk_VerhogenUren)
        Me.TabDiversen.Controls.Add(Me.ChkSchijn)
        Me.TabDiversen.Controls.Add(Me.GGroepscode)
        Me.TabDiversen.Controls.Add(Me.lblGroep)
        Me.TabDiversen.Controls.Add(Me.chkLHmagMin)
        Me.TabDiversen.Controls.Add(Me.FraDU)
        Me.TabDiversen.Controls.Add(Me.CmdZoek)
        Me.TabDiversen.Controls.Add(Me.TxtCaoZoek)
        Me.TabDiversen.Controls.Add(Me.LstCao)
        Me.TabDiversen.Controls.Add(Me.Label48)
        Me.TabDiversen.Controls.Add(Me.FrmBetaal)
        Me.TabDiversen.Controls.Add(Me.FraMeld)
        Me.TabDiversen.Location = New System.Drawing.Point(4, 22)
        Me.TabDiversen.Name = "TabDiversen"
        Me.TabDiversen.Size = New System.Drawing.Size(667, 422)
        Me.TabDiversen.TabIndex = 6
        Me.TabDiversen.Text = "Diversen"
        '
        'chk_VerhogenUren
        '
        Me.chk_VerhogenUren.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_VerhogenUren.Location = New System.Drawing.Point(326, 79)
        Me.chk_VerhogenUren.Name = "chk_VerhogenUren"
        Me.chk_VerhogenUren.Size = New System.Drawing.Size(327, 19)
        Me.chk_VerhogenUren.TabIndex = 98
        Me.chk_VerhogenUren.Text = "Uren verhogen door uitbetalen reservering"
        Me.chk_VerhogenUren.UseVisualStyleBackColor = True
        '
        'ChkSchijn
        '
        Me.ChkSchijn.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkSchijn.Location = New System.Drawing.Point(326, 12)
        Me.ChkSchijn.Name = "ChkSchijn"
        Me.ChkSchijn.Size = New System.Drawing.Size(327, 18)
        Me.ChkSchijn.TabIndex = 97
        Me.ChkSchijn.Text = "Vergelijk netto minimum loon (Wet Aanpak Schijnconstructies)"
        Me.ChkSchijn.UseVisualStyleBackColor = True
        '
        'GGroepscode
        '
        Me.GGroepscode.AantalDecimalen = 0
        Me.GGroepscode.AllowMinSign = False
        Me.GGroepscode.AutoFill = True
        Me.GGroepscode.Currency = False
        Me.GGroepscode.Location = New System.Drawing.Point(629, 54)
        Me.GGroepscode.MaxLength = 2
        Me.GGroepscode.Name = "GGroepscode"
        Me.GGroepscode.Percentage = False
        Me.GGroepscode.SelectAllOnFocus = True
        Me.GGroepscode.Size = New System.Drawing.Size(24, 20)
        Me.GGroepscode.TabIndex = 95
        Me.GGroepscode.VerplichtNegatief = False
        '
        'lblGroep
        '
        Me.lblGroep.Location = New System.Drawing.Point(327, 57)
        Me.lblGroep.Name = "lblGroep"
        Me.lblGroep.Size = New System.Drawing.Size(284, 13)
        Me.lblGroep.TabIndex = 96
        Me.lblGroep.Text = "Groepscode (hier kunt u wg's mee groeperen)"
        '
        'chkLHmagMin
        '
        Me.chkLHmagMin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkLHmagMin.Location = New System.Drawing.Point(325, 33)
        Me.chkLHmagMin.Name = "chkLHmagMin"
        Me.chkLHmagMin.Size = New System.Drawing.Size(328, 18)
        Me.chkLHmagMin.TabIndex = 94
        Me.chkLHmagMin.Text = "Negatieve loonheffing toestaan"
        Me.chkLHmagMin.UseVisualStyleBackColor = True
        '
        'FraDU
        '
        Me.FraDU.Controls.Add(Me.lblSystDag3)
        Me.FraDU.Controls.Add(Me.lblSystDag2)
        Me.FraDU.Controls.Add(Me.lblSystDag1)
        Me.FraDU.Controls.Add(Me.lblSystDag0)
        Me.FraDU.Controls.Add(Me.lblSystDag)
        Me.FraDU.Controls.Add(Me.GroupBox2)
        Me.FraDU.Controls.Add(Me.lblSysUur)
        Me.FraDU.Controls.Add(Me.GroupBox1)
        Me.FraDU.Location = New System.Drawing.Point(325, 118)
        Me.FraDU.Name = "FraDU"
        Me.FraDU.Size = New System.Drawing.Size(328, 125)
        Me.FraDU.TabIndex = 92
        Me.FraDU.TabStop = False
        Me.FraDU.Text = "Systeem berekening loon per"
        '
        'lblSystDag3
        '
        Me.lblSystDag3.AutoSize = True
        Me.lblSystDag3.Location = New System.Drawing.Point(18, 101)
        Me.lblSystDag3.Name = "lblSystDag3"
        Me.lblSystDag3.Size = New System.Drawing.Size(209, 15)
        Me.lblSystDag3.TabIndex = 15
        Me.lblSystDag3.Text = "Werkelijke dagen betreffende maand"
        '
        'lblSystDag2
        '
        Me.lblSystDag2.AutoSize = True
        Me.lblSystDag2.Location = New System.Drawing.Point(18, 79)
        Me.lblSystDag2.Name = "lblSystDag2"
        Me.lblSystDag2.Size = New System.Drawing.Size(90, 15)
        Me.lblSystDag2.TabIndex = 14
        Me.lblSystDag2.Text = "260 dagen/jaar"
        '
        'lblSystDag1
        '
        Me.lblSystDag1.AutoSize = True
        Me.lblSystDag1.Location = New System.Drawing.Point(18, 57)
        Me.lblSystDag1.Name = "lblSystDag1"
        Me.lblSystDag1.Size = New System.Drawing.Size(163, 15)
        Me.lblSystDag1.TabIndex = 13
        Me.lblSystDag1.Text = "Werkelijke aantal dagen/jaar"
        '
        'lblSystDag0
        '
        Me.lblSystDag0.AutoSize = True
        Me.lblSystDag0.Location = New System.Drawing.Point(18, 34)
        Me.lblSystDag0.Name = "lblSystDag0"
        Me.lblSystDag0.Size = New System.Drawing.Size(215, 15)
        Me.lblSystDag0.TabIndex = 12
        Me.lblSystDag0.Text = "261 dagen/jaar (gemiddelde systeem)"
        '
        'lblSystDag
        '
        Me.lblSystDag.Location = New System.Drawing.Point(232, 10)
        Me.lblSystDag.Name = "lblSystDag"
        Me.lblSystDag.Size = New System.Drawing.Size(27, 20)
        Me.lblSystDag.TabIndex = 9
        Me.lblSystDag.Text = "Dag"
        Me.lblSystDag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OptSystDag3)
        Me.GroupBox2.Controls.Add(Me.OptSystDag2)
        Me.GroupBox2.Controls.Add(Me.OptSystDag1)
        Me.GroupBox2.Controls.Add(Me.OptSystDag0)
        Me.GroupBox2.Location = New System.Drawing.Point(222, 25)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(42, 98)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'OptSystDag3
        '
        Me.OptSystDag3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptSystDag3.Location = New System.Drawing.Point(13, 74)
        Me.OptSystDag3.Name = "OptSystDag3"
        Me.OptSystDag3.Size = New System.Drawing.Size(17, 17)
        Me.OptSystDag3.TabIndex = 11
        Me.OptSystDag3.TabStop = True
        Me.OptSystDag3.UseVisualStyleBackColor = True
        '
        'OptSystDag2
        '
        Me.OptSystDag2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptSystDag2.Location = New System.Drawing.Point(13, 52)
        Me.OptSystDag2.Name = "OptSystDag2"
        Me.OptSystDag2.Size = New System.Drawing.Size(17, 17)
        Me.OptSystDag2.TabIndex = 10
        Me.OptSystDag2.TabStop = True
        Me.OptSystDag2.UseVisualStyleBackColor = True
        '
        'OptSystDag1
        '
        Me.OptSystDag1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptSystDag1.Location = New System.Drawing.Point(13, 30)
        Me.OptSystDag1.Name = "OptSystDag1"
        Me.OptSystDag1.Size = New System.Drawing.Size(17, 17)
        Me.OptSystDag1.TabIndex = 9
        Me.OptSystDag1.TabStop = True
        Me.OptSystDag1.UseVisualStyleBackColor = True
        '
        'OptSystDag0
        '
        Me.OptSystDag0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptSystDag0.Location = New System.Drawing.Point(13, 8)
        Me.OptSystDag0.Name = "OptSystDag0"
        Me.OptSystDag0.Size = New System.Drawing.Size(17, 17)
        Me.OptSystDag0.TabIndex = 8
        Me.OptSystDag0.TabStop = True
        Me.OptSystDag0.UseVisualStyleBackColor = True
        '
        'lblSysUur
        '
        Me.lblSysUur.Location = New System.Drawing.Point(286, 10)
        Me.lblSysUur.Name = "lblSysUur"
        Me.lblSysUur.Size = New System.Drawing.Size(27, 18)
        Me.lblSysUur.TabIndex = 10
        Me.lblSysUur.Text = "Uur"
        Me.lblSysUur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptSystUur3)
        Me.GroupBox1.Controls.Add(Me.OptSystUur2)
        Me.GroupBox1.Controls.Add(Me.OptSystUur1)
        Me.GroupBox1.Controls.Add(Me.OptSystUur0)
        Me.GroupBox1.Location = New System.Drawing.Point(281, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(41, 98)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'OptSystUur3
        '
        Me.OptSystUur3.AutoSize = True
        Me.OptSystUur3.Location = New System.Drawing.Point(13, 78)
        Me.OptSystUur3.Name = "OptSystUur3"
        Me.OptSystUur3.Size = New System.Drawing.Size(17, 16)
        Me.OptSystUur3.TabIndex = 7
        Me.OptSystUur3.TabStop = True
        Me.OptSystUur3.UseVisualStyleBackColor = True
        '
        'OptSystUur2
        '
        Me.OptSystUur2.AutoSize = True
        Me.OptSystUur2.Location = New System.Drawing.Point(13, 56)
        Me.OptSystUur2.Name = "OptSystUur2"
        Me.OptSystUur2.Size = New System.Drawing.Size(17, 16)
        Me.OptSystUur2.TabIndex = 6
        Me.OptSystUur2.TabStop = True
        Me.OptSystUur2.UseVisualStyleBackColor = True
        '
        'OptSystUur1
        '
        Me.OptSystUur1.AutoSize = True
        Me.OptSystUur1.Location = New System.Drawing.Point(13, 34)
        Me.OptSystUur1.Name = "OptSystUur1"
        Me.OptSystUur1.Size = New System.Drawing.Size(17, 16)
        Me.OptSystUur1.TabIndex = 5
        Me.OptSystUur1.TabStop = True
        Me.OptSystUur1.UseVisualStyleBackColor = True
        '
        'OptSystUur0
        '
        Me.OptSystUur0.AutoSize = True
        Me.OptSystUur0.Location = New System.Drawing.Point(13, 12)
        Me.OptSystUur0.Name = "OptSystUur0"
        Me.OptSystUur0.Size = New System.Drawing.Size(17, 16)
        Me.OptSystUur0.TabIndex = 4
        Me.OptSystUur0.TabStop = True
        Me.OptSystUur0.UseVisualStyleBackColor = True
        '
        'CmdZoek
        '
        Me.CmdZoek.BackColor = System.Drawing.SystemColors.Control
        Me.CmdZoek.Location = New System.Drawing.Point(571, 251)
        Me.CmdZoek.Name = "CmdZoek"
        Me.CmdZoek.Size = New System.Drawing.Size(83, 20)
        Me.CmdZoek.TabIndex = 91
        Me.CmdZoek.Text = "Zoek"
        Me.CmdZoek.UseVisualStyleBackColor = False
        '
        'TxtCaoZoek
        '
        Me.TxtCaoZoek.Location = New System.Drawing.Point(454, 251)
        Me.TxtCaoZoek.Name = "TxtCaoZoek"
        Me.TxtCaoZoek.Size = New System.Drawing.Size(111, 20)
        Me.TxtCaoZoek.TabIndex = 90
        '
        'LstCao
        '
        Me.LstCao.FormattingEnabled = True
        Me.LstCao.Location = New System.Drawing.Point(7, 277)
        Me.LstCao.Name = "LstCao"
        Me.LstCao.Size = New System.Drawing.Size(648, 134)
        Me.LstCao.TabIndex = 89
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(10, 254)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(516, 17)
        Me.Label48.TabIndex = 88
        Me.Label48.Text = "Code CAO die voor de meeste werknemers zal gelden (zoeken >>>>>)"
        '
        'FrmBetaal
        '
        Me.FrmBetaal.Controls.Add(Me.TxtBGCOmschr)
        Me.FrmBetaal.Controls.Add(Me.TxtBetaalNaam)
        Me.FrmBetaal.Controls.Add(Me.Label47)
        Me.FrmBetaal.Controls.Add(Me.Label46)
        Me.FrmBetaal.Controls.Add(Me.Label45)
        Me.FrmBetaal.Location = New System.Drawing.Point(7, 118)
        Me.FrmBetaal.Name = "FrmBetaal"
        Me.FrmBetaal.Size = New System.Drawing.Size(282, 123)
        Me.FrmBetaal.TabIndex = 87
        Me.FrmBetaal.TabStop = False
        Me.FrmBetaal.Text = "Betaling via SEPA"
        '
        'TxtBGCOmschr
        '
        Me.TxtBGCOmschr.Location = New System.Drawing.Point(18, 87)
        Me.TxtBGCOmschr.Name = "TxtBGCOmschr"
        Me.TxtBGCOmschr.Size = New System.Drawing.Size(170, 20)
        Me.TxtBGCOmschr.TabIndex = 4
        '
        'TxtBetaalNaam
        '
        Me.TxtBetaalNaam.Location = New System.Drawing.Point(18, 38)
        Me.TxtBetaalNaam.Name = "TxtBetaalNaam"
        Me.TxtBetaalNaam.Size = New System.Drawing.Size(234, 20)
        Me.TxtBetaalNaam.TabIndex = 3
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(195, 90)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(66, 15)
        Me.Label47.TabIndex = 2
        Me.Label47.Text = "PeriodeNr."
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(15, 71)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(201, 15)
        Me.Label46.TabIndex = 1
        Me.Label46.Text = "Omschrijving bij betaling netto loon:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(15, 22)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(272, 15)
        Me.Label45.TabIndex = 0
        Me.Label45.Text = "Naam betaler als afwijkend van naam werkgever"
        '
        'FraMeld
        '
        Me.FraMeld.Controls.Add(Me.ChkMeldEindContractPlus)
        Me.FraMeld.Controls.Add(Me.ChkMeldEindContractMin)
        Me.FraMeld.Controls.Add(Me.ChkPelsalixIndienstPlus)
        Me.FraMeld.Controls.Add(Me.ChkPelsalixIndienstMin)
        Me.FraMeld.Controls.Add(Me.ChkPelsalixVerjaarPlus)
        Me.FraMeld.Controls.Add(Me.ChkPelsalixVerjaarMin)
        Me.FraMeld.Controls.Add(Me.ChkMeldEindContract)
        Me.FraMeld.Controls.Add(Me.ChkPelsalixInDienst)
        Me.FraMeld.Controls.Add(Me.ChkPelsalixVerjaar)
        Me.FraMeld.Location = New System.Drawing.Point(7, 10)
        Me.FraMeld.Name = "FraMeld"
        Me.FraMeld.Size = New System.Drawing.Size(282, 91)
        Me.FraMeld.TabIndex = 86
        Me.FraMeld.TabStop = False
        Me.FraMeld.Text = "Meldingen bij Bereken      Deze periode    Min1   Plus1"
        '
        'ChkMeldEindContractPlus
        '
        Me.ChkMeldEindContractPlus.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMeldEindContractPlus.Location = New System.Drawing.Point(249, 66)
        Me.ChkMeldEindContractPlus.Name = "ChkMeldEindContractPlus"
        Me.ChkMeldEindContractPlus.Size = New System.Drawing.Size(18, 18)
        Me.ChkMeldEindContractPlus.TabIndex = 93
        Me.ChkMeldEindContractPlus.Text = "CheckBox1"
        Me.ChkMeldEindContractPlus.UseVisualStyleBackColor = True
        Me.ChkMeldEindContractPlus.Visible = False
        '
        'ChkMeldEindContractMin
        '
        Me.ChkMeldEindContractMin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMeldEindContractMin.Location = New System.Drawing.Point(214, 66)
        Me.ChkMeldEindContractMin.Name = "ChkMeldEindContractMin"
        Me.ChkMeldEindContractMin.Size = New System.Drawing.Size(18, 18)
        Me.ChkMeldEindContractMin.TabIndex = 92
        Me.ChkMeldEindContractMin.Text = "CheckBox1"
        Me.ChkMeldEindContractMin.UseVisualStyleBackColor = True
        Me.ChkMeldEindContractMin.Visible = False
        '
        'ChkPelsalixIndienstPlus
        '
        Me.ChkPelsalixIndienstPlus.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPelsalixIndienstPlus.Location = New System.Drawing.Point(249, 45)
        Me.ChkPelsalixIndienstPlus.Name = "ChkPelsalixIndienstPlus"
        Me.ChkPelsalixIndienstPlus.Size = New System.Drawing.Size(18, 18)
        Me.ChkPelsalixIndienstPlus.TabIndex = 91
        Me.ChkPelsalixIndienstPlus.Text = "CheckBox1"
        Me.ChkPelsalixIndienstPlus.UseVisualStyleBackColor = True
        '
        'ChkPelsalixIndienstMin
        '
        Me.ChkPelsalixIndienstMin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPelsalixIndienstMin.Location = New System.Drawing.Point(214, 45)
        Me.ChkPelsalixIndienstMin.Name = "ChkPelsalixIndienstMin"
        Me.ChkPelsalixIndienstMin.Size = New System.Drawing.Size(18, 18)
        Me.ChkPelsalixIndienstMin.TabIndex = 90
        Me.ChkPelsalixIndienstMin.Text = "CheckBox1"
        Me.ChkPelsalixIndienstMin.UseVisualStyleBackColor = True
        '
        'ChkPelsalixVerjaarPlus
        '
        Me.ChkPelsalixVerjaarPlus.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPelsalixVerjaarPlus.Location = New System.Drawing.Point(249, 24)
        Me.ChkPelsalixVerjaarPlus.Name = "ChkPelsalixVerjaarPlus"
        Me.ChkPelsalixVerjaarPlus.Size = New System.Drawing.Size(18, 18)
        Me.ChkPelsalixVerjaarPlus.TabIndex = 89
        Me.ChkPelsalixVerjaarPlus.Text = "CheckBox1"
        Me.ChkPelsalixVerjaarPlus.UseVisualStyleBackColor = True
        '
        'ChkPelsalixVerjaarMin
        '
        Me.ChkPelsalixVerjaarMin.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPelsalixVerjaarMin.Location = New System.Drawing.Point(214, 24)
        Me.ChkPelsalixVerjaarMin.Name = "ChkPelsalixVerjaarMin"
        Me.ChkPelsalixVerjaarMin.Size = New System.Drawing.Size(18, 18)
        Me.ChkPelsalixVerjaarMin.TabIndex = 88
        Me.ChkPelsalixVerjaarMin.Text = "CheckBox1"
        Me.ChkPelsalixVerjaarMin.UseVisualStyleBackColor = True
        '
        'ChkMeldEindContract
        '
        Me.ChkMeldEindContract.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkMeldEindContract.Checked = True
        Me.ChkMeldEindContract.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkMeldEindContract.Enabled = False
        Me.ChkMeldEindContract.Location = New System.Drawing.Point(6, 66)
        Me.ChkMeldEindContract.Name = "ChkMeldEindContract"
        Me.ChkMeldEindContract.Size = New System.Drawing.Size(191, 18)
        Me.ChkMeldEindContract.TabIndex = 87
        Me.ChkMeldEindContract.Text = "Als einde contract"
        Me.ChkMeldEindContract.UseVisualStyleBackColor = True
        Me.ChkMeldEindContract.Visible = False
        '
        'ChkPelsalixInDienst
        '
        Me.ChkPelsalixInDienst.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPelsalixInDienst.Location = New System.Drawing.Point(6, 45)
        Me.ChkPelsalixInDienst.Name = "ChkPelsalixInDienst"
        Me.ChkPelsalixInDienst.Size = New System.Drawing.Size(191, 18)
        Me.ChkPelsalixInDienst.TabIndex = 85
        Me.ChkPelsalixInDienst.Text = "Als X jaar in dienst"
        Me.ChkPelsalixInDienst.UseVisualStyleBackColor = True
        '
        'ChkPelsalixVerjaar
        '
        Me.ChkPelsalixVerjaar.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkPelsalixVerjaar.Location = New System.Drawing.Point(6, 24)
        Me.ChkPelsalixVerjaar.Name = "ChkPelsalixVerjaar"
        Me.ChkPelsalixVerjaar.Size = New System.Drawing.Size(191, 18)
        Me.ChkPelsalixVerjaar.TabIndex = 83
        Me.ChkPelsalixVerjaar.Text = "Als werknemer jarig is"
        Me.ChkPelsalixVerjaar.UseVisualStyleBackColor = True
        '
        'CmdVorige
        '
        Me.CmdVorige.BackColor = System.Drawing.SystemColors.Control
        Me.CmdVorige.Image = My.Resources.Resources.ArrowLinksBlauw
        Me.CmdVorige.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.CmdVorige.Location = New System.Drawing.Point(708, 117)
        Me.CmdVorige.Name = "CmdVorige"
        Me.CmdVorige.Size = New System.Drawing.Size(48, 44)
        Me.CmdVorige.TabIndex = 28
        Me.CmdVorige.UseVisualStyleBackColor = False
        '
        'CmdVolgnr
        '
        Me.CmdVolgnr.BackColor = System.Drawing.SystemColors.Control
        Me.CmdVolgnr.Image = My.Resources.Resources.ArrowRechtsBlauw
        Me.CmdVolgnr.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdVolgnr.Location = New System.Drawing.Point(756, 117)
        Me.CmdVolgnr.Name = "CmdVolgnr"
        Me.CmdVolgnr.Size = New System.Drawing.Size(48, 44)
        Me.CmdVolgnr.TabIndex = 29
        Me.CmdVolgnr.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(709, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 69
        Me.PictureBox2.TabStop = False
        '
        'lblEmpCao
        '
        Me.lblEmpCao.AutoSize = True
        Me.lblEmpCao.Location = New System.Drawing.Point(705, 516)
        Me.lblEmpCao.Name = "lblEmpCao"
        Me.lblEmpCao.Size = New System.Drawing.Size(46, 15)
        Me.lblEmpCao.TabIndex = 88
        Me.lblEmpCao.Text = "EmpNr"
        Me.lblEmpCao.Visible = False
        '
        'cmd_UwBestand
        '
        Me.cmd_UwBestand.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_UwBestand.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmd_UwBestand.Location = New System.Drawing.Point(708, 442)
        Me.cmd_UwBestand.Name = "cmd_UwBestand"
        Me.cmd_UwBestand.Size = New System.Drawing.Size(95, 23)
        Me.cmd_UwBestand.TabIndex = 89
        Me.cmd_UwBestand.Text = "Uw &bestand"
        Me.cmd_UwBestand.UseVisualStyleBackColor = True
        '
        'btnZipHD
        '
        Me.btnZipHD.BackColor = System.Drawing.SystemColors.Control
        Me.btnZipHD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnZipHD.Location = New System.Drawing.Point(708, 471)
        Me.btnZipHD.Name = "btnZipHD"
        Me.btnZipHD.Size = New System.Drawing.Size(95, 23)
        Me.btnZipHD.TabIndex = 91
        Me.btnZipHD.Text = "Zip > Helpdesk"
        Me.btnZipHD.UseVisualStyleBackColor = True
        '
        'frmWgMut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(818, 594)
        Me.Controls.Add(Me.btnZipHD)
        Me.Controls.Add(Me.cmd_UwBestand)
        Me.Controls.Add(Me.lblEmpCao)
        Me.Controls.Add(Me.SStab1)
        Me.Controls.Add(Me.txtZoeknaam)
        Me.Controls.Add(Me.label15)
        Me.Controls.Add(Me.txtNaam)
        Me.Controls.Add(Me.lblNaam)
        Me.Controls.Add(Me.lblNr)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.cmdCaoEmps)
        Me.Controls.Add(Me.cmdGrondies)
        Me.Controls.Add(Me.cmdGrootboek)
        Me.Controls.Add(Me.CmdAfd)
        Me.Controls.Add(Me.cmdRTB)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.CmdAndere)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.CmdVorige)
        Me.Controls.Add(Me.CmdVolgnr)
        Me.Controls.Add(Me.lblPicKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmWgMut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Muteren Werkgever"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SStab1.ResumeLayout(False)
        Me.TabAlgemeen.ResumeLayout(False)
        Me.TabAlgemeen.PerformLayout()
        Me.TabInhoudingen.ResumeLayout(False)
        Me.TabInhoudingen.PerformLayout()
        Me.SStab2.ResumeLayout(False)
        Me.SubTabInhWnVerz.ResumeLayout(False)
        Me.SubTabInhWnVerz.PerformLayout()
        CType(Me.FGW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SubTabInhPensioen.ResumeLayout(False)
        Me.SubTabInhPensioen.PerformLayout()
        CType(Me.FgP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SubTabInhSocF.ResumeLayout(False)
        Me.SubTabInhSocF.PerformLayout()
        CType(Me.FGsf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabIndelingSlip.ResumeLayout(False)
        Me.TabIndelingSlip.PerformLayout()
        Me.GrpBoxLayout.ResumeLayout(False)
        Me.GrpBoxLayout.PerformLayout()
        Me.FraOpties.ResumeLayout(False)
        Me.FraPrOpSl.ResumeLayout(False)
        Me.FraLoongeg.ResumeLayout(False)
        Me.TabExport.ResumeLayout(False)
        Me.SStabExport.ResumeLayout(False)
        Me.SubTabExpBH.ResumeLayout(False)
        Me.SubTabExpBH.PerformLayout()
        Me.FrmPos.ResumeLayout(False)
        Me.FrmPos.PerformLayout()
        Me.FrmAfd.ResumeLayout(False)
        Me.FrmAfd.PerformLayout()
        Me.FrmTekst.ResumeLayout(False)
        Me.FrmTekst.PerformLayout()
        Me.SubTabOpslagPDF.ResumeLayout(False)
        Me.SubTabOpslagPDF.PerformLayout()
        Me.FrmPrSl.ResumeLayout(False)
        Me.FrmPrSl.PerformLayout()
        Me.SubTabNorratec.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbSendSlipMethod.ResumeLayout(False)
        Me.gbSendSlipMethod.PerformLayout()
        Me.TabReservering.ResumeLayout(False)
        Me.TabReservering.PerformLayout()
        Me.FraResWE.ResumeLayout(False)
        Me.FraResWE.PerformLayout()
        Me.TabLoonaangifte.ResumeLayout(False)
        Me.TabLoonaangifte.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.TabDiversen.ResumeLayout(False)
        Me.TabDiversen.PerformLayout()
        Me.FraDU.ResumeLayout(False)
        Me.FraDU.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FrmBetaal.ResumeLayout(False)
        Me.FrmBetaal.PerformLayout()
        Me.FraMeld.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
