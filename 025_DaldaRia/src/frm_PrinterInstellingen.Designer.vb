<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_PrinterInstellingen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PrinterInstellingen))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_FormTitle = New System.Windows.Forms.Label()
        Me.pcb_Logo = New System.Windows.Forms.PictureBox()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.grp_SelecteerPrinter = New System.Windows.Forms.GroupBox()
        Me.lbl_Printer = New System.Windows.Forms.Label()
        Me.cmd_PrinterSelect = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SelecteerPrinter.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lbl_FormTitle)
        Me.Panel1.Location = New System.Drawing.Point(2, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(679, 96)
        Me.Panel1.TabIndex = 30
        '
        'lbl_FormTitle
        '
        Me.lbl_FormTitle.AutoSize = True
        Me.lbl_FormTitle.Location = New System.Drawing.Point(19, 22)
        Me.lbl_FormTitle.Name = "lbl_FormTitle"
        Me.lbl_FormTitle.Size = New System.Drawing.Size(413, 26)
        Me.lbl_FormTitle.TabIndex = 26
        Me.lbl_FormTitle.Text = "Printerkeuze: Klik op Selecteer Printer en selecteer de printer die u standaard g" &
    "ebruikt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "U kunt tijdens het afdrukken altijd een afwijkende keuze maken."
        '
        'pcb_Logo
        '
        Me.pcb_Logo.BackColor = System.Drawing.Color.White
        Me.pcb_Logo.Image = My.Resources.Resources.LogoBoven
        Me.pcb_Logo.Location = New System.Drawing.Point(568, 12)
        Me.pcb_Logo.Name = "pcb_Logo"
        Me.pcb_Logo.Size = New System.Drawing.Size(95, 50)
        Me.pcb_Logo.TabIndex = 27
        Me.pcb_Logo.TabStop = False
        '
        'cmd_Einde
        '
        Me.cmd_Einde.Location = New System.Drawing.Point(568, 146)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(95, 25)
        Me.cmd_Einde.TabIndex = 31
        Me.cmd_Einde.Text = "&Einde"
        Me.cmd_Einde.UseVisualStyleBackColor = True
        '
        'grp_SelecteerPrinter
        '
        Me.grp_SelecteerPrinter.Controls.Add(Me.lbl_Printer)
        Me.grp_SelecteerPrinter.Controls.Add(Me.cmd_PrinterSelect)
        Me.grp_SelecteerPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grp_SelecteerPrinter.Location = New System.Drawing.Point(24, 142)
        Me.grp_SelecteerPrinter.Name = "grp_SelecteerPrinter"
        Me.grp_SelecteerPrinter.Size = New System.Drawing.Size(528, 101)
        Me.grp_SelecteerPrinter.TabIndex = 32
        Me.grp_SelecteerPrinter.TabStop = False
        Me.grp_SelecteerPrinter.Text = "Printer instellingen"
        '
        'lbl_Printer
        '
        Me.lbl_Printer.AutoSize = True
        Me.lbl_Printer.Location = New System.Drawing.Point(29, 72)
        Me.lbl_Printer.Name = "lbl_Printer"
        Me.lbl_Printer.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Printer.TabIndex = 1
        '
        'cmd_PrinterSelect
        '
        Me.cmd_PrinterSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_PrinterSelect.Location = New System.Drawing.Point(36, 32)
        Me.cmd_PrinterSelect.Name = "cmd_PrinterSelect"
        Me.cmd_PrinterSelect.Size = New System.Drawing.Size(105, 23)
        Me.cmd_PrinterSelect.TabIndex = 1
        Me.cmd_PrinterSelect.Text = "Selecteer &Printer"
        Me.cmd_PrinterSelect.UseVisualStyleBackColor = True
        '
        'frm_PrinterInstellingen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 279)
        Me.Controls.Add(Me.pcb_Logo)
        Me.Controls.Add(Me.grp_SelecteerPrinter)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_PrinterInstellingen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Standaard Printer en E-mail"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pcb_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SelecteerPrinter.ResumeLayout(False)
        Me.grp_SelecteerPrinter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents pcb_Logo As PictureBox
    Friend WithEvents lbl_FormTitle As Label
    Friend WithEvents cmd_Einde As Button
    Friend WithEvents grp_SelecteerPrinter As GroupBox
    Friend WithEvents cmd_PrinterSelect As Button
    Friend WithEvents lbl_Printer As Label
End Class
