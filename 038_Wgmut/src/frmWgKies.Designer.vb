<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWgKies
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWgKies))
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.lbl_KiesWerkgever = New System.Windows.Forms.Label()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.Rdb_werkgevernaam = New System.Windows.Forms.RadioButton()
        Me.Rdb_werkgevernummer = New System.Windows.Forms.RadioButton()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.cmdHerstel = New System.Windows.Forms.Button()
        Me.cmdNwe = New System.Windows.Forms.Button()
        Me.Getal1 = New SelnoDor.SelnoDorNumberBox()
        Me.cmdMaak = New System.Windows.Forms.Button()
        Me.lblNwe = New System.Windows.Forms.Label()
        Me.txt_Zoek = New System.Windows.Forms.TextBox()
        Me.FraWgVolg.SuspendLayout()
        Me.SuspendLayout()
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 67)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 199)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'lbl_KiesWerkgever
        '
        Me.lbl_KiesWerkgever.AutoSize = True
        Me.lbl_KiesWerkgever.Location = New System.Drawing.Point(30, 18)
        Me.lbl_KiesWerkgever.Name = "lbl_KiesWerkgever"
        Me.lbl_KiesWerkgever.Size = New System.Drawing.Size(150, 13)
        Me.lbl_KiesWerkgever.TabIndex = 6
        Me.lbl_KiesWerkgever.Text = "Kies een werkgever uit de lijst:"
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernaam)
        Me.FraWgVolg.Controls.Add(Me.Rdb_werkgevernummer)
        Me.FraWgVolg.Location = New System.Drawing.Point(33, 278)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 68)
        Me.FraWgVolg.TabIndex = 13
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'Rdb_werkgevernaam
        '
        Me.Rdb_werkgevernaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernaam.Location = New System.Drawing.Point(19, 37)
        Me.Rdb_werkgevernaam.Name = "Rdb_werkgevernaam"
        Me.Rdb_werkgevernaam.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernaam.TabIndex = 6
        Me.Rdb_werkgevernaam.TabStop = True
        Me.Rdb_werkgevernaam.Text = "Op naam"
        Me.Rdb_werkgevernaam.UseVisualStyleBackColor = True
        '
        'Rdb_werkgevernummer
        '
        Me.Rdb_werkgevernummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Rdb_werkgevernummer.Location = New System.Drawing.Point(19, 18)
        Me.Rdb_werkgevernummer.Name = "Rdb_werkgevernummer"
        Me.Rdb_werkgevernummer.Size = New System.Drawing.Size(133, 18)
        Me.Rdb_werkgevernummer.TabIndex = 5
        Me.Rdb_werkgevernummer.TabStop = True
        Me.Rdb_werkgevernummer.Text = "Op nummer"
        Me.Rdb_werkgevernummer.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(235, 126)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 4
        Me.CmdExit.Text = "&Einde"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdOpen
        '
        Me.CmdOpen.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CmdOpen.Location = New System.Drawing.Point(235, 39)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 23)
        Me.CmdOpen.TabIndex = 1
        Me.CmdOpen.Text = "&Openen"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'cmdHerstel
        '
        Me.cmdHerstel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHerstel.Location = New System.Drawing.Point(235, 68)
        Me.cmdHerstel.Name = "cmdHerstel"
        Me.cmdHerstel.Size = New System.Drawing.Size(95, 23)
        Me.cmdHerstel.TabIndex = 2
        Me.cmdHerstel.Text = "&Herstel"
        Me.cmdHerstel.UseVisualStyleBackColor = True
        '
        'cmdNwe
        '
        Me.cmdNwe.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNwe.Location = New System.Drawing.Point(235, 97)
        Me.cmdNwe.Name = "cmdNwe"
        Me.cmdNwe.Size = New System.Drawing.Size(95, 23)
        Me.cmdNwe.TabIndex = 3
        Me.cmdNwe.Text = "&Nieuw"
        Me.cmdNwe.UseVisualStyleBackColor = True
        '
        'Getal1
        '
        Me.Getal1.AantalDecimalen = 0
        Me.Getal1.AllowMinSign = False
        Me.Getal1.AutoFill = True
        Me.Getal1.Currency = False
        Me.Getal1.Location = New System.Drawing.Point(235, 218)
        Me.Getal1.MaxLength = 3
        Me.Getal1.Name = "Getal1"
        Me.Getal1.Percentage = False
        Me.Getal1.SelectAllOnFocus = True
        Me.Getal1.Size = New System.Drawing.Size(95, 20)
        Me.Getal1.TabIndex = 7
        Me.Getal1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Getal1.VerplichtNegatief = False
        Me.Getal1.Visible = False
        '
        'cmdMaak
        '
        Me.cmdMaak.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMaak.Location = New System.Drawing.Point(235, 244)
        Me.cmdMaak.Name = "cmdMaak"
        Me.cmdMaak.Size = New System.Drawing.Size(95, 23)
        Me.cmdMaak.TabIndex = 8
        Me.cmdMaak.Text = "&Aanmaken"
        Me.cmdMaak.UseVisualStyleBackColor = True
        Me.cmdMaak.Visible = False
        '
        'lblNwe
        '
        Me.lblNwe.Location = New System.Drawing.Point(232, 159)
        Me.lblNwe.Name = "lblNwe"
        Me.lblNwe.Size = New System.Drawing.Size(95, 53)
        Me.lblNwe.TabIndex = 20
        Me.lblNwe.Text = "Geef een uniek nummer van 3 posities en klik op Aanmaken"
        Me.lblNwe.Visible = False
        '
        'txt_Zoek
        '
        Me.txt_Zoek.Location = New System.Drawing.Point(33, 39)
        Me.txt_Zoek.Name = "txt_Zoek"
        Me.txt_Zoek.Size = New System.Drawing.Size(180, 20)
        Me.txt_Zoek.TabIndex = 5
        '
        'frmWgKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(351, 365)
        Me.Controls.Add(Me.txt_Zoek)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.cmdMaak)
        Me.Controls.Add(Me.lblNwe)
        Me.Controls.Add(Me.Getal1)
        Me.Controls.Add(Me.cmdNwe)
        Me.Controls.Add(Me.cmdHerstel)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.Controls.Add(Me.lbl_KiesWerkgever)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmWgKies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Werkgever"
        Me.FraWgVolg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lst_WerkGevers As ListBox
    Friend WithEvents lbl_KiesWerkgever As Label
    Friend WithEvents FraWgVolg As GroupBox
    Friend WithEvents Rdb_werkgevernaam As RadioButton
    Friend WithEvents Rdb_werkgevernummer As RadioButton
    Friend WithEvents CmdExit As Button
    Friend WithEvents CmdOpen As Button
    Friend WithEvents cmdHerstel As Button
    Friend WithEvents cmdNwe As Button
    Friend WithEvents Getal1 As SelnoDor.SelnoDorNumberBox
    Friend WithEvents cmdMaak As Button
    Friend WithEvents lblNwe As Label
    Friend WithEvents txt_Zoek As TextBox
End Class
