Partial Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LaatsteNieuwsOpLogisalnlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LaatsteVersieHelpOpHetInternetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AfdrachtverminderingNietLoongerelateerdToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EindheffingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JaaropgavenWerknemersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutomatischeLoonsverhogingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JaarovergangToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChecklistAlgemeenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChecklistBoekingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChecklistLoonaangiftenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChecklistPensioenaangiftenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NotitiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MutatielijstBoekingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoekingenPerLooncodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiverseGegevensPerBoekingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MutatielijstReserveringenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LijstWerknemersDiverseSorteringenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SectorlijstToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FondsenlijstToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrancheMasterFondsenlijstToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlelijstKoppelingenMetInhoudingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FondsenDoorkoppelenNaarAlleInhoudingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InformatieOverSectorenbranchesInLogiSalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NieuweAdministratieInEenSectorMakenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SleutelLicentieLogiSalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GegevensLicentiehouderToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WachtwoordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrinterstandaardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmailInstellingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutSalarisspecificatieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator

End Class
