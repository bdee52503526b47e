<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogo))
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lgs_LogoBreedte = New SelnoDor.SelnoDorNumberBox()
        Me.txt_LogoBestandsNaam = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lgs_LogoTop = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_LogoLeft = New SelnoDor.SelnoDorNumberBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chk_LogoAfdrukken = New System.Windows.Forms.CheckBox()
        Me.LblJpgKop = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.CmdImpLogo = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CDlogo = New System.Windows.Forms.OpenFileDialog()
        Me.lblKop = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Frame10.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame10
        '
        Me.Frame10.Controls.Add(Me.Label5)
        Me.Frame10.Controls.Add(Me.lgs_LogoBreedte)
        Me.Frame10.Controls.Add(Me.txt_LogoBestandsNaam)
        Me.Frame10.Controls.Add(Me.Label3)
        Me.Frame10.Controls.Add(Me.lgs_LogoTop)
        Me.Frame10.Controls.Add(Me.lgs_LogoLeft)
        Me.Frame10.Controls.Add(Me.Label2)
        Me.Frame10.Controls.Add(Me.Label1)
        Me.Frame10.Controls.Add(Me.chk_LogoAfdrukken)
        Me.Frame10.Location = New System.Drawing.Point(16, 119)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Size = New System.Drawing.Size(284, 154)
        Me.Frame10.TabIndex = 0
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Logo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 96
        Me.Label5.Text = "Breedte van logo in mm"
        '
        'lgs_LogoBreedte
        '
        Me.lgs_LogoBreedte.AantalDecimalen = 0
        Me.lgs_LogoBreedte.AllowMinSign = False
        Me.lgs_LogoBreedte.AutoFill = False
        Me.lgs_LogoBreedte.Currency = False
        Me.lgs_LogoBreedte.Location = New System.Drawing.Point(200, 95)
        Me.lgs_LogoBreedte.MaxLength = 5
        Me.lgs_LogoBreedte.Name = "lgs_LogoBreedte"
        Me.lgs_LogoBreedte.Percentage = False
        Me.lgs_LogoBreedte.SelectAllOnFocus = True
        Me.lgs_LogoBreedte.Size = New System.Drawing.Size(58, 20)
        Me.lgs_LogoBreedte.TabIndex = 4
        Me.lgs_LogoBreedte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_LogoBreedte.VerplichtNegatief = False
        '
        'txt_LogoBestandsNaam
        '
        Me.txt_LogoBestandsNaam.Location = New System.Drawing.Point(89, 121)
        Me.txt_LogoBestandsNaam.Name = "txt_LogoBestandsNaam"
        Me.txt_LogoBestandsNaam.Size = New System.Drawing.Size(169, 20)
        Me.txt_LogoBestandsNaam.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Bestandsnaam"
        '
        'lgs_LogoTop
        '
        Me.lgs_LogoTop.AantalDecimalen = 0
        Me.lgs_LogoTop.AllowMinSign = False
        Me.lgs_LogoTop.AutoFill = False
        Me.lgs_LogoTop.Currency = False
        Me.lgs_LogoTop.Location = New System.Drawing.Point(200, 69)
        Me.lgs_LogoTop.MaxLength = 5
        Me.lgs_LogoTop.Name = "lgs_LogoTop"
        Me.lgs_LogoTop.Percentage = False
        Me.lgs_LogoTop.SelectAllOnFocus = True
        Me.lgs_LogoTop.Size = New System.Drawing.Size(58, 20)
        Me.lgs_LogoTop.TabIndex = 3
        Me.lgs_LogoTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_LogoTop.VerplichtNegatief = False
        '
        'lgs_LogoLeft
        '
        Me.lgs_LogoLeft.AantalDecimalen = 0
        Me.lgs_LogoLeft.AllowMinSign = False
        Me.lgs_LogoLeft.AutoFill = False
        Me.lgs_LogoLeft.Currency = False
        Me.lgs_LogoLeft.Location = New System.Drawing.Point(200, 43)
        Me.lgs_LogoLeft.MaxLength = 5
        Me.lgs_LogoLeft.Name = "lgs_LogoLeft"
        Me.lgs_LogoLeft.Percentage = False
        Me.lgs_LogoLeft.SelectAllOnFocus = True
        Me.lgs_LogoLeft.Size = New System.Drawing.Size(58, 20)
        Me.lgs_LogoLeft.TabIndex = 2
        Me.lgs_LogoLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_LogoLeft.VerplichtNegatief = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Afstand bovenkant in mm"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Afstand linkerkant in mm"
        '
        'chk_LogoAfdrukken
        '
        Me.chk_LogoAfdrukken.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk_LogoAfdrukken.Location = New System.Drawing.Point(6, 19)
        Me.chk_LogoAfdrukken.Name = "chk_LogoAfdrukken"
        Me.chk_LogoAfdrukken.Size = New System.Drawing.Size(252, 18)
        Me.chk_LogoAfdrukken.TabIndex = 1
        Me.chk_LogoAfdrukken.Text = "Logo afdrukken"
        Me.chk_LogoAfdrukken.UseVisualStyleBackColor = True
        '
        'LblJpgKop
        '
        Me.LblJpgKop.AutoSize = True
        Me.LblJpgKop.Location = New System.Drawing.Point(15, 307)
        Me.LblJpgKop.Name = "LblJpgKop"
        Me.LblJpgKop.Size = New System.Drawing.Size(172, 13)
        Me.LblJpgKop.TabIndex = 1
        Me.LblJpgKop.Text = "JPG-bestanden in administratiemap"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 322)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(245, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Klik op een bestand om deze als logo op te nemen"
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.Location = New System.Drawing.Point(16, 341)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(283, 95)
        Me.List1.TabIndex = 1
        '
        'CmdImpLogo
        '
        Me.CmdImpLogo.BackColor = System.Drawing.SystemColors.Control
        Me.CmdImpLogo.Location = New System.Drawing.Point(343, 341)
        Me.CmdImpLogo.Name = "CmdImpLogo"
        Me.CmdImpLogo.Size = New System.Drawing.Size(95, 45)
        Me.CmdImpLogo.TabIndex = 3
        Me.CmdImpLogo.Text = "Logo &Toevoegen"
        Me.CmdImpLogo.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.CmdExit.Location = New System.Drawing.Point(343, 119)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(95, 23)
        Me.CmdExit.TabIndex = 2
        Me.CmdExit.Text = "&OK"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CDlogo
        '
        Me.CDlogo.FileName = "OpenFileDialog1"
        '
        'lblKop
        '
        Me.lblKop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblKop.Location = New System.Drawing.Point(7, 9)
        Me.lblKop.Name = "lblKop"
        Me.lblKop.Size = New System.Drawing.Size(324, 74)
        Me.lblKop.TabIndex = 81
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(343, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 80
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(1, -2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(458, 98)
        Me.PictureBox1.TabIndex = 79
        Me.PictureBox1.TabStop = False
        '
        'frmLogo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 468)
        Me.Controls.Add(Me.lblKop)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdImpLogo)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LblJpgKop)
        Me.Controls.Add(Me.Frame10)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmLogo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Logo."
        Me.Frame10.ResumeLayout(False)
        Me.Frame10.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Frame10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk_LogoAfdrukken As System.Windows.Forms.CheckBox
    Friend WithEvents txt_LogoBestandsNaam As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lgs_LogoTop As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_LogoLeft As SelnoDor.SelnoDorNumberBox
    Friend WithEvents LblJpgKop As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents CmdImpLogo As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CDlogo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblKop As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lgs_LogoBreedte As SelnoDor.SelnoDorNumberBox
End Class
