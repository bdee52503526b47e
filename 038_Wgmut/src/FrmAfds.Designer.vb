<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAfds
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAfds))
        Me.lblPicKop = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.LstAfd = New System.Windows.Forms.ListBox()
        Me.lblAfd = New System.Windows.Forms.Label()
        Me.TxtAfd = New System.Windows.Forms.TextBox()
        Me.CmdAfdOk = New System.Windows.Forms.Button()
        Me.cmdAfdCan = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPicKop
        '
        Me.lblPicKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPicKop.Location = New System.Drawing.Point(12, 11)
        Me.lblPicKop.Name = "lblPicKop"
        Me.lblPicKop.Size = New System.Drawing.Size(688, 74)
        Me.lblPicKop.TabIndex = 73
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 98)
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Location = New System.Drawing.Point(709, 120)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(95, 23)
        Me.cmdExit.TabIndex = 74
        Me.cmdExit.Text = "&OK"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Location = New System.Drawing.Point(709, 149)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(95, 23)
        Me.CmdCancel.TabIndex = 75
        Me.CmdCancel.Text = "&Annuleer"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'LstAfd
        '
        Me.LstAfd.FormattingEnabled = True
        Me.LstAfd.Location = New System.Drawing.Point(24, 123)
        Me.LstAfd.Name = "LstAfd"
        Me.LstAfd.Size = New System.Drawing.Size(241, 420)
        Me.LstAfd.TabIndex = 76
        '
        'lblAfd
        '
        Me.lblAfd.AutoSize = True
        Me.lblAfd.Location = New System.Drawing.Point(313, 395)
        Me.lblAfd.Name = "lblAfd"
        Me.lblAfd.Size = New System.Drawing.Size(128, 13)
        Me.lblAfd.TabIndex = 77
        Me.lblAfd.Text = "Geef nieuwe omschrijving"
        Me.lblAfd.Visible = False
        '
        'TxtAfd
        '
        Me.TxtAfd.Location = New System.Drawing.Point(312, 416)
        Me.TxtAfd.Name = "TxtAfd"
        Me.TxtAfd.Size = New System.Drawing.Size(194, 20)
        Me.TxtAfd.TabIndex = 78
        Me.TxtAfd.Visible = False
        '
        'CmdAfdOk
        '
        Me.CmdAfdOk.BackColor = System.Drawing.SystemColors.Control
        Me.CmdAfdOk.Location = New System.Drawing.Point(411, 442)
        Me.CmdAfdOk.Name = "CmdAfdOk"
        Me.CmdAfdOk.Size = New System.Drawing.Size(95, 23)
        Me.CmdAfdOk.TabIndex = 79
        Me.CmdAfdOk.Text = "OK"
        Me.CmdAfdOk.UseVisualStyleBackColor = False
        Me.CmdAfdOk.Visible = False
        '
        'cmdAfdCan
        '
        Me.cmdAfdCan.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAfdCan.Location = New System.Drawing.Point(411, 471)
        Me.cmdAfdCan.Name = "cmdAfdCan"
        Me.cmdAfdCan.Size = New System.Drawing.Size(95, 23)
        Me.cmdAfdCan.TabIndex = 80
        Me.cmdAfdCan.Text = "Annuleer"
        Me.cmdAfdCan.UseVisualStyleBackColor = False
        Me.cmdAfdCan.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(709, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 72
        Me.PictureBox2.TabStop = False
        '
        'frmAfds
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 576)
        Me.Controls.Add(Me.cmdAfdCan)
        Me.Controls.Add(Me.CmdAfdOk)
        Me.Controls.Add(Me.TxtAfd)
        Me.Controls.Add(Me.lblAfd)
        Me.Controls.Add(Me.LstAfd)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.lblPicKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmAfds"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Afdelingen"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPicKop As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents LstAfd As System.Windows.Forms.ListBox
    Friend WithEvents lblAfd As System.Windows.Forms.Label
    Friend WithEvents TxtAfd As System.Windows.Forms.TextBox
    Friend WithEvents CmdAfdOk As System.Windows.Forms.Button
    Friend WithEvents cmdAfdCan As System.Windows.Forms.Button
End Class
