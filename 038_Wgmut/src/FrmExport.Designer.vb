<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExport))
        Me.lblPicKop = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CmdTerug = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblWgNaam = New System.Windows.Forms.Label()
        Me.LblBH = New System.Windows.Forms.Label()
        Me.Lbl1 = New System.Windows.Forms.Label()
        Me.Lbl2 = New System.Windows.Forms.Label()
        Me.txt1 = New System.Windows.Forms.TextBox()
        Me.txt2 = New System.Windows.Forms.TextBox()
        Me.ChkBoekStNr = New System.Windows.Forms.CheckBox()
        Me.LblDD = New System.Windows.Forms.Label()
        Me.LstDD = New System.Windows.Forms.ListBox()
        Me.FrmMin = New System.Windows.Forms.GroupBox()
        Me.OptMin1 = New System.Windows.Forms.RadioButton()
        Me.OptMin0 = New System.Windows.Forms.RadioButton()
        Me.FrmFormaat = New System.Windows.Forms.GroupBox()
        Me.OptFormaat2 = New System.Windows.Forms.RadioButton()
        Me.OptFormaat1 = New System.Windows.Forms.RadioButton()
        Me.OptFormaat0 = New System.Windows.Forms.RadioButton()
        Me.FrmScheidingsteken = New System.Windows.Forms.GroupBox()
        Me.Optscheidingsteken1 = New System.Windows.Forms.RadioButton()
        Me.OptScheidingsteken0 = New System.Windows.Forms.RadioButton()
        Me.GKpPosities = New SelnoDor.SelnoDorNumberBox()
        Me.lblKpPosities = New System.Windows.Forms.Label()
        Me.KpOnderdruk = New System.Windows.Forms.CheckBox()
        Me.ChkExtraExact = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmMin.SuspendLayout()
        Me.FrmFormaat.SuspendLayout()
        Me.FrmScheidingsteken.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPicKop
        '
        Me.lblPicKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPicKop.Location = New System.Drawing.Point(13, 11)
        Me.lblPicKop.Name = "lblPicKop"
        Me.lblPicKop.Size = New System.Drawing.Size(688, 74)
        Me.lblPicKop.TabIndex = 73
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(1, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 98)
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(710, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 72
        Me.PictureBox2.TabStop = False
        '
        'CmdTerug
        '
        Me.CmdTerug.BackColor = System.Drawing.SystemColors.Control
        Me.CmdTerug.Location = New System.Drawing.Point(710, 118)
        Me.CmdTerug.Name = "CmdTerug"
        Me.CmdTerug.Size = New System.Drawing.Size(95, 23)
        Me.CmdTerug.TabIndex = 75
        Me.CmdTerug.Text = "&OK"
        Me.CmdTerug.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "Werkgever"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(40, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Boekhoudpakket:"
        '
        'LblWgNaam
        '
        Me.LblWgNaam.AutoSize = True
        Me.LblWgNaam.Location = New System.Drawing.Point(166, 140)
        Me.LblWgNaam.Name = "LblWgNaam"
        Me.LblWgNaam.Size = New System.Drawing.Size(0, 13)
        Me.LblWgNaam.TabIndex = 78
        '
        'LblBH
        '
        Me.LblBH.AutoSize = True
        Me.LblBH.Location = New System.Drawing.Point(165, 168)
        Me.LblBH.Name = "LblBH"
        Me.LblBH.Size = New System.Drawing.Size(0, 13)
        Me.LblBH.TabIndex = 79
        '
        'Lbl1
        '
        Me.Lbl1.AutoSize = True
        Me.Lbl1.Location = New System.Drawing.Point(40, 221)
        Me.Lbl1.Name = "Lbl1"
        Me.Lbl1.Size = New System.Drawing.Size(0, 13)
        Me.Lbl1.TabIndex = 80
        '
        'Lbl2
        '
        Me.Lbl2.AutoSize = True
        Me.Lbl2.Location = New System.Drawing.Point(40, 250)
        Me.Lbl2.Name = "Lbl2"
        Me.Lbl2.Size = New System.Drawing.Size(0, 13)
        Me.Lbl2.TabIndex = 81
        '
        'txt1
        '
        Me.txt1.Location = New System.Drawing.Point(342, 218)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(198, 20)
        Me.txt1.TabIndex = 82
        Me.txt1.Visible = False
        '
        'txt2
        '
        Me.txt2.Location = New System.Drawing.Point(342, 247)
        Me.txt2.Name = "txt2"
        Me.txt2.Size = New System.Drawing.Size(198, 20)
        Me.txt2.TabIndex = 83
        Me.txt2.Visible = False
        '
        'ChkBoekStNr
        '
        Me.ChkBoekStNr.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkBoekStNr.Location = New System.Drawing.Point(43, 301)
        Me.ChkBoekStNr.Name = "ChkBoekStNr"
        Me.ChkBoekStNr.Size = New System.Drawing.Size(265, 19)
        Me.ChkBoekStNr.TabIndex = 84
        Me.ChkBoekStNr.Text = "Boekstuknummer vermelden"
        Me.ChkBoekStNr.UseVisualStyleBackColor = True
        Me.ChkBoekStNr.Visible = False
        '
        'LblDD
        '
        Me.LblDD.AutoSize = True
        Me.LblDD.Location = New System.Drawing.Point(344, 300)
        Me.LblDD.Name = "LblDD"
        Me.LblDD.Size = New System.Drawing.Size(76, 13)
        Me.LblDD.TabIndex = 85
        Me.LblDD.Text = "DatumFormaat"
        '
        'LstDD
        '
        Me.LstDD.FormattingEnabled = True
        Me.LstDD.Location = New System.Drawing.Point(342, 316)
        Me.LstDD.Name = "LstDD"
        Me.LstDD.Size = New System.Drawing.Size(198, 82)
        Me.LstDD.TabIndex = 86
        '
        'FrmMin
        '
        Me.FrmMin.Controls.Add(Me.OptMin1)
        Me.FrmMin.Controls.Add(Me.OptMin0)
        Me.FrmMin.Location = New System.Drawing.Point(43, 377)
        Me.FrmMin.Name = "FrmMin"
        Me.FrmMin.Size = New System.Drawing.Size(279, 80)
        Me.FrmMin.TabIndex = 87
        Me.FrmMin.TabStop = False
        Me.FrmMin.Text = "Negatieve bedragen (Creditzijde)"
        Me.FrmMin.Visible = False
        '
        'OptMin1
        '
        Me.OptMin1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMin1.Location = New System.Drawing.Point(11, 50)
        Me.OptMin1.Name = "OptMin1"
        Me.OptMin1.Size = New System.Drawing.Size(255, 20)
        Me.OptMin1.TabIndex = 1
        Me.OptMin1.TabStop = True
        Me.OptMin1.Text = "Minteken achter het bedrag (360.33-)"
        Me.OptMin1.UseVisualStyleBackColor = True
        '
        'OptMin0
        '
        Me.OptMin0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptMin0.Location = New System.Drawing.Point(11, 26)
        Me.OptMin0.Name = "OptMin0"
        Me.OptMin0.Size = New System.Drawing.Size(255, 20)
        Me.OptMin0.TabIndex = 0
        Me.OptMin0.TabStop = True
        Me.OptMin0.Text = "Minteken voor het bedrag (-360.33)"
        Me.OptMin0.UseVisualStyleBackColor = True
        '
        'FrmFormaat
        '
        Me.FrmFormaat.Controls.Add(Me.OptFormaat2)
        Me.FrmFormaat.Controls.Add(Me.OptFormaat1)
        Me.FrmFormaat.Controls.Add(Me.OptFormaat0)
        Me.FrmFormaat.Location = New System.Drawing.Point(342, 431)
        Me.FrmFormaat.Name = "FrmFormaat"
        Me.FrmFormaat.Size = New System.Drawing.Size(198, 120)
        Me.FrmFormaat.TabIndex = 88
        Me.FrmFormaat.TabStop = False
        Me.FrmFormaat.Text = "Formaat van het bedrag"
        Me.FrmFormaat.Visible = False
        '
        'OptFormaat2
        '
        Me.OptFormaat2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFormaat2.Location = New System.Drawing.Point(20, 78)
        Me.OptFormaat2.Name = "OptFormaat2"
        Me.OptFormaat2.Size = New System.Drawing.Size(163, 20)
        Me.OptFormaat2.TabIndex = 3
        Me.OptFormaat2.TabStop = True
        Me.OptFormaat2.Text = "1234,55 (komma)"
        Me.OptFormaat2.UseVisualStyleBackColor = True
        '
        'OptFormaat1
        '
        Me.OptFormaat1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFormaat1.Location = New System.Drawing.Point(20, 52)
        Me.OptFormaat1.Name = "OptFormaat1"
        Me.OptFormaat1.Size = New System.Drawing.Size(163, 20)
        Me.OptFormaat1.TabIndex = 2
        Me.OptFormaat1.TabStop = True
        Me.OptFormaat1.Text = "1234.55 (punt)"
        Me.OptFormaat1.UseVisualStyleBackColor = True
        '
        'OptFormaat0
        '
        Me.OptFormaat0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptFormaat0.Location = New System.Drawing.Point(20, 26)
        Me.OptFormaat0.Name = "OptFormaat0"
        Me.OptFormaat0.Size = New System.Drawing.Size(163, 20)
        Me.OptFormaat0.TabIndex = 1
        Me.OptFormaat0.TabStop = True
        Me.OptFormaat0.Text = "123455 (centen)"
        Me.OptFormaat0.UseVisualStyleBackColor = True
        '
        'FrmScheidingsteken
        '
        Me.FrmScheidingsteken.Controls.Add(Me.Optscheidingsteken1)
        Me.FrmScheidingsteken.Controls.Add(Me.OptScheidingsteken0)
        Me.FrmScheidingsteken.Location = New System.Drawing.Point(43, 483)
        Me.FrmScheidingsteken.Name = "FrmScheidingsteken"
        Me.FrmScheidingsteken.Size = New System.Drawing.Size(279, 80)
        Me.FrmScheidingsteken.TabIndex = 89
        Me.FrmScheidingsteken.TabStop = False
        Me.FrmScheidingsteken.Text = "Veldscheidingsteken"
        Me.FrmScheidingsteken.Visible = False
        '
        'Optscheidingsteken1
        '
        Me.Optscheidingsteken1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Optscheidingsteken1.Location = New System.Drawing.Point(11, 50)
        Me.Optscheidingsteken1.Name = "Optscheidingsteken1"
        Me.Optscheidingsteken1.Size = New System.Drawing.Size(255, 20)
        Me.Optscheidingsteken1.TabIndex = 1
        Me.Optscheidingsteken1.TabStop = True
        Me.Optscheidingsteken1.Text = "Komma"
        Me.Optscheidingsteken1.UseVisualStyleBackColor = True
        '
        'OptScheidingsteken0
        '
        Me.OptScheidingsteken0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptScheidingsteken0.Location = New System.Drawing.Point(11, 26)
        Me.OptScheidingsteken0.Name = "OptScheidingsteken0"
        Me.OptScheidingsteken0.Size = New System.Drawing.Size(255, 20)
        Me.OptScheidingsteken0.TabIndex = 0
        Me.OptScheidingsteken0.TabStop = True
        Me.OptScheidingsteken0.Text = "PuntKomma"
        Me.OptScheidingsteken0.UseVisualStyleBackColor = True
        '
        'GKpPosities
        '
        Me.GKpPosities.AantalDecimalen = 0
        Me.GKpPosities.AllowMinSign = False
        Me.GKpPosities.AutoFill = False
        Me.GKpPosities.Currency = False
        Me.GKpPosities.Location = New System.Drawing.Point(222, 218)
        Me.GKpPosities.MaxLength = 10
        Me.GKpPosities.Name = "GKpPosities"
        Me.GKpPosities.Percentage = False
        Me.GKpPosities.SelectAllOnFocus = True
        Me.GKpPosities.Size = New System.Drawing.Size(86, 20)
        Me.GKpPosities.TabIndex = 90
        Me.GKpPosities.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GKpPosities.VerplichtNegatief = False
        Me.GKpPosities.Visible = False
        '
        'lblKpPosities
        '
        Me.lblKpPosities.AutoSize = True
        Me.lblKpPosities.Location = New System.Drawing.Point(46, 221)
        Me.lblKpPosities.Name = "lblKpPosities"
        Me.lblKpPosities.Size = New System.Drawing.Size(107, 13)
        Me.lblKpPosities.TabIndex = 91
        Me.lblKpPosities.Text = "Posities Kostenplaats"
        Me.lblKpPosities.Visible = False
        '
        'KpOnderdruk
        '
        Me.KpOnderdruk.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.KpOnderdruk.Location = New System.Drawing.Point(43, 276)
        Me.KpOnderdruk.Name = "KpOnderdruk"
        Me.KpOnderdruk.Size = New System.Drawing.Size(265, 19)
        Me.KpOnderdruk.TabIndex = 92
        Me.KpOnderdruk.Text = "Kostenplaats onderdrukken"
        Me.KpOnderdruk.UseVisualStyleBackColor = True
        Me.KpOnderdruk.Visible = False
        '
        'ChkExtraExact
        '
        Me.ChkExtraExact.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkExtraExact.Location = New System.Drawing.Point(43, 326)
        Me.ChkExtraExact.Name = "ChkExtraExact"
        Me.ChkExtraExact.Size = New System.Drawing.Size(265, 19)
        Me.ChkExtraExact.TabIndex = 93
        Me.ChkExtraExact.Text = "Extra regel <Journal code=""510"" enz"
        Me.ChkExtraExact.UseVisualStyleBackColor = True
        Me.ChkExtraExact.Visible = False
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 576)
        Me.Controls.Add(Me.ChkExtraExact)
        Me.Controls.Add(Me.KpOnderdruk)
        Me.Controls.Add(Me.lblKpPosities)
        Me.Controls.Add(Me.GKpPosities)
        Me.Controls.Add(Me.FrmScheidingsteken)
        Me.Controls.Add(Me.FrmFormaat)
        Me.Controls.Add(Me.FrmMin)
        Me.Controls.Add(Me.LstDD)
        Me.Controls.Add(Me.LblDD)
        Me.Controls.Add(Me.ChkBoekStNr)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.Lbl2)
        Me.Controls.Add(Me.Lbl1)
        Me.Controls.Add(Me.LblBH)
        Me.Controls.Add(Me.LblWgNaam)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdTerug)
        Me.Controls.Add(Me.lblPicKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Boekhoudpakket"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmMin.ResumeLayout(False)
        Me.FrmFormaat.ResumeLayout(False)
        Me.FrmScheidingsteken.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPicKop As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdTerug As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblWgNaam As System.Windows.Forms.Label
    Friend WithEvents LblBH As System.Windows.Forms.Label
    Friend WithEvents Lbl1 As System.Windows.Forms.Label
    Friend WithEvents Lbl2 As System.Windows.Forms.Label
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
    Friend WithEvents txt2 As System.Windows.Forms.TextBox
    Friend WithEvents ChkBoekStNr As System.Windows.Forms.CheckBox
    Friend WithEvents LblDD As System.Windows.Forms.Label
    Friend WithEvents LstDD As System.Windows.Forms.ListBox
    Friend WithEvents FrmMin As System.Windows.Forms.GroupBox
    Friend WithEvents OptMin1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptMin0 As System.Windows.Forms.RadioButton
    Friend WithEvents FrmFormaat As System.Windows.Forms.GroupBox
    Friend WithEvents OptFormaat2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptFormaat1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptFormaat0 As System.Windows.Forms.RadioButton
    Friend WithEvents FrmScheidingsteken As System.Windows.Forms.GroupBox
    Friend WithEvents Optscheidingsteken1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptScheidingsteken0 As System.Windows.Forms.RadioButton
    Friend WithEvents GKpPosities As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lblKpPosities As System.Windows.Forms.Label
    Friend WithEvents KpOnderdruk As System.Windows.Forms.CheckBox
    Friend WithEvents ChkExtraExact As System.Windows.Forms.CheckBox
End Class
