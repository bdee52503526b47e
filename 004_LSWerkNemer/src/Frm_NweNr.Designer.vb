<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_NweNr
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_NweNr))
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.cmdMaak = New System.Windows.Forms.Button()
        Me.lblNwe = New System.Windows.Forms.Label()
        Me.lbl_AlsCopie = New System.Windows.Forms.Label()
        Me.lgs_WgNummer = New SelnoDor.SelnoDorNumberBox()
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Location = New System.Drawing.Point(323, 58)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(95, 23)
        Me.CmdCancel.TabIndex = 2
        Me.CmdCancel.Text = "A&nnuleer"
        Me.CmdCancel.UseVisualStyleBackColor = False
        '
        'cmdMaak
        '
        Me.cmdMaak.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMaak.Location = New System.Drawing.Point(323, 29)
        Me.cmdMaak.Name = "cmdMaak"
        Me.cmdMaak.Size = New System.Drawing.Size(95, 23)
        Me.cmdMaak.TabIndex = 1
        Me.cmdMaak.Text = "&Aanmaken"
        Me.cmdMaak.UseVisualStyleBackColor = False
        '
        'lblNwe
        '
        Me.lblNwe.Location = New System.Drawing.Point(26, 28)
        Me.lblNwe.Name = "lblNwe"
        Me.lblNwe.Size = New System.Drawing.Size(168, 33)
        Me.lblNwe.TabIndex = 26
        Me.lblNwe.Text = "Geef een uniek nummer van 4 posities en klik op Aanmaken"
        '
        'lbl_AlsCopie
        '
        Me.lbl_AlsCopie.Location = New System.Drawing.Point(30, 97)
        Me.lbl_AlsCopie.Name = "lbl_AlsCopie"
        Me.lbl_AlsCopie.Size = New System.Drawing.Size(388, 79)
        Me.lbl_AlsCopie.TabIndex = 29
        Me.lbl_AlsCopie.Text = "leeg"
        '
        'lgs_WgNummer
        '
        Me.lgs_WgNummer.AantalDecimalen = 0
        Me.lgs_WgNummer.AllowMinSign = False
        Me.lgs_WgNummer.AutoFill = True
        Me.lgs_WgNummer.Currency = False
        Me.lgs_WgNummer.Location = New System.Drawing.Point(200, 31)
        Me.lgs_WgNummer.MaxLength = 4
        Me.lgs_WgNummer.Name = "lgs_WgNummer"
        Me.lgs_WgNummer.Percentage = False
        Me.lgs_WgNummer.SelectAllOnFocus = True
        Me.lgs_WgNummer.Size = New System.Drawing.Size(95, 20)
        Me.lgs_WgNummer.TabIndex = 0
        Me.lgs_WgNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_WgNummer.VerplichtNegatief = False
        '
        'Frm_NweNr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(445, 185)
        Me.Controls.Add(Me.lgs_WgNummer)
        Me.Controls.Add(Me.lbl_AlsCopie)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.cmdMaak)
        Me.Controls.Add(Me.lblNwe)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_NweNr"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nieuwe werknemer"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdMaak As System.Windows.Forms.Button
    Friend WithEvents lblNwe As System.Windows.Forms.Label
    Friend WithEvents lbl_AlsCopie As System.Windows.Forms.Label
    Friend WithEvents lgs_WgNummer As SelnoDor.SelnoDorNumberBox

End Class
