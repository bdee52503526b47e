<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmKeuze
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lbl_Werknemer = New System.Windows.Forms.Label()
        Me.lvw_Boekingen = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.cmd_Verwijderen = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lbl_Werknemer
        Me.lbl_Werknemer.AutoSize = True
        Me.lbl_Werknemer.Location = New System.Drawing.Point(12, 12)
        Me.lbl_Werknemer.Name = "lbl_Werknemer"
        'lvw_Boekingen
        Me.lvw_Boekingen.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvw_Boekingen.FullRowSelect = True
        Me.lvw_Boekingen.HideSelection = False
        Me.lvw_Boekingen.Location = New System.Drawing.Point(12, 36)
        Me.lvw_Boekingen.Name = "lvw_Boekingen"
        Me.lvw_Boekingen.Size = New System.Drawing.Size(360, 260)
        Me.lvw_Boekingen.TabIndex = 0
        Me.lvw_Boekingen.View = System.Windows.Forms.View.Details
        Me.ColumnHeader1.Text = "Periode"
        Me.ColumnHeader2.Text = "Periodedatum"
        Me.ColumnHeader2.Width = 120
        Me.ColumnHeader3.Text = "Productiedatum"
        Me.ColumnHeader3.Width = 120
        'cmd_Verwijderen
        Me.cmd_Verwijderen.Location = New System.Drawing.Point(12, 306)
        Me.cmd_Verwijderen.Name = "cmd_Verwijderen"
        Me.cmd_Verwijderen.Size = New System.Drawing.Size(105, 25)
        Me.cmd_Verwijderen.TabIndex = 1
        Me.cmd_Verwijderen.Text = "&Verwijderen"
        'cmd_Terug
        Me.cmd_Terug.Location = New System.Drawing.Point(156, 306)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(105, 25)
        Me.cmd_Terug.TabIndex = 2
        Me.cmd_Terug.Text = "&Terug"
        'cmd_Einde
        Me.cmd_Einde.Location = New System.Drawing.Point(267, 306)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(105, 25)
        Me.cmd_Einde.TabIndex = 3
        Me.cmd_Einde.Text = "&Einde"
        'FrmKeuze
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 343)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Verwijderen)
        Me.Controls.Add(Me.lvw_Boekingen)
        Me.Controls.Add(Me.lbl_Werknemer)
        Me.Name = "FrmKeuze"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Boekingen verwijderen"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lbl_Werknemer As System.Windows.Forms.Label
    Friend WithEvents lvw_Boekingen As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmd_Verwijderen As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
End Class
