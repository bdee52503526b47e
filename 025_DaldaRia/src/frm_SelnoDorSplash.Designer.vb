<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_SelnoDorSplash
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.pcb_Splash = New System.Windows.Forms.PictureBox()
        CType(Me.pcb_Splash, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pcb_Splash
        '
        Me.pcb_Splash.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pcb_Splash.Image = Global.DaldaRia.My.Resources.Resources.LogiSal_splash24
        Me.pcb_Splash.Name = "pcb_Splash"
        Me.pcb_Splash.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pcb_Splash.TabIndex = 0
        Me.pcb_Splash.TabStop = False
        '
        'frm_SelnoDorSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(480, 300)
        Me.Controls.Add(Me.pcb_Splash)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_SelnoDorSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pcb_Splash, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pcb_Splash As PictureBox
End Class
