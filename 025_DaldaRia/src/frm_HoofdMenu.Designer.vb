Partial Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_HoofdMenu))
        Me.mnu_HoofdMenu = New System.Windows.Forms.MenuStrip()
        Me.BestandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NieuwToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WerkgeverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WerknemerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GebruikersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WerkgeverToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WerknemerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LooncodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrootboekToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GegevensLicentiehouderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.EindeLogisalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeriodeblokToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BerekenenWijzigenBoekenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SerieverwerkingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintenSlipsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BetalenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpaWW_toolstripmenuitem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoonaangifteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JounaalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProformaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpecificatieVanDeKostprijsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CorrigerenWerkgeverspremiesEnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WijzigenPeriodedatumInBoekingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmBerichtenverkeerHelp = New System.Windows.Forms.ToolStripTextBox()
        Me.LPGAPGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LpgRenlavioSchoonmaak = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenlavioArchitecten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaVoorAGH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaVoorAZL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaCap = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaVoorCentric = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaVoorZorg = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUPAvoorPGB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaVoorTkp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaVoorSAG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpaVoorPMT = New System.Windows.Forms.ToolStripMenuItem()
        Me.PLOHorecaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.AOOLPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PLOUitzendStiPPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmiStp = New System.Windows.Forms.ToolStripMenuItem()
        Me.JaarblokToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoonstaatTipToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverzichtGrondslagenEnPremiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerzamelloonstaatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSpecLIV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHerzienWab = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfdrachtverminderingNietLoongerelateerdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EindheffingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Werkkostenregeling = New System.Windows.Forms.ToolStripMenuItem()
        Me.JaaropgavenWerknemersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomatischeLoonsverhogingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JaarovergangToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BelangrijkNieuwsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LijstenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChecklistAlgemeenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChecklistBoekingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChecklistLoonaangiftenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChecklistPensioenaangiftenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.NotitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MutatielijstBoekingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoekingenPerLooncodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiverseGegevensPerBoekingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MutatielijstReserveringenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.LijstWerknemersDiverseSorteringenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SectorenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SectorlijstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FondsenlijstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrancheMasterFondsenlijstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlelijstKoppelingenMetInhoudingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.InformatieOverSectorenbranchesInLogiSalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NieuweAdministratieInEenSectorMakenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstellingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SleutelLicentieLogiSalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GegevensLicentiehouderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.WachtwoordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrinterstandaardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailInstellingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmi_InstellenMatenKnoppen = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutSalarisspecificatieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MinimumlonenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeheerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopiërenenTerugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Cript = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReorganiserenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpdateRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUpdateTotaal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpdeskVerbindingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.VerwijderenSlipsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerwijderenWerkgeversEnofWerknemersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterenJournaalNaarBoekhoudingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterenDienstverbandAOservicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImporterenAdministratiesWgWnVorigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterenUrenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterenWerknemerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLogiSalBestellen = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeesMijToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersieEnInformatieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeveringsvoorwaardenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.LogiSalOpHetWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLogiPoort = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.LaatsteNieuwsOpLogisalnlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.LaatsteVersieHelpOpHetInternetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.fbd_FindFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.sfd_FindBapi = New System.Windows.Forms.SaveFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.myTooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnVerwijder = New System.Windows.Forms.Button()
        Me.btnLooncode = New System.Windows.Forms.Button()
        Me.btnJournaal = New System.Windows.Forms.Button()
        Me.btnLA = New System.Windows.Forms.Button()
        Me.btnWkr = New System.Windows.Forms.Button()
        Me.btnBetalen = New System.Windows.Forms.Button()
        Me.BtnPrintenSlips = New System.Windows.Forms.Button()
        Me.btnBereken = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnEmp = New System.Windows.Forms.Button()
        Me.btnWg = New System.Windows.Forms.Button()
        Me.mnu_HoofdMenu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnu_HoofdMenu
        '
        Me.mnu_HoofdMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnu_HoofdMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BestandToolStripMenuItem, Me.PeriodeblokToolStripMenuItem, Me.JaarblokToolStripMenuItem, Me.LijstenToolStripMenuItem, Me.SectorenToolStripMenuItem, Me.InstellingenToolStripMenuItem, Me.BeheerToolStripMenuItem, Me.ExportImportToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.mnu_HoofdMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.mnu_HoofdMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnu_HoofdMenu.Name = "mnu_HoofdMenu"
        Me.mnu_HoofdMenu.Size = New System.Drawing.Size(1620, 28)
        Me.mnu_HoofdMenu.TabIndex = 0
        Me.mnu_HoofdMenu.Text = "MenuStrip1"
        '
        'BestandToolStripMenuItem
        '
        Me.BestandToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NieuwToolStripMenuItem, Me.OpenenToolStripMenuItem, Me.ToolStripSeparator1, Me.EindeLogisalToolStripMenuItem})
        Me.BestandToolStripMenuItem.Name = "BestandToolStripMenuItem"
        Me.BestandToolStripMenuItem.Size = New System.Drawing.Size(76, 24)
        Me.BestandToolStripMenuItem.Text = "&Bestand"
        '
        'NieuwToolStripMenuItem
        '
        Me.NieuwToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WerkgeverToolStripMenuItem, Me.WerknemerToolStripMenuItem})
        Me.NieuwToolStripMenuItem.Name = "NieuwToolStripMenuItem"
        Me.NieuwToolStripMenuItem.Size = New System.Drawing.Size(233, 26)
        Me.NieuwToolStripMenuItem.Text = "Nieuw"
        '
        'WerkgeverToolStripMenuItem
        '
        Me.WerkgeverToolStripMenuItem.Name = "WerkgeverToolStripMenuItem"
        Me.WerkgeverToolStripMenuItem.Size = New System.Drawing.Size(167, 26)
        Me.WerkgeverToolStripMenuItem.Text = "Werkgever"
        '
        'WerknemerToolStripMenuItem
        '
        Me.WerknemerToolStripMenuItem.Name = "WerknemerToolStripMenuItem"
        Me.WerknemerToolStripMenuItem.Size = New System.Drawing.Size(167, 26)
        Me.WerknemerToolStripMenuItem.Text = "Werknemer"
        '
        'OpenenToolStripMenuItem
        '
        Me.OpenenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GebruikersToolStripMenuItem, Me.WerkgeverToolStripMenuItem1, Me.WerknemerToolStripMenuItem1, Me.LooncodesToolStripMenuItem, Me.GrootboekToolStripMenuItem, Me.GegevensLicentiehouderToolStripMenuItem})
        Me.OpenenToolStripMenuItem.Name = "OpenenToolStripMenuItem"
        Me.OpenenToolStripMenuItem.Size = New System.Drawing.Size(233, 26)
        Me.OpenenToolStripMenuItem.Text = "Openen"
        '
        'GebruikersToolStripMenuItem
        '
        Me.GebruikersToolStripMenuItem.Name = "GebruikersToolStripMenuItem"
        Me.GebruikersToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.GebruikersToolStripMenuItem.Text = "Gebruikers (Users)"
        '
        'WerkgeverToolStripMenuItem1
        '
        Me.WerkgeverToolStripMenuItem1.Name = "WerkgeverToolStripMenuItem1"
        Me.WerkgeverToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.WerkgeverToolStripMenuItem1.Size = New System.Drawing.Size(255, 26)
        Me.WerkgeverToolStripMenuItem1.Text = "Werkgever"
        '
        'WerknemerToolStripMenuItem1
        '
        Me.WerknemerToolStripMenuItem1.Name = "WerknemerToolStripMenuItem1"
        Me.WerknemerToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.WerknemerToolStripMenuItem1.Size = New System.Drawing.Size(255, 26)
        Me.WerknemerToolStripMenuItem1.Text = "Werknemer"
        '
        'LooncodesToolStripMenuItem
        '
        Me.LooncodesToolStripMenuItem.Name = "LooncodesToolStripMenuItem"
        Me.LooncodesToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.LooncodesToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.LooncodesToolStripMenuItem.Text = "Looncodes"
        '
        'GrootboekToolStripMenuItem
        '
        Me.GrootboekToolStripMenuItem.Name = "GrootboekToolStripMenuItem"
        Me.GrootboekToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.GrootboekToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.GrootboekToolStripMenuItem.Text = "Grootboek"
        '
        'GegevensLicentiehouderToolStripMenuItem
        '
        Me.GegevensLicentiehouderToolStripMenuItem.Name = "GegevensLicentiehouderToolStripMenuItem"
        Me.GegevensLicentiehouderToolStripMenuItem.Size = New System.Drawing.Size(255, 26)
        Me.GegevensLicentiehouderToolStripMenuItem.Text = "Gegevens licentiehouder"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(230, 6)
        '
        'EindeLogisalToolStripMenuItem
        '
        Me.EindeLogisalToolStripMenuItem.Name = "EindeLogisalToolStripMenuItem"
        Me.EindeLogisalToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.EindeLogisalToolStripMenuItem.Size = New System.Drawing.Size(233, 26)
        Me.EindeLogisalToolStripMenuItem.Text = "Einde LogiSal"
        '
        'PeriodeblokToolStripMenuItem
        '
        Me.PeriodeblokToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BerekenenWijzigenBoekenToolStripMenuItem, Me.SerieverwerkingToolStripMenuItem, Me.PrintenSlipsToolStripMenuItem, Me.BetalenToolStripMenuItem, Me.SpaWW_toolstripmenuitem, Me.LoonaangifteToolStripMenuItem, Me.JounaalToolStripMenuItem, Me.ToolStripSeparator2, Me.ProformaToolStripMenuItem, Me.SpecificatieVanDeKostprijsToolStripMenuItem, Me.ToolStripSeparator3, Me.CorrigerenWerkgeverspremiesEnToolStripMenuItem, Me.WijzigenPeriodedatumInBoekingenToolStripMenuItem, Me.ToolStripSeparator4, Me.tsmBerichtenverkeerHelp, Me.LPGAPGToolStripMenuItem, Me.LpgRenlavioSchoonmaak, Me.RenlavioArchitecten, Me.tsmUpaVoorAGH, Me.tsmUpaVoorAZL, Me.tsmUpaCap, Me.tsmUpaVoorCentric, Me.tsmUpaVoorZorg, Me.tsmUPAvoorPGB, Me.tsmUpaVoorTkp, Me.tsmUpaVoorSAG, Me.tsmUpaVoorPMT, Me.PLOHorecaToolStripMenuItem, Me.ToolStripSeparator19, Me.ToolStripTextBox1, Me.AOOLPToolStripMenuItem, Me.PLOUitzendStiPPToolStripMenuItem, Me.TsmiStp})
        Me.PeriodeblokToolStripMenuItem.Name = "PeriodeblokToolStripMenuItem"
        Me.PeriodeblokToolStripMenuItem.Size = New System.Drawing.Size(102, 24)
        Me.PeriodeblokToolStripMenuItem.Text = "&Periodeblok"
        '
        'BerekenenWijzigenBoekenToolStripMenuItem
        '
        Me.BerekenenWijzigenBoekenToolStripMenuItem.Name = "BerekenenWijzigenBoekenToolStripMenuItem"
        Me.BerekenenWijzigenBoekenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.BerekenenWijzigenBoekenToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.BerekenenWijzigenBoekenToolStripMenuItem.Text = "Berekenen - Wijzigen - Boeken"
        '
        'SerieverwerkingToolStripMenuItem
        '
        Me.SerieverwerkingToolStripMenuItem.Name = "SerieverwerkingToolStripMenuItem"
        Me.SerieverwerkingToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.SerieverwerkingToolStripMenuItem.Text = "Serieverwerking"
        '
        'PrintenSlipsToolStripMenuItem
        '
        Me.PrintenSlipsToolStripMenuItem.Name = "PrintenSlipsToolStripMenuItem"
        Me.PrintenSlipsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintenSlipsToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.PrintenSlipsToolStripMenuItem.Text = "Printen slips"
        '
        'BetalenToolStripMenuItem
        '
        Me.BetalenToolStripMenuItem.Name = "BetalenToolStripMenuItem"
        Me.BetalenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.BetalenToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.BetalenToolStripMenuItem.Text = "Betalen"
        '
        'SpaWW_toolstripmenuitem
        '
        Me.SpaWW_toolstripmenuitem.Name = "SpaWW_toolstripmenuitem"
        Me.SpaWW_toolstripmenuitem.ShowShortcutKeys = False
        Me.SpaWW_toolstripmenuitem.Size = New System.Drawing.Size(496, 26)
        Me.SpaWW_toolstripmenuitem.Text = "PAWW"
        '
        'LoonaangifteToolStripMenuItem
        '
        Me.LoonaangifteToolStripMenuItem.Name = "LoonaangifteToolStripMenuItem"
        Me.LoonaangifteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.LoonaangifteToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.LoonaangifteToolStripMenuItem.Text = "Loonaangifte"
        '
        'JounaalToolStripMenuItem
        '
        Me.JounaalToolStripMenuItem.Name = "JounaalToolStripMenuItem"
        Me.JounaalToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.JounaalToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.JounaalToolStripMenuItem.Text = "Journaal"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(493, 6)
        '
        'ProformaToolStripMenuItem
        '
        Me.ProformaToolStripMenuItem.Name = "ProformaToolStripMenuItem"
        Me.ProformaToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.ProformaToolStripMenuItem.Text = "Proforma"
        '
        'SpecificatieVanDeKostprijsToolStripMenuItem
        '
        Me.SpecificatieVanDeKostprijsToolStripMenuItem.Name = "SpecificatieVanDeKostprijsToolStripMenuItem"
        Me.SpecificatieVanDeKostprijsToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.SpecificatieVanDeKostprijsToolStripMenuItem.Text = "Specificatie van de kostprijs"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(493, 6)
        '
        'CorrigerenWerkgeverspremiesEnToolStripMenuItem
        '
        Me.CorrigerenWerkgeverspremiesEnToolStripMenuItem.Name = "CorrigerenWerkgeverspremiesEnToolStripMenuItem"
        Me.CorrigerenWerkgeverspremiesEnToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.CorrigerenWerkgeverspremiesEnToolStripMenuItem.Text = "Corrigeren werkgeverspremies en reserveringen in boekingen"
        '
        'WijzigenPeriodedatumInBoekingenToolStripMenuItem
        '
        Me.WijzigenPeriodedatumInBoekingenToolStripMenuItem.Name = "WijzigenPeriodedatumInBoekingenToolStripMenuItem"
        Me.WijzigenPeriodedatumInBoekingenToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.WijzigenPeriodedatumInBoekingenToolStripMenuItem.Text = "Wijzigen periodedatum in boekingen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(493, 6)
        '
        'tsmBerichtenverkeerHelp
        '
        Me.tsmBerichtenverkeerHelp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsmBerichtenverkeerHelp.Name = "tsmBerichtenverkeerHelp"
        Me.tsmBerichtenverkeerHelp.Size = New System.Drawing.Size(300, 24)
        Me.tsmBerichtenverkeerHelp.Text = "Berichtenverkeer Pensioen (Klik voor HELP)"
        '
        'LPGAPGToolStripMenuItem
        '
        Me.LPGAPGToolStripMenuItem.Name = "LPGAPGToolStripMenuItem"
        Me.LPGAPGToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.LPGAPGToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.LPGAPGToolStripMenuItem.Text = "RENLAVIO Bouw en Afbouw"
        '
        'LpgRenlavioSchoonmaak
        '
        Me.LpgRenlavioSchoonmaak.Name = "LpgRenlavioSchoonmaak"
        Me.LpgRenlavioSchoonmaak.Size = New System.Drawing.Size(496, 26)
        Me.LpgRenlavioSchoonmaak.Text = "RENLAVIO Schoonmaak"
        '
        'RenlavioArchitecten
        '
        Me.RenlavioArchitecten.Name = "RenlavioArchitecten"
        Me.RenlavioArchitecten.Size = New System.Drawing.Size(496, 26)
        Me.RenlavioArchitecten.Text = "RENLAVIO Architecten"
        '
        'tsmUpaVoorAGH
        '
        Me.tsmUpaVoorAGH.Name = "tsmUpaVoorAGH"
        Me.tsmUpaVoorAGH.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaVoorAGH.Text = "UPA voor Appel (voorheen AGH)"
        '
        'tsmUpaVoorAZL
        '
        Me.tsmUpaVoorAZL.Name = "tsmUpaVoorAZL"
        Me.tsmUpaVoorAZL.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaVoorAZL.Text = "UPA voor AZL"
        '
        'tsmUpaCap
        '
        Me.tsmUpaCap.Name = "tsmUpaCap"
        Me.tsmUpaCap.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaCap.Text = "UPA voor Capgemini (detailhandel)"
        '
        'tsmUpaVoorCentric
        '
        Me.tsmUpaVoorCentric.Name = "tsmUpaVoorCentric"
        Me.tsmUpaVoorCentric.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaVoorCentric.Text = "UPA voor Centric"
        '
        'tsmUpaVoorZorg
        '
        Me.tsmUpaVoorZorg.Name = "tsmUpaVoorZorg"
        Me.tsmUpaVoorZorg.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsmUpaVoorZorg.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaVoorZorg.Text = "UPA voor PFZW"
        '
        'tsmUPAvoorPGB
        '
        Me.tsmUPAvoorPGB.Name = "tsmUPAvoorPGB"
        Me.tsmUPAvoorPGB.Size = New System.Drawing.Size(496, 26)
        Me.tsmUPAvoorPGB.Text = "UPA voor PGB"
        '
        'tsmUpaVoorTkp
        '
        Me.tsmUpaVoorTkp.Name = "tsmUpaVoorTkp"
        Me.tsmUpaVoorTkp.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsmUpaVoorTkp.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaVoorTkp.Text = "UPA voor TKP"
        '
        'tsmUpaVoorSAG
        '
        Me.tsmUpaVoorSAG.Name = "tsmUpaVoorSAG"
        Me.tsmUpaVoorSAG.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaVoorSAG.Text = "UPA voor SAG (Schilders)"
        '
        'tsmUpaVoorPMT
        '
        Me.tsmUpaVoorPMT.Name = "tsmUpaVoorPMT"
        Me.tsmUpaVoorPMT.Size = New System.Drawing.Size(496, 26)
        Me.tsmUpaVoorPMT.Text = "UPA voor PMT (Metaal & techniek)"
        '
        'PLOHorecaToolStripMenuItem
        '
        Me.PLOHorecaToolStripMenuItem.Name = "PLOHorecaToolStripMenuItem"
        Me.PLOHorecaToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.PLOHorecaToolStripMenuItem.Text = "Horeca (kopie van loonaangifte)"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(493, 6)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(400, 24)
        Me.ToolStripTextBox1.Text = "Onderstaande berichten zijn qua formaat ongeschikt voor LogiPoort"
        '
        'AOOLPToolStripMenuItem
        '
        Me.AOOLPToolStripMenuItem.Name = "AOOLPToolStripMenuItem"
        Me.AOOLPToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.AOOLPToolStripMenuItem.Text = "PLO Schilders"
        '
        'PLOUitzendStiPPToolStripMenuItem
        '
        Me.PLOUitzendStiPPToolStripMenuItem.Name = "PLOUitzendStiPPToolStripMenuItem"
        Me.PLOUitzendStiPPToolStripMenuItem.Size = New System.Drawing.Size(496, 26)
        Me.PLOUitzendStiPPToolStripMenuItem.Text = "PLO Uitzend StiPP"
        '
        'TsmiStp
        '
        Me.TsmiStp.Name = "TsmiStp"
        Me.TsmiStp.Size = New System.Drawing.Size(496, 26)
        Me.TsmiStp.Text = "STP (Brand New Day)"
        Me.TsmiStp.Visible = False
        '
        'JaarblokToolStripMenuItem
        '
        Me.JaarblokToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoonstaatTipToolStripMenuItem, Me.OverzichtGrondslagenEnPremiesToolStripMenuItem, Me.VerzamelloonstaatToolStripMenuItem, Me.ToolStripSeparator8, Me.tsmSpecLIV, Me.tsmHerzienWab, Me.AfdrachtverminderingNietLoongerelateerdToolStripMenuItem, Me.EindheffingToolStripMenuItem, Me.Werkkostenregeling, Me.JaaropgavenWerknemersToolStripMenuItem, Me.AutomatischeLoonsverhogingToolStripMenuItem, Me.JaarovergangToolStripMenuItem})
        Me.JaarblokToolStripMenuItem.Name = "JaarblokToolStripMenuItem"
        Me.JaarblokToolStripMenuItem.Size = New System.Drawing.Size(78, 24)
        Me.JaarblokToolStripMenuItem.Text = "&Jaarblok"
        '
        'LoonstaatTipToolStripMenuItem
        '
        Me.LoonstaatTipToolStripMenuItem.Name = "LoonstaatTipToolStripMenuItem"
        Me.LoonstaatTipToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.LoonstaatTipToolStripMenuItem.Text = "Loonstaat"
        '
        'OverzichtGrondslagenEnPremiesToolStripMenuItem
        '
        Me.OverzichtGrondslagenEnPremiesToolStripMenuItem.Name = "OverzichtGrondslagenEnPremiesToolStripMenuItem"
        Me.OverzichtGrondslagenEnPremiesToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.OverzichtGrondslagenEnPremiesToolStripMenuItem.Text = "Overzicht grondslagen en premies"
        '
        'VerzamelloonstaatToolStripMenuItem
        '
        Me.VerzamelloonstaatToolStripMenuItem.Name = "VerzamelloonstaatToolStripMenuItem"
        Me.VerzamelloonstaatToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.VerzamelloonstaatToolStripMenuItem.Text = "Verzamelloonstaat"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(384, 6)
        '
        'tsmSpecLIV
        '
        Me.tsmSpecLIV.Name = "tsmSpecLIV"
        Me.tsmSpecLIV.Size = New System.Drawing.Size(387, 26)
        Me.tsmSpecLIV.Text = "Specificatie LKV LIV en Jeugd LIV"
        '
        'tsmHerzienWab
        '
        Me.tsmHerzienWab.Name = "tsmHerzienWab"
        Me.tsmHerzienWab.Size = New System.Drawing.Size(387, 26)
        Me.tsmHerzienWab.Text = "30% herzieningstoets WAB"
        '
        'AfdrachtverminderingNietLoongerelateerdToolStripMenuItem
        '
        Me.AfdrachtverminderingNietLoongerelateerdToolStripMenuItem.Name = "AfdrachtverminderingNietLoongerelateerdToolStripMenuItem"
        Me.AfdrachtverminderingNietLoongerelateerdToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.AfdrachtverminderingNietLoongerelateerdToolStripMenuItem.Text = "Afdrachtvermindering (niet loongerelateerd)"
        '
        'EindheffingToolStripMenuItem
        '
        Me.EindheffingToolStripMenuItem.Name = "EindheffingToolStripMenuItem"
        Me.EindheffingToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.EindheffingToolStripMenuItem.Text = "Eindheffing"
        '
        'Werkkostenregeling
        '
        Me.Werkkostenregeling.Name = "Werkkostenregeling"
        Me.Werkkostenregeling.Size = New System.Drawing.Size(387, 26)
        Me.Werkkostenregeling.Text = "Werkkostenregeling"
        '
        'JaaropgavenWerknemersToolStripMenuItem
        '
        Me.JaaropgavenWerknemersToolStripMenuItem.Name = "JaaropgavenWerknemersToolStripMenuItem"
        Me.JaaropgavenWerknemersToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.JaaropgavenWerknemersToolStripMenuItem.Text = "Jaaropgaven werknemers"
        '
        'AutomatischeLoonsverhogingToolStripMenuItem
        '
        Me.AutomatischeLoonsverhogingToolStripMenuItem.Name = "AutomatischeLoonsverhogingToolStripMenuItem"
        Me.AutomatischeLoonsverhogingToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.AutomatischeLoonsverhogingToolStripMenuItem.Text = "Loonsverhoging"
        '
        'JaarovergangToolStripMenuItem
        '
        Me.JaarovergangToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BelangrijkNieuwsToolStripMenuItem, Me.ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem})
        Me.JaarovergangToolStripMenuItem.Name = "JaarovergangToolStripMenuItem"
        Me.JaarovergangToolStripMenuItem.Size = New System.Drawing.Size(387, 26)
        Me.JaarovergangToolStripMenuItem.Text = "Jaarovergang"
        '
        'BelangrijkNieuwsToolStripMenuItem
        '
        Me.BelangrijkNieuwsToolStripMenuItem.Name = "BelangrijkNieuwsToolStripMenuItem"
        Me.BelangrijkNieuwsToolStripMenuItem.Size = New System.Drawing.Size(447, 26)
        Me.BelangrijkNieuwsToolStripMenuItem.Text = "Belangrijk nieuws!"
        '
        'ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem
        '
        Me.ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem.Name = "ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem"
        Me.ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem.Size = New System.Drawing.Size(447, 26)
        Me.ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem.Text = "Importeren administraties (Wg/Wn) LogiSal vorig jaar"
        '
        'LijstenToolStripMenuItem
        '
        Me.LijstenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChecklistAlgemeenToolStripMenuItem, Me.ChecklistBoekingenToolStripMenuItem, Me.ChecklistLoonaangiftenToolStripMenuItem, Me.ChecklistPensioenaangiftenToolStripMenuItem, Me.ToolStripSeparator9, Me.NotitiesToolStripMenuItem, Me.MutatielijstBoekingenToolStripMenuItem, Me.BoekingenPerLooncodeToolStripMenuItem, Me.DiverseGegevensPerBoekingToolStripMenuItem, Me.MutatielijstReserveringenToolStripMenuItem, Me.ToolStripSeparator10, Me.LijstWerknemersDiverseSorteringenToolStripMenuItem})
        Me.LijstenToolStripMenuItem.Name = "LijstenToolStripMenuItem"
        Me.LijstenToolStripMenuItem.Size = New System.Drawing.Size(65, 24)
        Me.LijstenToolStripMenuItem.Text = "&Lijsten"
        '
        'ChecklistAlgemeenToolStripMenuItem
        '
        Me.ChecklistAlgemeenToolStripMenuItem.Name = "ChecklistAlgemeenToolStripMenuItem"
        Me.ChecklistAlgemeenToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.ChecklistAlgemeenToolStripMenuItem.Text = "Checklist algemeen"
        '
        'ChecklistBoekingenToolStripMenuItem
        '
        Me.ChecklistBoekingenToolStripMenuItem.Name = "ChecklistBoekingenToolStripMenuItem"
        Me.ChecklistBoekingenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ChecklistBoekingenToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.ChecklistBoekingenToolStripMenuItem.Text = "Checklist boekingen"
        '
        'ChecklistLoonaangiftenToolStripMenuItem
        '
        Me.ChecklistLoonaangiftenToolStripMenuItem.Name = "ChecklistLoonaangiftenToolStripMenuItem"
        Me.ChecklistLoonaangiftenToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.ChecklistLoonaangiftenToolStripMenuItem.Text = "Checklist loonaangiften"
        '
        'ChecklistPensioenaangiftenToolStripMenuItem
        '
        Me.ChecklistPensioenaangiftenToolStripMenuItem.Name = "ChecklistPensioenaangiftenToolStripMenuItem"
        Me.ChecklistPensioenaangiftenToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.ChecklistPensioenaangiftenToolStripMenuItem.Text = "Checklist pensioenaangiften"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(328, 6)
        '
        'NotitiesToolStripMenuItem
        '
        Me.NotitiesToolStripMenuItem.Name = "NotitiesToolStripMenuItem"
        Me.NotitiesToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.NotitiesToolStripMenuItem.Text = "Notities"
        '
        'MutatielijstBoekingenToolStripMenuItem
        '
        Me.MutatielijstBoekingenToolStripMenuItem.Name = "MutatielijstBoekingenToolStripMenuItem"
        Me.MutatielijstBoekingenToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.MutatielijstBoekingenToolStripMenuItem.Text = "Mutatielijst boekingen"
        '
        'BoekingenPerLooncodeToolStripMenuItem
        '
        Me.BoekingenPerLooncodeToolStripMenuItem.Name = "BoekingenPerLooncodeToolStripMenuItem"
        Me.BoekingenPerLooncodeToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.BoekingenPerLooncodeToolStripMenuItem.Text = "Boekingen per looncode"
        '
        'DiverseGegevensPerBoekingToolStripMenuItem
        '
        Me.DiverseGegevensPerBoekingToolStripMenuItem.Name = "DiverseGegevensPerBoekingToolStripMenuItem"
        Me.DiverseGegevensPerBoekingToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.DiverseGegevensPerBoekingToolStripMenuItem.Text = "Diverse gegevens per boeking"
        '
        'MutatielijstReserveringenToolStripMenuItem
        '
        Me.MutatielijstReserveringenToolStripMenuItem.Name = "MutatielijstReserveringenToolStripMenuItem"
        Me.MutatielijstReserveringenToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.MutatielijstReserveringenToolStripMenuItem.Text = "Mutatielijst reserveringen"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(328, 6)
        '
        'LijstWerknemersDiverseSorteringenToolStripMenuItem
        '
        Me.LijstWerknemersDiverseSorteringenToolStripMenuItem.Name = "LijstWerknemersDiverseSorteringenToolStripMenuItem"
        Me.LijstWerknemersDiverseSorteringenToolStripMenuItem.Size = New System.Drawing.Size(331, 26)
        Me.LijstWerknemersDiverseSorteringenToolStripMenuItem.Text = "Lijst werknemers diverse sorteringen"
        '
        'SectorenToolStripMenuItem
        '
        Me.SectorenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SectorlijstToolStripMenuItem, Me.FondsenlijstToolStripMenuItem, Me.BrancheMasterFondsenlijstToolStripMenuItem, Me.ControlelijstKoppelingenMetInhoudingenToolStripMenuItem, Me.ToolStripSeparator11, Me.FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem, Me.ToolStripSeparator12, Me.InformatieOverSectorenbranchesInLogiSalToolStripMenuItem, Me.NieuweAdministratieInEenSectorMakenToolStripMenuItem})
        Me.SectorenToolStripMenuItem.Name = "SectorenToolStripMenuItem"
        Me.SectorenToolStripMenuItem.Size = New System.Drawing.Size(81, 24)
        Me.SectorenToolStripMenuItem.Text = "&Sectoren"
        '
        'SectorlijstToolStripMenuItem
        '
        Me.SectorlijstToolStripMenuItem.Name = "SectorlijstToolStripMenuItem"
        Me.SectorlijstToolStripMenuItem.Size = New System.Drawing.Size(526, 26)
        Me.SectorlijstToolStripMenuItem.Text = "Sectoren en WHK premies"
        '
        'FondsenlijstToolStripMenuItem
        '
        Me.FondsenlijstToolStripMenuItem.Name = "FondsenlijstToolStripMenuItem"
        Me.FondsenlijstToolStripMenuItem.Size = New System.Drawing.Size(526, 26)
        Me.FondsenlijstToolStripMenuItem.Text = "Fondsenlijst"
        '
        'BrancheMasterFondsenlijstToolStripMenuItem
        '
        Me.BrancheMasterFondsenlijstToolStripMenuItem.Name = "BrancheMasterFondsenlijstToolStripMenuItem"
        Me.BrancheMasterFondsenlijstToolStripMenuItem.Size = New System.Drawing.Size(526, 26)
        Me.BrancheMasterFondsenlijstToolStripMenuItem.Text = "Branchemaster fondsenlijst"
        '
        'ControlelijstKoppelingenMetInhoudingenToolStripMenuItem
        '
        Me.ControlelijstKoppelingenMetInhoudingenToolStripMenuItem.Name = "ControlelijstKoppelingenMetInhoudingenToolStripMenuItem"
        Me.ControlelijstKoppelingenMetInhoudingenToolStripMenuItem.Size = New System.Drawing.Size(526, 26)
        Me.ControlelijstKoppelingenMetInhoudingenToolStripMenuItem.Text = "Controlelijst koppelingen inhoudingen met fondsen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(523, 6)
        '
        'FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem
        '
        Me.FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem.Name = "FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem"
        Me.FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem.Size = New System.Drawing.Size(526, 26)
        Me.FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem.Text = "Fondsen doorkoppelen naar alle inhoudingen van alle werkgevers"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(523, 6)
        '
        'InformatieOverSectorenbranchesInLogiSalToolStripMenuItem
        '
        Me.InformatieOverSectorenbranchesInLogiSalToolStripMenuItem.Name = "InformatieOverSectorenbranchesInLogiSalToolStripMenuItem"
        Me.InformatieOverSectorenbranchesInLogiSalToolStripMenuItem.Size = New System.Drawing.Size(526, 26)
        Me.InformatieOverSectorenbranchesInLogiSalToolStripMenuItem.Text = "Informatie over sectoren (branches) in LogiSal"
        '
        'NieuweAdministratieInEenSectorMakenToolStripMenuItem
        '
        Me.NieuweAdministratieInEenSectorMakenToolStripMenuItem.Name = "NieuweAdministratieInEenSectorMakenToolStripMenuItem"
        Me.NieuweAdministratieInEenSectorMakenToolStripMenuItem.Size = New System.Drawing.Size(526, 26)
        Me.NieuweAdministratieInEenSectorMakenToolStripMenuItem.Text = "Nieuwe administratie in een sector maken"
        '
        'InstellingenToolStripMenuItem
        '
        Me.InstellingenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SleutelLicentieLogiSalToolStripMenuItem, Me.GegevensLicentiehouderToolStripMenuItem1, Me.ToolStripSeparator13, Me.WachtwoordToolStripMenuItem, Me.PrinterstandaardToolStripMenuItem, Me.EmailInstellingenToolStripMenuItem, Me.tmi_InstellenMatenKnoppen, Me.LayoutSalarisspecificatieToolStripMenuItem, Me.ToolStripSeparator14, Me.MinimumlonenToolStripMenuItem})
        Me.InstellingenToolStripMenuItem.Name = "InstellingenToolStripMenuItem"
        Me.InstellingenToolStripMenuItem.Size = New System.Drawing.Size(99, 24)
        Me.InstellingenToolStripMenuItem.Text = "I&nstellingen"
        '
        'SleutelLicentieLogiSalToolStripMenuItem
        '
        Me.SleutelLicentieLogiSalToolStripMenuItem.Name = "SleutelLicentieLogiSalToolStripMenuItem"
        Me.SleutelLicentieLogiSalToolStripMenuItem.Size = New System.Drawing.Size(408, 26)
        Me.SleutelLicentieLogiSalToolStripMenuItem.Text = "Licentiesleutel LogiSal"
        '
        'GegevensLicentiehouderToolStripMenuItem1
        '
        Me.GegevensLicentiehouderToolStripMenuItem1.Name = "GegevensLicentiehouderToolStripMenuItem1"
        Me.GegevensLicentiehouderToolStripMenuItem1.Size = New System.Drawing.Size(408, 26)
        Me.GegevensLicentiehouderToolStripMenuItem1.Text = "Gegevens licentiehouder"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(405, 6)
        '
        'WachtwoordToolStripMenuItem
        '
        Me.WachtwoordToolStripMenuItem.Name = "WachtwoordToolStripMenuItem"
        Me.WachtwoordToolStripMenuItem.Size = New System.Drawing.Size(408, 26)
        Me.WachtwoordToolStripMenuItem.Text = "Wachtwoord"
        '
        'PrinterstandaardToolStripMenuItem
        '
        Me.PrinterstandaardToolStripMenuItem.Name = "PrinterstandaardToolStripMenuItem"
        Me.PrinterstandaardToolStripMenuItem.Size = New System.Drawing.Size(408, 26)
        Me.PrinterstandaardToolStripMenuItem.Text = "Printer (standaard)"
        '
        'EmailInstellingenToolStripMenuItem
        '
        Me.EmailInstellingenToolStripMenuItem.Name = "EmailInstellingenToolStripMenuItem"
        Me.EmailInstellingenToolStripMenuItem.Size = New System.Drawing.Size(408, 26)
        Me.EmailInstellingenToolStripMenuItem.Text = "E-mail afzenders en SMTP"
        '
        'tmi_InstellenMatenKnoppen
        '
        Me.tmi_InstellenMatenKnoppen.Name = "tmi_InstellenMatenKnoppen"
        Me.tmi_InstellenMatenKnoppen.Size = New System.Drawing.Size(408, 26)
        Me.tmi_InstellenMatenKnoppen.Text = "Instellen kleuren en maten knoppen hoofdmenu"
        '
        'LayoutSalarisspecificatieToolStripMenuItem
        '
        Me.LayoutSalarisspecificatieToolStripMenuItem.Name = "LayoutSalarisspecificatieToolStripMenuItem"
        Me.LayoutSalarisspecificatieToolStripMenuItem.Size = New System.Drawing.Size(408, 26)
        Me.LayoutSalarisspecificatieToolStripMenuItem.Text = "Lay-out salarisspecificatie"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(405, 6)
        '
        'MinimumlonenToolStripMenuItem
        '
        Me.MinimumlonenToolStripMenuItem.Name = "MinimumlonenToolStripMenuItem"
        Me.MinimumlonenToolStripMenuItem.Size = New System.Drawing.Size(408, 26)
        Me.MinimumlonenToolStripMenuItem.Text = "Minimumlonen"
        '
        'BeheerToolStripMenuItem
        '
        Me.BeheerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopiërenenTerugToolStripMenuItem, Me.tsm_Cript, Me.ToolStripSeparator20, Me.ReorganiserenToolStripMenuItem, Me.tsmUpdateRecent, Me.tsmUpdateTotaal, Me.ToolStripSeparator16, Me.HelpdeskVerbindingToolStripMenuItem, Me.ToolStripSeparator17, Me.VerwijderenSlipsToolStripMenuItem, Me.VerwijderenWerkgeversEnofWerknemersToolStripMenuItem})
        Me.BeheerToolStripMenuItem.Name = "BeheerToolStripMenuItem"
        Me.BeheerToolStripMenuItem.Size = New System.Drawing.Size(69, 24)
        Me.BeheerToolStripMenuItem.Text = "Behee&r"
        '
        'CopiërenenTerugToolStripMenuItem
        '
        Me.CopiërenenTerugToolStripMenuItem.Name = "CopiërenenTerugToolStripMenuItem"
        Me.CopiërenenTerugToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.CopiërenenTerugToolStripMenuItem.Size = New System.Drawing.Size(438, 26)
        Me.CopiërenenTerugToolStripMenuItem.Text = "Kopiëren (en terug)"
        '
        'tsm_Cript
        '
        Me.tsm_Cript.Name = "tsm_Cript"
        Me.tsm_Cript.Size = New System.Drawing.Size(438, 26)
        Me.tsm_Cript.Text = "SyviRio Versleutelen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(435, 6)
        '
        'ReorganiserenToolStripMenuItem
        '
        Me.ReorganiserenToolStripMenuItem.Name = "ReorganiserenToolStripMenuItem"
        Me.ReorganiserenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.ReorganiserenToolStripMenuItem.Size = New System.Drawing.Size(438, 26)
        Me.ReorganiserenToolStripMenuItem.Text = "Reorganiseren"
        '
        'tsmUpdateRecent
        '
        Me.tsmUpdateRecent.Name = "tsmUpdateRecent"
        Me.tsmUpdateRecent.Size = New System.Drawing.Size(438, 26)
        Me.tsmUpdateRecent.Text = "Update Recent (recente wijzigingen)"
        '
        'tsmUpdateTotaal
        '
        Me.tsmUpdateTotaal.Name = "tsmUpdateTotaal"
        Me.tsmUpdateTotaal.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsmUpdateTotaal.Size = New System.Drawing.Size(438, 26)
        Me.tsmUpdateTotaal.Text = "Update Totaal (alles van heel jaar bijwerken)"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(435, 6)
        '
        'HelpdeskVerbindingToolStripMenuItem
        '
        Me.HelpdeskVerbindingToolStripMenuItem.Name = "HelpdeskVerbindingToolStripMenuItem"
        Me.HelpdeskVerbindingToolStripMenuItem.Size = New System.Drawing.Size(438, 26)
        Me.HelpdeskVerbindingToolStripMenuItem.Text = "Helpdesk verbinding"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(435, 6)
        '
        'VerwijderenSlipsToolStripMenuItem
        '
        Me.VerwijderenSlipsToolStripMenuItem.Name = "VerwijderenSlipsToolStripMenuItem"
        Me.VerwijderenSlipsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.VerwijderenSlipsToolStripMenuItem.Size = New System.Drawing.Size(438, 26)
        Me.VerwijderenSlipsToolStripMenuItem.Text = "Verwijderen boekingen"
        '
        'VerwijderenWerkgeversEnofWerknemersToolStripMenuItem
        '
        Me.VerwijderenWerkgeversEnofWerknemersToolStripMenuItem.Name = "VerwijderenWerkgeversEnofWerknemersToolStripMenuItem"
        Me.VerwijderenWerkgeversEnofWerknemersToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.VerwijderenWerkgeversEnofWerknemersToolStripMenuItem.Size = New System.Drawing.Size(438, 26)
        Me.VerwijderenWerkgeversEnofWerknemersToolStripMenuItem.Text = "Verwijderen werkgevers en/of werknemers"
        '
        'ExportImportToolStripMenuItem
        '
        Me.ExportImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExporterenJournaalNaarBoekhoudingToolStripMenuItem, Me.ExporterenDienstverbandAOservicesToolStripMenuItem, Me.ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem, Me.ToolStripSeparator18, Me.ImporterenAdministratiesWgWnVorigToolStripMenuItem, Me.ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem, Me.ImporterenUrenToolStripMenuItem, Me.ImporterenWerknemerToolStripMenuItem})
        Me.ExportImportToolStripMenuItem.Name = "ExportImportToolStripMenuItem"
        Me.ExportImportToolStripMenuItem.Size = New System.Drawing.Size(117, 24)
        Me.ExportImportToolStripMenuItem.Text = "&Export/Import"
        '
        'ExporterenJournaalNaarBoekhoudingToolStripMenuItem
        '
        Me.ExporterenJournaalNaarBoekhoudingToolStripMenuItem.Name = "ExporterenJournaalNaarBoekhoudingToolStripMenuItem"
        Me.ExporterenJournaalNaarBoekhoudingToolStripMenuItem.Size = New System.Drawing.Size(495, 26)
        Me.ExporterenJournaalNaarBoekhoudingToolStripMenuItem.Text = "Exporteren journaal naar boekhouding"
        '
        'ExporterenDienstverbandAOservicesToolStripMenuItem
        '
        Me.ExporterenDienstverbandAOservicesToolStripMenuItem.Name = "ExporterenDienstverbandAOservicesToolStripMenuItem"
        Me.ExporterenDienstverbandAOservicesToolStripMenuItem.Size = New System.Drawing.Size(495, 26)
        Me.ExporterenDienstverbandAOservicesToolStripMenuItem.Text = "Exporteren dienstverband Schilders PGGM"
        '
        'ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem
        '
        Me.ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem.Name = "ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem"
        Me.ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem.Size = New System.Drawing.Size(495, 26)
        Me.ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem.Text = "Exporteren werknemers naar Word/Excel/Ascii"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(492, 6)
        '
        'ImporterenAdministratiesWgWnVorigToolStripMenuItem
        '
        Me.ImporterenAdministratiesWgWnVorigToolStripMenuItem.Name = "ImporterenAdministratiesWgWnVorigToolStripMenuItem"
        Me.ImporterenAdministratiesWgWnVorigToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ImporterenAdministratiesWgWnVorigToolStripMenuItem.Size = New System.Drawing.Size(495, 26)
        Me.ImporterenAdministratiesWgWnVorigToolStripMenuItem.Text = "Importeren administraties (wg/wn) LogiSal vorig jaar"
        '
        'ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem
        '
        Me.ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem.Name = "ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem"
        Me.ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem.Size = New System.Drawing.Size(495, 26)
        Me.ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem.Text = "Importeren administraties ander loonpakket via loonaangifte"
        '
        'ImporterenUrenToolStripMenuItem
        '
        Me.ImporterenUrenToolStripMenuItem.Name = "ImporterenUrenToolStripMenuItem"
        Me.ImporterenUrenToolStripMenuItem.Size = New System.Drawing.Size(495, 26)
        Me.ImporterenUrenToolStripMenuItem.Text = "Importeren uren"
        '
        'ImporterenWerknemerToolStripMenuItem
        '
        Me.ImporterenWerknemerToolStripMenuItem.Name = "ImporterenWerknemerToolStripMenuItem"
        Me.ImporterenWerknemerToolStripMenuItem.Size = New System.Drawing.Size(495, 26)
        Me.ImporterenWerknemerToolStripMenuItem.Text = "Importeren werknemer"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmLogiSalBestellen, Me.LeesMijToolStripMenuItem, Me.VersieEnInformatieToolStripMenuItem, Me.LeveringsvoorwaardenToolStripMenuItem, Me.ToolStripSeparator5, Me.LogiSalOpHetWebToolStripMenuItem, Me.tsmLogiPoort, Me.ToolStripSeparator6, Me.LaatsteNieuwsOpLogisalnlToolStripMenuItem, Me.ToolStripSeparator7, Me.LaatsteVersieHelpOpHetInternetToolStripMenuItem})
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(49, 24)
        Me.InfoToolStripMenuItem.Text = "In&fo"
        '
        'tsmLogiSalBestellen
        '
        Me.tsmLogiSalBestellen.Name = "tsmLogiSalBestellen"
        Me.tsmLogiSalBestellen.Size = New System.Drawing.Size(383, 26)
        Me.tsmLogiSalBestellen.Text = "Bestel LogiSal nu!"
        Me.tsmLogiSalBestellen.Visible = False
        '
        'LeesMijToolStripMenuItem
        '
        Me.LeesMijToolStripMenuItem.Name = "LeesMijToolStripMenuItem"
        Me.LeesMijToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.LeesMijToolStripMenuItem.Size = New System.Drawing.Size(383, 26)
        Me.LeesMijToolStripMenuItem.Text = "Leesmij (met belangrijke informatie)"
        '
        'VersieEnInformatieToolStripMenuItem
        '
        Me.VersieEnInformatieToolStripMenuItem.Name = "VersieEnInformatieToolStripMenuItem"
        Me.VersieEnInformatieToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.VersieEnInformatieToolStripMenuItem.Size = New System.Drawing.Size(383, 26)
        Me.VersieEnInformatieToolStripMenuItem.Text = "Versie en informatie"
        '
        'LeveringsvoorwaardenToolStripMenuItem
        '
        Me.LeveringsvoorwaardenToolStripMenuItem.Name = "LeveringsvoorwaardenToolStripMenuItem"
        Me.LeveringsvoorwaardenToolStripMenuItem.Size = New System.Drawing.Size(383, 26)
        Me.LeveringsvoorwaardenToolStripMenuItem.Text = "Leveringsvoorwaarden"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(380, 6)
        '
        'LogiSalOpHetWebToolStripMenuItem
        '
        Me.LogiSalOpHetWebToolStripMenuItem.Name = "LogiSalOpHetWebToolStripMenuItem"
        Me.LogiSalOpHetWebToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.LogiSalOpHetWebToolStripMenuItem.Size = New System.Drawing.Size(383, 26)
        Me.LogiSalOpHetWebToolStripMenuItem.Text = "salarisweb.example"
        '
        'tsmLogiPoort
        '
        Me.tsmLogiPoort.Name = "tsmLogiPoort"
        Me.tsmLogiPoort.Size = New System.Drawing.Size(383, 26)
        Me.tsmLogiPoort.Text = "berichtenpoort.example"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(380, 6)
        '
        'LaatsteNieuwsOpLogisalnlToolStripMenuItem
        '
        Me.LaatsteNieuwsOpLogisalnlToolStripMenuItem.Name = "LaatsteNieuwsOpLogisalnlToolStripMenuItem"
        Me.LaatsteNieuwsOpLogisalnlToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.LaatsteNieuwsOpLogisalnlToolStripMenuItem.Size = New System.Drawing.Size(383, 26)
        Me.LaatsteNieuwsOpLogisalnlToolStripMenuItem.Text = "Laatste nieuws op salarisweb.example"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(380, 6)
        '
        'LaatsteVersieHelpOpHetInternetToolStripMenuItem
        '
        Me.LaatsteVersieHelpOpHetInternetToolStripMenuItem.Name = "LaatsteVersieHelpOpHetInternetToolStripMenuItem"
        Me.LaatsteVersieHelpOpHetInternetToolStripMenuItem.Size = New System.Drawing.Size(383, 26)
        Me.LaatsteVersieHelpOpHetInternetToolStripMenuItem.Text = "Laatste versie help op het internet"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 179)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1620, 23)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(139, 17)
        Me.ToolStripStatusLabel1.Text = "Versie / User / Pad"
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.Color.White
        Me.btnHelp.Image = Global.DaldaRia.My.Resources.Resources.Help76
        Me.btnHelp.Location = New System.Drawing.Point(1267, 26)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(127, 117)
        Me.btnHelp.TabIndex = 15
        Me.btnHelp.Text = "&Help"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnHelp, "Naar de web-help")
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'btnVerwijder
        '
        Me.btnVerwijder.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnVerwijder.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnVerwijder.FlatAppearance.BorderSize = 0
        Me.btnVerwijder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVerwijder.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVerwijder.ForeColor = System.Drawing.Color.White
        Me.btnVerwijder.Image = Global.DaldaRia.My.Resources.Resources.Verwijder76
        Me.btnVerwijder.Location = New System.Drawing.Point(1140, 26)
        Me.btnVerwijder.Margin = New System.Windows.Forms.Padding(0)
        Me.btnVerwijder.Name = "btnVerwijder"
        Me.btnVerwijder.Size = New System.Drawing.Size(127, 117)
        Me.btnVerwijder.TabIndex = 14
        Me.btnVerwijder.Text = "&Verwijder"
        Me.btnVerwijder.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnVerwijder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnVerwijder, "Verwijderen boekingen (kan ook via Bereken > Historie)")
        Me.btnVerwijder.UseVisualStyleBackColor = False
        '
        'btnLooncode
        '
        Me.btnLooncode.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnLooncode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnLooncode.FlatAppearance.BorderSize = 0
        Me.btnLooncode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLooncode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLooncode.ForeColor = System.Drawing.Color.White
        Me.btnLooncode.Image = Global.DaldaRia.My.Resources.Resources.Looncode76
        Me.btnLooncode.Location = New System.Drawing.Point(1013, 26)
        Me.btnLooncode.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLooncode.Name = "btnLooncode"
        Me.btnLooncode.Size = New System.Drawing.Size(127, 117)
        Me.btnLooncode.TabIndex = 13
        Me.btnLooncode.Text = "&Looncode"
        Me.btnLooncode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLooncode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnLooncode, "Loonemolumenten")
        Me.btnLooncode.UseVisualStyleBackColor = False
        '
        'btnJournaal
        '
        Me.btnJournaal.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnJournaal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnJournaal.FlatAppearance.BorderSize = 0
        Me.btnJournaal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnJournaal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnJournaal.ForeColor = System.Drawing.Color.White
        Me.btnJournaal.Image = Global.DaldaRia.My.Resources.Resources.Journaal76
        Me.btnJournaal.Location = New System.Drawing.Point(633, 26)
        Me.btnJournaal.Margin = New System.Windows.Forms.Padding(0)
        Me.btnJournaal.Name = "btnJournaal"
        Me.btnJournaal.Size = New System.Drawing.Size(127, 117)
        Me.btnJournaal.TabIndex = 10
        Me.btnJournaal.Text = "&Journaal"
        Me.btnJournaal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnJournaal.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnJournaal, "Samenstellen journaal voor boekhouding")
        Me.btnJournaal.UseVisualStyleBackColor = False
        '
        'btnLA
        '
        Me.btnLA.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnLA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnLA.FlatAppearance.BorderSize = 0
        Me.btnLA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLA.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLA.ForeColor = System.Drawing.Color.White
        Me.btnLA.Image = Global.DaldaRia.My.Resources.Resources.La76
        Me.btnLA.Location = New System.Drawing.Point(507, 26)
        Me.btnLA.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLA.Name = "btnLA"
        Me.btnLA.Size = New System.Drawing.Size(127, 117)
        Me.btnLA.TabIndex = 9
        Me.btnLA.Text = "Loon&aangifte"
        Me.btnLA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLA.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnLA, "Loonaangifte")
        Me.btnLA.UseVisualStyleBackColor = False
        '
        'btnWkr
        '
        Me.btnWkr.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnWkr.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnWkr.FlatAppearance.BorderSize = 0
        Me.btnWkr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWkr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWkr.ForeColor = System.Drawing.Color.White
        Me.btnWkr.Image = Global.DaldaRia.My.Resources.Resources.Paww76
        Me.btnWkr.Location = New System.Drawing.Point(380, 26)
        Me.btnWkr.Margin = New System.Windows.Forms.Padding(0)
        Me.btnWkr.Name = "btnWkr"
        Me.btnWkr.Size = New System.Drawing.Size(127, 117)
        Me.btnWkr.TabIndex = 8
        Me.btnWkr.Text = "PA&WW"
        Me.btnWkr.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnWkr.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnWkr, "PAWW")
        Me.btnWkr.UseVisualStyleBackColor = False
        '
        'btnBetalen
        '
        Me.btnBetalen.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBetalen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnBetalen.FlatAppearance.BorderSize = 0
        Me.btnBetalen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBetalen.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBetalen.ForeColor = System.Drawing.Color.White
        Me.btnBetalen.Image = Global.DaldaRia.My.Resources.Resources.Euro76
        Me.btnBetalen.Location = New System.Drawing.Point(253, 26)
        Me.btnBetalen.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBetalen.Name = "btnBetalen"
        Me.btnBetalen.Size = New System.Drawing.Size(127, 117)
        Me.btnBetalen.TabIndex = 7
        Me.btnBetalen.Text = "Be&talen"
        Me.btnBetalen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBetalen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnBetalen, "Betaalstaat Sepa")
        Me.btnBetalen.UseVisualStyleBackColor = False
        '
        'BtnPrintenSlips
        '
        Me.BtnPrintenSlips.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.BtnPrintenSlips.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BtnPrintenSlips.FlatAppearance.BorderSize = 0
        Me.BtnPrintenSlips.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPrintenSlips.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPrintenSlips.ForeColor = System.Drawing.Color.White
        Me.BtnPrintenSlips.Image = Global.DaldaRia.My.Resources.Resources.Printer76
        Me.BtnPrintenSlips.Location = New System.Drawing.Point(127, 26)
        Me.BtnPrintenSlips.Margin = New System.Windows.Forms.Padding(0)
        Me.BtnPrintenSlips.Name = "BtnPrintenSlips"
        Me.BtnPrintenSlips.Size = New System.Drawing.Size(127, 117)
        Me.BtnPrintenSlips.TabIndex = 6
        Me.BtnPrintenSlips.Text = "&Printen Slips"
        Me.BtnPrintenSlips.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnPrintenSlips.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.BtnPrintenSlips, "Printen (e-mailen, ESS)  Salarisspecificaties en of Kostprijsspecificaties")
        Me.BtnPrintenSlips.UseVisualStyleBackColor = False
        '
        'btnBereken
        '
        Me.btnBereken.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnBereken.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnBereken.FlatAppearance.BorderSize = 0
        Me.btnBereken.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBereken.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBereken.ForeColor = System.Drawing.Color.White
        Me.btnBereken.Image = Global.DaldaRia.My.Resources.Resources.Plussen76
        Me.btnBereken.Location = New System.Drawing.Point(0, 26)
        Me.btnBereken.Margin = New System.Windows.Forms.Padding(0)
        Me.btnBereken.Name = "btnBereken"
        Me.btnBereken.Size = New System.Drawing.Size(127, 117)
        Me.btnBereken.TabIndex = 5
        Me.btnBereken.Text = "&Bereken"
        Me.btnBereken.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBereken.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.myTooltip.SetToolTip(Me.btnBereken, "Berekenen Boeken Wijzigen Serie")
        Me.btnBereken.UseVisualStyleBackColor = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnExit.FlatAppearance.BorderSize = 0
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.White
        Me.btnExit.Image = Global.DaldaRia.My.Resources.Resources.Einde76
        Me.btnExit.Location = New System.Drawing.Point(1393, 26)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(127, 117)
        Me.btnExit.TabIndex = 16
        Me.btnExit.Text = "E&xit"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnEmp
        '
        Me.btnEmp.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEmp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnEmp.FlatAppearance.BorderSize = 0
        Me.btnEmp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmp.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmp.ForeColor = System.Drawing.Color.White
        Me.btnEmp.Image = Global.DaldaRia.My.Resources.Resources.Employee76
        Me.btnEmp.Location = New System.Drawing.Point(887, 26)
        Me.btnEmp.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEmp.Name = "btnEmp"
        Me.btnEmp.Size = New System.Drawing.Size(127, 117)
        Me.btnEmp.TabIndex = 12
        Me.btnEmp.Text = "W&erknemer"
        Me.btnEmp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEmp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnEmp.UseVisualStyleBackColor = False
        '
        'btnWg
        '
        Me.btnWg.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnWg.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnWg.FlatAppearance.BorderSize = 0
        Me.btnWg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWg.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWg.ForeColor = System.Drawing.Color.White
        Me.btnWg.Image = Global.DaldaRia.My.Resources.Resources.Wg76
        Me.btnWg.Location = New System.Drawing.Point(760, 26)
        Me.btnWg.Margin = New System.Windows.Forms.Padding(0)
        Me.btnWg.Name = "btnWg"
        Me.btnWg.Size = New System.Drawing.Size(127, 117)
        Me.btnWg.TabIndex = 11
        Me.btnWg.Text = "Werk&gever"
        Me.btnWg.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnWg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnWg.UseVisualStyleBackColor = False
        '
        'frm_HoofdMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1620, 202)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnVerwijder)
        Me.Controls.Add(Me.btnLooncode)
        Me.Controls.Add(Me.btnEmp)
        Me.Controls.Add(Me.btnWg)
        Me.Controls.Add(Me.btnJournaal)
        Me.Controls.Add(Me.btnLA)
        Me.Controls.Add(Me.btnWkr)
        Me.Controls.Add(Me.btnBetalen)
        Me.Controls.Add(Me.BtnPrintenSlips)
        Me.Controls.Add(Me.btnBereken)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.mnu_HoofdMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnu_HoofdMenu
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frm_HoofdMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LogiSal"
        Me.mnu_HoofdMenu.ResumeLayout(False)
        Me.mnu_HoofdMenu.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
