<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm1Tijdvak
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm1Tijdvak))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lstReeds = New System.Windows.Forms.ListBox()
        Me.lstCorrTV = New System.Windows.Forms.ListBox()
        Me.lstTV = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCorrTV = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.CmdSnel = New System.Windows.Forms.Button()
        Me.cmdX = New System.Windows.Forms.Button()
        Me.cmdEinde = New System.Windows.Forms.Button()
        Me.cmdHist = New System.Windows.Forms.Button()
        Me.chkInclControleAwf = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(629, 105)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label3.Location = New System.Drawing.Point(12, 9)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(476, 97)
        Me.label3.TabIndex = 69
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(513, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 82)
        Me.PictureBox2.TabIndex = 70
        Me.PictureBox2.TabStop = False
        '
        'lstReeds
        '
        Me.lstReeds.FormattingEnabled = True
        Me.lstReeds.Location = New System.Drawing.Point(19, 166)
        Me.lstReeds.Name = "lstReeds"
        Me.lstReeds.Size = New System.Drawing.Size(139, 238)
        Me.lstReeds.TabIndex = 71
        '
        'lstCorrTV
        '
        Me.lstCorrTV.FormattingEnabled = True
        Me.lstCorrTV.Location = New System.Drawing.Point(349, 166)
        Me.lstCorrTV.Name = "lstCorrTV"
        Me.lstCorrTV.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstCorrTV.Size = New System.Drawing.Size(139, 238)
        Me.lstCorrTV.TabIndex = 72
        '
        'lstTV
        '
        Me.lstTV.FormattingEnabled = True
        Me.lstTV.Location = New System.Drawing.Point(183, 166)
        Me.lstTV.Name = "lstTV"
        Me.lstTV.Size = New System.Drawing.Size(139, 238)
        Me.lstTV.TabIndex = 73
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Reeds samengesteld"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(180, 143)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = "Kies tijdvak"
        '
        'lblCorrTV
        '
        Me.lblCorrTV.AutoSize = True
        Me.lblCorrTV.Location = New System.Drawing.Point(346, 143)
        Me.lblCorrTV.Name = "lblCorrTV"
        Me.lblCorrTV.Size = New System.Drawing.Size(122, 13)
        Me.lblCorrTV.TabIndex = 76
        Me.lblCorrTV.Text = "Te corrigeren tijdvakken"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(513, 139)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 23)
        Me.cmdOK.TabIndex = 77
        Me.cmdOK.Text = "&Volgende"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'CmdSnel
        '
        Me.CmdSnel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdSnel.Location = New System.Drawing.Point(513, 168)
        Me.CmdSnel.Name = "CmdSnel"
        Me.CmdSnel.Size = New System.Drawing.Size(95, 23)
        Me.CmdSnel.TabIndex = 78
        Me.CmdSnel.Text = "Voltoo&i"
        Me.CmdSnel.UseVisualStyleBackColor = True
        '
        'cmdX
        '
        Me.cmdX.BackColor = System.Drawing.SystemColors.Control
        Me.cmdX.Location = New System.Drawing.Point(513, 197)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(95, 23)
        Me.cmdX.TabIndex = 79
        Me.cmdX.Text = "&Terug"
        Me.cmdX.UseVisualStyleBackColor = True
        '
        'cmdEinde
        '
        Me.cmdEinde.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEinde.Location = New System.Drawing.Point(513, 226)
        Me.cmdEinde.Name = "cmdEinde"
        Me.cmdEinde.Size = New System.Drawing.Size(95, 23)
        Me.cmdEinde.TabIndex = 80
        Me.cmdEinde.Text = "&Einde"
        Me.cmdEinde.UseVisualStyleBackColor = True
        '
        'cmdHist
        '
        Me.cmdHist.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHist.Location = New System.Drawing.Point(513, 381)
        Me.cmdHist.Name = "cmdHist"
        Me.cmdHist.Size = New System.Drawing.Size(95, 23)
        Me.cmdHist.TabIndex = 81
        Me.cmdHist.Text = "&Historie"
        Me.cmdHist.UseVisualStyleBackColor = True
        '
        'chkInclControleAwf
        '
        Me.chkInclControleAwf.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInclControleAwf.Location = New System.Drawing.Point(171, 424)
        Me.chkInclControleAwf.Name = "chkInclControleAwf"
        Me.chkInclControleAwf.Size = New System.Drawing.Size(437, 26)
        Me.chkInclControleAwf.TabIndex = 82
        Me.chkInclControleAwf.Text = "Inclusief controle ontslagen binnen 2 maanden en correctie Awf hoog (jongeren < 2" & _
    "1)"
        Me.chkInclControleAwf.UseVisualStyleBackColor = True
        '
        'Frm1Tijdvak
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(631, 462)
        Me.Controls.Add(Me.chkInclControleAwf)
        Me.Controls.Add(Me.cmdHist)
        Me.Controls.Add(Me.cmdEinde)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.CmdSnel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblCorrTV)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstTV)
        Me.Controls.Add(Me.lstCorrTV)
        Me.Controls.Add(Me.lstReeds)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm1Tijdvak"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tijdvak"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lstReeds As System.Windows.Forms.ListBox
    Friend WithEvents lstCorrTV As System.Windows.Forms.ListBox
    Friend WithEvents lstTV As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCorrTV As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdSnel As System.Windows.Forms.Button
    Friend WithEvents cmdX As System.Windows.Forms.Button
    Friend WithEvents cmdEinde As System.Windows.Forms.Button
    Friend WithEvents cmdHist As System.Windows.Forms.Button
    Friend WithEvents chkInclControleAwf As System.Windows.Forms.CheckBox
End Class
