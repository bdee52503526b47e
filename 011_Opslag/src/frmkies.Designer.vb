<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmKies
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            GeneralFunctions.Fase = 0
            GeneralFunctions.Erbnaam = ""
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmKies))
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.lstList = New System.Windows.Forms.ListBox()
        Me.lst_Werkgevers = New System.Windows.Forms.ListBox()
        Me.LKi = New System.Windows.Forms.Label()
        Me.grp_Werkgevers = New System.Windows.Forms.GroupBox()
        Me.OptNr1 = New System.Windows.Forms.RadioButton()
        Me.OptNr0 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lst_Werknemers = New System.Windows.Forms.ListBox()
        Me.grp_Werknemers = New System.Windows.Forms.GroupBox()
        Me.txtAfd = New SelnoDor.SelnoDorNumberBox()
        Me.CmdSortEmp = New System.Windows.Forms.Button()
        Me.lblAfdNr = New System.Windows.Forms.Label()
        Me.rdb_WerknemerNaam = New System.Windows.Forms.RadioButton()
        Me.rdb_WerknemerNummer = New System.Windows.Forms.RadioButton()
        Me.CD1 = New System.Windows.Forms.OpenFileDialog()
        Me.Cmdeind = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdOpen = New System.Windows.Forms.Button()
        Me.CmdAllen = New System.Windows.Forms.Button()
        Me.txt_ZoekWg = New System.Windows.Forms.TextBox()
        Me.txt_ZoekWn = New System.Windows.Forms.TextBox()
        Me.grp_Werkgevers.SuspendLayout()
        Me.grp_Werknemers.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Windows\System32\LsHelp2010.chm"
        '
        'lstList
        '
        Me.lstList.FormattingEnabled = True
        Me.lstList.Location = New System.Drawing.Point(457, 209)
        Me.lstList.Name = "lstList"
        Me.lstList.Size = New System.Drawing.Size(109, 95)
        Me.lstList.TabIndex = 3
        Me.lstList.Visible = False
        '
        'lst_Werkgevers
        '
        Me.lst_Werkgevers.FormattingEnabled = True
        Me.lst_Werkgevers.Location = New System.Drawing.Point(33, 66)
        Me.lst_Werkgevers.Name = "lst_Werkgevers"
        Me.lst_Werkgevers.Size = New System.Drawing.Size(180, 147)
        Me.lst_Werkgevers.TabIndex = 0
        '
        'LKi
        '
        Me.LKi.AutoSize = True
        Me.LKi.Location = New System.Drawing.Point(30, 20)
        Me.LKi.Name = "LKi"
        Me.LKi.Size = New System.Drawing.Size(147, 13)
        Me.LKi.TabIndex = 6
        Me.LKi.Text = "Kies een werkgever uit de lijst"
        '
        'grp_Werkgevers
        '
        Me.grp_Werkgevers.Controls.Add(Me.OptNr1)
        Me.grp_Werkgevers.Controls.Add(Me.OptNr0)
        Me.grp_Werkgevers.Location = New System.Drawing.Point(33, 232)
        Me.grp_Werkgevers.Name = "grp_Werkgevers"
        Me.grp_Werkgevers.Size = New System.Drawing.Size(180, 68)
        Me.grp_Werkgevers.TabIndex = 12
        Me.grp_Werkgevers.TabStop = False
        Me.grp_Werkgevers.Text = "Werkgevers weergeven"
        '
        'OptNr1
        '
        Me.OptNr1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptNr1.Location = New System.Drawing.Point(25, 35)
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
        Me.OptNr0.Location = New System.Drawing.Point(25, 18)
        Me.OptNr0.Name = "OptNr0"
        Me.OptNr0.Size = New System.Drawing.Size(133, 18)
        Me.OptNr0.TabIndex = 11
        Me.OptNr0.TabStop = True
        Me.OptNr0.Text = "Op nummer"
        Me.OptNr0.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(241, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Kies een werknemer uit de lijst:"
        '
        'lst_Werknemers
        '
        Me.lst_Werknemers.FormattingEnabled = True
        Me.lst_Werknemers.Location = New System.Drawing.Point(244, 66)
        Me.lst_Werknemers.Name = "lst_Werknemers"
        Me.lst_Werknemers.Size = New System.Drawing.Size(181, 147)
        Me.lst_Werknemers.TabIndex = 4
        '
        'grp_Werknemers
        '
        Me.grp_Werknemers.Controls.Add(Me.txtAfd)
        Me.grp_Werknemers.Controls.Add(Me.CmdSortEmp)
        Me.grp_Werknemers.Controls.Add(Me.lblAfdNr)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNaam)
        Me.grp_Werknemers.Controls.Add(Me.rdb_WerknemerNummer)
        Me.grp_Werknemers.Location = New System.Drawing.Point(244, 232)
        Me.grp_Werknemers.Name = "grp_Werknemers"
        Me.grp_Werknemers.Size = New System.Drawing.Size(193, 91)
        Me.grp_Werknemers.TabIndex = 16
        Me.grp_Werknemers.TabStop = False
        Me.grp_Werknemers.Text = "Werknemers weergeven"
        '
        'txtAfd
        '
        Me.txtAfd.AantalDecimalen = 0
        Me.txtAfd.AllowMinSign = False
        Me.txtAfd.AutoFill = False
        Me.txtAfd.Currency = False
        Me.txtAfd.Location = New System.Drawing.Point(102, 61)
        Me.txtAfd.MaxLength = 10
        Me.txtAfd.Name = "txtAfd"
        Me.txtAfd.Percentage = False
        Me.txtAfd.SelectAllOnFocus = True
        Me.txtAfd.Size = New System.Drawing.Size(42, 20)
        Me.txtAfd.TabIndex = 16
        Me.txtAfd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAfd.VerplichtNegatief = False
        '
        'CmdSortEmp
        '
        Me.CmdSortEmp.Location = New System.Drawing.Point(154, 12)
        Me.CmdSortEmp.Name = "CmdSortEmp"
        Me.CmdSortEmp.Size = New System.Drawing.Size(22, 72)
        Me.CmdSortEmp.TabIndex = 18
        Me.CmdSortEmp.Text = "OK"
        Me.CmdSortEmp.UseVisualStyleBackColor = True
        '
        'lblAfdNr
        '
        Me.lblAfdNr.Location = New System.Drawing.Point(8, 61)
        Me.lblAfdNr.Name = "lblAfdNr"
        Me.lblAfdNr.Size = New System.Drawing.Size(73, 17)
        Me.lblAfdNr.TabIndex = 3
        Me.lblAfdNr.Text = "  Afdeling"
        '
        'rdb_WerknemerNaam
        '
        Me.rdb_WerknemerNaam.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNaam.Location = New System.Drawing.Point(11, 37)
        Me.rdb_WerknemerNaam.Name = "rdb_WerknemerNaam"
        Me.rdb_WerknemerNaam.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerknemerNaam.TabIndex = 14
        Me.rdb_WerknemerNaam.TabStop = True
        Me.rdb_WerknemerNaam.Text = "Op naam"
        Me.rdb_WerknemerNaam.UseVisualStyleBackColor = True
        '
        'rdb_WerknemerNummer
        '
        Me.rdb_WerknemerNummer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_WerknemerNummer.Location = New System.Drawing.Point(11, 20)
        Me.rdb_WerknemerNummer.Name = "rdb_WerknemerNummer"
        Me.rdb_WerknemerNummer.Size = New System.Drawing.Size(133, 18)
        Me.rdb_WerknemerNummer.TabIndex = 13
        Me.rdb_WerknemerNummer.TabStop = True
        Me.rdb_WerknemerNummer.Text = "Op nummer"
        Me.rdb_WerknemerNummer.UseVisualStyleBackColor = True
        '
        'CD1
        '
        Me.CD1.FileName = "OpenFileDialog1"
        '
        'Cmdeind
        '
        Me.Cmdeind.Location = New System.Drawing.Point(460, 130)
        Me.Cmdeind.Name = "Cmdeind"
        Me.Cmdeind.Size = New System.Drawing.Size(95, 23)
        Me.Cmdeind.TabIndex = 39
        Me.Cmdeind.Text = "&Einde"
        Me.Cmdeind.UseVisualStyleBackColor = True
        '
        'CmdOpen
        '
        Me.CmdOpen.Location = New System.Drawing.Point(460, 38)
        Me.CmdOpen.Name = "CmdOpen"
        Me.CmdOpen.Size = New System.Drawing.Size(95, 23)
        Me.CmdOpen.TabIndex = 40
        Me.CmdOpen.Text = "Eén &werknemer"
        Me.CmdOpen.UseVisualStyleBackColor = True
        '
        'CmdAllen
        '
        Me.CmdAllen.Location = New System.Drawing.Point(460, 67)
        Me.CmdAllen.Name = "CmdAllen"
        Me.CmdAllen.Size = New System.Drawing.Size(95, 57)
        Me.CmdAllen.TabIndex = 41
        Me.CmdAllen.Text = "&Alle werknemers van deze werkgever"
        Me.CmdAllen.UseVisualStyleBackColor = True
        '
        'txt_ZoekWg
        '
        Me.txt_ZoekWg.Location = New System.Drawing.Point(33, 38)
        Me.txt_ZoekWg.Name = "txt_ZoekWg"
        Me.txt_ZoekWg.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWg.TabIndex = 65
        '
        'txt_ZoekWn
        '
        Me.txt_ZoekWn.Location = New System.Drawing.Point(244, 38)
        Me.txt_ZoekWn.Name = "txt_ZoekWn"
        Me.txt_ZoekWn.Size = New System.Drawing.Size(180, 20)
        Me.txt_ZoekWn.TabIndex = 66
        '
        'FrmKies
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(578, 334)
        Me.Controls.Add(Me.txt_ZoekWn)
        Me.Controls.Add(Me.txt_ZoekWg)
        Me.Controls.Add(Me.CmdAllen)
        Me.Controls.Add(Me.CmdOpen)
        Me.Controls.Add(Me.Cmdeind)
        Me.Controls.Add(Me.grp_Werknemers)
        Me.Controls.Add(Me.lst_Werknemers)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grp_Werkgevers)
        Me.Controls.Add(Me.LKi)
        Me.Controls.Add(Me.lst_Werkgevers)
        Me.Controls.Add(Me.lstList)
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmKies"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Loonsverhoging"
        Me.grp_Werkgevers.ResumeLayout(False)
        Me.grp_Werknemers.ResumeLayout(False)
        Me.grp_Werknemers.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lstList As System.Windows.Forms.ListBox
    Friend WithEvents lst_Werkgevers As System.Windows.Forms.ListBox
    Friend WithEvents LKi As System.Windows.Forms.Label
    Friend WithEvents grp_Werkgevers As System.Windows.Forms.GroupBox
    Friend WithEvents OptNr1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptNr0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lst_Werknemers As System.Windows.Forms.ListBox
    Friend WithEvents grp_Werknemers As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSortEmp As System.Windows.Forms.Button
    Friend WithEvents lblAfdNr As System.Windows.Forms.Label
    Friend WithEvents rdb_WerknemerNaam As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_WerknemerNummer As System.Windows.Forms.RadioButton
    Friend WithEvents txtAfd As SelnoDor.SelnoDorNumberBox
    Friend WithEvents CD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Cmdeind As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmdOpen As System.Windows.Forms.Button
    Friend WithEvents CmdAllen As System.Windows.Forms.Button
    Friend WithEvents txt_ZoekWg As System.Windows.Forms.TextBox
    Friend WithEvents txt_ZoekWn As System.Windows.Forms.TextBox
End Class
