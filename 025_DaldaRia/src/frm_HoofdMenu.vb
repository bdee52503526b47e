' Declares the menu's controls (menu items, a separator, buttons and a tooltip) as Friend
' WithEvents fields, so methods of this class can bind to their events with Handles clauses. It
' also keeps three private fields, two integers and a Boolean, which only code in this class can
' read or change.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_HoofdMenu
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly. Because they are
    ''' WithEvents, assigning a new instance moves any Handles-bound handlers from the old control
    ''' to the new one.
    ''' </summary>
    Friend WithEvents EindeLogisalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogiSalOpHetWebToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEmp As System.Windows.Forms.Button
    Friend WithEvents btnLooncode As System.Windows.Forms.Button
    Friend WithEvents btnVerwijder As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    ''' <summary>
    ''' One ToolTip component can give hover text to any number of controls, one SetToolTip call per
    ''' control.
    ''' </summary>
    Friend WithEvents myTooltip As System.Windows.Forms.ToolTip
    Friend WithEvents tsmUPAvoorPGB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenlavioArchitecten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUpaVoorAZL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaWW_toolstripmenuitem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Cript As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Werkkostenregeling As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSpecLIV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUpdateRecent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUpaVoorTkp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLogiPoort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLogiSalBestellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUpaVoorCentric As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHerzienWab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUpaVoorSAG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUpaCap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiStp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUpaVoorPMT As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Both integers hold 0 until a method of this class assigns them.
    ''' </summary>
    Private SchermHoogte As Integer
    Private SchermBreedte As Integer

    ''' <summary>
    ''' Holds False, the Boolean default, until code in this class sets it.
    ''' </summary>
    Private DatumGecontroleerd As Boolean

End Class
