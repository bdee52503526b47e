Partial Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents MinimumlonenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CopiërenenTerugToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReorganiserenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmUpdateTotaal As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents HelpdeskVerbindingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents VerwijderenSlipsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerwijderenWerkgeversEnofWerknemersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportImportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExporterenJournaalNaarBoekhoudingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExporterenDienstverbandAOservicesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExporterenWerknemersNaarWordExcelAsciiToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents ImporterenAdministratiesWgWnVorigToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImporterenAdministratiesAnderPakettViaLoonaangifteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImporterenUrenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BelangrijkNieuwsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImporterenAdmnistratiesWgWnLogiSalVorigJaarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents fbd_FindFolder As FolderBrowserDialog
    Friend WithEvents sfd_FindBapi As SaveFileDialog
    Friend WithEvents PLOUitzendStiPPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents tmi_InstellenMatenKnoppen As ToolStripMenuItem
    Friend WithEvents LPGAPGToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PLOHorecaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImporterenWerknemerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LpgRenlavioSchoonmaak As ToolStripMenuItem
    Friend WithEvents tsmUpaVoorZorg As ToolStripMenuItem
    Friend WithEvents tsmUpaVoorAGH As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents tsmBerichtenverkeerHelp As ToolStripTextBox
    Friend WithEvents btnBereken As Button
    Friend WithEvents BtnPrintenSlips As Button
    Friend WithEvents btnBetalen As Button
    Friend WithEvents btnWkr As Button
    Friend WithEvents btnLA As Button
    Friend WithEvents btnJournaal As Button
    Friend WithEvents btnWg As Button
End Class
