' Declares the designer-generated controls of a Windows Forms form, including radio buttons, a
' number box, a checkbox, a search box with its button and a group box holding two radio buttons,
' together with form-level flags and an employer service and record.
Imports SelnoDor.Services

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAdvanced
#Region "Windows Form Designer generated code "
  Inherits System.Windows.Forms.Form
  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer
  ''' <summary>
  ''' WithEvents lets methods that use a Handles clause receive these controls' events.
  ''' </summary>
  Friend WithEvents OptBeginEindeMaand As System.Windows.Forms.RadioButton
  Friend WithEvents GVitaliteit As SelnoDor.SelnoDorNumberBox
  Friend WithEvents lblVitaliteit As System.Windows.Forms.Label
  Friend WithEvents OptOpEenJan As System.Windows.Forms.RadioButton
  Friend WithEvents OptRekenMethodeM As System.Windows.Forms.RadioButton
  Friend WithEvents chkPtBoven1 As System.Windows.Forms.CheckBox
  Friend WithEvents lblGrSpaww As System.Windows.Forms.Label
  Friend WithEvents btnZoek As System.Windows.Forms.Button
  Friend WithEvents txtZoekn As System.Windows.Forms.TextBox
  Friend WithEvents btnHerstel As System.Windows.Forms.Button
  Friend WithEvents gbWaoLaagHoog As System.Windows.Forms.GroupBox
  Friend WithEvents rbWaoHoog As System.Windows.Forms.RadioButton
  Friend WithEvents rbWaoLaag As System.Windows.Forms.RadioButton
#End Region

#Region "form variables"
  ''' <summary>
  ''' These flags start as False until code sets them.
  ''' </summary>
  Dim MagUnload As Boolean
  Dim VanStart As Boolean
  Dim OnthouKoppel As Integer 'onthoudt de combo-item tijdens het koppelen
#End Region

  Private isFormLoading As Boolean

  Private _isWaoBasisScreen As Boolean

  ''' <summary>
  ''' The service is created when the form is constructed, so Pad must already hold its value by
  ''' then.
  ''' </summary>
  Private _employerService As New EmployerService(Pad)
  ''' <summary>
  ''' This field stays Nothing until it is assigned.
  ''' </summary>
  Private _employer As SelnoDor.Data.Employer

End Class
