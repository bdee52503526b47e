Partial Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_HoofdMenu As MenuStrip
    Friend WithEvents BestandToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NieuwToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WerkgeverToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WerknemerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents EindeSelnodorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GebruikersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WerkgeverToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents WerknemerToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents LooncodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GrootboekToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GegevensLicentiehouderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PeriodeblokToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BerekenenWijzigenBoekenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SerieverwerkingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintenSlipsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BetalenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoonaangifteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents JounaalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ProformaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SpecificatieVanDeKostprijsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents CorrigerenWerkgeverspremiesEnToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WijzigenPeriodedatumInBoekingenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents AOOLPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents JaarblokToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LoonstaatTipToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OverzichtGrondslagenEnPremiesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerzamelloonstaatToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LijstenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SectorenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InstellingenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeheerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LeesMijToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VersieEnInformatieToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LeveringsvoorwaardenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents SelnoDorOpHetWebToolStripMenuItem As ToolStripMenuItem
End Class
