<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_WerkgeverKies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_WerkgeverKies))
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox
        Me.grp_WerkGeversPrint = New System.Windows.Forms.GroupBox
        Me.rdb_PrintWerknemerNaam = New System.Windows.Forms.RadioButton
        Me.rdb_PrintWerknemerNummer = New System.Windows.Forms.RadioButton
        Me.grp_WerkgeversSorteer = New System.Windows.Forms.GroupBox
        Me.rdb_WerkgeversNaam = New System.Windows.Forms.RadioButton
        Me.rdb_WerkgeversNummer = New System.Windows.Forms.RadioButton
        Me.cmd_Openen = New System.Windows.Forms.Button
        Me.cmd_Einde = New System.Windows.Forms.Button
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox
        Me.grp_WerkGeversPrint.SuspendLayout()
        Me.grp_WerkgeversSorteer.SuspendLayout()
        Me.SuspendLayout()
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(33, 68)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_Werkgevers.TabIndex = 0
        '
        'grp_WerkGeversPrint
        '
        Me.grp_WerkGeversPrint.Controls.Add(Me.rdb_PrintWerknemerNaam)
        Me.grp_WerkGeversPrint.Controls.Add(Me.rdb_PrintWerknemerNummer)
        Me.grp_WerkGeversPrint.Location = New System.Drawing.Point(237, 232)
        Me.grp_WerkGeversPrint.Name = "grp_WerkGeversPrint"
        Me.grp_WerkGeversPrint.Size = New System.Drawing.Size(180, 68)
        Me.grp_WerkGeversPrint.TabIndex = 8
        Me.grp_WerkGeversPrint.TabStop = False
        Me.grp_WerkGeversPrint.Text = "Printvolgorde werknemers"
        Me.grp_WerkGeversPrint.Visible = False
        '
        'rdb_PrintWerknemerNaam
        '
        Me.rdb_PrintWerknemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_PrintWerknemerNaam.Location = New System.Drawing.Point(20, 36)
        Me.rdb_PrintWerknemerNaam.Name = "rdb_PrintWerknemerNaam"
        Me.rdb_PrintWerknemerNaam.Size = New System.Drawing.Size(133, 18)
        Me.rdb_PrintWerknemerNaam.TabIndex = 3
        Me.rdb_PrintWerknemerNaam.Text = "Op naam"
        Me.rdb_PrintWerknemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_PrintWerknemerNummer
        '
        Me.rdb_PrintWerknemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_PrintWerknemerNummer.Checked = True
        Me.rdb_PrintWerknemerNummer.Location = New System.Drawing.Point(20, 18)
        Me.rdb_PrintWerknemerNummer.Name = "rdb_PrintWerknemerNummer"
        Me.rdb_PrintWerknemerNummer.Size = New System.Drawing.Size(133, 18)
        Me.rdb_PrintWerknemerNummer.TabIndex = 2
        Me.rdb_PrintWerknemerNummer.TabStop = True
        Me.rdb_PrintWerknemerNummer.Text = "Op nummer"
        Me.rdb_PrintWerknemerNummer.UseVisualStyleBackColor = True
        '
        'grp_WerkgeversSorteer
        '
        Me.grp_WerkgeversSorteer.Controls.Add(Me.rdb_WerkgeversNaam)
        Me.grp_WerkgeversSorteer.Controls.Add(Me.rdb_WerkgeversNummer)
        Me.grp_WerkgeversSorteer.Location = New System.Drawing.Point(33, 232)
        Me.grp_WerkgeversSorteer.Name = "grp_WerkgeversSorteer"
        Me.grp_WerkgeversSorteer.Size = New System.Drawing.Size(180, 68)
        Me.grp_WerkgeversSorteer.TabIndex = 9
        Me.grp_WerkgeversSorteer.TabStop = False
        Me.grp_WerkgeversSorteer.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeversNaam
        '
        Me.rdb_WerkgeversNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeversNaam.Location = New System.Drawing.Point(25, 36)
        Me.rdb_WerkgeversNaam.Name = "rdb_WerkgeversNaam"
        Me.rdb_WerkgeversNaam.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkgeversNaam.TabIndex = 3
        Me.rdb_WerkgeversNaam.Text = "Op naam"
        Me.rdb_WerkgeversNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkgeversNummer
        '
        Me.rdb_WerkgeversNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeversNummer.Checked = True
        Me.rdb_WerkgeversNummer.Location = New System.Drawing.Point(25, 18)
        Me.rdb_WerkgeversNummer.Name = "rdb_WerkgeversNummer"
        Me.rdb_WerkgeversNummer.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerkgeversNummer.TabIndex = 2
        Me.rdb_WerkgeversNummer.TabStop = True
        Me.rdb_WerkgeversNummer.Text = "Op nummer"
        Me.rdb_WerkgeversNummer.UseVisualStyleBackColor = True
        '
        'cmd_Openen
        '
        Me.cmd_Openen.Location = New System.Drawing.Point(317, 39)
        Me.cmd_Openen.Name = "cmd_Openen"
        Me.cmd_Openen.Size = New System.Drawing.Size(100, 23)
        Me.cmd_Openen.TabIndex = 1
        Me.cmd_Openen.Text = "&Openen"
        Me.cmd_Openen.UseVisualStyleBackColor = True
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(317, 68)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(100, 23)
        Me.cmd_Einde.TabIndex = 11
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(150, 13)
        Me.lbl_KiesWerkgever.TabIndex = 13
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst:"
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 39)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 14
        '
        'frm_WerkgeverKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 315)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Openen)
        Me.Controls.Add(Me.grp_WerkgeversSorteer)
        Me.Controls.Add(Me.grp_WerkGeversPrint)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_WerkgeverKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PAWW"
        Me.grp_WerkGeversPrint.ResumeLayout(False)
        Me.grp_WerkgeversSorteer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lst_Werkgevers As System.Windows.Forms.ListBox
    Friend WithEvents grp_WerkGeversPrint As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_PrintWerknemerNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_PrintWerknemerNummer As System.Windows.Forms.RadioButton
    Friend WithEvents grp_WerkgeversSorteer As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_WerkgeversNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerkgeversNummer As System.Windows.Forms.RadioButton
    Friend WithEvents cmd_Openen As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents lbl_KiesWerkgever As System.Windows.Forms.Label
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox

End Class
