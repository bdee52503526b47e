<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_VPAard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_VPAard))
        Me.grb_AardMelding = New System.Windows.Forms.GroupBox()
        Me.rdb_Overlijden = New System.Windows.Forms.RadioButton()
        Me.rdb_InDienstTredingOverlijden = New System.Windows.Forms.RadioButton()
        Me.rdb_InenUitDienstTreding = New System.Windows.Forms.RadioButton()
        Me.rdb_Avu = New System.Windows.Forms.RadioButton()
        Me.rdb_AbcKaart = New System.Windows.Forms.RadioButton()
        Me.rdb_Nvt = New System.Windows.Forms.RadioButton()
        Me.rdb_UitDienstTreding = New System.Windows.Forms.RadioButton()
        Me.rdb_Wijziging = New System.Windows.Forms.RadioButton()
        Me.rdb_IndienstTreding = New System.Windows.Forms.RadioButton()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.grb_AardMelding.SuspendLayout()
        Me.SuspendLayout()
        '
        'grb_AardMelding
        '
        Me.grb_AardMelding.Controls.Add(Me.rdb_Overlijden)
        Me.grb_AardMelding.Controls.Add(Me.rdb_InDienstTredingOverlijden)
        Me.grb_AardMelding.Controls.Add(Me.rdb_InenUitDienstTreding)
        Me.grb_AardMelding.Controls.Add(Me.rdb_Avu)
        Me.grb_AardMelding.Controls.Add(Me.rdb_AbcKaart)
        Me.grb_AardMelding.Controls.Add(Me.rdb_Nvt)
        Me.grb_AardMelding.Controls.Add(Me.rdb_UitDienstTreding)
        Me.grb_AardMelding.Controls.Add(Me.rdb_Wijziging)
        Me.grb_AardMelding.Controls.Add(Me.rdb_IndienstTreding)
        Me.grb_AardMelding.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grb_AardMelding.Location = New System.Drawing.Point(27, 20)
        Me.grb_AardMelding.Name = "grb_AardMelding"
        Me.grb_AardMelding.Size = New System.Drawing.Size(329, 253)
        Me.grb_AardMelding.TabIndex = 0
        Me.grb_AardMelding.TabStop = False
        Me.grb_AardMelding.Text = "Kies hieronder de aard van de melding"
        '
        'rdb_Overlijden
        '
        Me.rdb_Overlijden.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Overlijden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Overlijden.Location = New System.Drawing.Point(18, 99)
        Me.rdb_Overlijden.Name = "rdb_Overlijden"
        Me.rdb_Overlijden.Size = New System.Drawing.Size(255, 17)
        Me.rdb_Overlijden.TabIndex = 8
        Me.rdb_Overlijden.TabStop = True
        Me.rdb_Overlijden.Text = "Overlijden"
        Me.rdb_Overlijden.UseVisualStyleBackColor = True
        '
        'rdb_InDienstTredingOverlijden
        '
        Me.rdb_InDienstTredingOverlijden.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_InDienstTredingOverlijden.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_InDienstTredingOverlijden.Location = New System.Drawing.Point(18, 214)
        Me.rdb_InDienstTredingOverlijden.Name = "rdb_InDienstTredingOverlijden"
        Me.rdb_InDienstTredingOverlijden.Size = New System.Drawing.Size(255, 17)
        Me.rdb_InDienstTredingOverlijden.TabIndex = 7
        Me.rdb_InDienstTredingOverlijden.TabStop = True
        Me.rdb_InDienstTredingOverlijden.Text = "Indiensttreding en overlijden"
        Me.rdb_InDienstTredingOverlijden.UseVisualStyleBackColor = True
        '
        'rdb_InenUitDienstTreding
        '
        Me.rdb_InenUitDienstTreding.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_InenUitDienstTreding.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_InenUitDienstTreding.Location = New System.Drawing.Point(18, 191)
        Me.rdb_InenUitDienstTreding.Name = "rdb_InenUitDienstTreding"
        Me.rdb_InenUitDienstTreding.Size = New System.Drawing.Size(255, 17)
        Me.rdb_InenUitDienstTreding.TabIndex = 6
        Me.rdb_InenUitDienstTreding.TabStop = True
        Me.rdb_InenUitDienstTreding.Text = "In- en uitdiensttreding"
        Me.rdb_InenUitDienstTreding.UseVisualStyleBackColor = True
        '
        'rdb_Avu
        '
        Me.rdb_Avu.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Avu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Avu.Location = New System.Drawing.Point(18, 168)
        Me.rdb_Avu.Name = "rdb_Avu"
        Me.rdb_Avu.Size = New System.Drawing.Size(255, 17)
        Me.rdb_Avu.TabIndex = 5
        Me.rdb_Avu.TabStop = True
        Me.rdb_Avu.Text = "Aanlevering voor uitzendbureau's (AVU)"
        Me.rdb_Avu.UseVisualStyleBackColor = True
        '
        'rdb_AbcKaart
        '
        Me.rdb_AbcKaart.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_AbcKaart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_AbcKaart.Location = New System.Drawing.Point(18, 145)
        Me.rdb_AbcKaart.Name = "rdb_AbcKaart"
        Me.rdb_AbcKaart.Size = New System.Drawing.Size(255, 17)
        Me.rdb_AbcKaart.TabIndex = 4
        Me.rdb_AbcKaart.TabStop = True
        Me.rdb_AbcKaart.Text = "Alleen verzekeringsverklaring (ABC-kaart)"
        Me.rdb_AbcKaart.UseVisualStyleBackColor = True
        '
        'rdb_Nvt
        '
        Me.rdb_Nvt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Nvt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Nvt.Location = New System.Drawing.Point(18, 122)
        Me.rdb_Nvt.Name = "rdb_Nvt"
        Me.rdb_Nvt.Size = New System.Drawing.Size(255, 17)
        Me.rdb_Nvt.TabIndex = 3
        Me.rdb_Nvt.TabStop = True
        Me.rdb_Nvt.Text = "N.v.t."
        Me.rdb_Nvt.UseVisualStyleBackColor = True
        '
        'rdb_UitDienstTreding
        '
        Me.rdb_UitDienstTreding.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_UitDienstTreding.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_UitDienstTreding.Location = New System.Drawing.Point(18, 76)
        Me.rdb_UitDienstTreding.Name = "rdb_UitDienstTreding"
        Me.rdb_UitDienstTreding.Size = New System.Drawing.Size(255, 17)
        Me.rdb_UitDienstTreding.TabIndex = 2
        Me.rdb_UitDienstTreding.TabStop = True
        Me.rdb_UitDienstTreding.Text = "Uitdiensttreding"
        Me.rdb_UitDienstTreding.UseVisualStyleBackColor = True
        '
        'rdb_Wijziging
        '
        Me.rdb_Wijziging.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_Wijziging.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_Wijziging.Location = New System.Drawing.Point(18, 53)
        Me.rdb_Wijziging.Name = "rdb_Wijziging"
        Me.rdb_Wijziging.Size = New System.Drawing.Size(255, 17)
        Me.rdb_Wijziging.TabIndex = 1
        Me.rdb_Wijziging.TabStop = True
        Me.rdb_Wijziging.Text = "Wijziging"
        Me.rdb_Wijziging.UseVisualStyleBackColor = True
        '
        'rdb_IndienstTreding
        '
        Me.rdb_IndienstTreding.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rdb_IndienstTreding.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdb_IndienstTreding.Location = New System.Drawing.Point(18, 30)
        Me.rdb_IndienstTreding.Name = "rdb_IndienstTreding"
        Me.rdb_IndienstTreding.Size = New System.Drawing.Size(255, 17)
        Me.rdb_IndienstTreding.TabIndex = 0
        Me.rdb_IndienstTreding.TabStop = True
        Me.rdb_IndienstTreding.Text = "Indiensttreding"
        Me.rdb_IndienstTreding.UseVisualStyleBackColor = True
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(45, 290)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(95, 23)
        Me.cmd_Ok.TabIndex = 1
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'frm_VPAard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(368, 335)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.grb_AardMelding)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_VPAard"
        Me.Text = "Aard melding"
        Me.grb_AardMelding.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grb_AardMelding As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_InDienstTredingOverlijden As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_InenUitDienstTreding As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Avu As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_AbcKaart As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Nvt As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_UitDienstTreding As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Wijziging As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_IndienstTreding As System.Windows.Forms.RadioButton
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents rdb_Overlijden As System.Windows.Forms.RadioButton
End Class
