<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Ww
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Ww))
        Me.btn_Einde = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TsL_Versie = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lbl_Kop = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lbl_Wachtwoord = New System.Windows.Forms.Label()
        Me.txtWachtwoord = New System.Windows.Forms.TextBox()
        Me.btnVolgende = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Einde
        '
        Me.btn_Einde.Location = New System.Drawing.Point(300, 183)
        Me.btn_Einde.Name = "btn_Einde"
        Me.btn_Einde.Size = New System.Drawing.Size(103, 30)
        Me.btn_Einde.TabIndex = 2
        Me.btn_Einde.Text = "Einde"
        Me.btn_Einde.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsL_Versie})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 301)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(417, 22)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TsL_Versie
        '
        Me.TsL_Versie.Name = "TsL_Versie"
        Me.TsL_Versie.Size = New System.Drawing.Size(36, 17)
        Me.TsL_Versie.Text = "Versie"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = My.Resources.Resources.SyviRioRobKlei
        Me.PictureBox2.Location = New System.Drawing.Point(300, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(103, 100)
        Me.PictureBox2.TabIndex = 15
        Me.PictureBox2.TabStop = False
        '
        'lbl_Kop
        '
        Me.lbl_Kop.BackColor = System.Drawing.Color.White
        Me.lbl_Kop.ForeColor = System.Drawing.Color.Black
        Me.lbl_Kop.Location = New System.Drawing.Point(24, 14)
        Me.lbl_Kop.Name = "lbl_Kop"
        Me.lbl_Kop.Size = New System.Drawing.Size(258, 96)
        Me.lbl_Kop.TabIndex = 14
        Me.lbl_Kop.Text = "Tekst in formload"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(-2, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(421, 127)
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'lbl_Wachtwoord
        '
        Me.lbl_Wachtwoord.AutoSize = True
        Me.lbl_Wachtwoord.Location = New System.Drawing.Point(24, 158)
        Me.lbl_Wachtwoord.Name = "lbl_Wachtwoord"
        Me.lbl_Wachtwoord.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Wachtwoord.TabIndex = 18
        Me.lbl_Wachtwoord.Text = "Wachtwoord"
        '
        'txtWachtwoord
        '
        Me.txtWachtwoord.Location = New System.Drawing.Point(27, 185)
        Me.txtWachtwoord.Name = "txtWachtwoord"
        Me.txtWachtwoord.Size = New System.Drawing.Size(241, 20)
        Me.txtWachtwoord.TabIndex = 0
        '
        'btnVolgende
        '
        Me.btnVolgende.Location = New System.Drawing.Point(300, 147)
        Me.btnVolgende.Name = "btnVolgende"
        Me.btnVolgende.Size = New System.Drawing.Size(103, 30)
        Me.btnVolgende.TabIndex = 1
        Me.btnVolgende.Text = "Volgende"
        Me.btnVolgende.UseVisualStyleBackColor = True
        '
        'Frm_Ww
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 323)
        Me.Controls.Add(Me.btnVolgende)
        Me.Controls.Add(Me.txtWachtwoord)
        Me.Controls.Add(Me.lbl_Wachtwoord)
        Me.Controls.Add(Me.btn_Einde)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lbl_Kop)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_Ww"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SyviRio "
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Einde As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TsL_Versie As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Kop As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Wachtwoord As System.Windows.Forms.Label
    Friend WithEvents txtWachtwoord As System.Windows.Forms.TextBox
    Friend WithEvents btnVolgende As System.Windows.Forms.Button
End Class
