Partial Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tbc_WerkNemer = New System.Windows.Forms.TabControl()
        Me.tpg_Algemeen = New System.Windows.Forms.TabPage()
        Me.cboRedenEindeIkv = New System.Windows.Forms.ComboBox()
        Me.chkEmailInUpa = New System.Windows.Forms.CheckBox()
        Me.lblLeeftijd = New System.Windows.Forms.Label()
        Me.lbl_RedenEindeIKV = New System.Windows.Forms.Label()
        Me.txt_Postcode = New System.Windows.Forms.MaskedTextBox()
        Me.cbo_Nationaliteit = New System.Windows.Forms.ComboBox()
        Me.cbo_Woonland = New System.Windows.Forms.ComboBox()
        Me.lgs_GeboorteDatum = New SelnoDor.SelnoDorDateBox()
        Me.lgs_DatumUitDienst = New SelnoDor.SelnoDorDateBox()
        Me.lgs_DatumEindContract = New SelnoDor.SelnoDorDateBox()
        Me.lgs_HistorischInDienst = New SelnoDor.SelnoDorDateBox()
        Me.lgs_DatumInDienst = New SelnoDor.SelnoDorDateBox()
        Me.lgs_BsnNummer = New SelnoDor.SelnoDorBsnBox()
        Me.txt_GeboorteNaamVoorVoegsel = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_GeboorteNaam = New System.Windows.Forms.TextBox()
        Me.lbl_GeboorteNaam = New System.Windows.Forms.Label()
        Me.lbl_Melding = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Ontslagen = New System.Windows.Forms.Label()
        Me.lst_Ontslag = New System.Windows.Forms.ListBox()
        Me.cbo_Afdeling = New System.Windows.Forms.ComboBox()
        Me.lbl_Afdeling = New System.Windows.Forms.Label()
        Me.lbl_EindeContract = New System.Windows.Forms.Label()
        Me.lbl_HistorischInDienst = New System.Windows.Forms.Label()
        Me.lbl_DatumInDienst = New System.Windows.Forms.Label()
        Me.txt_Beroep = New System.Windows.Forms.TextBox()
        Me.lbl_Beroep = New System.Windows.Forms.Label()
        Me.cbo_MV = New System.Windows.Forms.ComboBox()
        Me.cbo_BurgerlijkeStaat = New System.Windows.Forms.ComboBox()
        Me.lbl_BurgerlijkeStaat = New System.Windows.Forms.Label()
        Me.txt_IdentiteitsBewijs = New System.Windows.Forms.TextBox()
        Me.lbl_IdentiteitsBewijs = New System.Windows.Forms.Label()
        Me.lbl_Nationaliteit = New System.Windows.Forms.Label()
        Me.lbl_GeboorteDatum = New System.Windows.Forms.Label()
        Me.lbl_BSNNummer = New System.Windows.Forms.Label()
        Me.txt_TelefoonNummer = New System.Windows.Forms.TextBox()
        Me.lbl_TelefoonNummer = New System.Windows.Forms.Label()
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.lbl_Email = New System.Windows.Forms.Label()
        Me.lbl_WoonLand = New System.Windows.Forms.Label()
        Me.txt_PlaatsNaam = New System.Windows.Forms.TextBox()
        Me.lbl_PlaatsNaam = New System.Windows.Forms.Label()
        Me.lbl_PostCode = New System.Windows.Forms.Label()
        Me.txt_HuisNummer = New System.Windows.Forms.TextBox()
        Me.txt_Straat = New System.Windows.Forms.TextBox()
        Me.txt_VoorVoegsel = New System.Windows.Forms.TextBox()
        Me.txt_VoorLetters = New System.Windows.Forms.TextBox()
        Me.lbl_HuisNummer = New System.Windows.Forms.Label()
        Me.lbl_Straat = New System.Windows.Forms.Label()
        Me.lbl_VoorLetters = New System.Windows.Forms.Label()
        Me.tpg_Banken = New System.Windows.Forms.TabPage()
        Me.chk_Clieop03 = New System.Windows.Forms.CheckBox()
        Me.tbc_Banken = New System.Windows.Forms.TabControl()
        Me.tpg_BankenNetto1 = New System.Windows.Forms.TabPage()
        Me.lgs_Netto1RekNr = New SelnoDor.SelnoDorIbanBox()
        Me.txt_Netto1Woonplaats = New System.Windows.Forms.TextBox()
        Me.txt_Netto1Begunstigde = New System.Windows.Forms.TextBox()
        Me.lbl_Netto1Woonplaats = New System.Windows.Forms.Label()
        Me.lbl_Netto1Begunstigde = New System.Windows.Forms.Label()
        Me.chk_Netto1Printen = New System.Windows.Forms.CheckBox()
        Me.txt_Netto1Omschrijving = New System.Windows.Forms.TextBox()
        Me.txt_Netto1Bic = New System.Windows.Forms.TextBox()
        Me.lbl_Netto1Omschrijving = New System.Windows.Forms.Label()
        Me.lbl_Netto1Bic = New System.Windows.Forms.Label()
        Me.lbl_Netto1RekNr = New System.Windows.Forms.Label()
        Me.tpg_BankenNetto2 = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbo_LoonCodeTab2 = New System.Windows.Forms.ComboBox()
        Me.lgs_Netto2RekNr = New SelnoDor.SelnoDorIbanBox()
        Me.txt_Netto2Woonplaats = New System.Windows.Forms.TextBox()
        Me.txt_Netto2Begunstigde = New System.Windows.Forms.TextBox()
        Me.lbl_Netto2Woonplaats = New System.Windows.Forms.Label()
        Me.lbl_Netto2Begunstigde = New System.Windows.Forms.Label()
        Me.chk_Netto2Printen = New System.Windows.Forms.CheckBox()
        Me.txt_Netto2Omschrijving = New System.Windows.Forms.TextBox()
        Me.txt_Netto2Bic = New System.Windows.Forms.TextBox()
        Me.lbl_Netto2Omschrijving = New System.Windows.Forms.Label()
        Me.lbl_Netto2Bic = New System.Windows.Forms.Label()
        Me.lbl_Netto2Reknr = New System.Windows.Forms.Label()
        Me.tpg_BankenNetto3 = New System.Windows.Forms.TabPage()
        Me.lbl_LoonCodeTab3 = New System.Windows.Forms.Label()
        Me.cbo_LoonCodeTab3 = New System.Windows.Forms.ComboBox()
        Me.lgs_Netto3RekNr = New SelnoDor.SelnoDorIbanBox()
        Me.txt_Netto3Woonplaats = New System.Windows.Forms.TextBox()
        Me.txt_Netto3Begunstigde = New System.Windows.Forms.TextBox()
        Me.lbl_Netto3Woonplaats = New System.Windows.Forms.Label()
        Me.lbl_Netto3Begunstigde = New System.Windows.Forms.Label()
        Me.chk_Netto3Printen = New System.Windows.Forms.CheckBox()
        Me.txt_Netto3Omschrijving = New System.Windows.Forms.TextBox()
        Me.txt_Netto3Bic = New System.Windows.Forms.TextBox()
        Me.lbl_Netto3Omschrijving = New System.Windows.Forms.Label()
        Me.lbl_Netto3Bic = New System.Windows.Forms.Label()
        Me.lbl_Netto3RekNr = New System.Windows.Forms.Label()
        Me.tpg_BankenReserve = New System.Windows.Forms.TabPage()
        Me.lbl_LoonCodeTab4 = New System.Windows.Forms.Label()
        Me.cbo_LoonCodeTab4 = New System.Windows.Forms.ComboBox()
        Me.lgs_ReserveRekNr = New SelnoDor.SelnoDorIbanBox()
        Me.txt_ReserveWoonplaats = New System.Windows.Forms.TextBox()
        Me.txt_ReserveBegunstigde = New System.Windows.Forms.TextBox()
        Me.lbl_ReserveWoonplaats = New System.Windows.Forms.Label()
        Me.lbl_ReserveBegunstigde = New System.Windows.Forms.Label()
        Me.chk_ReservePrinten = New System.Windows.Forms.CheckBox()
        Me.txt_ReserveOmschrijving = New System.Windows.Forms.TextBox()
        Me.txt_ReserveBic = New System.Windows.Forms.TextBox()
        Me.lbl_ReserveOmschrijving = New System.Windows.Forms.Label()
        Me.lbl_ReserveBic = New System.Windows.Forms.Label()
        Me.lbl_ReserveRekNr = New System.Windows.Forms.Label()
        Me.tpg_BankenLevensloop = New System.Windows.Forms.TabPage()
        Me.lbl_LoonCodeTab5 = New System.Windows.Forms.Label()
        Me.cbo_LoonCodeTab5 = New System.Windows.Forms.ComboBox()
        Me.lgs_LevensloopRekNr = New SelnoDor.SelnoDorIbanBox()
        Me.txt_LevensloopWoonplaats = New System.Windows.Forms.TextBox()
        Me.txt_LevensloopBegunstigde = New System.Windows.Forms.TextBox()
        Me.lbl_LevensloopWoonplaats = New System.Windows.Forms.Label()
        Me.lbl_LevensloopBegunstigde = New System.Windows.Forms.Label()
        Me.chk_LevensloopPrinten = New System.Windows.Forms.CheckBox()
        Me.txt_LevensloopOmschrijving = New System.Windows.Forms.TextBox()
        Me.txt_LevensloopBic = New System.Windows.Forms.TextBox()
        Me.lbl_LevensloopOmschrijving = New System.Windows.Forms.Label()
        Me.lbl_LevensloopBic = New System.Windows.Forms.Label()
        Me.lbl_LevensloopRekNr = New System.Windows.Forms.Label()
        Me.tpg_BankenBankSpaar = New System.Windows.Forms.TabPage()
        Me.lbl_LoonCodeTab6 = New System.Windows.Forms.Label()
        Me.cbo_LoonCodeTab6 = New System.Windows.Forms.ComboBox()
        Me.lgs_BankSpaarRekNr = New SelnoDor.SelnoDorIbanBox()
        Me.txt_BankSpaarWoonplaats = New System.Windows.Forms.TextBox()
        Me.txt_BankSpaarBegunstigde = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chk_BankSpaarPrinten = New System.Windows.Forms.CheckBox()
        Me.txt_BankSpaarOmschrijving = New System.Windows.Forms.TextBox()
        Me.txt_BankSpaarBic = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tpg_CAO = New System.Windows.Forms.TabPage()
        Me.lblCodeCaoAlg = New System.Windows.Forms.Label()
        Me.cmd_CAO = New System.Windows.Forms.Button()
        Me.cbo_Cao = New System.Windows.Forms.ComboBox()
        Me.grpUitzend = New System.Windows.Forms.GroupBox()
        Me.lbl_uitzendFaseFZ = New System.Windows.Forms.Label()
        Me.cbo_UitzendFaseFZ = New System.Windows.Forms.ComboBox()
        Me.lblCaoInlener = New System.Windows.Forms.Label()
        Me.cbo_CaoInlener = New System.Windows.Forms.ComboBox()
        Me.lbl_BouwVerbijzonderingIkvCode = New System.Windows.Forms.Label()
        Me.cbo_BouwVerbijzonderingIkvCode = New System.Windows.Forms.ComboBox()
        Me.grpDetail = New System.Windows.Forms.GroupBox()
        Me.lgs_DetailHandelBeroepsCode = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_DetailHandelBeroepsCode = New System.Windows.Forms.Label()
        Me.lbl_DetailHandelRelatieNummerPensioen = New System.Windows.Forms.Label()
        Me.txt_DetailHandelRelatieNummerPensioen = New System.Windows.Forms.TextBox()
        Me.grpColland = New System.Windows.Forms.GroupBox()
        Me.lbl_AgrarischCodeColland = New System.Windows.Forms.Label()
        Me.cbo_AgrarischCodeColland = New System.Windows.Forms.ComboBox()
        Me.lbl_AgrarischCaoCode = New System.Windows.Forms.Label()
        Me.cbo_AgrarischCaoCode = New System.Windows.Forms.ComboBox()
        Me.lbl_CodeBroepZorg = New System.Windows.Forms.Label()
        Me.txt_CodeBeroepZorg = New System.Windows.Forms.TextBox()
        Me.grpSchoonmaak = New System.Windows.Forms.GroupBox()
        Me.lbl_SchoonmaakOlpCode = New System.Windows.Forms.Label()
        Me.cbo_SchoonmaakOlpCode = New System.Windows.Forms.ComboBox()
        Me.lgs_SchoonmaakBeroepsCode = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_SchoonmaakBeroepsCode = New System.Windows.Forms.Label()
        Me.lbl_SchoonmaakCao = New System.Windows.Forms.Label()
        Me.cbo_SchoonmaakCao = New System.Windows.Forms.ComboBox()
        Me.lbl_RenlavioNrSchoonmaak = New System.Windows.Forms.Label()
        Me.txt_RenlavioNrSchoonmaak = New System.Windows.Forms.TextBox()
        Me.grpBouw = New System.Windows.Forms.GroupBox()
        Me.lbl_RenlavioRelatieNr = New System.Windows.Forms.Label()
        Me.txt_RenlavioRelatienr = New System.Windows.Forms.TextBox()
        Me.lbl_BouwSoortLoon = New System.Windows.Forms.Label()
        Me.cbo_BouwSoortLoon = New System.Windows.Forms.ComboBox()
        Me.lbl_BouwIndividueleVrijstelling = New System.Windows.Forms.Label()
        Me.cbo_BouwIndividueleVrijstelling = New System.Windows.Forms.ComboBox()
        Me.lbl_BouwGemoedsbezwaarde = New System.Windows.Forms.Label()
        Me.cbo_BouwGemoedsBezwaarde = New System.Windows.Forms.ComboBox()
        Me.lbl_BouwBeroepsCode = New System.Windows.Forms.Label()
        Me.lgs_BouwBeroepsCode = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_BouwCaoCode = New System.Windows.Forms.Label()
        Me.cbo_BouwCao = New System.Windows.Forms.ComboBox()
        Me.tpg_Sociaal = New System.Windows.Forms.TabPage()
        Me.grpAWf = New System.Windows.Forms.GroupBox()
        Me.ChkIsUitzendbeding = New System.Windows.Forms.CheckBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.chkJongereHoog = New System.Windows.Forms.CheckBox()
        Me.lblAwfFVH = New System.Windows.Forms.Label()
        Me.lbl_InvloedVerzPlicht = New System.Windows.Forms.Label()
        Me.cbo_InvloedVerzekeringsPlicht = New System.Windows.Forms.ComboBox()
        Me.cboAoSchr = New System.Windows.Forms.ComboBox()
        Me.lblAoSchr = New System.Windows.Forms.Label()
        Me.lblContractDuur = New System.Windows.Forms.Label()
        Me.cboContractDuur = New System.Windows.Forms.ComboBox()
        Me.chkWgBetaling = New System.Windows.Forms.CheckBox()
        Me.chkUrenGrensAwf = New System.Windows.Forms.CheckBox()
        Me.chkJaarurennorm = New System.Windows.Forms.CheckBox()
        Me.cbo_AardArbVerh = New System.Windows.Forms.ComboBox()
        Me.cbo_CodeLagerLoon = New System.Windows.Forms.ComboBox()
        Me.lbl_AardArbeidsVerhouding = New System.Windows.Forms.Label()
        Me.lbl_CodeLagerLoon = New System.Windows.Forms.Label()
        Me.tpg_Fiscaal = New System.Windows.Forms.TabPage()
        Me.tbc_Fiscaal = New System.Windows.Forms.TabControl()
        Me.Tpg_FiscaalAlgemeen = New System.Windows.Forms.TabPage()
        Me.BtnHelpDisabledColor = New System.Windows.Forms.Button()
        Me.lgs_InkomstenVerhoudingNummer = New SelnoDor.SelnoDorNumberBox()
        Me.lst_TabelKleur = New System.Windows.Forms.ListBox()
        Me.lbl_TabelKleur = New System.Windows.Forms.Label()
        Me.grb_BijzonderTarief = New System.Windows.Forms.GroupBox()
        Me.lgs_BijzonderTariefPercentage = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_LoonLHVorigJaar = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_BijzonderTariefUitleg2 = New System.Windows.Forms.Label()
        Me.lbl_LoonLHVorigJaar = New System.Windows.Forms.Label()
        Me.lbl_BijzonderTariefUitleg1 = New System.Windows.Forms.Label()
        Me.grb_LoonHeffing = New System.Windows.Forms.GroupBox()
        Me.ChkInwEu = New System.Windows.Forms.CheckBox()
        Me.ChkInwNL = New System.Windows.Forms.CheckBox()
        Me.lgs_LoonHeffingTijdvak3 = New SelnoDor.SelnoDorDateBox()
        Me.lgs_LoonHeffingTijdvak2 = New SelnoDor.SelnoDorDateBox()
        Me.lgs_LoonHeffingTijdvak1 = New SelnoDor.SelnoDorDateBox()
        Me.chk_JongGehandicapteKorting = New System.Windows.Forms.CheckBox()
        Me.lbl_Tijdvak3 = New System.Windows.Forms.Label()
        Me.lbl_Tijdvak2 = New System.Windows.Forms.Label()
        Me.lbl_Tijdvak1 = New System.Windows.Forms.Label()
        Me.lst_LoonHeffingTijdvak3 = New System.Windows.Forms.ListBox()
        Me.lst_LoonHeffingTijdvak2 = New System.Windows.Forms.ListBox()
        Me.lst_LoonHeffingTijdvak1 = New System.Windows.Forms.ListBox()
        Me.lbl_JaNee = New System.Windows.Forms.Label()
        Me.lbl_MetIngangVan = New System.Windows.Forms.Label()
        Me.lbl_InkomstenVerhoudingNummer = New System.Windows.Forms.Label()
        Me.tpg_FiscaalBijzonder = New System.Windows.Forms.TabPage()
        Me.chkZeevarende = New System.Windows.Forms.CheckBox()
        Me.chk_GeenWerkBonus = New System.Windows.Forms.CheckBox()
        Me.chk_Aannemer = New System.Windows.Forms.CheckBox()
        Me.chk_GeenLoonheffing = New System.Windows.Forms.CheckBox()
        Me.chk_RegelingLH = New System.Windows.Forms.CheckBox()
        Me.chk_RegelingSV = New System.Windows.Forms.CheckBox()
        Me.chk_Afkoop = New System.Windows.Forms.CheckBox()
        Me.chk_ProstitutieRegeling = New System.Windows.Forms.CheckBox()
        Me.chk_GemoedsBezwaarde = New System.Windows.Forms.CheckBox()
        Me.chk_AnoniemTarief = New System.Windows.Forms.CheckBox()
        Me.chk_Nedeco = New System.Windows.Forms.CheckBox()
        Me.chk_Student = New System.Windows.Forms.CheckBox()
        Me.lbl_SporterBuitenlandGage = New System.Windows.Forms.Label()
        Me.chk_SporterBuitenland = New System.Windows.Forms.CheckBox()
        Me.lbl_ArtiestGage = New System.Windows.Forms.Label()
        Me.chk_ArtiestBuitenland = New System.Windows.Forms.CheckBox()
        Me.chk_ArtiestBinnenland = New System.Windows.Forms.CheckBox()
        Me.grb_VakantieBonnen = New System.Windows.Forms.GroupBox()
        Me.rdb_VakantieDagenPlus20 = New System.Windows.Forms.RadioButton()
        Me.rdb_VakantieDagenMin20 = New System.Windows.Forms.RadioButton()
        Me.rdb_VakantieNormaleTabel = New System.Windows.Forms.RadioButton()
        Me.lbl_BijzondereCategorien = New System.Windows.Forms.Label()
        Me.lgs_SporterBuitenlandGage = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_ArtiestGage = New SelnoDor.SelnoDorNumberBox()
        Me.lst_BijzondereCategorien = New System.Windows.Forms.ListBox()
        Me.tpg_FiscaalVragen = New System.Windows.Forms.TabPage()
        Me.lgs_KostenVoordeel = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_KostenVoordeel = New System.Windows.Forms.Label()
        Me.lgs_FiscaalContractLoon = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_FiscaalContractLoon = New System.Windows.Forms.Label()
        Me.cbo_InkomensCode = New System.Windows.Forms.ComboBox()
        Me.lst_AutoVanDeZaak = New System.Windows.Forms.ListBox()
        Me.lbl_AutoVanDeZaak = New System.Windows.Forms.Label()
        Me.chk_Wajong = New System.Windows.Forms.CheckBox()
        Me.chk_AowAlleenstaandeOuder = New System.Windows.Forms.CheckBox()
        Me.chk_PersoneelsLening = New System.Windows.Forms.CheckBox()
        Me.chk_CarpoolOud = New System.Windows.Forms.CheckBox()
        Me.chk_VervoerWerkGever = New System.Windows.Forms.CheckBox()
        Me.lbl_InkomensCode = New System.Windows.Forms.Label()
        Me.lbl_FiscaleVragen = New System.Windows.Forms.Label()
        Me.tpg_Subsidie = New System.Windows.Forms.TabPage()
        Me.chkLkvHerplaatsAgh = New System.Windows.Forms.CheckBox()
        Me.chkLkvBanenafspraak = New System.Windows.Forms.CheckBox()
        Me.chkLkvGehandicapt = New System.Windows.Forms.CheckBox()
        Me.chkLkvOuderen = New System.Windows.Forms.CheckBox()
        Me.tpg_Instelling = New System.Windows.Forms.TabPage()
        Me.lbl_NietMeenemenOlp = New System.Windows.Forms.Label()
        Me.cbo_NietMeenemenOlp = New System.Windows.Forms.ComboBox()
        Me.GrpWW = New System.Windows.Forms.GroupBox()
        Me.BtnMail = New System.Windows.Forms.Button()
        Me.txtWwPdfSpec = New System.Windows.Forms.TextBox()
        Me.chk_WnOverslaan = New System.Windows.Forms.CheckBox()
        Me.tbc_Instelling = New System.Windows.Forms.TabControl()
        Me.tpg_WerknemersVerzekeringen = New System.Windows.Forms.TabPage()
        Me.chk_ZwVerzekerd = New System.Windows.Forms.CheckBox()
        Me.grb_VerzekeringenToepassen = New System.Windows.Forms.GroupBox()
        Me.chk_VerzekeringToepassen20 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen19 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen18 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen17 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen16 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen15 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen14 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen13 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen12 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringToepassen11 = New System.Windows.Forms.CheckBox()
        Me.grb_VerzekeringWnDeel = New System.Windows.Forms.GroupBox()
        Me.chk_VerzekeringWnDeel20 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel19 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel18 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel17 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel16 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel15 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel14 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel13 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel12 = New System.Windows.Forms.CheckBox()
        Me.chk_VerzekeringWnDeel11 = New System.Windows.Forms.CheckBox()
        Me.tpg_PensioenAchtigen = New System.Windows.Forms.TabPage()
        Me.grb_PensioenWNDeel = New System.Windows.Forms.GroupBox()
        Me.chk_PensioenWnDeel10 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel9 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel8 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel7 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel6 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel5 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel4 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel3 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel2 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWnDeel1 = New System.Windows.Forms.CheckBox()
        Me.grb_PensioenWGDeel = New System.Windows.Forms.GroupBox()
        Me.chk_PensioenWgDeel10 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel9 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel8 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel7 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel6 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel5 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel4 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel3 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel2 = New System.Windows.Forms.CheckBox()
        Me.chk_PensioenWgDeel1 = New System.Windows.Forms.CheckBox()
        Me.tpg_SocialeFondsen = New System.Windows.Forms.TabPage()
        Me.grb_SocialeFondsenWnDeel = New System.Windows.Forms.GroupBox()
        Me.chk_SocialeFondsenWnDeel30 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel29 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel28 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel27 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel26 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel25 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel24 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel23 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel22 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWnDeel21 = New System.Windows.Forms.CheckBox()
        Me.grb_SocialeFondsenWgDeel = New System.Windows.Forms.GroupBox()
        Me.chk_SocialeFondsenWgDeel30 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel29 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel28 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel27 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel26 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel25 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel24 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel23 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel22 = New System.Windows.Forms.CheckBox()
        Me.chk_SocialeFondsenWgDeel21 = New System.Windows.Forms.CheckBox()
        Me.tpg_Resver = New System.Windows.Forms.TabPage()
        Me.lbl_GeenReservering = New System.Windows.Forms.Label()
        Me.grb_ReserveringenOpties = New System.Windows.Forms.GroupBox()
        Me.lgs_ReserveringBegin = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_ReserveringPB = New SelnoDor.SelnoDorNumberBox()
        Me.chk_ReserveringVrijval = New System.Windows.Forms.CheckBox()
        Me.lbl_ReserveringBegin = New System.Windows.Forms.Label()
        Me.lbl_ReserveringPB = New System.Windows.Forms.Label()
        Me.chk_ReserveringOpbouw = New System.Windows.Forms.CheckBox()
        Me.chk_ReserveringPrinten = New System.Windows.Forms.CheckBox()
        Me.chk_ReserveringToepassen = New System.Windows.Forms.CheckBox()
        Me.lbl_LoonCodeBouwL = New System.Windows.Forms.Label()
        Me.lst_LoonCodeBouwL = New System.Windows.Forms.ListBox()
        Me.lbl_ResNamen = New System.Windows.Forms.Label()
        Me.lst_Reserveringen = New System.Windows.Forms.ListBox()
        Me.tpg_Extra = New System.Windows.Forms.TabPage()
        Me.Cmd0BestjeWg = New System.Windows.Forms.Button()
        Me.cmd_Bestand = New System.Windows.Forms.Button()
        Me.grp_VrijVeld = New System.Windows.Forms.GroupBox()
        Me.txt_BGWaarde = New System.Windows.Forms.TextBox()
        Me.txt_BGOmschrijving = New System.Windows.Forms.TextBox()
        Me.lbl_BGWaarde = New System.Windows.Forms.Label()
        Me.lbl_BGOmschrijving = New System.Windows.Forms.Label()
        Me.txt_BoodschapSlip = New System.Windows.Forms.TextBox()
        Me.lbl_BoodschapSlip = New System.Windows.Forms.Label()
        Me.txt_Boodschap = New System.Windows.Forms.TextBox()
        Me.lbl_Boodschap = New System.Windows.Forms.Label()
        Me.rtb_Notities = New System.Windows.Forms.RichTextBox()
        Me.lbl_Algemeen = New System.Windows.Forms.Label()
        Me.tpg_LoonED = New System.Windows.Forms.TabPage()
        Me.grpGenPact = New System.Windows.Forms.GroupBox()
        Me.rdbGP8085100 = New System.Windows.Forms.RadioButton()
        Me.rdbGP60 = New System.Windows.Forms.RadioButton()
        Me.rdbGP70 = New System.Windows.Forms.RadioButton()
        Me.rdbGP80 = New System.Windows.Forms.RadioButton()
        Me.rdbGPnvt = New System.Windows.Forms.RadioButton()
        Me.lbl_RekenUL = New System.Windows.Forms.Label()
        Me.lbl_Uurloon = New System.Windows.Forms.Label()
        Me.lbl_ToevoegenInfo = New System.Windows.Forms.Label()
        Me.cmd_VastLoon = New System.Windows.Forms.Button()
        Me.lbl_VastJaarLoon = New System.Windows.Forms.Label()
        Me.lbl_AfwijkendNettoUurLoon = New System.Windows.Forms.Label()
        Me.lbl_AfwijkendBrutoUurLoon = New System.Windows.Forms.Label()
        Me.cmd_Rooster = New System.Windows.Forms.Button()
        Me.pnl_LoonVergoedingen = New System.Windows.Forms.Panel()
        Me.lgs_LoonCodeBedrag = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_LoonCodeUitleg = New System.Windows.Forms.Label()
        Me.cmd_LoonCodeCancel = New System.Windows.Forms.Button()
        Me.cmd_LoonCodeUitvoeren = New System.Windows.Forms.Button()
        Me.lst_LoonCodes = New System.Windows.Forms.ListBox()
        Me.lbl_UrenWeek = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbl_SchaalSalarisVolTijd = New System.Windows.Forms.Label()
        Me.lgs_VastJaarLoon = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_AfwijkendNettoUurLoon = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_AfwijkendBrutoUurLoon = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_UrenWeek = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_LoonDagenWeek = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_SchaalSalarisVoltijd = New SelnoDor.SelnoDorNumberBox()
        Me.lst_TabelPeriode = New System.Windows.Forms.ListBox()
        Me.lbl_TabelPeriode = New System.Windows.Forms.Label()
        Me.cmd_LoonCodeWijzigen = New System.Windows.Forms.Button()
        Me.cmd_LoonCodeVerwijderen = New System.Windows.Forms.Button()
        Me.lbl_LoonCodes = New System.Windows.Forms.Label()
        Me.dgv_LoonCodes = New System.Windows.Forms.DataGridView()
        Me.col_LoonCodeNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Omschrijving = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_Bedrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dummy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmd_LoonCodeToevoegen = New System.Windows.Forms.Button()
        Me.lbl_WerkNemerNummer = New System.Windows.Forms.Label()
        Me.lbl_AchterNaam = New System.Windows.Forms.Label()
        Me.txt_AchterNaam = New System.Windows.Forms.TextBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.txt_VoorNaam = New System.Windows.Forms.TextBox()
        Me.lbl_VoorNaam = New System.Windows.Forms.Label()
        Me.ofd_Import = New System.Windows.Forms.OpenFileDialog()
        Me.cmd_WebImport = New System.Windows.Forms.Button()
        Me.cmd_Cumulatieven = New System.Windows.Forms.Button()
        Me.cmd_TweedeContract = New System.Windows.Forms.Button()
        Me.cmd_VpmMsvExport = New System.Windows.Forms.Button()
        Me.cmd_VpmExport = New System.Windows.Forms.Button()
        Me.cmd_StamKaart = New System.Windows.Forms.Button()
        Me.cmd_MsvPrint = New System.Windows.Forms.Button()
        Me.sfd_EdmExport = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Edm = New System.Windows.Forms.Button()
        Me.cms_SubMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WijzigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerwijderenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToevoegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnuleerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Cmd_Vorige = New System.Windows.Forms.Button()
        Me.Cmd_Volgende = New System.Windows.Forms.Button()
        Me.cd1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnLBverklaring = New System.Windows.Forms.Button()
        Me.BtnUpdateNorratec = New System.Windows.Forms.Button()
        Me.tbc_WerkNemer.SuspendLayout()
        Me.tpg_Algemeen.SuspendLayout()
        Me.tpg_Banken.SuspendLayout()
        Me.tbc_Banken.SuspendLayout()
        Me.tpg_BankenNetto1.SuspendLayout()
        Me.tpg_BankenNetto2.SuspendLayout()
        Me.tpg_BankenNetto3.SuspendLayout()
        Me.tpg_BankenReserve.SuspendLayout()
        Me.tpg_BankenLevensloop.SuspendLayout()
        Me.tpg_BankenBankSpaar.SuspendLayout()
        Me.tpg_CAO.SuspendLayout()
        Me.grpUitzend.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.grpColland.SuspendLayout()
        Me.grpSchoonmaak.SuspendLayout()
        Me.grpBouw.SuspendLayout()
        Me.tpg_Sociaal.SuspendLayout()
        Me.grpAWf.SuspendLayout()
        Me.tpg_Fiscaal.SuspendLayout()
        Me.tbc_Fiscaal.SuspendLayout()
        Me.Tpg_FiscaalAlgemeen.SuspendLayout()
        Me.grb_BijzonderTarief.SuspendLayout()
        Me.grb_LoonHeffing.SuspendLayout()
        Me.tpg_FiscaalBijzonder.SuspendLayout()
        Me.grb_VakantieBonnen.SuspendLayout()
        Me.tpg_FiscaalVragen.SuspendLayout()
        Me.tpg_Subsidie.SuspendLayout()
        Me.tpg_Instelling.SuspendLayout()
        Me.GrpWW.SuspendLayout()
        Me.tbc_Instelling.SuspendLayout()
        Me.tpg_WerknemersVerzekeringen.SuspendLayout()
        Me.grb_VerzekeringenToepassen.SuspendLayout()
        Me.grb_VerzekeringWnDeel.SuspendLayout()
        Me.tpg_PensioenAchtigen.SuspendLayout()
        Me.grb_PensioenWNDeel.SuspendLayout()
        Me.grb_PensioenWGDeel.SuspendLayout()
        Me.tpg_SocialeFondsen.SuspendLayout()
        Me.grb_SocialeFondsenWnDeel.SuspendLayout()
        Me.grb_SocialeFondsenWgDeel.SuspendLayout()
        Me.tpg_Resver.SuspendLayout()
        Me.grb_ReserveringenOpties.SuspendLayout()
        Me.tpg_Extra.SuspendLayout()
        Me.grp_VrijVeld.SuspendLayout()
        Me.tpg_LoonED.SuspendLayout()
        Me.grpGenPact.SuspendLayout()
        Me.pnl_LoonVergoedingen.SuspendLayout()
        CType(Me.dgv_LoonCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms_SubMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbc_WerkNemer
        '
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Algemeen)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Banken)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_CAO)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Sociaal)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Fiscaal)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Subsidie)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Instelling)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Resver)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_Extra)
        Me.tbc_WerkNemer.Controls.Add(Me.tpg_LoonED)
        Me.tbc_WerkNemer.ItemSize = New System.Drawing.Size(73, 18)
        Me.tbc_WerkNemer.Location = New System.Drawing.Point(28, 127)
        Me.tbc_WerkNemer.Name = "tbc_WerkNemer"
        Me.tbc_WerkNemer.SelectedIndex = 0
        Me.tbc_WerkNemer.Size = New System.Drawing.Size(735, 457)
        Me.tbc_WerkNemer.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbc_WerkNemer.TabIndex = 2
        Me.tbc_WerkNemer.TabStop = False
        '
        'tpg_Algemeen
        '
        Me.tpg_Algemeen.Controls.Add(Me.cboRedenEindeIkv)
        Me.tpg_Algemeen.Controls.Add(Me.chkEmailInUpa)
        Me.tpg_Algemeen.Controls.Add(Me.lblLeeftijd)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_RedenEindeIKV)
        Me.tpg_Algemeen.Controls.Add(Me.txt_Postcode)
        Me.tpg_Algemeen.Controls.Add(Me.cbo_Nationaliteit)
        Me.tpg_Algemeen.Controls.Add(Me.cbo_Woonland)
        Me.tpg_Algemeen.Controls.Add(Me.lgs_GeboorteDatum)
        Me.tpg_Algemeen.Controls.Add(Me.lgs_DatumUitDienst)
        Me.tpg_Algemeen.Controls.Add(Me.lgs_DatumEindContract)
        Me.tpg_Algemeen.Controls.Add(Me.lgs_HistorischInDienst)
        Me.tpg_Algemeen.Controls.Add(Me.lgs_DatumInDienst)
        Me.tpg_Algemeen.Controls.Add(Me.lgs_BsnNummer)
        Me.tpg_Algemeen.Controls.Add(Me.txt_GeboorteNaamVoorVoegsel)
        Me.tpg_Algemeen.Controls.Add(Me.Label4)
        Me.tpg_Algemeen.Controls.Add(Me.txt_GeboorteNaam)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_GeboorteNaam)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_Melding)
        Me.tpg_Algemeen.Controls.Add(Me.Label3)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_Ontslagen)
        Me.tpg_Algemeen.Controls.Add(Me.lst_Ontslag)
        Me.tpg_Algemeen.Controls.Add(Me.cbo_Afdeling)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_Afdeling)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_EindeContract)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_HistorischInDienst)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_DatumInDienst)
        Me.tpg_Algemeen.Controls.Add(Me.txt_Beroep)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_Beroep)
        Me.tpg_Algemeen.Controls.Add(Me.cbo_MV)
        Me.tpg_Algemeen.Controls.Add(Me.cbo_BurgerlijkeStaat)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_BurgerlijkeStaat)
        Me.tpg_Algemeen.Controls.Add(Me.txt_IdentiteitsBewijs)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_IdentiteitsBewijs)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_Nationaliteit)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_GeboorteDatum)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_BSNNummer)
        Me.tpg_Algemeen.Controls.Add(Me.txt_TelefoonNummer)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_TelefoonNummer)
        Me.tpg_Algemeen.Controls.Add(Me.txt_Email)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_Email)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_WoonLand)
        Me.tpg_Algemeen.Controls.Add(Me.txt_PlaatsNaam)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_PlaatsNaam)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_PostCode)
        Me.tpg_Algemeen.Controls.Add(Me.txt_HuisNummer)
        Me.tpg_Algemeen.Controls.Add(Me.txt_Straat)
        Me.tpg_Algemeen.Controls.Add(Me.txt_VoorVoegsel)
        Me.tpg_Algemeen.Controls.Add(Me.txt_VoorLetters)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_HuisNummer)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_Straat)
        Me.tpg_Algemeen.Controls.Add(Me.lbl_VoorLetters)
        Me.tpg_Algemeen.Location = New System.Drawing.Point(4, 22)
        Me.tpg_Algemeen.Name = "tpg_Algemeen"
        Me.tpg_Algemeen.Padding = New System.Windows.Forms.Padding(3)
        Me.tpg_Algemeen.Size = New System.Drawing.Size(727, 431)
        Me.tpg_Algemeen.TabIndex = 0
        Me.tpg_Algemeen.Text = "Algemeen"
        '
        'cboRedenEindeIkv
        '
        Me.cboRedenEindeIkv.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboRedenEindeIkv.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboRedenEindeIkv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRedenEindeIkv.DropDownWidth = 600
        Me.cboRedenEindeIkv.FormattingEnabled = True
        Me.cboRedenEindeIkv.Items.AddRange(New Object() {"0 Nvt", "01 Opzegging/ontslag door de werkgever binnen de proeftijd", "03 Ontbinding door rechter op verzoek wg", "04 Beëindiging arbeidsverhouding met wederzijds goedvinden op initiatief van de werkgever", "05 Opzegging/ontslag door de werkgever vanwege langdurige arbeidsongeschiktheid", "06 Opzegging/ontslag door de werkgever vanwege bedrijfseconomische redenen", "20 Einde arbeidsverhouding door opzegging werknemer, door toedoen werknemer of op initiatief van de werknemer", "21 Opzegging/ontslag door werkgever om dringende reden (ontslag op staande voet)", "30 Einde van rechtswege vanwege verstrijken duur arbeidsverhouding voor bepaalde tijd", "31 Van rechtswege (pensioen/overlijden/ontbindende voorwaarde)", "40 Einde uitzend-AO door ziekte", "41 Einde uitzend-AO andere reden", "50 Ontslag publiekrechtelijke aanstelling vanwege onbekwaamheid of ongeschiktheid", "51 Ontslag publiekrechtelijke aanstelling vanwege leeftijd/pensionering", "90 De arbeidsverhouding loopt door, maar de inkomstenverhouding is administratief beëindigd", "91 De arbeidsverhouding loopt door bij een nieuwe werkgever", "92 De arbeidsverhouding wordt zonder onderbreking opgevolgd door een nieuwe arbeidsverhouding bij dezelfde werkgever", "99 Een andere, hiervoor niet genoemde reden"})
        Me.cboRedenEindeIkv.Location = New System.Drawing.Point(474, 205)
        Me.cboRedenEindeIkv.Name = "cboRedenEindeIkv"
        Me.cboRedenEindeIkv.Size = New System.Drawing.Size(246, 21)
        Me.cboRedenEindeIkv.TabIndex = 47
        '
        'chkEmailInUpa
        '
        Me.chkEmailInUpa.AutoSize = True
        Me.chkEmailInUpa.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkEmailInUpa.Checked = True
        Me.chkEmailInUpa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEmailInUpa.Location = New System.Drawing.Point(309, 172)
        Me.chkEmailInUpa.Name = "chkEmailInUpa"
        Me.chkEmailInUpa.Size = New System.Drawing.Size(15, 14)
        Me.chkEmailInUpa.TabIndex = 50
        Me.chkEmailInUpa.UseVisualStyleBackColor = True
        '
        'lblLeeftijd
        '
        Me.lblLeeftijd.AutoSize = True
        Me.lblLeeftijd.Location = New System.Drawing.Point(233, 252)
        Me.lblLeeftijd.Name = "lblLeeftijd"
        Me.lblLeeftijd.Size = New System.Drawing.Size(13, 13)
        Me.lblLeeftijd.TabIndex = 49
        Me.lblLeeftijd.Text = "0"
        '
        'lbl_RedenEindeIKV
        '
        Me.lbl_RedenEindeIKV.AutoSize = True
        Me.lbl_RedenEindeIKV.Location = New System.Drawing.Point(360, 208)
        Me.lbl_RedenEindeIKV.Name = "lbl_RedenEindeIKV"
        Me.lbl_RedenEindeIKV.Size = New System.Drawing.Size(71, 13)
        Me.lbl_RedenEindeIKV.TabIndex = 48
        Me.lbl_RedenEindeIKV.Text = "Reden einde "
        Me.lbl_RedenEindeIKV.Visible = False
        '
        'txt_Postcode
        '
        Me.txt_Postcode.AsciiOnly = True
        Me.txt_Postcode.Location = New System.Drawing.Point(151, 92)
        Me.txt_Postcode.Mask = "#### ??"
        Me.txt_Postcode.Name = "txt_Postcode"
        Me.txt_Postcode.Size = New System.Drawing.Size(55, 20)
        Me.txt_Postcode.TabIndex = 4
        '
        'cbo_Nationaliteit
        '
        Me.cbo_Nationaliteit.FormattingEnabled = True
        Me.cbo_Nationaliteit.Location = New System.Drawing.Point(151, 274)
        Me.cbo_Nationaliteit.Name = "cbo_Nationaliteit"
        Me.cbo_Nationaliteit.Size = New System.Drawing.Size(173, 21)
        Me.cbo_Nationaliteit.TabIndex = 11
        '
        'cbo_Woonland
        '
        Me.cbo_Woonland.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbo_Woonland.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbo_Woonland.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Woonland.FormattingEnabled = True
        Me.cbo_Woonland.Location = New System.Drawing.Point(151, 144)
        Me.cbo_Woonland.Name = "cbo_Woonland"
        Me.cbo_Woonland.Size = New System.Drawing.Size(173, 21)
        Me.cbo_Woonland.TabIndex = 6
        '
        'lgs_GeboorteDatum
        '
        Me.lgs_GeboorteDatum.AllowZeros = True
        Me.lgs_GeboorteDatum.Location = New System.Drawing.Point(151, 248)
        Me.lgs_GeboorteDatum.Mask = "00/00/0000"
        Me.lgs_GeboorteDatum.Name = "lgs_GeboorteDatum"
        Me.lgs_GeboorteDatum.SelectAllOnFocus = True
        Me.lgs_GeboorteDatum.Size = New System.Drawing.Size(67, 20)
        Me.lgs_GeboorteDatum.TabIndex = 10
        '
        'lgs_DatumUitDienst
        '
        Me.lgs_DatumUitDienst.AllowZeros = True
        Me.lgs_DatumUitDienst.Location = New System.Drawing.Point(474, 180)
        Me.lgs_DatumUitDienst.Mask = "00/00/0000"
        Me.lgs_DatumUitDienst.Name = "lgs_DatumUitDienst"
        Me.lgs_DatumUitDienst.SelectAllOnFocus = True
        Me.lgs_DatumUitDienst.Size = New System.Drawing.Size(69, 20)
        Me.lgs_DatumUitDienst.TabIndex = 21
        '
        'lgs_DatumEindContract
        '
        Me.lgs_DatumEindContract.AllowZeros = True
        Me.lgs_DatumEindContract.Location = New System.Drawing.Point(474, 118)
        Me.lgs_DatumEindContract.Mask = "00/00/0000"
        Me.lgs_DatumEindContract.Name = "lgs_DatumEindContract"
        Me.lgs_DatumEindContract.SelectAllOnFocus = True
        Me.lgs_DatumEindContract.Size = New System.Drawing.Size(69, 20)
        Me.lgs_DatumEindContract.TabIndex = 19
        '
        'lgs_HistorischInDienst
        '
        Me.lgs_HistorischInDienst.AllowZeros = True
        Me.lgs_HistorischInDienst.Location = New System.Drawing.Point(474, 92)
        Me.lgs_HistorischInDienst.Mask = "00/00/0000"
        Me.lgs_HistorischInDienst.Name = "lgs_HistorischInDienst"
        Me.lgs_HistorischInDienst.SelectAllOnFocus = True
        Me.lgs_HistorischInDienst.Size = New System.Drawing.Size(69, 20)
        Me.lgs_HistorischInDienst.TabIndex = 18
        '
        'lgs_DatumInDienst
        '
        Me.lgs_DatumInDienst.AllowZeros = False
        Me.lgs_DatumInDienst.Location = New System.Drawing.Point(474, 68)
        Me.lgs_DatumInDienst.Mask = "00/00/0000"
        Me.lgs_DatumInDienst.Name = "lgs_DatumInDienst"
        Me.lgs_DatumInDienst.SelectAllOnFocus = True
        Me.lgs_DatumInDienst.Size = New System.Drawing.Size(69, 20)
        Me.lgs_DatumInDienst.TabIndex = 17
        '
        'lgs_BsnNummer
        '
        Me.lgs_BsnNummer.AllowZeros = True
        Me.lgs_BsnNummer.Location = New System.Drawing.Point(151, 222)
        Me.lgs_BsnNummer.Mask = "0000,00,000"
        Me.lgs_BsnNummer.Name = "lgs_BsnNummer"
        Me.lgs_BsnNummer.SelectAllOnFocus = True
        Me.lgs_BsnNummer.Size = New System.Drawing.Size(66, 20)
        Me.lgs_BsnNummer.TabIndex = 9
        Me.lgs_BsnNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_GeboorteNaamVoorVoegsel
        '
        Me.txt_GeboorteNaamVoorVoegsel.Location = New System.Drawing.Point(474, 326)
        Me.txt_GeboorteNaamVoorVoegsel.Name = "txt_GeboorteNaamVoorVoegsel"
        Me.txt_GeboorteNaamVoorVoegsel.Size = New System.Drawing.Size(173, 20)
        Me.txt_GeboorteNaamVoorVoegsel.TabIndex = 61
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(360, 329)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Voorvoegsel "
        '
        'txt_GeboorteNaam
        '
        Me.txt_GeboorteNaam.Location = New System.Drawing.Point(474, 300)
        Me.txt_GeboorteNaam.Name = "txt_GeboorteNaam"
        Me.txt_GeboorteNaam.Size = New System.Drawing.Size(173, 20)
        Me.txt_GeboorteNaam.TabIndex = 60
        '
        'lbl_GeboorteNaam
        '
        Me.lbl_GeboorteNaam.AutoSize = True
        Me.lbl_GeboorteNaam.Location = New System.Drawing.Point(360, 303)
        Me.lbl_GeboorteNaam.Name = "lbl_GeboorteNaam"
        Me.lbl_GeboorteNaam.Size = New System.Drawing.Size(77, 13)
        Me.lbl_GeboorteNaam.TabIndex = 44
        Me.lbl_GeboorteNaam.Text = "Geboortenaam"
        '
        'lbl_Melding
        '
        Me.lbl_Melding.AutoSize = True
        Me.lbl_Melding.Location = New System.Drawing.Point(360, 277)
        Me.lbl_Melding.Name = "lbl_Melding"
        Me.lbl_Melding.Size = New System.Drawing.Size(262, 13)
        Me.lbl_Melding.TabIndex = 43
        Me.lbl_Melding.Text = "Geboortenaam invullen als die afwijkt van achternaam"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(360, 183)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Datum uit dienst"
        '
        'lbl_Ontslagen
        '
        Me.lbl_Ontslagen.AutoSize = True
        Me.lbl_Ontslagen.Location = New System.Drawing.Point(360, 147)
        Me.lbl_Ontslagen.Name = "lbl_Ontslagen"
        Me.lbl_Ontslagen.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Ontslagen.TabIndex = 40
        Me.lbl_Ontslagen.Text = "Ontslagen/Uit dienst"
        '
        'lst_Ontslag
        '
        Me.lst_Ontslag.FormattingEnabled = True
        Me.lst_Ontslag.Items.AddRange(New Object() {"Nee", "Ja"})
        Me.lst_Ontslag.Location = New System.Drawing.Point(474, 144)
        Me.lst_Ontslag.Name = "lst_Ontslag"
        Me.lst_Ontslag.Size = New System.Drawing.Size(90, 30)
        Me.lst_Ontslag.TabIndex = 20
        '
        'cbo_Afdeling
        '
        Me.cbo_Afdeling.FormattingEnabled = True
        Me.cbo_Afdeling.Location = New System.Drawing.Point(474, 42)
        Me.cbo_Afdeling.Name = "cbo_Afdeling"
        Me.cbo_Afdeling.Size = New System.Drawing.Size(173, 21)
        Me.cbo_Afdeling.TabIndex = 16
        '
        'lbl_Afdeling
        '
        Me.lbl_Afdeling.AutoSize = True
        Me.lbl_Afdeling.Location = New System.Drawing.Point(360, 45)
        Me.lbl_Afdeling.Name = "lbl_Afdeling"
        Me.lbl_Afdeling.Size = New System.Drawing.Size(45, 13)
        Me.lbl_Afdeling.TabIndex = 37
        Me.lbl_Afdeling.Text = "Afdeling"
        '
        'lbl_EindeContract
        '
        Me.lbl_EindeContract.AutoSize = True
        Me.lbl_EindeContract.Location = New System.Drawing.Point(360, 121)
        Me.lbl_EindeContract.Name = "lbl_EindeContract"
        Me.lbl_EindeContract.Size = New System.Drawing.Size(86, 13)
        Me.lbl_EindeContract.TabIndex = 35
        Me.lbl_EindeContract.Text = "Dd eind contract"
        '
        'lbl_HistorischInDienst
        '
        Me.lbl_HistorischInDienst.AutoSize = True
        Me.lbl_HistorischInDienst.Location = New System.Drawing.Point(360, 95)
        Me.lbl_HistorischInDienst.Name = "lbl_HistorischInDienst"
        Me.lbl_HistorischInDienst.Size = New System.Drawing.Size(95, 13)
        Me.lbl_HistorischInDienst.TabIndex = 33
        Me.lbl_HistorischInDienst.Text = "Historisch in dienst"
        '
        'lbl_DatumInDienst
        '
        Me.lbl_DatumInDienst.AutoSize = True
        Me.lbl_DatumInDienst.Location = New System.Drawing.Point(360, 71)
        Me.lbl_DatumInDienst.Name = "lbl_DatumInDienst"
        Me.lbl_DatumInDienst.Size = New System.Drawing.Size(80, 13)
        Me.lbl_DatumInDienst.TabIndex = 31
        Me.lbl_DatumInDienst.Text = "Datum in dienst"
        '
        'txt_Beroep
        '
        Me.txt_Beroep.Location = New System.Drawing.Point(474, 19)
        Me.txt_Beroep.Name = "txt_Beroep"
        Me.txt_Beroep.Size = New System.Drawing.Size(173, 20)
        Me.txt_Beroep.TabIndex = 15
        '
        'lbl_Beroep
        '
        Me.lbl_Beroep.AutoSize = True
        Me.lbl_Beroep.Location = New System.Drawing.Point(360, 22)
        Me.lbl_Beroep.Name = "lbl_Beroep"
        Me.lbl_Beroep.Size = New System.Drawing.Size(41, 13)
        Me.lbl_Beroep.TabIndex = 29
        Me.lbl_Beroep.Text = "Beroep"
        '
        'cbo_MV
        '
        Me.cbo_MV.FormattingEnabled = True
        Me.cbo_MV.Items.AddRange(New Object() {"Onbekend", "Man", "Vrouw"})
        Me.cbo_MV.Location = New System.Drawing.Point(249, 326)
        Me.cbo_MV.Name = "cbo_MV"
        Me.cbo_MV.Size = New System.Drawing.Size(75, 21)
        Me.cbo_MV.TabIndex = 14
        '
        'cbo_BurgerlijkeStaat
        '
        Me.cbo_BurgerlijkeStaat.FormattingEnabled = True
        Me.cbo_BurgerlijkeStaat.Location = New System.Drawing.Point(151, 326)
        Me.cbo_BurgerlijkeStaat.Name = "cbo_BurgerlijkeStaat"
        Me.cbo_BurgerlijkeStaat.Size = New System.Drawing.Size(90, 21)
        Me.cbo_BurgerlijkeStaat.TabIndex = 13
        '
        'lbl_BurgerlijkeStaat
        '
        Me.lbl_BurgerlijkeStaat.AutoSize = True
        Me.lbl_BurgerlijkeStaat.Location = New System.Drawing.Point(18, 329)
        Me.lbl_BurgerlijkeStaat.Name = "lbl_BurgerlijkeStaat"
        Me.lbl_BurgerlijkeStaat.Size = New System.Drawing.Size(81, 13)
        Me.lbl_BurgerlijkeStaat.TabIndex = 26
        Me.lbl_BurgerlijkeStaat.Text = "BurgStaat / MV"
        '
        'txt_IdentiteitsBewijs
        '
        Me.txt_IdentiteitsBewijs.Location = New System.Drawing.Point(151, 300)
        Me.txt_IdentiteitsBewijs.Name = "txt_IdentiteitsBewijs"
        Me.txt_IdentiteitsBewijs.Size = New System.Drawing.Size(173, 20)
        Me.txt_IdentiteitsBewijs.TabIndex = 12
        '
        'lbl_IdentiteitsBewijs
        '
        Me.lbl_IdentiteitsBewijs.AutoSize = True
        Me.lbl_IdentiteitsBewijs.Location = New System.Drawing.Point(18, 303)
        Me.lbl_IdentiteitsBewijs.Name = "lbl_IdentiteitsBewijs"
        Me.lbl_IdentiteitsBewijs.Size = New System.Drawing.Size(81, 13)
        Me.lbl_IdentiteitsBewijs.TabIndex = 24
        Me.lbl_IdentiteitsBewijs.Text = "Identiteitsbewijs"
        '
        'lbl_Nationaliteit
        '
        Me.lbl_Nationaliteit.AutoSize = True
        Me.lbl_Nationaliteit.Location = New System.Drawing.Point(18, 277)
        Me.lbl_Nationaliteit.Name = "lbl_Nationaliteit"
        Me.lbl_Nationaliteit.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Nationaliteit.TabIndex = 22
        Me.lbl_Nationaliteit.Text = "Nationaliteit"
        '
        'lbl_GeboorteDatum
        '
        Me.lbl_GeboorteDatum.AutoSize = True
        Me.lbl_GeboorteDatum.Location = New System.Drawing.Point(18, 251)
        Me.lbl_GeboorteDatum.Name = "lbl_GeboorteDatum"
        Me.lbl_GeboorteDatum.Size = New System.Drawing.Size(80, 13)
        Me.lbl_GeboorteDatum.TabIndex = 20
        Me.lbl_GeboorteDatum.Text = "Geboortedatum"
        '
        'lbl_BSNNummer
        '
        Me.lbl_BSNNummer.AutoSize = True
        Me.lbl_BSNNummer.Location = New System.Drawing.Point(18, 225)
        Me.lbl_BSNNummer.Name = "lbl_BSNNummer"
        Me.lbl_BSNNummer.Size = New System.Drawing.Size(29, 13)
        Me.lbl_BSNNummer.TabIndex = 18
        Me.lbl_BSNNummer.Text = "BSN"
        '
        'txt_TelefoonNummer
        '
        Me.txt_TelefoonNummer.Location = New System.Drawing.Point(151, 196)
        Me.txt_TelefoonNummer.Name = "txt_TelefoonNummer"
        Me.txt_TelefoonNummer.Size = New System.Drawing.Size(173, 20)
        Me.txt_TelefoonNummer.TabIndex = 8
        '
        'lbl_TelefoonNummer
        '
        Me.lbl_TelefoonNummer.AutoSize = True
        Me.lbl_TelefoonNummer.Location = New System.Drawing.Point(18, 199)
        Me.lbl_TelefoonNummer.Name = "lbl_TelefoonNummer"
        Me.lbl_TelefoonNummer.Size = New System.Drawing.Size(86, 13)
        Me.lbl_TelefoonNummer.TabIndex = 16
        Me.lbl_TelefoonNummer.Text = "Telefoonnummer"
        '
        'txt_Email
        '
        Me.txt_Email.Location = New System.Drawing.Point(151, 170)
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(152, 20)
        Me.txt_Email.TabIndex = 7
        '
        'lbl_Email
        '
        Me.lbl_Email.AutoSize = True
        Me.lbl_Email.Location = New System.Drawing.Point(18, 173)
        Me.lbl_Email.Name = "lbl_Email"
        Me.lbl_Email.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Email.TabIndex = 14
        Me.lbl_Email.Text = "E-mailadres"
        '
        'lbl_WoonLand
        '
        Me.lbl_WoonLand.AutoSize = True
        Me.lbl_WoonLand.Location = New System.Drawing.Point(18, 147)
        Me.lbl_WoonLand.Name = "lbl_WoonLand"
        Me.lbl_WoonLand.Size = New System.Drawing.Size(56, 13)
        Me.lbl_WoonLand.TabIndex = 12
        Me.lbl_WoonLand.Text = "Woonland"
        '
        'txt_PlaatsNaam
        '
        Me.txt_PlaatsNaam.Location = New System.Drawing.Point(151, 118)
        Me.txt_PlaatsNaam.Name = "txt_PlaatsNaam"
        Me.txt_PlaatsNaam.Size = New System.Drawing.Size(173, 20)
        Me.txt_PlaatsNaam.TabIndex = 5
        '
        'lbl_PlaatsNaam
        '
        Me.lbl_PlaatsNaam.AutoSize = True
        Me.lbl_PlaatsNaam.Location = New System.Drawing.Point(18, 121)
        Me.lbl_PlaatsNaam.Name = "lbl_PlaatsNaam"
        Me.lbl_PlaatsNaam.Size = New System.Drawing.Size(62, 13)
        Me.lbl_PlaatsNaam.TabIndex = 10
        Me.lbl_PlaatsNaam.Text = "Plaatsnaam"
        '
        'lbl_PostCode
        '
        Me.lbl_PostCode.AutoSize = True
        Me.lbl_PostCode.Location = New System.Drawing.Point(18, 95)
        Me.lbl_PostCode.Name = "lbl_PostCode"
        Me.lbl_PostCode.Size = New System.Drawing.Size(52, 13)
        Me.lbl_PostCode.TabIndex = 8
        Me.lbl_PostCode.Text = "Postcode"
        '
        'txt_HuisNummer
        '
        Me.txt_HuisNummer.Location = New System.Drawing.Point(151, 66)
        Me.txt_HuisNummer.Name = "txt_HuisNummer"
        Me.txt_HuisNummer.Size = New System.Drawing.Size(55, 20)
        Me.txt_HuisNummer.TabIndex = 3
        '
        'txt_Straat
        '
        Me.txt_Straat.Location = New System.Drawing.Point(151, 42)
        Me.txt_Straat.Name = "txt_Straat"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class
