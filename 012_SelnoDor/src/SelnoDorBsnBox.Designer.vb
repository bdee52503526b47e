Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelnoDorBsnBox
    Inherits System.Windows.Forms.MaskedTextBox

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Window Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Window Form Designer
    'It can be modified using the Window Form Designer.  
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'SelnoDorBsnBox
        '
        Me.Name = "SelnoDorBsnBox"
        Me.ResumeLayout(False)
        Me.Width = 70
        Me.Mask = "0000.00.000"
        Me.SelectAllOnFocus = True
        Me.TextAlign = HorizontalAlignment.Right
        _isEmpty = True
    End Sub
End Class
