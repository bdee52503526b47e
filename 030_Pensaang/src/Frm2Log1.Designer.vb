' The layout of Frm2Log1. The controls cmdX, cmdOK, Button1, PB1, ToolStripStatusLabel1
' (Frm2Log1.Afdrachtverminderingen.vb) and LL (Frm2Log1.Pensioengrondslagen.vb) are declared there.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm2Log1
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.label3 = New System.Windows.Forms.Label()
        Me.cmdX = New System.Windows.Forms.Button()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.PB1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label3.Location = New System.Drawing.Point(12, 9)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(476, 82)
        Me.label3.TabIndex = 72
        '
        'cmdX
        '
        Me.cmdX.Location = New System.Drawing.Point(514, 197)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(95, 23)
        Me.cmdX.TabIndex = 89
        Me.cmdX.Text = "&Einde"
        Me.cmdX.UseVisualStyleBackColor = True
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(30, 139)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(458, 290)
        Me.LL.TabIndex = 86
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(27, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "Logboek"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(514, 139)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 23)
        Me.cmdOK.TabIndex = 84
        Me.cmdOK.Text = "&Volgende"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PB1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'PB1
        '
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(600, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "Uw print wordt samengesteld. Moment a.u.b."
        Me.ToolStripStatusLabel1.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(514, 168)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 23)
        Me.Button1.TabIndex = 92
        Me.Button1.Text = "&Terug"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Frm2Log1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 462)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.label3)
        Me.KeyPreview = True
        Me.Name = "Frm2Log1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verzamelen"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
End Class
