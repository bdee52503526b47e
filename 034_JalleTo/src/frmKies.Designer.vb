<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKies))
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lst_WerkGevers = New System.Windows.Forms.ListBox()
        Me.LKi = New System.Windows.Forms.Label()
        Me.LPe = New System.Windows.Forms.Label()
        Me.Lpd = New System.Windows.Forms.Label()
        Me.FraWgVolg = New System.Windows.Forms.GroupBox()
        Me.OptNr1 = New System.Windows.Forms.RadioButton()
        Me.OptNr0 = New System.Windows.Forms.RadioButton()
        Me.txtZN = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LstEmp = New System.Windows.Forms.ListBox()
        Me.FraEmpVolg = New System.Windows.Forms.GroupBox()
        Me.btnAfd = New System.Windows.Forms.Button()
        Me.CmdSortEmp = New System.Windows.Forms.Button()
        Me.lblAfdNr = New System.Windows.Forms.Label()
        Me.ChkInclOntslagen = New System.Windows.Forms.CheckBox()
        Me.OptEV1 = New System.Windows.Forms.RadioButton()
        Me.OptEV0 = New System.Windows.Forms.RadioButton()
        Me.CD1 = New System.Windows.Forms.OpenFileDialog()
        Me.CmdBereken = New System.Windows.Forms.Button()
        Me.CmdB = New System.Windows.Forms.Button()
        Me.CmdHistorie = New System.Windows.Forms.Button()
        Me.cmdUrenImport = New System.Windows.Forms.Button()
        Me.Cmdeind = New System.Windows.Forms.Button()
        Me.CmdNotitie = New System.Windows.Forms.Button()
        Me.DtpPerDatum = New System.Windows.Forms.DateTimePicker()
        Me.MebPerDatum = New System.Windows.Forms.MaskedTextBox()
        Me.GPeriode = New SelnoDor.SelnoDorNumberBox()
        Me.lstAfd = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.FraWgVolg.SuspendLayout()
        Me.FraEmpVolg.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Windows\System32\LsHelp2010.chm"
        '
        'lst_WerkGevers
        '
        Me.lst_WerkGevers.FormattingEnabled = True
        Me.lst_WerkGevers.Location = New System.Drawing.Point(33, 65)
        Me.lst_WerkGevers.Name = "lst_WerkGevers"
        Me.lst_WerkGevers.Size = New System.Drawing.Size(180, 121)
        Me.lst_WerkGevers.TabIndex = 0
        '
        'LKi
        '
        Me.LKi.AutoSize = True
        Me.LKi.Location = New System.Drawing.Point(30, 18)
        Me.LKi.Name = "LKi"
        Me.LKi.Size = New System.Drawing.Size(147, 13)
        Me.LKi.TabIndex = 6
        Me.LKi.Text = "Kies een werkgever uit de lijst"
        '
        'LPe
        '
        Me.LPe.AutoSize = True
        Me.LPe.Location = New System.Drawing.Point(30, 212)
        Me.LPe.Name = "LPe"
        Me.LPe.Size = New System.Drawing.Size(43, 13)
        Me.LPe.TabIndex = 8
        Me.LPe.Text = "Periode"
        '
        'Lpd
        '
        Me.Lpd.AutoSize = True
        Me.Lpd.Location = New System.Drawing.Point(30, 237)
        Me.Lpd.Name = "Lpd"
        Me.Lpd.Size = New System.Drawing.Size(72, 13)
        Me.Lpd.TabIndex = 9
        Me.Lpd.Text = "Periodedatum"
        '
        'FraWgVolg
        '
        Me.FraWgVolg.Controls.Add(Me.OptNr1)
        Me.FraWgVolg.Controls.Add(Me.OptNr0)
        Me.FraWgVolg.Location = New System.Drawing.Point(33, 279)
        Me.FraWgVolg.Name = "FraWgVolg"
        Me.FraWgVolg.Size = New System.Drawing.Size(180, 68)
        Me.FraWgVolg.TabIndex = 12
        Me.FraWgVolg.TabStop = False
        Me.FraWgVolg.Text = "Werkgevers weergeven"
        '
        'OptNr1
        '
        Me.OptNr1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr1.Location = New System.Drawing.Point(18, 38)
        Me.OptNr1.Name = "OptNr1"
        Me.OptNr1.Size = New System.Drawing.Size(133, 18)
        Me.OptNr1.TabIndex = 12
        Me.OptNr1.TabStop = True
        Me.OptNr1.Text = "Op naam"
        Me.OptNr1.UseVisualStyleBackColor = True
        '
        'OptNr0
        '
        Me.OptNr0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr0.Location = New System.Drawing.Point(18, 20)
        Me.OptNr0.Name = "OptNr0"
        Me.OptNr0.Size = New System.Drawing.Size(133, 18)
        Me.OptNr0.TabIndex = 11
        Me.OptNr0.TabStop = True
        Me.OptNr0.Text = "Op nummer"
        Me.OptNr0.UseVisualStyleBackColor = True
        '
        'txtZN
        '
        Me.txtZN.Location = New System.Drawing.Point(244, 39)
        Me.txtZN.Name = "txtZN"
        Me.txtZN.Size = New System.Drawing.Size(180, 20)
        Me.txtZN.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(241, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Kies of zoek een werknemer"
        '
        'LstEmp
        '
        Me.LstEmp.FormattingEnabled = True
        Me.LstEmp.Location = New System.Drawing.Point(244, 64)
        Me.LstEmp.Name = "LstEmp"
        Me.LstEmp.Size = New System.Drawing.Size(180, 121)
        Me.LstEmp.TabIndex = 4
        '
        'FraEmpVolg
        '
        Me.FraEmpVolg.Controls.Add(Me.btnAfd)
        Me.FraEmpVolg.Controls.Add(Me.CmdSortEmp)
        Me.FraEmpVolg.Controls.Add(Me.lblAfdNr)
        Me.FraEmpVolg.Controls.Add(Me.ChkInclOntslagen)
        Me.FraEmpVolg.Controls.Add(Me.OptEV1)
        Me.FraEmpVolg.Controls.Add(Me.OptEV0)
        Me.FraEmpVolg.Location = New System.Drawing.Point(244, 279)
        Me.FraEmpVolg.Name = "FraEmpVolg"
        Me.FraEmpVolg.Size = New System.Drawing.Size(180, 113)
        Me.FraEmpVolg.TabIndex = 16
        Me.FraEmpVolg.TabStop = False
        Me.FraEmpVolg.Text = "Werknemers weergeven"
        '
        'btnAfd
        '
        Me.btnAfd.Location = New System.Drawing.Point(97, 82)
        Me.btnAfd.Name = "btnAfd"
        Me.btnAfd.Size = New System.Drawing.Size(34, 20)
        Me.btnAfd.TabIndex = 16
        Me.btnAfd.Text = "Button1"
        Me.btnAfd.UseVisualStyleBackColor = True
        '
        'CmdSortEmp
        '
        Me.CmdSortEmp.Location = New System.Drawing.Point(143, 18)
        Me.CmdSortEmp.Name = "CmdSortEmp"
        Me.CmdSortEmp.Size = New System.Drawing.Size(22, 84)
        Me.CmdSortEmp.TabIndex = 17
        Me.CmdSortEmp.Text = "OK"
        Me.CmdSortEmp.UseVisualStyleBackColor = True
        '
        'lblAfdNr
        '
        Me.lblAfdNr.Location = New System.Drawing.Point(6, 85)
        Me.lblAfdNr.Name = "lblAfdNr"
        Me.lblAfdNr.Size = New System.Drawing.Size(73, 17)
        Me.lblAfdNr.TabIndex = 3
        Me.lblAfdNr.Text = "  Afdeling"
        '
        'ChkInclOntslagen
        '
        Me.ChkInclOntslagen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkInclOntslagen.Location = New System.Drawing.Point(11, 56)
        Me.ChkInclOntslagen.Name = "ChkInclOntslagen"
        Me.ChkInclOntslagen.Size = New System.Drawing.Size(121, 22)
        Me.ChkInclOntslagen.TabIndex = 15
        Me.ChkInclOntslagen.Text = "Incl Ontslagen wns"
        Me.ChkInclOntslagen.UseVisualStyleBackColor = True
        '
        'OptEV1
        '
        Me.OptEV1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptEV1.Location = New System.Drawing.Point(11, 37)
        Me.OptEV1.Name = "OptEV1"
        Me.OptEV1.Size = New System.Drawing.Size(121, 18)
        Me.OptEV1.TabIndex = 14
        Me.OptEV1.TabStop = True
        Me.OptEV1.Text = "Op naam"
        Me.OptEV1.UseVisualStyleBackColor = True
        '
        'OptEV0
        '
        Me.OptEV0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptEV0.Location = New System.Drawing.Point(11, 20)
        Me.OptEV0.Name = "OptEV0"
        Me.OptEV0.Size = New System.Drawing.Size(121, 18)
        Me.OptEV0.TabIndex = 13
        Me.OptEV0.TabStop = True
        Me.OptEV0.Text = "Op nummer"
        Me.OptEV0.UseVisualStyleBackColor = True
        '
        'CD1
        '
        Me.CD1.FileName = "OpenFileDialog1"
        '
        'CmdBereken
        '
        Me.CmdBereken.Location = New System.Drawing.Point(460, 39)
        Me.CmdBereken.Name = "CmdBereken"
        Me.CmdBereken.Size = New System.Drawing.Size(95, 23)
        Me.CmdBereken.TabIndex = 5
        Me.CmdBereken.Text = "&Bereken"
        Me.CmdBereken.UseVisualStyleBackColor = True
        '
        'CmdB
        '
        Me.CmdB.Location = New System.Drawing.Point(460, 68)
        Me.CmdB.Name = "CmdB"
        Me.CmdB.Size = New System.Drawing.Size(95, 23)
        Me.CmdB.TabIndex = 7
        Me.CmdB.Text = "&Serieverwerken"
        Me.CmdB.UseVisualStyleBackColor = True
        '
        'CmdHistorie
        '
        Me.CmdHistorie.Location = New System.Drawing.Point(460, 97)
        Me.CmdHistorie.Name = "CmdHistorie"
        Me.CmdHistorie.Size = New System.Drawing.Size(95, 23)
        Me.CmdHistorie.TabIndex = 8
        Me.CmdHistorie.Text = "&Historie"
        Me.CmdHistorie.UseVisualStyleBackColor = True
        '
        'cmdUrenImport
        '
        Me.cmdUrenImport.Location = New System.Drawing.Point(460, 126)
        Me.cmdUrenImport.Name = "cmdUrenImport"
        Me.cmdUrenImport.Size = New System.Drawing.Size(95, 23)
        Me.cmdUrenImport.TabIndex = 6
        Me.cmdUrenImport.Text = "&Uren Import"
        Me.cmdUrenImport.UseVisualStyleBackColor = True
        '
        'Cmdeind
        '
        Me.Cmdeind.Location = New System.Drawing.Point(460, 155)
        Me.Cmdeind.Name = "Cmdeind"
        Me.Cmdeind.Size = New System.Drawing.Size(95, 23)
        Me.Cmdeind.TabIndex = 10
        Me.Cmdeind.Text = "&Einde"
        Me.Cmdeind.UseVisualStyleBackColor = True
        '
        'CmdNotitie
        '
        Me.CmdNotitie.Location = New System.Drawing.Point(33, 367)
        Me.CmdNotitie.Name = "CmdNotitie"
        Me.CmdNotitie.Size = New System.Drawing.Size(28, 25)
        Me.CmdNotitie.TabIndex = 18
        Me.CmdNotitie.Text = "N"
        Me.CmdNotitie.UseVisualStyleBackColor = True
        '
        'DtpPerDatum
        '
        Me.DtpPerDatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtpPerDatum.Location = New System.Drawing.Point(149, 234)
        Me.DtpPerDatum.Name = "DtpPerDatum"
        Me.DtpPerDatum.Size = New System.Drawing.Size(18, 20)
        Me.DtpPerDatum.TabIndex = 100
        '
        'MebPerDatum
        '
        Me.MebPerDatum.Location = New System.Drawing.Point(173, 234)
        Me.MebPerDatum.Mask = "##/##"
        Me.MebPerDatum.Name = "MebPerDatum"
        Me.MebPerDatum.Size = New System.Drawing.Size(40, 20)
        Me.MebPerDatum.TabIndex = 2
        Me.MebPerDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GPeriode
        '
        Me.GPeriode.AantalDecimalen = 0
        Me.GPeriode.AllowMinSign = False
        Me.GPeriode.AutoFill = True
        Me.GPeriode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.GPeriode.Currency = False
        Me.GPeriode.Location = New System.Drawing.Point(173, 209)
        Me.GPeriode.MaxLength = 2
        Me.GPeriode.Name = "GPeriode"
        Me.GPeriode.Percentage = False
        Me.GPeriode.SelectAllOnFocus = True
        Me.GPeriode.Size = New System.Drawing.Size(40, 20)
        Me.GPeriode.TabIndex = 1
        Me.GPeriode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GPeriode.VerplichtNegatief = False
        '
        'lstAfd
        '
        Me.lstAfd.FormattingEnabled = True
        Me.lstAfd.Location = New System.Drawing.Point(460, 278)
        Me.lstAfd.Name = "lstAfd"
        Me.lstAfd.Size = New System.Drawing.Size(95, 56)
        Me.lstAfd.TabIndex = 102
        Me.lstAfd.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 429)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(578, 22)
        Me.StatusStrip1.TabIndex = 103
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusStrip1.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(243, 17)
        Me.ToolStripStatusLabel1.Text = "Berekenen wordt voorbereid. Een moment a.u.b."
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 39)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 105
        '
        'frmKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(578, 451)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lstAfd)
        Me.Controls.Add(Me.MebPerDatum)
        Me.Controls.Add(Me.DtpPerDatum)
        Me.Controls.Add(Me.CmdNotitie)
        Me.Controls.Add(Me.Cmdeind)
        Me.Controls.Add(Me.cmdUrenImport)
        Me.Controls.Add(Me.CmdHistorie)
        Me.Controls.Add(Me.CmdB)
        Me.Controls.Add(Me.CmdBereken)
        Me.Controls.Add(Me.GPeriode)
        Me.Controls.Add(Me.FraEmpVolg)
        Me.Controls.Add(Me.LstEmp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtZN)
        Me.Controls.Add(Me.FraWgVolg)
        Me.Controls.Add(Me.Lpd)
        Me.Controls.Add(Me.LPe)
        Me.Controls.Add(Me.LKi)
        Me.Controls.Add(Me.lst_WerkGevers)
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmKies"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bereken Salarissen"
        Me.FraWgVolg.ResumeLayout(False)
        Me.FraEmpVolg.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lst_WerkGevers As System.Windows.Forms.ListBox
    Friend WithEvents LKi As System.Windows.Forms.Label
    Friend WithEvents LPe As System.Windows.Forms.Label
    Friend WithEvents Lpd As System.Windows.Forms.Label
    Friend WithEvents FraWgVolg As System.Windows.Forms.GroupBox
    Friend WithEvents OptNr1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptNr0 As System.Windows.Forms.RadioButton
    Friend WithEvents txtZN As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LstEmp As System.Windows.Forms.ListBox
    Friend WithEvents FraEmpVolg As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSortEmp As System.Windows.Forms.Button
    Friend WithEvents lblAfdNr As System.Windows.Forms.Label
    Friend WithEvents ChkInclOntslagen As System.Windows.Forms.CheckBox
    Friend WithEvents OptEV1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptEV0 As System.Windows.Forms.RadioButton
    Friend WithEvents GPeriode As SelnoDor.SelnoDorNumberBox
    Friend WithEvents CD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CmdBereken As System.Windows.Forms.Button
    Friend WithEvents CmdB As System.Windows.Forms.Button
    Friend WithEvents CmdHistorie As System.Windows.Forms.Button
    Friend WithEvents cmdUrenImport As System.Windows.Forms.Button
    Friend WithEvents Cmdeind As System.Windows.Forms.Button
    Friend WithEvents CmdNotitie As System.Windows.Forms.Button
    Friend WithEvents DtpPerDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents MebPerDatum As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnAfd As System.Windows.Forms.Button
    Friend WithEvents lstAfd As System.Windows.Forms.ListBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox
End Class
