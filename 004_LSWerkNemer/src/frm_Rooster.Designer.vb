<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Rooster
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rooster))
        Me.lbl_UrenPerDag = New System.Windows.Forms.Label()
        Me.lbl_Maandag = New System.Windows.Forms.Label()
        Me.lgs_UrenMaandag = New SelnoDor.SelnoDorNumberBox()
        Me.lgs_UrenDinsdag = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_Dinsdag = New System.Windows.Forms.Label()
        Me.lgs_UrenWoensdag = New SelnoDor.SelnoDorNumberBox()
        Me.lbl_Woensdag = New System.Windows.Forms.Label()
        Me.lgs_UrenDonderdag = New SelnoDor.SelnoDorNumberBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lgs_UrenVrijdag = New SelnoDor.SelnoDorNumberBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lgs_UrenZaterdag = New SelnoDor.SelnoDorNumberBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lgs_UrenZondag = New SelnoDor.SelnoDorNumberBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lgs_UrenPerWeek = New SelnoDor.SelnoDorNumberBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lgs_DagenPerWeek = New SelnoDor.SelnoDorNumberBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.lbl_LetOp1 = New System.Windows.Forms.Label()
        Me.lbl_LetOp2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_UrenPerDag
        '
        Me.lbl_UrenPerDag.AutoSize = True
        Me.lbl_UrenPerDag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UrenPerDag.Location = New System.Drawing.Point(113, 29)
        Me.lbl_UrenPerDag.Name = "lbl_UrenPerDag"
        Me.lbl_UrenPerDag.Size = New System.Drawing.Size(81, 13)
        Me.lbl_UrenPerDag.TabIndex = 0
        Me.lbl_UrenPerDag.Text = "Uren per dag"
        '
        'lbl_Maandag
        '
        Me.lbl_Maandag.AutoSize = True
        Me.lbl_Maandag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Maandag.Location = New System.Drawing.Point(29, 60)
        Me.lbl_Maandag.Name = "lbl_Maandag"
        Me.lbl_Maandag.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Maandag.TabIndex = 1
        Me.lbl_Maandag.Text = "Maandag"
        '
        'lgs_UrenMaandag
        '
        Me.lgs_UrenMaandag.AantalDecimalen = 2
        Me.lgs_UrenMaandag.AllowMinSign = False
        Me.lgs_UrenMaandag.AutoFill = False
        Me.lgs_UrenMaandag.Currency = False
        Me.lgs_UrenMaandag.Location = New System.Drawing.Point(134, 57)
        Me.lgs_UrenMaandag.MaxLength = 5
        Me.lgs_UrenMaandag.Name = "lgs_UrenMaandag"
        Me.lgs_UrenMaandag.Percentage = False
        Me.lgs_UrenMaandag.SelectAllOnFocus = True
        Me.lgs_UrenMaandag.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenMaandag.TabIndex = 2
        Me.lgs_UrenMaandag.Text = "0.00"
        Me.lgs_UrenMaandag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenMaandag.VerplichtNegatief = False
        '
        'lgs_UrenDinsdag
        '
        Me.lgs_UrenDinsdag.AantalDecimalen = 2
        Me.lgs_UrenDinsdag.AllowMinSign = False
        Me.lgs_UrenDinsdag.AutoFill = False
        Me.lgs_UrenDinsdag.Currency = False
        Me.lgs_UrenDinsdag.Location = New System.Drawing.Point(134, 83)
        Me.lgs_UrenDinsdag.MaxLength = 5
        Me.lgs_UrenDinsdag.Name = "lgs_UrenDinsdag"
        Me.lgs_UrenDinsdag.Percentage = False
        Me.lgs_UrenDinsdag.SelectAllOnFocus = True
        Me.lgs_UrenDinsdag.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenDinsdag.TabIndex = 4
        Me.lgs_UrenDinsdag.Text = "0.00"
        Me.lgs_UrenDinsdag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenDinsdag.VerplichtNegatief = False
        '
        'lbl_Dinsdag
        '
        Me.lbl_Dinsdag.AutoSize = True
        Me.lbl_Dinsdag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dinsdag.Location = New System.Drawing.Point(29, 86)
        Me.lbl_Dinsdag.Name = "lbl_Dinsdag"
        Me.lbl_Dinsdag.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Dinsdag.TabIndex = 3
        Me.lbl_Dinsdag.Text = "Dinsdag"
        '
        'lgs_UrenWoensdag
        '
        Me.lgs_UrenWoensdag.AantalDecimalen = 2
        Me.lgs_UrenWoensdag.AllowMinSign = False
        Me.lgs_UrenWoensdag.AutoFill = False
        Me.lgs_UrenWoensdag.Currency = False
        Me.lgs_UrenWoensdag.Location = New System.Drawing.Point(134, 109)
        Me.lgs_UrenWoensdag.MaxLength = 5
        Me.lgs_UrenWoensdag.Name = "lgs_UrenWoensdag"
        Me.lgs_UrenWoensdag.Percentage = False
        Me.lgs_UrenWoensdag.SelectAllOnFocus = True
        Me.lgs_UrenWoensdag.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenWoensdag.TabIndex = 6
        Me.lgs_UrenWoensdag.Text = "0.00"
        Me.lgs_UrenWoensdag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenWoensdag.VerplichtNegatief = False
        '
        'lbl_Woensdag
        '
        Me.lbl_Woensdag.AutoSize = True
        Me.lbl_Woensdag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Woensdag.Location = New System.Drawing.Point(29, 112)
        Me.lbl_Woensdag.Name = "lbl_Woensdag"
        Me.lbl_Woensdag.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Woensdag.TabIndex = 5
        Me.lbl_Woensdag.Text = "Woensdag"
        '
        'lgs_UrenDonderdag
        '
        Me.lgs_UrenDonderdag.AantalDecimalen = 2
        Me.lgs_UrenDonderdag.AllowMinSign = False
        Me.lgs_UrenDonderdag.AutoFill = False
        Me.lgs_UrenDonderdag.Currency = False
        Me.lgs_UrenDonderdag.Location = New System.Drawing.Point(134, 135)
        Me.lgs_UrenDonderdag.MaxLength = 5
        Me.lgs_UrenDonderdag.Name = "lgs_UrenDonderdag"
        Me.lgs_UrenDonderdag.Percentage = False
        Me.lgs_UrenDonderdag.SelectAllOnFocus = True
        Me.lgs_UrenDonderdag.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenDonderdag.TabIndex = 8
        Me.lgs_UrenDonderdag.Text = "0.00"
        Me.lgs_UrenDonderdag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenDonderdag.VerplichtNegatief = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 138)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Donderdag"
        '
        'lgs_UrenVrijdag
        '
        Me.lgs_UrenVrijdag.AantalDecimalen = 2
        Me.lgs_UrenVrijdag.AllowMinSign = False
        Me.lgs_UrenVrijdag.AutoFill = False
        Me.lgs_UrenVrijdag.Currency = False
        Me.lgs_UrenVrijdag.Location = New System.Drawing.Point(134, 161)
        Me.lgs_UrenVrijdag.MaxLength = 5
        Me.lgs_UrenVrijdag.Name = "lgs_UrenVrijdag"
        Me.lgs_UrenVrijdag.Percentage = False
        Me.lgs_UrenVrijdag.SelectAllOnFocus = True
        Me.lgs_UrenVrijdag.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenVrijdag.TabIndex = 10
        Me.lgs_UrenVrijdag.Text = "0.00"
        Me.lgs_UrenVrijdag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenVrijdag.VerplichtNegatief = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(29, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Vrijdag"
        '
        'lgs_UrenZaterdag
        '
        Me.lgs_UrenZaterdag.AantalDecimalen = 2
        Me.lgs_UrenZaterdag.AllowMinSign = False
        Me.lgs_UrenZaterdag.AutoFill = False
        Me.lgs_UrenZaterdag.Currency = False
        Me.lgs_UrenZaterdag.Location = New System.Drawing.Point(134, 187)
        Me.lgs_UrenZaterdag.MaxLength = 5
        Me.lgs_UrenZaterdag.Name = "lgs_UrenZaterdag"
        Me.lgs_UrenZaterdag.Percentage = False
        Me.lgs_UrenZaterdag.SelectAllOnFocus = True
        Me.lgs_UrenZaterdag.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenZaterdag.TabIndex = 12
        Me.lgs_UrenZaterdag.Text = "0.00"
        Me.lgs_UrenZaterdag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenZaterdag.VerplichtNegatief = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(29, 190)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Zaterdag"
        '
        'lgs_UrenZondag
        '
        Me.lgs_UrenZondag.AantalDecimalen = 2
        Me.lgs_UrenZondag.AllowMinSign = False
        Me.lgs_UrenZondag.AutoFill = False
        Me.lgs_UrenZondag.Currency = False
        Me.lgs_UrenZondag.Location = New System.Drawing.Point(134, 213)
        Me.lgs_UrenZondag.MaxLength = 5
        Me.lgs_UrenZondag.Name = "lgs_UrenZondag"
        Me.lgs_UrenZondag.Percentage = False
        Me.lgs_UrenZondag.SelectAllOnFocus = True
        Me.lgs_UrenZondag.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenZondag.TabIndex = 14
        Me.lgs_UrenZondag.Text = "0.00"
        Me.lgs_UrenZondag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenZondag.VerplichtNegatief = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(29, 216)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Zondag"
        '
        'lgs_UrenPerWeek
        '
        Me.lgs_UrenPerWeek.AantalDecimalen = 2
        Me.lgs_UrenPerWeek.AllowMinSign = False
        Me.lgs_UrenPerWeek.AutoFill = False
        Me.lgs_UrenPerWeek.Currency = False
        Me.lgs_UrenPerWeek.Enabled = False
        Me.lgs_UrenPerWeek.Location = New System.Drawing.Point(134, 255)
        Me.lgs_UrenPerWeek.MaxLength = 5
        Me.lgs_UrenPerWeek.Name = "lgs_UrenPerWeek"
        Me.lgs_UrenPerWeek.Percentage = False
        Me.lgs_UrenPerWeek.SelectAllOnFocus = True
        Me.lgs_UrenPerWeek.Size = New System.Drawing.Size(60, 20)
        Me.lgs_UrenPerWeek.TabIndex = 16
        Me.lgs_UrenPerWeek.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_UrenPerWeek.VerplichtNegatief = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(29, 258)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Uren per week"
        '
        'lgs_DagenPerWeek
        '
        Me.lgs_DagenPerWeek.AantalDecimalen = 0
        Me.lgs_DagenPerWeek.AllowMinSign = False
        Me.lgs_DagenPerWeek.AutoFill = False
        Me.lgs_DagenPerWeek.Currency = False
        Me.lgs_DagenPerWeek.Enabled = False
        Me.lgs_DagenPerWeek.Location = New System.Drawing.Point(134, 281)
        Me.lgs_DagenPerWeek.MaxLength = 1
        Me.lgs_DagenPerWeek.Name = "lgs_DagenPerWeek"
        Me.lgs_DagenPerWeek.Percentage = False
        Me.lgs_DagenPerWeek.SelectAllOnFocus = True
        Me.lgs_DagenPerWeek.Size = New System.Drawing.Size(60, 20)
        Me.lgs_DagenPerWeek.TabIndex = 18
        Me.lgs_DagenPerWeek.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lgs_DagenPerWeek.VerplichtNegatief = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 284)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Dagen per week"
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(271, 29)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Einde.TabIndex = 19
        Me.cmd_Einde.Text = "&Terug"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'lbl_LetOp1
        '
        Me.lbl_LetOp1.AutoSize = True
        Me.lbl_LetOp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_LetOp1.Location = New System.Drawing.Point(247, 89)
        Me.lbl_LetOp1.Name = "lbl_LetOp1"
        Me.lbl_LetOp1.Size = New System.Drawing.Size(68, 20)
        Me.lbl_LetOp1.TabIndex = 25
        Me.lbl_LetOp1.Text = "Let Op:"
        '
        'lbl_LetOp2
        '
        Me.lbl_LetOp2.AutoSize = True
        Me.lbl_LetOp2.Location = New System.Drawing.Point(248, 116)
        Me.lbl_LetOp2.Name = "lbl_LetOp2"
        Me.lbl_LetOp2.Size = New System.Drawing.Size(124, 91)
        Me.lbl_LetOp2.TabIndex = 26
        Me.lbl_LetOp2.Text = "Als u een rooster invult " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "dan berekent LogiSal bij " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bereken steeds het" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "werkelijke aantal uren " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "en dagen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gebruik dit alleen bij" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "een uurloner!"
        '
        'frm_Rooster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 324)
        Me.Controls.Add(Me.lbl_LetOp2)
        Me.Controls.Add(Me.lbl_LetOp1)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.lgs_DagenPerWeek)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lgs_UrenPerWeek)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lgs_UrenZondag)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lgs_UrenZaterdag)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lgs_UrenVrijdag)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lgs_UrenDonderdag)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lgs_UrenWoensdag)
        Me.Controls.Add(Me.lbl_Woensdag)
        Me.Controls.Add(Me.lgs_UrenDinsdag)
        Me.Controls.Add(Me.lbl_Dinsdag)
        Me.Controls.Add(Me.lgs_UrenMaandag)
        Me.Controls.Add(Me.lbl_Maandag)
        Me.Controls.Add(Me.lbl_UrenPerDag)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Rooster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rooster"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_UrenPerDag As Label
    Friend WithEvents lbl_Maandag As Label
    Friend WithEvents lgs_UrenMaandag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lgs_UrenDinsdag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_Dinsdag As Label
    Friend WithEvents lgs_UrenWoensdag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents lbl_Woensdag As Label
    Friend WithEvents lgs_UrenDonderdag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lgs_UrenVrijdag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lgs_UrenZaterdag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lgs_UrenZondag As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lgs_UrenPerWeek As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lgs_DagenPerWeek As SelnoDor.SelnoDorNumberBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents lbl_LetOp1 As Label
    Friend WithEvents lbl_LetOp2 As Label
End Class
