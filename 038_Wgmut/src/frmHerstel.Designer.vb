<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHerstel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHerstel))
        Me.lblWacht = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LblNr = New System.Windows.Forms.Label
        Me.lblNaam = New System.Windows.Forms.Label
        Me.TxtNaam = New System.Windows.Forms.Label
        Me.chkInh = New System.Windows.Forms.CheckBox
        Me.LstBra = New System.Windows.Forms.ListBox
        Me.ChkLK = New System.Windows.Forms.CheckBox
        Me.ChkGrt = New System.Windows.Forms.CheckBox
        Me.ChkResv = New System.Windows.Forms.CheckBox
        Me.CmdSort = New System.Windows.Forms.Button
        Me.CmdDoeHerstel = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdHelp = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWacht
        '
        Me.lblWacht.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblWacht.Location = New System.Drawing.Point(11, 10)
        Me.lblWacht.Name = "lblWacht"
        Me.lblWacht.Size = New System.Drawing.Size(688, 74)
        Me.lblWacht.TabIndex = 79
        Me.lblWacht.Text = "De lijst met branches wordt samengesteld. Een ogenblik a.u.b."
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(-1, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 98)
        Me.PictureBox1.TabIndex = 77
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(708, 10)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 78
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(32, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 13)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Nr."
        '
        'LblNr
        '
        Me.LblNr.AutoSize = True
        Me.LblNr.Location = New System.Drawing.Point(71, 124)
        Me.LblNr.Name = "LblNr"
        Me.LblNr.Size = New System.Drawing.Size(39, 13)
        Me.LblNr.TabIndex = 82
        Me.LblNr.Text = "Label3"
        '
        'lblNaam
        '
        Me.lblNaam.AutoSize = True
        Me.lblNaam.Location = New System.Drawing.Point(131, 124)
        Me.lblNaam.Name = "lblNaam"
        Me.lblNaam.Size = New System.Drawing.Size(35, 13)
        Me.lblNaam.TabIndex = 83
        Me.lblNaam.Text = "Naam"
        '
        'TxtNaam
        '
        Me.TxtNaam.AutoSize = True
        Me.TxtNaam.Location = New System.Drawing.Point(196, 124)
        Me.TxtNaam.Name = "TxtNaam"
        Me.TxtNaam.Size = New System.Drawing.Size(39, 13)
        Me.TxtNaam.TabIndex = 84
        Me.TxtNaam.Text = "Label3"
        '
        'chkInh
        '
        Me.chkInh.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkInh.Location = New System.Drawing.Point(33, 171)
        Me.chkInh.Name = "chkInh"
        Me.chkInh.Size = New System.Drawing.Size(201, 18)
        Me.chkInh.TabIndex = 85
        Me.chkInh.Text = "Inhoudingen herstellen"
        Me.chkInh.UseVisualStyleBackColor = True
        '
        'LstBra
        '
        Me.LstBra.Enabled = False
        Me.LstBra.FormattingEnabled = True
        Me.LstBra.Location = New System.Drawing.Point(33, 199)
        Me.LstBra.Name = "LstBra"
        Me.LstBra.Size = New System.Drawing.Size(201, 173)
        Me.LstBra.TabIndex = 86
        '
        'ChkLK
        '
        Me.ChkLK.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkLK.Location = New System.Drawing.Point(34, 402)
        Me.ChkLK.Name = "ChkLK"
        Me.ChkLK.Size = New System.Drawing.Size(201, 18)
        Me.ChkLK.TabIndex = 87
        Me.ChkLK.Text = "Looncodes herstellen"
        Me.ChkLK.UseVisualStyleBackColor = True
        '
        'ChkGrt
        '
        Me.ChkGrt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkGrt.Location = New System.Drawing.Point(34, 426)
        Me.ChkGrt.Name = "ChkGrt"
        Me.ChkGrt.Size = New System.Drawing.Size(201, 18)
        Me.ChkGrt.TabIndex = 88
        Me.ChkGrt.Text = "Grootboek herstellen"
        Me.ChkGrt.UseVisualStyleBackColor = True
        '
        'ChkResv
        '
        Me.ChkResv.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkResv.Location = New System.Drawing.Point(33, 450)
        Me.ChkResv.Name = "ChkResv"
        Me.ChkResv.Size = New System.Drawing.Size(201, 18)
        Me.ChkResv.TabIndex = 89
        Me.ChkResv.Text = "Reserveringen herstellen"
        Me.ChkResv.UseVisualStyleBackColor = True
        '
        'CmdSort
        '
        Me.CmdSort.Location = New System.Drawing.Point(240, 199)
        Me.CmdSort.Name = "CmdSort"
        Me.CmdSort.Size = New System.Drawing.Size(89, 24)
        Me.CmdSort.TabIndex = 90
        Me.CmdSort.Text = "Sorteer anders"
        Me.CmdSort.UseVisualStyleBackColor = True
        '
        'CmdDoeHerstel
        '
        Me.CmdDoeHerstel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdDoeHerstel.Location = New System.Drawing.Point(708, 114)
        Me.CmdDoeHerstel.Name = "CmdDoeHerstel"
        Me.CmdDoeHerstel.Size = New System.Drawing.Size(95, 23)
        Me.CmdDoeHerstel.TabIndex = 91
        Me.CmdDoeHerstel.Text = "Herstel &Nu"
        Me.CmdDoeHerstel.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(708, 172)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 92
        Me.CmdExit.Text = "&Terug"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdHelp
        '
        Me.CmdHelp.BackColor = System.Drawing.SystemColors.Control
        Me.CmdHelp.Location = New System.Drawing.Point(708, 143)
        Me.CmdHelp.Name = "CmdHelp"
        Me.CmdHelp.Size = New System.Drawing.Size(95, 23)
        Me.CmdHelp.TabIndex = 93
        Me.CmdHelp.Text = "&Help"
        Me.CmdHelp.UseVisualStyleBackColor = True
        '
        'frmHerstel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 576)
        Me.Controls.Add(Me.CmdHelp)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdDoeHerstel)
        Me.Controls.Add(Me.CmdSort)
        Me.Controls.Add(Me.ChkResv)
        Me.Controls.Add(Me.ChkGrt)
        Me.Controls.Add(Me.ChkLK)
        Me.Controls.Add(Me.LstBra)
        Me.Controls.Add(Me.chkInh)
        Me.Controls.Add(Me.TxtNaam)
        Me.Controls.Add(Me.lblNaam)
        Me.Controls.Add(Me.LblNr)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblWacht)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmHerstel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Herstellen Administratie"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblWacht As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblNr As System.Windows.Forms.Label
    Friend WithEvents lblNaam As System.Windows.Forms.Label
    Friend WithEvents TxtNaam As System.Windows.Forms.Label
    Friend WithEvents chkInh As System.Windows.Forms.CheckBox
    Friend WithEvents LstBra As System.Windows.Forms.ListBox
    Friend WithEvents ChkLK As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGrt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkResv As System.Windows.Forms.CheckBox
    Friend WithEvents CmdSort As System.Windows.Forms.Button
    Friend WithEvents CmdDoeHerstel As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdHelp As Button
End Class
