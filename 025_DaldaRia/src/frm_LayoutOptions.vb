' Part of a Windows Forms options dialog: it declares a number box, its label and a print check
' box, plus three private state fields.
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_LayoutOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets other code attach event handlers to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents lgs_PositieLogisal As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_PositieLogisal As Label
    Friend WithEvents chk_LogiSalPrint As CheckBox

    Private fromLoad As Boolean
    Private cancelEvent As Boolean
    Private VoorbeeldSlip As String

#Region "Code Layouts"

#End Region

End Class
