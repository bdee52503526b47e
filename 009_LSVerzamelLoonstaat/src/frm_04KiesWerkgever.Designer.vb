<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_04KiesWerkgever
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_04KiesWerkgever))
        Me.lbl_WerkGever = New System.Windows.Forms.Label
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox
        Me.cmd_Einde = New System.Windows.Forms.Button
        Me.cmd_Ok = New System.Windows.Forms.Button
        Me.grp_WerknemersPrint = New System.Windows.Forms.GroupBox
        Me.rdb_WerknemerPrintNaam = New System.Windows.Forms.RadioButton
        Me.rdb_WerknemerPrintNummer = New System.Windows.Forms.RadioButton
        Me.txt_Zoek = New System.Windows.Forms.TextBox
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_WerknemersPrint.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_WerkGever
        '
        Me.lbl_WerkGever.AutoSize = True
        Me.lbl_WerkGever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_WerkGever.Name = "lbl_WerkGever"
        Me.lbl_WerkGever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_WerkGever.TabIndex = 59
        Me.lbl_WerkGever.Text = "Kies een werkgever uit de lijst"
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 238)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 58
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(28, 38)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(120, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(28, 19)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(120, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 67)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(316, 68)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 61
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(316, 39)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 1
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'grp_WerknemersPrint
        '
        Me.grp_WerknemersPrint.Controls.Add(Me.rdb_WerknemerPrintNaam)
        Me.grp_WerknemersPrint.Controls.Add(Me.rdb_WerknemerPrintNummer)
        Me.grp_WerknemersPrint.Location = New System.Drawing.Point(231, 238)
        Me.grp_WerknemersPrint.Name = "grp_WerknemersPrint"
        Me.grp_WerknemersPrint.Size = New System.Drawing.Size(180, 68)
        Me.grp_WerknemersPrint.TabIndex = 62
        Me.grp_WerknemersPrint.TabStop = False
        Me.grp_WerknemersPrint.Text = "Werknemers weergeven"
        '
        'rdb_WerknemerPrintNaam
        '
        Me.rdb_WerknemerPrintNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerPrintNaam.Location = New System.Drawing.Point(28, 38)
        Me.rdb_WerknemerPrintNaam.Name = "rdb_WerknemerPrintNaam"
        Me.rdb_WerknemerPrintNaam.Size = New System.Drawing.Size(120, 17)
        Me.rdb_WerknemerPrintNaam.TabIndex = 2
        Me.rdb_WerknemerPrintNaam.TabStop = True
        Me.rdb_WerknemerPrintNaam.Text = "Op naam"
        Me.rdb_WerknemerPrintNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerknemerPrintNummer
        '
        Me.rdb_WerknemerPrintNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerPrintNummer.Location = New System.Drawing.Point(28, 19)
        Me.rdb_WerknemerPrintNummer.Name = "rdb_WerknemerPrintNummer"
        Me.rdb_WerknemerPrintNummer.Size = New System.Drawing.Size(120, 17)
        Me.rdb_WerknemerPrintNummer.TabIndex = 1
        Me.rdb_WerknemerPrintNummer.TabStop = True
        Me.rdb_WerknemerPrintNummer.Text = "Op nummer"
        Me.rdb_WerknemerPrintNummer.UseVisualStyleBackColor = True
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(33, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 63
        '
        'frm_04KiesWerkgever
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 324)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.grp_WerknemersPrint)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.lbl_WerkGever)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_04KiesWerkgever"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verzamelloonstaat"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_WerknemersPrint.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_WerkGever As System.Windows.Forms.Label
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeverNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkGeverNummer As System.Windows.Forms.RadioButton
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents grp_WerknemersPrint As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerknemerPrintNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerknemerPrintNummer As System.Windows.Forms.RadioButton
    Friend WithEvents txt_Zoek As System.Windows.Forms.TextBox
End Class
