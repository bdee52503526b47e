' Declares part of a form class that holds report and flag fields, builds its controls when
' constructed and releases its component container on disposal.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports C1.C1Excel
Imports LogiSal.Data
Imports LogiSal.Winforms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm6PrLA
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private ReportFunctions As SelnoDor.ReportFunctions = New SelnoDor.ReportFunctions
    ''' <summary>
    ''' Starts as Nothing, so any use must wait until it is assigned.
    ''' </summary>
    Private reportItems As SelnoDor.ReportLayOutItems = Nothing
    Private Lhnrtje As String
    Dim Trijen As Integer
    Dim JeBentInPrintCorr As Boolean
    Dim CtrlIsIn As Boolean
    Dim IntrekkingenInAangiftetijdvak As Boolean = False
    Dim ETotTeBetalen As String
    Dim SepaBetaalDd As String

    ''' <summary>
    ''' InitializeComponent must run here so the designer-built controls exist before the form is
    ''' used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base form is disposed even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
