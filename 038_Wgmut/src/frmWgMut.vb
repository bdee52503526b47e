' Declares the designer-generated half of a Windows Forms form: the controls it hosts and a few
' private per-instance values. The controls are declared WithEvents so that handler methods
' elsewhere in the partial class can attach to them through Handles clauses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWgMut
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Declared without an initializer, so it stays Nothing until code assigns a container to it.
  ''' </summary>
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' Each WithEvents field rewires its handlers whenever a new control instance is assigned to it.
  ''' </summary>
  Friend WithEvents ChkPelsalixIndienstMin As CheckBox
  Friend WithEvents ChkPelsalixVerjaarPlus As CheckBox
  Friend WithEvents ChkPelsalixVerjaarMin As CheckBox
  Friend WithEvents ChkFranUren As CheckBox
  Friend WithEvents ChkUitzend As CheckBox
  Friend WithEvents ChkAutoVrijval As CheckBox
  Friend WithEvents txtCaoAgra As TextBox
  Friend WithEvents lblCaoAgra As Label
  Friend WithEvents ChkSchijn As CheckBox
  Friend WithEvents ChkOntslagen As CheckBox
  Friend WithEvents cmd_UwBestand As Button
  Friend WithEvents ofd_Import As OpenFileDialog
  Friend WithEvents ChkTellerRes As CheckBox
  Friend WithEvents OptResWe2 As RadioButton
  Friend WithEvents lblMaxORT As Label
  Friend WithEvents GMaxUurlORT As SelnoDor.SelnoDorNumberBox
  Friend WithEvents btn_ZetUitBijEmps As Button
  Friend WithEvents btn_ZetAanBijEmps As Button
  Friend WithEvents txt_RelIntPol As TextBox
  Friend WithEvents chk_VerhogenUren As CheckBox
  Friend WithEvents chkOfficieelNetto As CheckBox
  Friend WithEvents ChkWwVragen As CheckBox
  Friend WithEvents txtWachtwoord As TextBox
  Friend WithEvents lblWachtwoord As Label
  Friend WithEvents txtKvk As TextBox
  Friend WithEvents LblKvk As Label
  Friend WithEvents chkGeenBSN As CheckBox
  Friend WithEvents lblPensUitv As Label
  Friend WithEvents Label18 As Label
  Friend WithEvents lblSectortekst As Label
  Friend WithEvents chkUrenSlip As CheckBox
  Friend WithEvents btnSector As Button
  Friend WithEvents lsbSect As ListBox
  Friend WithEvents lblSector As Label
  Friend WithEvents btnZipHD As Button
  Friend WithEvents GStartPeriodeLA As SelnoDor.SelnoDorNumberBox
  Friend WithEvents Label4 As Label
  Friend WithEvents SubTabNorratec As TabPage
  Friend WithEvents Panel1 As Panel
  Friend WithEvents lblNorratecHelp As Label
  Friend WithEvents lblNorratecHelpHeader As Label
  Friend WithEvents gbSendSlipMethod As GroupBox
  Friend WithEvents rbNorratecAndEmailWithPdf As RadioButton
  Friend WithEvents rbNorratecAndEmail As RadioButton
  Friend WithEvents rbNorratecOnly As RadioButton
  Friend WithEvents rbEmailWithPdf As RadioButton

  ''' <summary>
  ''' Dim at class level makes these fields Private. Each new form instance starts them at Nothing,
  ''' zero or False.
  ''' </summary>
  Dim WgEMWn As String
  Dim AantEmps As Integer
  Dim UviWgNr As String
  Dim RSP As Integer
  Dim RSW As Integer
  Dim RSO As Integer
  Dim OudeWgNaam As String
  Dim OudeZkNaam As String
  Dim SluitCancel As Boolean
  Dim NweImp As String
  Dim CloseKomtVan As String
  Dim ZendEmail As String
  ''' <summary>
  ''' Field initializers run before the constructor body, so this takes the value of BicLijst at the
  ''' moment the form instance is created.
  ''' </summary>
  Dim bicNummers As SelnoDor.objBicNummer = BicLijst

  ''' <summary>
  ''' Starts as False for every new form instance and is visible only to code in this class.
  ''' </summary>
  Private _isSendSlipMethodPopulating As Boolean

  Private _isSendSlipMethodEulaShown As Boolean

End Class
