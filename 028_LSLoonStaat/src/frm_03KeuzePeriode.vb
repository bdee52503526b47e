' Declares a Windows Forms dialog for choosing a period range by number and by date, picking which
' report blocks to include through check boxes, and showing progress in a bar. The constructor
' runs InitializeComponent, and Dispose releases the component container before handing off to the
' base form.
Imports SelnoDor.AlgemeneFuncties
Imports SelnoDor.BedrijfsGegevens
Imports SelnoDor.MenuFuncties
Imports SelnoDor.Server

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_03KeuzePeriode
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events, and assigning a
    ''' new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_FormTitle As System.Windows.Forms.Label
    Friend WithEvents pcb_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents lgs_PeriodeVan As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_PeriodeTM As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_TijdvakVan As SelnoDor.SelnoDorDateBox
    Friend WithEvents lgs_TijdvakTM As SelnoDor.SelnoDorDateBox
    Friend WithEvents chk_TotaalLijst As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AsciiBestand As System.Windows.Forms.CheckBox
    Friend WithEvents grp_Blokken As System.Windows.Forms.GroupBox
    Friend WithEvents chk_SpecificatieInhoudingen As System.Windows.Forms.CheckBox
    Friend WithEvents chk_LoonstaatSelnoDor As System.Windows.Forms.CheckBox
    Friend WithEvents chk_LoonstaatWettelijk As System.Windows.Forms.CheckBox
    Friend WithEvents chk_LoonCodes As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Diversen As System.Windows.Forms.CheckBox
    Friend WithEvents chk_SpecificatiePremiesWg As System.Windows.Forms.CheckBox
    Friend WithEvents chk_MutatieLijsten As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GrondslagenOpbouw As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Reserveringen As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    Public partTimeFactorTeller As Integer
    Dim loonCodeToFind As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit dispose, not during finalization, and
            ' only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
