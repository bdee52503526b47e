<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReservering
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReservering))
        Me.FG4 = New System.Windows.Forms.DataGridView()
        Me.Nr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Omschrijving = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Eenheid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Opbouw = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Loonkode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Uitkering = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MnuReserveringen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VrijvaluitkeringInvoerenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleReserveringenUitkerenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnuleerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblVrijval = New System.Windows.Forms.Label()
        Me.ChkVVAA = New System.Windows.Forms.CheckBox()
        Me.GVrijval = New SelnoDor.SelnoDorNumberBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdUitv = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.LblXP = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.FG4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MnuReserveringen.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FG4
        '
        Me.FG4.AllowUserToAddRows = False
        Me.FG4.AllowUserToDeleteRows = False
        Me.FG4.AllowUserToResizeRows = False
        Me.FG4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FG4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nr, Me.Omschrijving, Me.Eenheid, Me.Opbouw, Me.Loonkode, Me.Uitkering})
        Me.FG4.Location = New System.Drawing.Point(17, 175)
        Me.FG4.MultiSelect = False
        Me.FG4.Name = "FG4"
        Me.FG4.ReadOnly = True
        Me.FG4.RowHeadersVisible = False
        Me.FG4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FG4.Size = New System.Drawing.Size(452, 226)
        Me.FG4.TabIndex = 19
        '
        'Nr
        '
        Me.Nr.HeaderText = "Nr"
        Me.Nr.Name = "Nr"
        Me.Nr.ReadOnly = True
        Me.Nr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nr.Width = 30
        '
        'Omschrijving
        '
        Me.Omschrijving.HeaderText = "Omschrijving"
        Me.Omschrijving.Name = "Omschrijving"
        Me.Omschrijving.ReadOnly = True
        Me.Omschrijving.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Omschrijving.Width = 130
        '
        'Eenheid
        '
        Me.Eenheid.HeaderText = "Eenheid"
        Me.Eenheid.Name = "Eenheid"
        Me.Eenheid.ReadOnly = True
        Me.Eenheid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Eenheid.Width = 70
        '
        'Opbouw
        '
        Me.Opbouw.HeaderText = "Opbouw"
        Me.Opbouw.Name = "Opbouw"
        Me.Opbouw.ReadOnly = True
        Me.Opbouw.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Opbouw.Width = 70
        '
        'Loonkode
        '
        Me.Loonkode.HeaderText = "Loonkode"
        Me.Loonkode.Name = "Loonkode"
        Me.Loonkode.ReadOnly = True
        Me.Loonkode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Loonkode.Width = 70
        '
        'Uitkering
        '
        Me.Uitkering.HeaderText = "Uitkering"
        Me.Uitkering.Name = "Uitkering"
        Me.Uitkering.ReadOnly = True
        Me.Uitkering.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Uitkering.Width = 70
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 155)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Reserveringen:"
        '
        'MnuReserveringen
        '
        Me.MnuReserveringen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VrijvaluitkeringInvoerenToolStripMenuItem, Me.DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem, Me.AlleReserveringenUitkerenToolStripMenuItem, Me.AnnuleerToolStripMenuItem})
        Me.MnuReserveringen.Name = "ContextMenuStrip1"
        Me.MnuReserveringen.Size = New System.Drawing.Size(398, 92)
        '
        'VrijvaluitkeringInvoerenToolStripMenuItem
        '
        Me.VrijvaluitkeringInvoerenToolStripMenuItem.Name = "VrijvaluitkeringInvoerenToolStripMenuItem"
        Me.VrijvaluitkeringInvoerenToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.VrijvaluitkeringInvoerenToolStripMenuItem.Text = "Vrijval (uitkering) invoeren"
        '
        'DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem
        '
        Me.DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem.Name = "DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem"
        Me.DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem.Text = "De hele reservering uitkeren (inclusief de opbouw van deze periode"
        '
        'AlleReserveringenUitkerenToolStripMenuItem
        '
        Me.AlleReserveringenUitkerenToolStripMenuItem.Name = "AlleReserveringenUitkerenToolStripMenuItem"
        Me.AlleReserveringenUitkerenToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.AlleReserveringenUitkerenToolStripMenuItem.Text = "Alle reserveringen uitkeren"
        '
        'AnnuleerToolStripMenuItem
        '
        Me.AnnuleerToolStripMenuItem.Name = "AnnuleerToolStripMenuItem"
        Me.AnnuleerToolStripMenuItem.Size = New System.Drawing.Size(397, 22)
        Me.AnnuleerToolStripMenuItem.Text = "Annuleer"
        '
        'lblVrijval
        '
        Me.lblVrijval.AutoSize = True
        Me.lblVrijval.Location = New System.Drawing.Point(14, 425)
        Me.lblVrijval.Name = "lblVrijval"
        Me.lblVrijval.Size = New System.Drawing.Size(219, 13)
        Me.lblVrijval.TabIndex = 22
        Me.lblVrijval.Text = "Geef het bedrag dat uitgekeerd moet worden"
        Me.lblVrijval.Visible = False
        '
        'ChkVVAA
        '
        Me.ChkVVAA.AutoSize = True
        Me.ChkVVAA.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVVAA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkVVAA.Location = New System.Drawing.Point(15, 503)
        Me.ChkVVAA.Name = "ChkVVAA"
        Me.ChkVVAA.Size = New System.Drawing.Size(337, 17)
        Me.ChkVVAA.TabIndex = 25
        Me.ChkVVAA.Text = "Als u hier klikt geldt dit voor alle volgende werknemers"
        Me.ChkVVAA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChkVVAA.UseVisualStyleBackColor = True
        Me.ChkVVAA.Visible = False
        '
        'GVrijval
        '
        Me.GVrijval.AantalDecimalen = 2
        Me.GVrijval.AllowMinSign = False
        Me.GVrijval.AutoFill = False
        Me.GVrijval.Currency = False
        Me.GVrijval.Location = New System.Drawing.Point(374, 422)
        Me.GVrijval.MaxLength = 10
        Me.GVrijval.Name = "GVrijval"
        Me.GVrijval.Percentage = False
        Me.GVrijval.SelectAllOnFocus = True
        Me.GVrijval.Size = New System.Drawing.Size(95, 20)
        Me.GVrijval.TabIndex = 23
        Me.GVrijval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GVrijval.VerplichtNegatief = False
        Me.GVrijval.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(374, 135)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 23)
        Me.cmdOK.TabIndex = 40
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdUitv
        '
        Me.cmdUitv.Location = New System.Drawing.Point(374, 448)
        Me.cmdUitv.Name = "cmdUitv"
        Me.cmdUitv.Size = New System.Drawing.Size(95, 23)
        Me.cmdUitv.TabIndex = 24
        Me.cmdUitv.Text = "&Uitvoeren"
        Me.cmdUitv.UseVisualStyleBackColor = True
        Me.cmdUitv.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(374, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(95, 74)
        Me.PictureBox2.TabIndex = 72
        Me.PictureBox2.TabStop = False
        '
        'LblXP
        '
        Me.LblXP.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.LblXP.Location = New System.Drawing.Point(8, 6)
        Me.LblXP.Name = "LblXP"
        Me.LblXP.Size = New System.Drawing.Size(355, 91)
        Me.LblXP.TabIndex = 71
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(-2, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(493, 118)
        Me.PictureBox1.TabIndex = 70
        Me.PictureBox1.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(374, 477)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(95, 23)
        Me.cmdCancel.TabIndex = 73
        Me.cmdCancel.Text = "&Annuleer"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.Visible = False
        '
        'Frm_02Reservering
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(487, 540)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.LblXP)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdUitv)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GVrijval)
        Me.Controls.Add(Me.ChkVVAA)
        Me.Controls.Add(Me.lblVrijval)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FG4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_02Reservering"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reservering"
        CType(Me.FG4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MnuReserveringen.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FG4 As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MnuReserveringen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VrijvaluitkeringInvoerenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeHeleReserveringUitkereninclusiefDeOpbouwVanDezePeriodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlleReserveringenUitkerenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnnuleerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVrijval As System.Windows.Forms.Label
    Friend WithEvents ChkVVAA As System.Windows.Forms.CheckBox
    Friend WithEvents GVrijval As SelnoDor.SelnoDorNumberBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdUitv As System.Windows.Forms.Button
    Friend WithEvents Nr As DataGridViewTextBoxColumn
    Friend WithEvents Omschrijving As DataGridViewTextBoxColumn
    Friend WithEvents Eenheid As DataGridViewTextBoxColumn
    Friend WithEvents Opbouw As DataGridViewTextBoxColumn
    Friend WithEvents Loonkode As DataGridViewTextBoxColumn
    Friend WithEvents Uitkering As DataGridViewTextBoxColumn
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents LblXP As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents cmdCancel As Button
End Class
