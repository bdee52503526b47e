<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntrek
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIntrek))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblIntrekHulp = New System.Windows.Forms.Label()
        Me.btnKlaar = New System.Windows.Forms.Button()
        Me.btnAnnuleer = New System.Windows.Forms.Button()
        Me.lblPersnr = New System.Windows.Forms.Label()
        Me.lgsNumiv = New SelnoDor.SelnoDorNumberBox()
        Me.lblNumIv = New System.Windows.Forms.Label()
        Me.lblBsn = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lstI = New System.Windows.Forms.ListBox()
        Me.lgs_BsnNummer = New SelnoDor.SelnoDorBsnBox()
        Me.txtPersNr = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(580, 130)
        Me.PictureBox1.TabIndex = 72
        Me.PictureBox1.TabStop = False
        '
        'lblIntrekHulp
        '
        Me.lblIntrekHulp.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblIntrekHulp.Location = New System.Drawing.Point(12, 9)
        Me.lblIntrekHulp.Name = "lblIntrekHulp"
        Me.lblIntrekHulp.Size = New System.Drawing.Size(553, 110)
        Me.lblIntrekHulp.TabIndex = 73
        '
        'btnKlaar
        '
        Me.btnKlaar.BackColor = System.Drawing.SystemColors.Control
        Me.btnKlaar.Location = New System.Drawing.Point(469, 159)
        Me.btnKlaar.Name = "btnKlaar"
        Me.btnKlaar.Size = New System.Drawing.Size(95, 23)
        Me.btnKlaar.TabIndex = 85
        Me.btnKlaar.Text = "&Klaar"
        Me.btnKlaar.UseVisualStyleBackColor = True
        '
        'btnAnnuleer
        '
        Me.btnAnnuleer.BackColor = System.Drawing.SystemColors.Control
        Me.btnAnnuleer.Location = New System.Drawing.Point(469, 188)
        Me.btnAnnuleer.Name = "btnAnnuleer"
        Me.btnAnnuleer.Size = New System.Drawing.Size(95, 23)
        Me.btnAnnuleer.TabIndex = 86
        Me.btnAnnuleer.Text = "&Annuleer"
        Me.btnAnnuleer.UseVisualStyleBackColor = True
        '
        'lblPersnr
        '
        Me.lblPersnr.AutoSize = True
        Me.lblPersnr.Location = New System.Drawing.Point(29, 191)
        Me.lblPersnr.Name = "lblPersnr"
        Me.lblPersnr.Size = New System.Drawing.Size(99, 13)
        Me.lblPersnr.TabIndex = 81
        Me.lblPersnr.Text = "Personeels-nummer"
        '
        'lgsNumiv
        '
        Me.lgsNumiv.AantalDecimalen = 0
        Me.lgsNumiv.AllowMinSign = False
        Me.lgsNumiv.AutoFill = False
        Me.lgsNumiv.Currency = False
        Me.lgsNumiv.Location = New System.Drawing.Point(253, 162)
        Me.lgsNumiv.MaxLength = 10
        Me.lgsNumiv.Name = "lgsNumiv"
        Me.lgsNumiv.Percentage = False
        Me.lgsNumiv.SelectAllOnFocus = True
        Me.lgsNumiv.Size = New System.Drawing.Size(66, 20)
        Me.lgsNumiv.TabIndex = 80
        Me.lgsNumiv.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgsNumiv.VerplichtNegatief = False
        '
        'lblNumIv
        '
        Me.lblNumIv.AutoSize = True
        Me.lblNumIv.Location = New System.Drawing.Point(29, 165)
        Me.lblNumIv.Name = "lblNumIv"
        Me.lblNumIv.Size = New System.Drawing.Size(192, 13)
        Me.lblNumIv.TabIndex = 84
        Me.lblNumIv.Text = "NumIV (Nummer Inkomstenverhouding)"
        '
        'lblBsn
        '
        Me.lblBsn.AutoSize = True
        Me.lblBsn.Location = New System.Drawing.Point(29, 217)
        Me.lblBsn.Name = "lblBsn"
        Me.lblBsn.Size = New System.Drawing.Size(29, 13)
        Me.lblBsn.TabIndex = 85
        Me.lblBsn.Text = "BSN"
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.SystemColors.Control
        Me.btnOk.Location = New System.Drawing.Point(253, 240)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(66, 23)
        Me.btnOk.TabIndex = 84
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lstI
        '
        Me.lstI.FormattingEnabled = True
        Me.lstI.Location = New System.Drawing.Point(32, 297)
        Me.lstI.Name = "lstI"
        Me.lstI.Size = New System.Drawing.Size(434, 95)
        Me.lstI.TabIndex = 87
        Me.lstI.TabStop = False
        '
        'lgs_BsnNummer
        '
        Me.lgs_BsnNummer.AllowZeros = True
        Me.lgs_BsnNummer.Location = New System.Drawing.Point(253, 214)
        Me.lgs_BsnNummer.Mask = "0000,00,000"
        Me.lgs_BsnNummer.Name = "lgs_BsnNummer"
        Me.lgs_BsnNummer.SelectAllOnFocus = True
        Me.lgs_BsnNummer.Size = New System.Drawing.Size(66, 20)
        Me.lgs_BsnNummer.TabIndex = 82
        Me.lgs_BsnNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPersNr
        '
        Me.txtPersNr.Location = New System.Drawing.Point(253, 188)
        Me.txtPersNr.Name = "txtPersNr"
        Me.txtPersNr.Size = New System.Drawing.Size(66, 20)
        Me.txtPersNr.TabIndex = 81
        '
        'frmIntrek
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(576, 415)
        Me.Controls.Add(Me.txtPersNr)
        Me.Controls.Add(Me.lgs_BsnNummer)
        Me.Controls.Add(Me.lstI)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblBsn)
        Me.Controls.Add(Me.lblNumIv)
        Me.Controls.Add(Me.lgsNumiv)
        Me.Controls.Add(Me.lblPersnr)
        Me.Controls.Add(Me.btnAnnuleer)
        Me.Controls.Add(Me.btnKlaar)
        Me.Controls.Add(Me.lblIntrekHulp)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmIntrek"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmIntrek"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblIntrekHulp As Label
    Friend WithEvents btnKlaar As Button
    Friend WithEvents btnAnnuleer As Button
    Friend WithEvents lblPersnr As Label
    Friend WithEvents lgsNumiv As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lblNumIv As Label
    Friend WithEvents lblBsn As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents lstI As ListBox
    Friend WithEvents lgs_BsnNummer As SelnoDor.SelnoDorBsnBox
    Friend WithEvents txtPersNr As TextBox
End Class
