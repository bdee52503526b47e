<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGrondies
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGrondies))
        Me.lblPicKop = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.TxtNmGr9 = New System.Windows.Forms.TextBox()
        Me.txtNmGr8 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr7 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr6 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr5 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr4 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr3 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr2 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr1 = New System.Windows.Forms.TextBox()
        Me.TxtNmGr0 = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPicKop
        '
        Me.lblPicKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPicKop.Location = New System.Drawing.Point(12, 10)
        Me.lblPicKop.Name = "lblPicKop"
        Me.lblPicKop.Size = New System.Drawing.Size(688, 74)
        Me.lblPicKop.TabIndex = 76
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 98)
        Me.PictureBox1.TabIndex = 74
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(709, 10)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 75
        Me.PictureBox2.TabStop = False
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(709, 114)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 77
        Me.CmdExit.Text = "&OK"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Location = New System.Drawing.Point(709, 143)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(95, 23)
        Me.CmdCancel.TabIndex = 78
        Me.CmdCancel.Text = "&Annuleer"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.TxtNmGr9)
        Me.Frame1.Controls.Add(Me.txtNmGr8)
        Me.Frame1.Controls.Add(Me.TxtNmGr7)
        Me.Frame1.Controls.Add(Me.TxtNmGr6)
        Me.Frame1.Controls.Add(Me.TxtNmGr5)
        Me.Frame1.Controls.Add(Me.TxtNmGr4)
        Me.Frame1.Controls.Add(Me.TxtNmGr3)
        Me.Frame1.Controls.Add(Me.TxtNmGr2)
        Me.Frame1.Controls.Add(Me.TxtNmGr1)
        Me.Frame1.Controls.Add(Me.TxtNmGr0)
        Me.Frame1.Location = New System.Drawing.Point(40, 138)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(206, 314)
        Me.Frame1.TabIndex = 80
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Namen van de grondslagen"
        '
        'TxtNmGr9
        '
        Me.TxtNmGr9.Enabled = False
        Me.TxtNmGr9.Location = New System.Drawing.Point(15, 267)
        Me.TxtNmGr9.Name = "TxtNmGr9"
        Me.TxtNmGr9.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr9.TabIndex = 9
        '
        'txtNmGr8
        '
        Me.txtNmGr8.Enabled = False
        Me.txtNmGr8.Location = New System.Drawing.Point(15, 241)
        Me.txtNmGr8.Name = "txtNmGr8"
        Me.txtNmGr8.Size = New System.Drawing.Size(165, 20)
        Me.txtNmGr8.TabIndex = 8
        '
        'TxtNmGr7
        '
        Me.TxtNmGr7.Location = New System.Drawing.Point(15, 215)
        Me.TxtNmGr7.Name = "TxtNmGr7"
        Me.TxtNmGr7.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr7.TabIndex = 7
        '
        'TxtNmGr6
        '
        Me.TxtNmGr6.Location = New System.Drawing.Point(15, 189)
        Me.TxtNmGr6.Name = "TxtNmGr6"
        Me.TxtNmGr6.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr6.TabIndex = 6
        '
        'TxtNmGr5
        '
        Me.TxtNmGr5.Location = New System.Drawing.Point(15, 163)
        Me.TxtNmGr5.Name = "TxtNmGr5"
        Me.TxtNmGr5.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr5.TabIndex = 5
        '
        'TxtNmGr4
        '
        Me.TxtNmGr4.Enabled = False
        Me.TxtNmGr4.Location = New System.Drawing.Point(15, 137)
        Me.TxtNmGr4.Name = "TxtNmGr4"
        Me.TxtNmGr4.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr4.TabIndex = 4
        '
        'TxtNmGr3
        '
        Me.TxtNmGr3.Location = New System.Drawing.Point(15, 111)
        Me.TxtNmGr3.Name = "TxtNmGr3"
        Me.TxtNmGr3.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr3.TabIndex = 3
        '
        'TxtNmGr2
        '
        Me.TxtNmGr2.Location = New System.Drawing.Point(15, 85)
        Me.TxtNmGr2.Name = "TxtNmGr2"
        Me.TxtNmGr2.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr2.TabIndex = 2
        '
        'TxtNmGr1
        '
        Me.TxtNmGr1.Location = New System.Drawing.Point(15, 59)
        Me.TxtNmGr1.Name = "TxtNmGr1"
        Me.TxtNmGr1.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr1.TabIndex = 1
        '
        'TxtNmGr0
        '
        Me.TxtNmGr0.Enabled = False
        Me.TxtNmGr0.Location = New System.Drawing.Point(15, 33)
        Me.TxtNmGr0.Name = "TxtNmGr0"
        Me.TxtNmGr0.Size = New System.Drawing.Size(165, 20)
        Me.TxtNmGr0.TabIndex = 0
        '
        'frmGrondies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 576)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.lblPicKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmGrondies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Grondslagen"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPicKop As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents CmdExit As Button
    Friend WithEvents CmdCancel As Button
    Friend WithEvents Frame1 As GroupBox
    Friend WithEvents TxtNmGr0 As TextBox
    Friend WithEvents TxtNmGr9 As TextBox
    Friend WithEvents txtNmGr8 As TextBox
    Friend WithEvents TxtNmGr7 As TextBox
    Friend WithEvents TxtNmGr6 As TextBox
    Friend WithEvents TxtNmGr5 As TextBox
    Friend WithEvents TxtNmGr4 As TextBox
    Friend WithEvents TxtNmGr3 As TextBox
    Friend WithEvents TxtNmGr2 As TextBox
    Friend WithEvents TxtNmGr1 As TextBox
End Class
