<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm4Afzender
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm4Afzender))
        Me.cmdX = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.OptInz1 = New System.Windows.Forms.RadioButton()
        Me.OptInz0 = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtVolgnr = New System.Windows.Forms.TextBox()
        Me.lblVolgnr = New System.Windows.Forms.Label()
        Me.txtTelnr = New System.Windows.Forms.TextBox()
        Me.txtContPers = New System.Windows.Forms.TextBox()
        Me.lblTelnr = New System.Windows.Forms.Label()
        Me.lblContPers = New System.Windows.Forms.Label()
        Me.txtWgAansluitnr = New System.Windows.Forms.TextBox()
        Me.txtUpaRelatienr = New System.Windows.Forms.TextBox()
        Me.lblWgAanslNr = New System.Windows.Forms.Label()
        Me.lblUpaRelNr = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MebLBnrOud = New System.Windows.Forms.MaskedTextBox()
        Me.chkViaLis = New System.Windows.Forms.CheckBox()
        Me.lblAGHLis = New System.Windows.Forms.Label()
        Me.BuddyInzender = New System.Windows.Forms.Label()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdX
        '
        Me.cmdX.BackColor = System.Drawing.SystemColors.Control
        Me.cmdX.Location = New System.Drawing.Point(513, 167)
        Me.cmdX.Name = "cmdX"
        Me.cmdX.Size = New System.Drawing.Size(95, 23)
        Me.cmdX.TabIndex = 94
        Me.cmdX.Text = "&Einde"
        Me.cmdX.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Location = New System.Drawing.Point(513, 138)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 23)
        Me.cmdOK.TabIndex = 93
        Me.cmdOK.Text = "&Volgende"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(513, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 82)
        Me.PictureBox2.TabIndex = 92
        Me.PictureBox2.TabStop = False
        '
        'label3
        '
        Me.label3.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.label3.Location = New System.Drawing.Point(12, 9)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(476, 82)
        Me.label3.TabIndex = 91
        Me.label3.Text = "Zie load"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(629, 105)
        Me.PictureBox1.TabIndex = 90
        Me.PictureBox1.TabStop = False
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.OptInz1)
        Me.Frame1.Controls.Add(Me.OptInz0)
        Me.Frame1.Location = New System.Drawing.Point(33, 132)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(413, 83)
        Me.Frame1.TabIndex = 95
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Wie is de inzender van deze aangifte"
        '
        'OptInz1
        '
        Me.OptInz1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptInz1.Location = New System.Drawing.Point(27, 52)
        Me.OptInz1.Name = "OptInz1"
        Me.OptInz1.Size = New System.Drawing.Size(215, 17)
        Me.OptInz1.TabIndex = 1
        Me.OptInz1.TabStop = True
        Me.OptInz1.Text = "Licentiehouder"
        Me.OptInz1.UseVisualStyleBackColor = True
        '
        'OptInz0
        '
        Me.OptInz0.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptInz0.Location = New System.Drawing.Point(27, 29)
        Me.OptInz0.Name = "OptInz0"
        Me.OptInz0.Size = New System.Drawing.Size(215, 17)
        Me.OptInz0.TabIndex = 0
        Me.OptInz0.TabStop = True
        Me.OptInz0.Text = "Werkgever (belastingplichtige)"
        Me.OptInz0.UseVisualStyleBackColor = True
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.txtVolgnr)
        Me.Frame2.Controls.Add(Me.lblVolgnr)
        Me.Frame2.Controls.Add(Me.txtTelnr)
        Me.Frame2.Controls.Add(Me.txtContPers)
        Me.Frame2.Controls.Add(Me.lblTelnr)
        Me.Frame2.Controls.Add(Me.lblContPers)
        Me.Frame2.Controls.Add(Me.txtWgAansluitnr)
        Me.Frame2.Controls.Add(Me.txtUpaRelatienr)
        Me.Frame2.Controls.Add(Me.lblWgAanslNr)
        Me.Frame2.Controls.Add(Me.lblUpaRelNr)
        Me.Frame2.Location = New System.Drawing.Point(33, 266)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(412, 174)
        Me.Frame2.TabIndex = 96
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Gegevens"
        '
        'txtVolgnr
        '
        Me.txtVolgnr.Location = New System.Drawing.Point(346, 137)
        Me.txtVolgnr.MaxLength = 10
        Me.txtVolgnr.Name = "txtVolgnr"
        Me.txtVolgnr.Size = New System.Drawing.Size(46, 20)
        Me.txtVolgnr.TabIndex = 13
        Me.txtVolgnr.Visible = False
        '
        'lblVolgnr
        '
        Me.lblVolgnr.AutoSize = True
        Me.lblVolgnr.Location = New System.Drawing.Point(25, 140)
        Me.lblVolgnr.Name = "lblVolgnr"
        Me.lblVolgnr.Size = New System.Drawing.Size(209, 13)
        Me.lblVolgnr.TabIndex = 12
        Me.lblVolgnr.Text = "Volgnummer bericht (liever niet aanpassen)"
        '
        'txtTelnr
        '
        Me.txtTelnr.Location = New System.Drawing.Point(222, 111)
        Me.txtTelnr.MaxLength = 10
        Me.txtTelnr.Name = "txtTelnr"
        Me.txtTelnr.Size = New System.Drawing.Size(170, 20)
        Me.txtTelnr.TabIndex = 11
        Me.txtTelnr.Visible = False
        '
        'txtContPers
        '
        Me.txtContPers.Location = New System.Drawing.Point(222, 85)
        Me.txtContPers.Name = "txtContPers"
        Me.txtContPers.Size = New System.Drawing.Size(170, 20)
        Me.txtContPers.TabIndex = 10
        Me.txtContPers.Visible = False
        '
        'lblTelnr
        '
        Me.lblTelnr.AutoSize = True
        Me.lblTelnr.Location = New System.Drawing.Point(24, 114)
        Me.lblTelnr.Name = "lblTelnr"
        Me.lblTelnr.Size = New System.Drawing.Size(163, 13)
        Me.lblTelnr.TabIndex = 9
        Me.lblTelnr.Text = "Telefoonnummer contactpersoon"
        Me.lblTelnr.Visible = False
        '
        'lblContPers
        '
        Me.lblContPers.AutoSize = True
        Me.lblContPers.Location = New System.Drawing.Point(24, 88)
        Me.lblContPers.Name = "lblContPers"
        Me.lblContPers.Size = New System.Drawing.Size(112, 13)
        Me.lblContPers.TabIndex = 8
        Me.lblContPers.Text = "Naam contactpersoon"
        Me.lblContPers.Visible = False
        '
        'txtWgAansluitnr
        '
        Me.txtWgAansluitnr.Location = New System.Drawing.Point(222, 57)
        Me.txtWgAansluitnr.MaxLength = 16
        Me.txtWgAansluitnr.Name = "txtWgAansluitnr"
        Me.txtWgAansluitnr.Size = New System.Drawing.Size(170, 20)
        Me.txtWgAansluitnr.TabIndex = 7
        '
        'txtUpaRelatienr
        '
        Me.txtUpaRelatienr.Location = New System.Drawing.Point(222, 31)
        Me.txtUpaRelatienr.MaxLength = 9
        Me.txtUpaRelatienr.Name = "txtUpaRelatienr"
        Me.txtUpaRelatienr.Size = New System.Drawing.Size(170, 20)
        Me.txtUpaRelatienr.TabIndex = 4
        '
        'lblWgAanslNr
        '
        Me.lblWgAanslNr.AutoSize = True
        Me.lblWgAanslNr.Location = New System.Drawing.Point(24, 60)
        Me.lblWgAanslNr.Name = "lblWgAanslNr"
        Me.lblWgAanslNr.Size = New System.Drawing.Size(137, 13)
        Me.lblWgAanslNr.TabIndex = 3
        Me.lblWgAanslNr.Text = "Aansluitnummer Werkgever"
        '
        'lblUpaRelNr
        '
        Me.lblUpaRelNr.AutoSize = True
        Me.lblUpaRelNr.Location = New System.Drawing.Point(24, 34)
        Me.lblUpaRelNr.Name = "lblUpaRelNr"
        Me.lblUpaRelNr.Size = New System.Drawing.Size(106, 13)
        Me.lblUpaRelNr.TabIndex = 0
        Me.lblUpaRelNr.Text = "PFZW relatienummer"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(513, 251)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(95, 23)
        Me.Button1.TabIndex = 97
        Me.Button1.Text = "&Terug"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'MebLBnrOud
        '
        Me.MebLBnrOud.Location = New System.Drawing.Point(452, 334)
        Me.MebLBnrOud.Mask = "####.##.###.L.##"
        Me.MebLBnrOud.Name = "MebLBnrOud"
        Me.MebLBnrOud.Size = New System.Drawing.Size(170, 20)
        Me.MebLBnrOud.TabIndex = 98
        Me.MebLBnrOud.Visible = False
        '
        'chkViaLis
        '
        Me.chkViaLis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkViaLis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkViaLis.Location = New System.Drawing.Point(36, 228)
        Me.chkViaLis.Name = "chkViaLis"
        Me.chkViaLis.Size = New System.Drawing.Size(158, 23)
        Me.chkViaLis.TabIndex = 99
        Me.chkViaLis.Text = "Inzending gaat via LIS"
        Me.chkViaLis.UseVisualStyleBackColor = True
        Me.chkViaLis.Visible = False
        '
        'lblAGHLis
        '
        Me.lblAGHLis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAGHLis.Location = New System.Drawing.Point(222, 225)
        Me.lblAGHLis.Name = "lblAGHLis"
        Me.lblAGHLis.Size = New System.Drawing.Size(266, 46)
        Me.lblAGHLis.TabIndex = 100
        Me.lblAGHLis.Text = "Zorg er voor dat deze werkgever bij AGH is aangemeld onder ons nummer PXXXXXXXX. " & _
    "Mail adres is upa@agh.nl"
        Me.lblAGHLis.Visible = False
        '
        'BuddyInzender
        '
        Me.BuddyInzender.Name = "BuddyInzender"
        Me.BuddyInzender.Visible = False
        '
        'Frm4Afzender
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(631, 462)
        Me.Controls.Add(Me.BuddyInzender)
        Me.Controls.Add(Me.lblAGHLis)
        Me.Controls.Add(Me.chkViaLis)
        Me.Controls.Add(Me.MebLBnrOud)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmdX)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm4Afzender"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inzender"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdX As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents OptInz1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptInz0 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUpaRelatienr As System.Windows.Forms.TextBox
    Friend WithEvents lblWgAanslNr As System.Windows.Forms.Label
    Friend WithEvents lblUpaRelNr As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MebLBnrOud As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtWgAansluitnr As System.Windows.Forms.TextBox
    Friend WithEvents txtTelnr As System.Windows.Forms.TextBox
    Friend WithEvents txtContPers As System.Windows.Forms.TextBox
    Friend WithEvents lblTelnr As System.Windows.Forms.Label
    Friend WithEvents lblContPers As System.Windows.Forms.Label
    Friend WithEvents txtVolgnr As System.Windows.Forms.TextBox
    Friend WithEvents lblVolgnr As System.Windows.Forms.Label
    Friend WithEvents chkViaLis As System.Windows.Forms.CheckBox
    Friend WithEvents lblAGHLis As System.Windows.Forms.Label
    Friend WithEvents BuddyInzender As System.Windows.Forms.Label
End Class
