' Declares the controls and private state fields of a Windows Forms window. The controls are
' buttons, an open-file dialog, a tooltip, labels, four grid columns, a menu item, and a group box
' holding a numeric entry box with two buttons. Each control is declared WithEvents, so procedures
' in this partial class can attach to it through Handles clauses. The constructor runs the
' designer setup, and Dispose releases the component container before handing off to the base
' form.
Option Explicit On


Imports System.Windows.Forms
Imports System.ComponentModel

Imports LogiSal.LogiSalADOpar
Imports LogiSal.LL
Imports LogiSal.SCpas
Imports LogiSal.SCvar
Imports LogiSal.PF
Imports LogiSal.VR
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEmolu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent is the only construction step, so every instance is set up before a
    ''' caller can show it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs when disposing the container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True) and only
            ' when it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves its Handles
    ''' subscriptions to that control.
    ''' </summary>
    Friend WithEvents CmdBereken As System.Windows.Forms.Button
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdReser As System.Windows.Forms.Button
    Friend WithEvents CmdOBestje As System.Windows.Forms.Button
    Friend WithEvents cd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblPdat As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmdToevoeg As System.Windows.Forms.Button
    Friend WithEvents CmdWis As System.Windows.Forms.Button
    Friend WithEvents CmdLeeg As System.Windows.Forms.Button
    Friend WithEvents CmdWijzig As System.Windows.Forms.Button
    Friend WithEvents lblPijl As System.Windows.Forms.Label
    Friend WithEvents GrpZiekProcent As System.Windows.Forms.GroupBox
    Friend WithEvents BtnZiekProcentAnn As System.Windows.Forms.Button
    Friend WithEvents BtnZiekProcentOK As System.Windows.Forms.Button
    ''' <summary>
    ''' This field's type comes from the SelnoDor library rather than System.Windows.Forms.
    ''' </summary>
    Friend WithEvents GZiekProcent As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lblZiekProcent As System.Windows.Forms.Label
    Friend WithEvents Cmd0BestjeWg As System.Windows.Forms.Button
    Friend WithEvents lblIncLL As System.Windows.Forms.Label
    Friend WithEvents ColLknr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColOmschr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColBedrag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColAant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WijzigenVastOvereengekomenLooneenmaligToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Fields without an initializer start at the language defaults: 0 for numbers, False for
    ''' Booleans and Nothing for strings.
    ''' </summary>
    Private ffTx As Integer

    Private LKwijzig As Boolean
    Private LKwis As Boolean
    Private LKtoevoeg As Boolean
    Private UrenGotFocus As Double
    Private OudeUren As Double
    Private KopTekst As String = ""
    Private SelRow As Integer
    Private AantalUrenGotFocus As Double
    Private LKeyIn As String
    Private PeriodeDubbel As Boolean
    ''' <summary>
    ''' BezigMetLk starts at 1, not the numeric default of 0.
    ''' </summary>
    Private BezigMetLk As Integer = 1
    Private getypteLooncode As String
    Private DagenGotFocus As Double
    Private StatusVan As String
    Private InputGedaan As Boolean = False
    Private StatusInLoad As Boolean = True
    Private bldiudPlek As Integer = 0
    Private TabelVraagGesteld As Boolean = False
    Private HistorieVoller As Boolean = False
    Private HistorieNettoVolNaarVcr As Boolean = False

End Class
