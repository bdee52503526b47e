<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Crypt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Crypt))
        Me.btn_Bestand = New System.Windows.Forms.Button()
        Me.btn_Einde = New System.Windows.Forms.Button()
        Me.Ofd = New System.Windows.Forms.OpenFileDialog()
        Me.lbl_Bestand = New System.Windows.Forms.Label()
        Me.lbl_Kop = New System.Windows.Forms.Label()
        Me.btn_Crypt = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TsL_Versie = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_Map = New System.Windows.Forms.Button()
        Me.FolderBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.LL = New System.Windows.Forms.ListBox()
        Me.chkExtensie = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Bestand
        '
        Me.btn_Bestand.Location = New System.Drawing.Point(685, 145)
        Me.btn_Bestand.Name = "btn_Bestand"
        Me.btn_Bestand.Size = New System.Drawing.Size(103, 30)
        Me.btn_Bestand.TabIndex = 0
        Me.btn_Bestand.Text = "Bestand"
        Me.btn_Bestand.UseVisualStyleBackColor = True
        '
        'btn_Einde
        '
        Me.btn_Einde.Location = New System.Drawing.Point(685, 264)
        Me.btn_Einde.Name = "btn_Einde"
        Me.btn_Einde.Size = New System.Drawing.Size(103, 30)
        Me.btn_Einde.TabIndex = 3
        Me.btn_Einde.Text = "Einde"
        Me.btn_Einde.UseVisualStyleBackColor = True
        '
        'Ofd
        '
        Me.Ofd.FileName = "OpenFileDialog1"
        '
        'lbl_Bestand
        '
        Me.lbl_Bestand.AutoSize = True
        Me.lbl_Bestand.Location = New System.Drawing.Point(26, 145)
        Me.lbl_Bestand.Name = "lbl_Bestand"
        Me.lbl_Bestand.Size = New System.Drawing.Size(76, 13)
        Me.lbl_Bestand.TabIndex = 2
        Me.lbl_Bestand.Text = "bestandsnaam"
        '
        'lbl_Kop
        '
        Me.lbl_Kop.BackColor = System.Drawing.Color.White
        Me.lbl_Kop.ForeColor = System.Drawing.Color.Black
        Me.lbl_Kop.Location = New System.Drawing.Point(26, 15)
        Me.lbl_Kop.Name = "lbl_Kop"
        Me.lbl_Kop.Size = New System.Drawing.Size(629, 96)
        Me.lbl_Kop.TabIndex = 4
        Me.lbl_Kop.Text = "Tekst in formload"
        '
        'btn_Crypt
        '
        Me.btn_Crypt.Location = New System.Drawing.Point(685, 228)
        Me.btn_Crypt.Name = "btn_Crypt"
        Me.btn_Crypt.Size = New System.Drawing.Size(103, 30)
        Me.btn_Crypt.TabIndex = 2
        Me.btn_Crypt.Text = "Versleutel"
        Me.btn_Crypt.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsL_Versie})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 434)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(800, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TsL_Versie
        '
        Me.TsL_Versie.Name = "TsL_Versie"
        Me.TsL_Versie.Size = New System.Drawing.Size(36, 17)
        Me.TsL_Versie.Text = "Versie"
        '
        'btn_Map
        '
        Me.btn_Map.Location = New System.Drawing.Point(685, 181)
        Me.btn_Map.Name = "btn_Map"
        Me.btn_Map.Size = New System.Drawing.Size(103, 30)
        Me.btn_Map.TabIndex = 1
        Me.btn_Map.Text = "Map"
        Me.btn_Map.UseVisualStyleBackColor = True
        '
        'LL
        '
        Me.LL.FormattingEnabled = True
        Me.LL.Location = New System.Drawing.Point(29, 170)
        Me.LL.Name = "LL"
        Me.LL.Size = New System.Drawing.Size(609, 238)
        Me.LL.TabIndex = 9
        Me.LL.Visible = False
        '
        'chkExtensie
        '
        Me.chkExtensie.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkExtensie.Location = New System.Drawing.Point(685, 388)
        Me.chkExtensie.Name = "chkExtensie"
        Me.chkExtensie.Size = New System.Drawing.Size(102, 19)
        Me.chkExtensie.TabIndex = 4
        Me.chkExtensie.Text = "Alleen XML"
        Me.chkExtensie.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = My.Resources.Resources.SyviRioRobKlei
        Me.PictureBox2.Location = New System.Drawing.Point(685, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(103, 100)
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(0, -2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(800, 127)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'frm_Crypt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 456)
        Me.Controls.Add(Me.chkExtensie)
        Me.Controls.Add(Me.LL)
        Me.Controls.Add(Me.btn_Map)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btn_Crypt)
        Me.Controls.Add(Me.lbl_Kop)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lbl_Bestand)
        Me.Controls.Add(Me.btn_Einde)
        Me.Controls.Add(Me.btn_Bestand)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Crypt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SyviRio"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Bestand As System.Windows.Forms.Button
    Friend WithEvents btn_Einde As System.Windows.Forms.Button
    Friend WithEvents Ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbl_Bestand As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Kop As System.Windows.Forms.Label
    Friend WithEvents btn_Crypt As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TsL_Versie As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Map As System.Windows.Forms.Button
    Friend WithEvents FolderBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LL As System.Windows.Forms.ListBox
    Friend WithEvents chkExtensie As System.Windows.Forms.CheckBox

End Class
