' A designer-marked partial Windows Forms form class that declares its combo boxes, labels,
' buttons and check controls along with private per-instance state; the control fields are
' declared but not created here, so each one stays Nothing until it is assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_WerkNemer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls with Handles clauses, and assigning a new
    ''' control to a field moves those handlers over to it.
    ''' </summary>
    Friend WithEvents cbo_BouwVerbijzonderingIkvCode As ComboBox
    Friend WithEvents grpUitzend As GroupBox
    Friend WithEvents lbl_uitzendFaseFZ As Label
    Friend WithEvents cbo_UitzendFaseFZ As ComboBox
    Friend WithEvents lblCaoInlener As Label
    Friend WithEvents cbo_CaoInlener As ComboBox
    Friend WithEvents lbl_NietMeenemenOlp As Label
    Friend WithEvents cbo_NietMeenemenOlp As ComboBox
    Friend WithEvents cmd_CAO As Button
    Friend WithEvents cbo_Cao As ComboBox
    Friend WithEvents lblCodeCaoAlg As Label
    Friend WithEvents cboRedenEindeIkv As ComboBox
    Friend WithEvents BtnHelpDisabledColor As Button
    Friend WithEvents rdbGP8085100 As RadioButton
    Friend WithEvents BtnUpdateNorratec As Button
    Friend WithEvents ChkIsUitzendbeding As CheckBox

    ''' <summary>
    ''' These Boolean, Integer and String fields start as False, 0 and Nothing for each new form
    ''' instance.
    ''' </summary>
    Private Changed As Boolean       '09-07-2013
    Private VorigeReservering As Integer    'uplus27317
    Private FormLoad As Boolean             'uplus27317
    Private P1 As Integer                   'uplus28038/28036 deze twee
    Private P2 As Integer                   'uplus28038/28036 deze twee
    Private achterNaam As String
    Private voorLetters As String           'uplus29346 ivm punten of spaties
    Private voorVoegsel As String
    Private getypteLoonCode As String       'uplus29652 Voor optie "geen werkbonus"
    Private recordSaved As Boolean          'uplus29778 Voor overnemen vrijeVeldenPpg
    ''' <summary>
    ''' These initializers run when the form is constructed, so both objects exist before any form
    ''' code uses them.
    ''' </summary>
    Private bicNummers As New SelnoDor.objBicNummer      'uplus31757
    Private navigationToolTip As New System.Windows.Forms.ToolTip
    ' ======================================================================
#Region " Globale constanten, declaraties en subs "
    Private VanBankKnop As String
    Private TochAO As Boolean
    Private OudeDUD As String
    ''' <summary>
    ''' Until it is assigned, this holds the eSector value equal to zero.
    ''' </summary>
    Private currentSector As eSector
    Private looncodeActie As loonCodeActies


#End Region

End Class
