<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Print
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Print))
        Me.cmd_Einde = New System.Windows.Forms.Button()
        Me.cpp_PrintPreview = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.cmd_Export = New System.Windows.Forms.Button()
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Email = New System.Windows.Forms.Button()
        Me.cmd_PDF = New System.Windows.Forms.Button()
        Me.cmd_Setup = New System.Windows.Forms.Button()
        Me.cmd_Print = New System.Windows.Forms.Button()
        CType(Me.cpp_PrintPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cpp_PrintPreview.PreviewPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cpp_PrintPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmd_Einde
        '
        Me.cmd_Einde.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Einde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Einde.Image = My.Resources.Resources.Einde50
        Me.cmd_Einde.Location = New System.Drawing.Point(371, 5)
        Me.cmd_Einde.Name = "cmd_Einde"
        Me.cmd_Einde.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Einde.TabIndex = 6
        Me.cmd_Einde.UseVisualStyleBackColor = False
        '
        'cpp_PrintPreview
        '
        Me.cpp_PrintPreview.Location = New System.Drawing.Point(29, 93)
        Me.cpp_PrintPreview.Name = "cpp_PrintPreview"
        '
        '
        '
        Me.cpp_PrintPreview.PreviewOutlineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpp_PrintPreview.PreviewOutlineView.Location = New System.Drawing.Point(0, 0)
        Me.cpp_PrintPreview.PreviewOutlineView.Name = "OutlineView"
        Me.cpp_PrintPreview.PreviewOutlineView.Size = New System.Drawing.Size(165, 427)
        Me.cpp_PrintPreview.PreviewOutlineView.TabIndex = 0
        '
        '
        '
        Me.cpp_PrintPreview.PreviewPane.IntegrateExternalTools = True
        Me.cpp_PrintPreview.PreviewPane.TabIndex = 0
        Me.cpp_PrintPreview.PreviewPane.ZoomMode = CType(1, C1.Win.C1Preview.ZoomModeEnum)
        Me.cpp_PrintPreview.PreviewPane.ZoomSteps = New Single() {CType(0.05!, Single), CType(0.25!, Single), CType(0.5!, Single), CType(0.75!, Single), CType(1.0!, Single), CType(1.25!, Single), CType(1.5!, Single), CType(2.0!, Single), CType(3.0!, Single), CType(4.0!, Single), CType(5.0!, Single)}
        '
        '
        '
        Me.cpp_PrintPreview.PreviewTextSearchPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cpp_PrintPreview.PreviewTextSearchPanel.Location = New System.Drawing.Point(530, 0)
        Me.cpp_PrintPreview.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
        Me.cpp_PrintPreview.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
        Me.cpp_PrintPreview.PreviewTextSearchPanel.Size = New System.Drawing.Size(200, 453)
        Me.cpp_PrintPreview.PreviewTextSearchPanel.TabIndex = 0
        Me.cpp_PrintPreview.PreviewTextSearchPanel.Visible = False
        '
        '
        '
        Me.cpp_PrintPreview.PreviewThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cpp_PrintPreview.PreviewThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.cpp_PrintPreview.PreviewThumbnailView.Name = "ThumbnailView"
        Me.cpp_PrintPreview.PreviewThumbnailView.Size = New System.Drawing.Size(165, 427)
        Me.cpp_PrintPreview.PreviewThumbnailView.TabIndex = 0
        Me.cpp_PrintPreview.PreviewThumbnailView.UseImageAsThumbnail = False
        Me.cpp_PrintPreview.Size = New System.Drawing.Size(730, 500)
        Me.cpp_PrintPreview.TabIndex = 7
        Me.cpp_PrintPreview.Text = "C1PrintPreviewControl1"
        '
        '
        '
        Me.cpp_PrintPreview.ToolBars.File.Open.Name = "btnFileOpen"
        Me.cpp_PrintPreview.ToolBars.File.Open.Size = New System.Drawing.Size(16, 22)
        Me.cpp_PrintPreview.ToolBars.File.PageSetup.Name = "btnPageSetup"
        Me.cpp_PrintPreview.ToolBars.File.PageSetup.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.File.Print.Name = "btnPrint"
        Me.cpp_PrintPreview.ToolBars.File.Print.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.File.Reflow.Name = "btnReflow"
        Me.cpp_PrintPreview.ToolBars.File.Reflow.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.File.Save.Name = "btnFileSave"
        Me.cpp_PrintPreview.ToolBars.File.Save.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.File.ToolTipFileOpen = ""
        Me.cpp_PrintPreview.ToolBars.File.ToolTipFileSave = ""
        Me.cpp_PrintPreview.ToolBars.File.ToolTipPageSetup = ""
        Me.cpp_PrintPreview.ToolBars.File.ToolTipPrint = ""
        Me.cpp_PrintPreview.ToolBars.File.ToolTipReflow = ""
        '
        '
        '
        Me.cpp_PrintPreview.ToolBars.Navigation.GoFirst.Name = "btnGoFirst"
        Me.cpp_PrintPreview.ToolBars.Navigation.GoFirst.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.GoLast.Name = "btnGoLast"
        Me.cpp_PrintPreview.ToolBars.Navigation.GoLast.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.GoNext.Name = "btnGoNext"
        Me.cpp_PrintPreview.ToolBars.Navigation.GoNext.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.GoPrev.Name = "btnGoPrev"
        Me.cpp_PrintPreview.ToolBars.Navigation.GoPrev.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.HistoryNext.Name = "btnHistoryNext"
        Me.cpp_PrintPreview.ToolBars.Navigation.HistoryNext.Size = New System.Drawing.Size(16, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.HistoryPrev.Name = "btnHistoryPrev"
        Me.cpp_PrintPreview.ToolBars.Navigation.HistoryPrev.Size = New System.Drawing.Size(16, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.LblOfPages.Name = "lblOfPages"
        Me.cpp_PrintPreview.ToolBars.Navigation.LblOfPages.Size = New System.Drawing.Size(0, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.LblPage.Name = "lblPage"
        Me.cpp_PrintPreview.ToolBars.Navigation.LblPage.Size = New System.Drawing.Size(0, 22)
        Me.cpp_PrintPreview.ToolBars.Navigation.ToolTipGoToFirstPage = ""
        Me.cpp_PrintPreview.ToolBars.Navigation.ToolTipGoToLastPage = ""
        Me.cpp_PrintPreview.ToolBars.Navigation.ToolTipGoToNextPage = ""
        Me.cpp_PrintPreview.ToolBars.Navigation.ToolTipGoToPrevPage = ""
        Me.cpp_PrintPreview.ToolBars.Navigation.ToolTipHistoryNext = ""
        Me.cpp_PrintPreview.ToolBars.Navigation.ToolTipHistoryPrev = ""
        Me.cpp_PrintPreview.ToolBars.Navigation.ToolTipPageNo = Nothing
        '
        '
        '
        Me.cpp_PrintPreview.ToolBars.Page.Continuous.Name = "btnPageContinuous"
        Me.cpp_PrintPreview.ToolBars.Page.Continuous.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Page.Facing.Name = "btnPageFacing"
        Me.cpp_PrintPreview.ToolBars.Page.Facing.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Page.FacingContinuous.Name = "btnPageFacingContinuous"
        Me.cpp_PrintPreview.ToolBars.Page.FacingContinuous.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Page.Single.Name = "btnPageSingle"
        Me.cpp_PrintPreview.ToolBars.Page.Single.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Page.ToolTipViewContinuous = ""
        Me.cpp_PrintPreview.ToolBars.Page.ToolTipViewFacing = ""
        Me.cpp_PrintPreview.ToolBars.Page.ToolTipViewFacingContinuous = ""
        Me.cpp_PrintPreview.ToolBars.Page.ToolTipViewSinglePage = ""
        '
        '
        '
        Me.cpp_PrintPreview.ToolBars.Text.Find.Name = "btnFind"
        Me.cpp_PrintPreview.ToolBars.Text.Find.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Text.Hand.Name = "btnHandTool"
        Me.cpp_PrintPreview.ToolBars.Text.Hand.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Text.SelectText.Name = "btnSelectTextTool"
        Me.cpp_PrintPreview.ToolBars.Text.SelectText.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Text.ToolTipFind = ""
        Me.cpp_PrintPreview.ToolBars.Text.ToolTipToolHand = ""
        Me.cpp_PrintPreview.ToolBars.Text.ToolTipToolTextSelect = ""
        '
        '
        '
        Me.cpp_PrintPreview.ToolBars.Zoom.ToolTipToolZoomIn = Nothing
        Me.cpp_PrintPreview.ToolBars.Zoom.ToolTipToolZoomOut = Nothing
        Me.cpp_PrintPreview.ToolBars.Zoom.ToolTipZoomFactor = Nothing
        Me.cpp_PrintPreview.ToolBars.Zoom.ToolTipZoomIn = ""
        Me.cpp_PrintPreview.ToolBars.Zoom.ToolTipZoomOut = ""
        Me.cpp_PrintPreview.ToolBars.Zoom.ToolTipZoomTool = ""
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomIn.Name = "btnZoomIn"
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomInTool.Name = "itemZoomInTool"
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomInTool.Size = New System.Drawing.Size(67, 22)
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomOut.Name = "btnZoomOut"
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomOutTool.Name = "itemZoomOutTool"
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomOutTool.Size = New System.Drawing.Size(67, 22)
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cpp_PrintPreview.ToolBars.Zoom.ZoomInTool, Me.cpp_PrintPreview.ToolBars.Zoom.ZoomOutTool})
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomTool.Name = "btnZoomTool"
        Me.cpp_PrintPreview.ToolBars.Zoom.ZoomTool.Size = New System.Drawing.Size(16, 22)
        '
        'cmd_Export
        '
        Me.cmd_Export.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Export.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Export.Image = My.Resources.Resources.ExportExcel50
        Me.cmd_Export.Location = New System.Drawing.Point(249, 5)
        Me.cmd_Export.Name = "cmd_Export"
        Me.cmd_Export.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Export.TabIndex = 4
        Me.cmd_Export.UseVisualStyleBackColor = False
        '
        'cmd_Terug
        '
        Me.cmd_Terug.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Terug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Terug.Image = My.Resources.Resources.PijlTerug50
        Me.cmd_Terug.Location = New System.Drawing.Point(310, 5)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Terug.TabIndex = 5
        Me.cmd_Terug.UseVisualStyleBackColor = False
        '
        'cmd_Email
        '
        Me.cmd_Email.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Email.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Email.Image = My.Resources.Resources.Email50
        Me.cmd_Email.Location = New System.Drawing.Point(188, 5)
        Me.cmd_Email.Name = "cmd_Email"
        Me.cmd_Email.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Email.TabIndex = 3
        Me.cmd_Email.UseVisualStyleBackColor = False
        '
        'cmd_PDF
        '
        Me.cmd_PDF.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_PDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_PDF.Image = My.Resources.Resources.Pdf50
        Me.cmd_PDF.Location = New System.Drawing.Point(127, 5)
        Me.cmd_PDF.Name = "cmd_PDF"
        Me.cmd_PDF.Size = New System.Drawing.Size(55, 47)
        Me.cmd_PDF.TabIndex = 2
        Me.cmd_PDF.UseVisualStyleBackColor = False
        '
        'cmd_Setup
        '
        Me.cmd_Setup.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Setup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Setup.Image = My.Resources.Resources.Printervraag37
        Me.cmd_Setup.Location = New System.Drawing.Point(66, 5)
        Me.cmd_Setup.Name = "cmd_Setup"
        Me.cmd_Setup.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Setup.TabIndex = 1
        Me.cmd_Setup.UseVisualStyleBackColor = False
        '
        'cmd_Print
        '
        Me.cmd_Print.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Print.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Print.Image = My.Resources.Resources.Printer50
        Me.cmd_Print.Location = New System.Drawing.Point(5, 5)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Print.TabIndex = 0
        Me.cmd_Print.UseVisualStyleBackColor = False
        '
        'frm_Print
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(825, 613)
        Me.Controls.Add(Me.cmd_Export)
        Me.Controls.Add(Me.cpp_PrintPreview)
        Me.Controls.Add(Me.cmd_Einde)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Email)
        Me.Controls.Add(Me.cmd_PDF)
        Me.Controls.Add(Me.cmd_Setup)
        Me.Controls.Add(Me.cmd_Print)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Print"
        Me.Text = "Print lijst werknemers"
        CType(Me.cpp_PrintPreview.PreviewPane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cpp_PrintPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cpp_PrintPreview.ResumeLayout(False)
        Me.cpp_PrintPreview.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Email As System.Windows.Forms.Button
    Friend WithEvents cmd_PDF As System.Windows.Forms.Button
    Friend WithEvents cmd_Setup As System.Windows.Forms.Button
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cpp_PrintPreview As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents cmd_Export As System.Windows.Forms.Button
End Class
