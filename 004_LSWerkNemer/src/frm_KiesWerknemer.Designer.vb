<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_KiesWerknemer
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_KiesWerknemer))
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.lbl_KiesZoek = New System.Windows.Forms.Label()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lst_WerkNemers = New System.Windows.Forms.ListBox()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.cmd_Openen = New System.Windows.Forms.Button()
        Me.cmd_Exit = New System.Windows.Forms.Button()
        Me.cmd_Nieuw = New System.Windows.Forms.Button()
        Me.cmd_Aanmaken = New System.Windows.Forms.Button()
        Me.cmd_Annuleer = New System.Windows.Forms.Button()
        Me.lbl_Tip = New System.Windows.Forms.Label()
        Me.lbl_Aanmaken = New System.Windows.Forms.Label()
        Me.lgs_WgNummer = New SelnoDor.SelnoDorNumberBox()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerkgeverNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerkGeverNummer = New System.Windows.Forms.RadioButton()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.rdb_WerknemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerknemerNummer = New System.Windows.Forms.RadioButton()
        Me.cmd_Vpm = New System.Windows.Forms.Button()
        Me.cmd_Export = New System.Windows.Forms.Button()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.btnKopieerEmp = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_Werknemers.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(147, 13)
        Me.lbl_KiesWerkgever.TabIndex = 0
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst"
        '
        'lbl_KiesZoek
        '
        Me.lbl_KiesZoek.AutoSize = True
        Me.lbl_KiesZoek.Location = New System.Drawing.Point(241, 18)
        Me.lbl_KiesZoek.Name = "lbl_KiesZoek"
        Me.lbl_KiesZoek.Size = New System.Drawing.Size(141, 13)
        Me.lbl_KiesZoek.TabIndex = 1
        Me.lbl_KiesZoek.Text = "Kies of zoek een werknemer"
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 64)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 173)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'lst_WerkNemers
        '
        Me.lst_WerkNemers.FormattingEnabled = True
        Me.lst_WerkNemers.Location = New System.Drawing.Point(244, 64)
        Me.lst_WerkNemers.Name = "lst_WerkNemers"
        Me.lst_WerkNemers.Size = New System.Drawing.Size(180, 173)
        Me.lst_WerkNemers.TabIndex = 3
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(244, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 1
        '
        'cmd_Openen
        '
        Me.cmd_Openen.Location = New System.Drawing.Point(447, 39)
        Me.cmd_Openen.Name = "cmd_Openen"
        Me.cmd_Openen.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Openen.TabIndex = 2
        Me.cmd_Openen.Text = "&Openen"
        Me.cmd_Openen.UseVisualStyleBackColor = True
        '
        'cmd_Exit
        '
        Me.cmd_Exit.Location = New System.Drawing.Point(447, 184)
        Me.cmd_Exit.Name = "cmd_Exit"
        Me.cmd_Exit.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Exit.TabIndex = 8
        Me.cmd_Exit.Text = "&Einde"
        Me.cmd_Exit.UseVisualStyleBackColor = True
        '
        'cmd_Nieuw
        '
        Me.cmd_Nieuw.Location = New System.Drawing.Point(447, 68)
        Me.cmd_Nieuw.Name = "cmd_Nieuw"
        Me.cmd_Nieuw.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Nieuw.TabIndex = 9
        Me.cmd_Nieuw.Text = "&Nieuw"
        Me.cmd_Nieuw.UseVisualStyleBackColor = True
        '
        'cmd_Aanmaken
        '
        Me.cmd_Aanmaken.Location = New System.Drawing.Point(447, 273)
        Me.cmd_Aanmaken.Name = "cmd_Aanmaken"
        Me.cmd_Aanmaken.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Aanmaken.TabIndex = 14
        Me.cmd_Aanmaken.Text = "&Aanmaken"
        Me.cmd_Aanmaken.UseVisualStyleBackColor = True
        Me.cmd_Aanmaken.Visible = False
        '
        'cmd_Annuleer
        '
        Me.cmd_Annuleer.Location = New System.Drawing.Point(447, 302)
        Me.cmd_Annuleer.Name = "cmd_Annuleer"
        Me.cmd_Annuleer.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Annuleer.TabIndex = 15
        Me.cmd_Annuleer.Text = "Annul&eer"
        Me.cmd_Annuleer.UseVisualStyleBackColor = True
        Me.cmd_Annuleer.Visible = False
        '
        'lbl_Tip
        '
        Me.lbl_Tip.AutoSize = True
        Me.lbl_Tip.Location = New System.Drawing.Point(30, 60)
        Me.lbl_Tip.Name = "lbl_Tip"
        Me.lbl_Tip.Size = New System.Drawing.Size(186, 117)
        Me.lbl_Tip.TabIndex = 17
        Me.lbl_Tip.Text = resources.GetString("lbl_Tip.Text")
        Me.lbl_Tip.Visible = False
        '
        'lbl_Aanmaken
        '
        Me.lbl_Aanmaken.AutoSize = True
        Me.lbl_Aanmaken.Location = New System.Drawing.Point(247, 275)
        Me.lbl_Aanmaken.Name = "lbl_Aanmaken"
        Me.lbl_Aanmaken.Size = New System.Drawing.Size(144, 39)
        Me.lbl_Aanmaken.TabIndex = 18
        Me.lbl_Aanmaken.Text = "Geef een uniek nummer van " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4 posities en klik op de " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bu" &
    "tton Aanmaken >>>>>>"
        Me.lbl_Aanmaken.Visible = False
        '
        'lgs_WgNummer
        '
        Me.lgs_WgNummer.AantalDecimalen = 0
        Me.lgs_WgNummer.AllowMinSign = False
        Me.lgs_WgNummer.AutoFill = True
        Me.lgs_WgNummer.Currency = False
        Me.lgs_WgNummer.Location = New System.Drawing.Point(447, 247)
        Me.lgs_WgNummer.MaxLength = 4
        Me.lgs_WgNummer.Name = "lgs_WgNummer"
        Me.lgs_WgNummer.Percentage = False
        Me.lgs_WgNummer.SelectAllOnFocus = True
        Me.lgs_WgNummer.Size = New System.Drawing.Size(95, 20)
        Me.lgs_WgNummer.TabIndex = 19
        Me.lgs_WgNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_WgNummer.VerplichtNegatief = False
        Me.lgs_WgNummer.Visible = False
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkgeverNaam)
        Me.grp_Werkgevers.Controls.Add(Me.rdb_WerkGeverNummer)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 258)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 20
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'rdb_WerkgeverNaam
        '
        Me.rdb_WerkgeverNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkgeverNaam.Location = New System.Drawing.Point(18, 36)
        Me.rdb_WerkgeverNaam.Name = "rdb_WerkgeverNaam"
        Me.rdb_WerkgeverNaam.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkgeverNaam.TabIndex = 2
        Me.rdb_WerkgeverNaam.TabStop = True
        Me.rdb_WerkgeverNaam.Text = "Op naam"
        Me.rdb_WerkgeverNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerkGeverNummer
        '
        Me.rdb_WerkGeverNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerkGeverNummer.Location = New System.Drawing.Point(18, 17)
        Me.rdb_WerkGeverNummer.Name = "rdb_WerkGeverNummer"
        Me.rdb_WerkGeverNummer.Size = New System.Drawing.Size(133, 17)
        Me.rdb_WerkGeverNummer.TabIndex = 1
        Me.rdb_WerkGeverNummer.TabStop = True
        Me.rdb_WerkGeverNummer.Text = "Op nummer"
        Me.rdb_WerkGeverNummer.UseVisualStyleBackColor = True
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(244, 258)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werknemers.TabIndex = 21
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'rdb_WerknemerNaam
        '
        Me.rdb_WerknemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNaam.Location = New System.Drawing.Point(23, 36)
        Me.rdb_WerknemerNaam.Name = "rdb_WerknemerNaam"
        Me.rdb_WerknemerNaam.Size = New System.Drawing.Size(127, 17)
        Me.rdb_WerknemerNaam.TabIndex = 2
        Me.rdb_WerknemerNaam.TabStop = True
        Me.rdb_WerknemerNaam.Text = "Op naam"
        Me.rdb_WerknemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerknemerNummer
        '
        Me.rdb_WerknemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNummer.Location = New System.Drawing.Point(23, 17)
        Me.rdb_WerknemerNummer.Name = "rdb_WerknemerNummer"
        Me.rdb_WerknemerNummer.Size = New System.Drawing.Size(127, 17)
        Me.rdb_WerknemerNummer.TabIndex = 1
        Me.rdb_WerknemerNummer.TabStop = True
        Me.rdb_WerknemerNummer.Text = "Op nummer"
        Me.rdb_WerknemerNummer.UseVisualStyleBackColor = True
        '
        'cmd_Vpm
        '
        Me.cmd_Vpm.Location = New System.Drawing.Point(447, 155)
        Me.cmd_Vpm.Name = "cmd_Vpm"
        Me.cmd_Vpm.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Vpm.TabIndex = 12
        Me.cmd_Vpm.Text = "Export &VPm"
        Me.cmd_Vpm.UseVisualStyleBackColor = True
        '
        'cmd_Export
        '
        Me.cmd_Export.Location = New System.Drawing.Point(447, 126)
        Me.cmd_Export.Name = "cmd_Export"
        Me.cmd_Export.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Export.TabIndex = 22
        Me.cmd_Export.Text = "E&xport"
        Me.cmd_Export.UseVisualStyleBackColor = True
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 39)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 23
        '
        'btnKopieerEmp
        '
        Me.btnKopieerEmp.Location = New System.Drawing.Point(447, 97)
        Me.btnKopieerEmp.Name = "btnKopieerEmp"
        Me.btnKopieerEmp.Size = New System.Drawing.Size(95, 23)
        Me.btnKopieerEmp.TabIndex = 25
        Me.btnKopieerEmp.Text = "Kopieren"
        Me.ToolTip1.SetToolTip(Me.btnKopieerEmp, "Maak een een kopie van de geselecteerde werknemer voor een 2e inkomstenverhouding" &
        " of naar een andere werkgever")
        Me.btnKopieerEmp.UseVisualStyleBackColor = True
        '
        'frm_KiesWerknemer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 338)
        Me.Controls.Add(Me.btnKopieerEmp)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.cmd_Export)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.lgs_WgNummer)
        Me.Controls.Add(Me.lbl_Aanmaken)
        Me.Controls.Add(Me.lbl_Tip)
        Me.Controls.Add(Me.cmd_Annuleer)
        Me.Controls.Add(Me.cmd_Aanmaken)
        Me.Controls.Add(Me.cmd_Vpm)
        Me.Controls.Add(Me.cmd_Nieuw)
        Me.Controls.Add(Me.cmd_Exit)
        Me.Controls.Add(Me.cmd_Openen)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.lst_WerkNemers)
        Me.Controls.Add(Me.lbl_KiesZoek)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_KiesWerknemer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_Werknemers.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbl_KiesWerkgever As Label
    Friend WithEvents lbl_KiesZoek As Label
    Friend WithEvents lst_WerkGevers As ListBox
    Friend WithEvents lst_WerkNemers As ListBox
    Friend WithEvents txt_Zoek As TextBox
    Friend WithEvents cmd_Openen As Button
    Friend WithEvents cmd_Exit As Button
    Friend WithEvents cmd_Nieuw As Button
    Friend WithEvents cmd_Aanmaken As Button
    Friend WithEvents cmd_Annuleer As Button
    Friend WithEvents lbl_Tip As Label
    Friend WithEvents lbl_Aanmaken As Label
    Friend WithEvents lgs_WgNummer As SelnoDor.SelnoDorNumberBox
    Friend WithEvents grp_Werkgevers As GroupBox
    Friend WithEvents rdb_WerkGeverNummer As RadioButton
    Friend WithEvents rdb_WerkgeverNaam As RadioButton
    Friend WithEvents grp_Werknemers As GroupBox
    Friend WithEvents rdb_WerknemerNaam As RadioButton
    Friend WithEvents rdb_WerknemerNummer As RadioButton
    Friend WithEvents cmd_Vpm As Button
    Friend WithEvents cmd_Export As Button
    Friend WithEvents txt_ZoekWg As TextBox
    Friend WithEvents btnKopieerEmp As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
