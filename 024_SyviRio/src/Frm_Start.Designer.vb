<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Start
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Start))
        Me.lbl_Kop = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TsL_Versie = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_Einde = New System.Windows.Forms.Button()
        Me.btn_LIS = New System.Windows.Forms.Button()
        Me.btn_Versleutel = New System.Windows.Forms.Button()
        Me.btn_Ontsleutel = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btn_C1Zip = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Kop
        '
        Me.lbl_Kop.BackColor = System.Drawing.Color.White
        Me.lbl_Kop.ForeColor = System.Drawing.Color.Black
        Me.lbl_Kop.Location = New System.Drawing.Point(26, 14)
        Me.lbl_Kop.Name = "lbl_Kop"
        Me.lbl_Kop.Size = New System.Drawing.Size(258, 96)
        Me.lbl_Kop.TabIndex = 9
        Me.lbl_Kop.Text = "Tekst in formload"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsL_Versie})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 383)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(417, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TsL_Versie
        '
        Me.TsL_Versie.Name = "TsL_Versie"
        Me.TsL_Versie.Size = New System.Drawing.Size(36, 17)
        Me.TsL_Versie.Text = "Versie"
        '
        'btn_Einde
        '
        Me.btn_Einde.Location = New System.Drawing.Point(302, 345)
        Me.btn_Einde.Name = "btn_Einde"
        Me.btn_Einde.Size = New System.Drawing.Size(103, 30)
        Me.btn_Einde.TabIndex = 4
        Me.btn_Einde.Text = "Einde"
        Me.btn_Einde.UseVisualStyleBackColor = True
        '
        'btn_LIS
        '
        Me.btn_LIS.Location = New System.Drawing.Point(12, 145)
        Me.btn_LIS.Name = "btn_LIS"
        Me.btn_LIS.Size = New System.Drawing.Size(393, 30)
        Me.btn_LIS.TabIndex = 0
        Me.btn_LIS.Text = "Versleutelen loon- en/of pensioenaangiften voor LIS"
        Me.btn_LIS.UseVisualStyleBackColor = True
        '
        'btn_Versleutel
        '
        Me.btn_Versleutel.Location = New System.Drawing.Point(12, 227)
        Me.btn_Versleutel.Name = "btn_Versleutel"
        Me.btn_Versleutel.Size = New System.Drawing.Size(393, 40)
        Me.btn_Versleutel.TabIndex = 2
        Me.btn_Versleutel.Text = "Versleutelen bestanden voor derden (ontvanger heeft SyviRio nodig)"
        Me.btn_Versleutel.UseVisualStyleBackColor = True
        '
        'btn_Ontsleutel
        '
        Me.btn_Ontsleutel.Location = New System.Drawing.Point(12, 273)
        Me.btn_Ontsleutel.Name = "btn_Ontsleutel"
        Me.btn_Ontsleutel.Size = New System.Drawing.Size(393, 30)
        Me.btn_Ontsleutel.TabIndex = 3
        Me.btn_Ontsleutel.Text = "Ontsleutelen bestanden (u weet het wachtwoord)"
        Me.btn_Ontsleutel.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = My.Resources.Resources.SyviRioRobKlei
        Me.PictureBox2.Location = New System.Drawing.Point(302, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(103, 100)
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(0, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(421, 127)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'btn_C1Zip
        '
        Me.btn_C1Zip.Location = New System.Drawing.Point(12, 181)
        Me.btn_C1Zip.Name = "btn_C1Zip"
        Me.btn_C1Zip.Size = New System.Drawing.Size(393, 40)
        Me.btn_C1Zip.TabIndex = 1
        Me.btn_C1Zip.Text = "Een hele map versleutelen en zippen met wachtwoord (ontvanger kan met elk program" & _
    "ma uitpakken)"
        Me.btn_C1Zip.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(302, 309)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(103, 30)
        Me.btnUpdate.TabIndex = 12
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'Frm_Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 405)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btn_C1Zip)
        Me.Controls.Add(Me.btn_Ontsleutel)
        Me.Controls.Add(Me.btn_Versleutel)
        Me.Controls.Add(Me.btn_LIS)
        Me.Controls.Add(Me.btn_Einde)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lbl_Kop)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Start"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SyviRio"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Kop As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TsL_Versie As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Einde As System.Windows.Forms.Button
    Friend WithEvents btn_LIS As System.Windows.Forms.Button
    Friend WithEvents btn_Versleutel As System.Windows.Forms.Button
    Friend WithEvents btn_Ontsleutel As System.Windows.Forms.Button
    Friend WithEvents btn_C1Zip As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
End Class
