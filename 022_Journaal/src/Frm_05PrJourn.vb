<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_05PrJourn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The preview pane is wired to C1PrintDocument1 in InitializeComponent; this is a separate
    ''' document instance.
    ''' </summary>
    Private CP As New C1.C1Preview.C1PrintDocument
    Dim lk1 As String
    ''' <summary>
    ''' Like every Boolean field here, this starts as False; a Dim field at class level is Private
    ''' to this form.
    ''' </summary>
    Dim EersteKeer As Boolean
    Dim ExactNr As Integer
    Dim YukiNr As Integer
    Dim PerPr As Integer
    ''' <summary>
    ''' String fields such as this start as Nothing, not an empty string, until code assigns them.
    ''' </summary>
    Dim TKopT As String
    Dim TBrT As String
    ''' <summary>
    ''' VB upper bound: 13 elements, indices 0 to 12.
    ''' </summary>
    Dim Kopjes(12) As String
    Dim MeldingNietGeboekt As Boolean
    Dim CashBoekStnr As String
    Dim Kol As Integer
    Dim Rij As Integer
    Dim Q As Integer
    ''' <summary>
    ''' Holds 101 values, indices 0 to 100.
    ''' </summary>
    Dim TransP(100) As Double
    Dim AfdTot As Double
    Dim AfdT As Integer
    Dim EerstePeriode As Boolean
    Dim O(3) As String
    Dim I As Integer
    Dim AfdOpNwBlad As Boolean
    Dim ExpRegel As String
    ''' <summary>
    ''' Each form instance creates its own ReportFunctions and ReportLayOutItems objects when it is
    ''' constructed, before the body of New runs InitializeComponent.
    ''' </summary>
    Dim ReportFunctions As New SelnoDor.ReportFunctions
    Dim reportItems As New SelnoDor.ReportLayOutItems
    Dim CtrlIsIn As Boolean
    Dim CmdEindeGeklikt As Boolean
    Dim Bhp6Was2 As Boolean
    Dim Yukikvk As String

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist before any later code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not when called from the
            ' finalizer.
            If disposing AndAlso components IsNot Nothing Then
                ' ToolTip1 is the only component that InitializeComponent creates with this
                ' container, so this call disposes it; the controls in Controls are disposed by
                ' the base form.
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is still disposed even if disposing the components
            ' throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_05PrJourn))
        Me.cmd_Terug = New System.Windows.Forms.Button()
        Me.cmd_Email = New System.Windows.Forms.Button()
        Me.cmd_PDF = New System.Windows.Forms.Button()
        Me.cmd_Setup = New System.Windows.Forms.Button()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.Cmd_Einde = New System.Windows.Forms.Button()
        Me.CD1 = New System.Windows.Forms.SaveFileDialog()
        Me.Prev = New C1.Win.C1Preview.C1PrintPreviewControl()
        Me.C1PrintDocument1 = New C1.C1Preview.C1PrintDocument()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdExport = New System.Windows.Forms.Button()
        Me.CmdBoek = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.lstLog = New System.Windows.Forms.ListBox()
        CType(Me.Prev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Prev.PreviewPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Prev.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmd_Terug
        '
        Me.cmd_Terug.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Terug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Terug.Image = My.Resources.Resources.PijlTerug50
        Me.cmd_Terug.Location = New System.Drawing.Point(378, 10)
        Me.cmd_Terug.Name = "cmd_Terug"
        Me.cmd_Terug.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Terug.TabIndex = 6
        Me.cmd_Terug.UseVisualStyleBackColor = False
        '
        'cmd_Email
        '
        Me.cmd_Email.BackColor = System.Drawing.Color.DarkBlue
        Me.cmd_Email.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Email.Image = My.Resources.Resources.Email50
        Me.cmd_Email.Location = New System.Drawing.Point(195, 10)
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
        Me.cmd_PDF.Location = New System.Drawing.Point(134, 10)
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
        Me.cmd_Setup.Location = New System.Drawing.Point(73, 10)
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
        Me.cmd_Print.Location = New System.Drawing.Point(12, 10)
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.Size = New System.Drawing.Size(55, 47)
        Me.cmd_Print.TabIndex = 0
        Me.cmd_Print.UseVisualStyleBackColor = False
        '
        'Cmd_Einde
        '
        Me.Cmd_Einde.BackColor = System.Drawing.Color.DarkBlue
        Me.Cmd_Einde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_Einde.Image = My.Resources.Resources.Einde50
        Me.Cmd_Einde.Location = New System.Drawing.Point(439, 10)
        Me.Cmd_Einde.Name = "Cmd_Einde"
        Me.Cmd_Einde.Size = New System.Drawing.Size(55, 47)
        Me.Cmd_Einde.TabIndex = 7
        Me.Cmd_Einde.UseVisualStyleBackColor = False
        '
        'Prev
        '
        Me.Prev.Location = New System.Drawing.Point(134, 162)
        Me.Prev.Name = "Prev"
        '
        'Prev.PreviewOutlineView
        '
        Me.Prev.PreviewOutlineView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Prev.PreviewOutlineView.Location = New System.Drawing.Point(0, 0)
        Me.Prev.PreviewOutlineView.Name = "OutlineView"
        Me.Prev.PreviewOutlineView.Size = New System.Drawing.Size(165, 427)
        Me.Prev.PreviewOutlineView.TabIndex = 0
        '
        'Prev.PreviewPane
        '
        Me.Prev.PreviewPane.Document = Me.C1PrintDocument1
        Me.Prev.PreviewPane.IntegrateExternalTools = True
        Me.Prev.PreviewPane.TabIndex = 1
        Me.Prev.PreviewPane.TabStop = True
        Me.Prev.PreviewPane.ZoomSteps = New Single() {0.05!, 0.25!, 0.5!, 0.75!, 1.0!, 1.25!, 1.5!, 2.0!, 3.0!, 4.0!, 5.0!}
        '
        'Prev.PreviewTextSearchPanel
        '
        Me.Prev.PreviewTextSearchPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.Prev.PreviewTextSearchPanel.Location = New System.Drawing.Point(530, 0)
        Me.Prev.PreviewTextSearchPanel.MinimumSize = New System.Drawing.Size(200, 240)
        Me.Prev.PreviewTextSearchPanel.Name = "PreviewTextSearchPanel"
        Me.Prev.PreviewTextSearchPanel.Size = New System.Drawing.Size(200, 453)
        Me.Prev.PreviewTextSearchPanel.TabIndex = 0
        Me.Prev.PreviewTextSearchPanel.Visible = False
        '
        'Prev.PreviewThumbnailView
        '
        Me.Prev.PreviewThumbnailView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Prev.PreviewThumbnailView.Location = New System.Drawing.Point(0, 0)
        Me.Prev.PreviewThumbnailView.Name = "ThumbnailView"
        Me.Prev.PreviewThumbnailView.Size = New System.Drawing.Size(165, 304)
        Me.Prev.PreviewThumbnailView.TabIndex = 101
        Me.Prev.PreviewThumbnailView.UseImageAsThumbnail = False
        Me.Prev.Size = New System.Drawing.Size(619, 377)
        Me.Prev.TabIndex = 8
        Me.Prev.Text = "C1PrintPreviewControl1"
        Me.Prev.ThumbnailViewCaption = "Pagina's"
        '
        'Prev.ToolBars
        '
        Me.Prev.ToolBars.File.Open.Name = "btnFileOpen"
        Me.Prev.ToolBars.File.Open.Size = New System.Drawing.Size(16, 22)
        Me.Prev.ToolBars.File.PageSetup.Name = "btnPageSetup"
        Me.Prev.ToolBars.File.PageSetup.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.Print.Image = CType(resources.GetObject("Prev.ToolBars.File.Print.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.File.Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.File.Print.Name = "btnPrint"
        Me.Prev.ToolBars.File.Print.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.Print.Tag = "C1PreviewActionEnum.Print"
        Me.Prev.ToolBars.File.Print.ToolTipText = "Print"
        Me.Prev.ToolBars.File.Reflow.Name = "btnReflow"
        Me.Prev.ToolBars.File.Reflow.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.Save.Name = "btnFileSave"
        Me.Prev.ToolBars.File.Save.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.File.ToolTipFileOpen = ""
        Me.Prev.ToolBars.File.ToolTipFileSave = ""
        Me.Prev.ToolBars.File.ToolTipPageSetup = ""
        Me.Prev.ToolBars.File.ToolTipReflow = ""
        Me.Prev.ToolBars.Navigation.GoFirst.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoFirst.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoFirst.Name = "btnGoFirst"
        Me.Prev.ToolBars.Navigation.GoFirst.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoFirst.Tag = "C1PreviewActionEnum.GoFirst"
        Me.Prev.ToolBars.Navigation.GoFirst.ToolTipText = "Go To First Page"
        Me.Prev.ToolBars.Navigation.GoLast.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoLast.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoLast.Name = "btnGoLast"
        Me.Prev.ToolBars.Navigation.GoLast.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoLast.Tag = "C1PreviewActionEnum.GoLast"
        Me.Prev.ToolBars.Navigation.GoLast.ToolTipText = "Go To Last Page"
        Me.Prev.ToolBars.Navigation.GoNext.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoNext.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoNext.Name = "btnGoNext"
        Me.Prev.ToolBars.Navigation.GoNext.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoNext.Tag = "C1PreviewActionEnum.GoNext"
        Me.Prev.ToolBars.Navigation.GoNext.ToolTipText = "Go To Next Page"
        Me.Prev.ToolBars.Navigation.GoPrev.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.GoPrev.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.GoPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.GoPrev.Name = "btnGoPrev"
        Me.Prev.ToolBars.Navigation.GoPrev.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Navigation.GoPrev.Tag = "C1PreviewActionEnum.GoPrev"
        Me.Prev.ToolBars.Navigation.GoPrev.ToolTipText = "Go To Previous Page"
        Me.Prev.ToolBars.Navigation.HistoryNext.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.HistoryNext.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.HistoryNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.HistoryNext.Name = "btnHistoryNext"
        Me.Prev.ToolBars.Navigation.HistoryNext.Size = New System.Drawing.Size(32, 22)
        Me.Prev.ToolBars.Navigation.HistoryNext.Tag = "C1PreviewActionEnum.HistoryNext"
        Me.Prev.ToolBars.Navigation.HistoryNext.ToolTipText = "Next View"
        Me.Prev.ToolBars.Navigation.HistoryPrev.Image = CType(resources.GetObject("Prev.ToolBars.Navigation.HistoryPrev.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Navigation.HistoryPrev.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Navigation.HistoryPrev.Name = "btnHistoryPrev"
        Me.Prev.ToolBars.Navigation.HistoryPrev.Size = New System.Drawing.Size(32, 22)
        Me.Prev.ToolBars.Navigation.HistoryPrev.Tag = "C1PreviewActionEnum.HistoryPrev"
        Me.Prev.ToolBars.Navigation.HistoryPrev.ToolTipText = "Previous View"
        Me.Prev.ToolBars.Navigation.LblOfPages.Name = "lblOfPages"
        Me.Prev.ToolBars.Navigation.LblOfPages.Size = New System.Drawing.Size(0, 22)
        Me.Prev.ToolBars.Navigation.LblPage.Name = "lblPage"
        Me.Prev.ToolBars.Navigation.LblPage.Size = New System.Drawing.Size(0, 22)
        Me.Prev.ToolBars.Navigation.ToolTipPageNo = Nothing
        Me.Prev.ToolBars.Page.Continuous.Name = "btnPageContinuous"
        Me.Prev.ToolBars.Page.Continuous.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Page.Facing.Name = "btnPageFacing"
        Me.Prev.ToolBars.Page.Facing.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Page.FacingContinuous.Image = CType(resources.GetObject("Prev.ToolBars.Page.FacingContinuous.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Page.FacingContinuous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Page.FacingContinuous.Name = "btnPageFacingContinuous"
        Me.Prev.ToolBars.Page.FacingContinuous.Size = New System.Drawing.Size(23, 20)
        Me.Prev.ToolBars.Page.FacingContinuous.Tag = "C1PreviewActionEnum.PageFacingContinuous"
        Me.Prev.ToolBars.Page.FacingContinuous.ToolTipText = "Pages Facing Continuous View"
        Me.Prev.ToolBars.Page.Single.Name = "btnPageSingle"
        Me.Prev.ToolBars.Page.Single.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Page.ToolTipViewContinuous = ""
        Me.Prev.ToolBars.Page.ToolTipViewFacing = ""
        Me.Prev.ToolBars.Page.ToolTipViewSinglePage = ""
        Me.Prev.ToolBars.Text.Find.Image = CType(resources.GetObject("Prev.ToolBars.Text.Find.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Text.Find.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Text.Find.Name = "btnFind"
        Me.Prev.ToolBars.Text.Find.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Text.Find.Tag = "C1PreviewActionEnum.Find"
        Me.Prev.ToolBars.Text.Find.ToolTipText = "Find Text"
        Me.Prev.ToolBars.Text.Hand.Checked = True
        Me.Prev.ToolBars.Text.Hand.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Prev.ToolBars.Text.Hand.Image = CType(resources.GetObject("Prev.ToolBars.Text.Hand.Image"), System.Drawing.Image)
        Me.Prev.ToolBars.Text.Hand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Prev.ToolBars.Text.Hand.Name = "btnHandTool"
        Me.Prev.ToolBars.Text.Hand.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Text.Hand.Tag = "C1PreviewActionEnum.HandTool"
        Me.Prev.ToolBars.Text.Hand.ToolTipText = "Hand Tool"
        Me.Prev.ToolBars.Text.SelectText.Name = "btnSelectTextTool"
        Me.Prev.ToolBars.Text.SelectText.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Text.ToolTipToolTextSelect = ""
        Me.Prev.ToolBars.Zoom.ToolTipToolZoomIn = Nothing
        Me.Prev.ToolBars.Zoom.ToolTipToolZoomOut = Nothing
        Me.Prev.ToolBars.Zoom.ToolTipZoomFactor = Nothing
        Me.Prev.ToolBars.Zoom.ToolTipZoomIn = ""
        Me.Prev.ToolBars.Zoom.ToolTipZoomOut = ""
        Me.Prev.ToolBars.Zoom.ToolTipZoomTool = ""
        Me.Prev.ToolBars.Zoom.ZoomIn.Name = "btnZoomIn"
        Me.Prev.ToolBars.Zoom.ZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Zoom.ZoomInTool.Name = "itemZoomInTool"
        Me.Prev.ToolBars.Zoom.ZoomInTool.Size = New System.Drawing.Size(67, 22)
        Me.Prev.ToolBars.Zoom.ZoomOut.Name = "btnZoomOut"
        Me.Prev.ToolBars.Zoom.ZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.Prev.ToolBars.Zoom.ZoomOutTool.Name = "itemZoomOutTool"
        Me.Prev.ToolBars.Zoom.ZoomOutTool.Size = New System.Drawing.Size(67, 22)
        Me.Prev.ToolBars.Zoom.ZoomTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Prev.ToolBars.Zoom.ZoomInTool, Me.Prev.ToolBars.Zoom.ZoomOutTool})
        Me.Prev.ToolBars.Zoom.ZoomTool.Name = "btnZoomTool"
        Me.Prev.ToolBars.Zoom.ZoomTool.Size = New System.Drawing.Size(16, 22)
        '
        'C1PrintDocument1
        '
        Me.C1PrintDocument1.DocumentInfo.Creator = "C1Reports Engine version 4.6.20102.54119"
        '
        'CmdExport
        '
        Me.CmdExport.BackColor = System.Drawing.Color.DarkBlue
        Me.CmdExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExport.Image = My.Resources.Resources.ExportExcel50
        Me.CmdExport.Location = New System.Drawing.Point(256, 10)
        Me.CmdExport.Name = "CmdExport"
        Me.CmdExport.Size = New System.Drawing.Size(55, 47)
        Me.CmdExport.TabIndex = 4
        Me.CmdExport.UseVisualStyleBackColor = False
        '
        'CmdBoek
        '
        Me.CmdBoek.BackColor = System.Drawing.Color.DarkBlue
        Me.CmdBoek.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdBoek.ForeColor = System.Drawing.Color.White
        Me.CmdBoek.Location = New System.Drawing.Point(317, 10)
        Me.CmdBoek.Name = "CmdBoek"
        Me.CmdBoek.Size = New System.Drawing.Size(55, 47)
        Me.CmdBoek.TabIndex = 5
        Me.CmdBoek.Text = "Boek"
        Me.CmdBoek.UseVisualStyleBackColor = False
        '
        'lstLog
        '
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.Location = New System.Drawing.Point(12, 128)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(84, 43)
        Me.lstLog.TabIndex = 9
        Me.lstLog.Visible = False
        '
        'Frm_05PrJourn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(808, 551)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.CmdBoek)
        Me.Controls.Add(Me.CmdExport)
        Me.Controls.Add(Me.Prev)
        Me.Controls.Add(Me.cmd_Terug)
        Me.Controls.Add(Me.cmd_Email)
        Me.Controls.Add(Me.cmd_PDF)
        Me.Controls.Add(Me.cmd_Setup)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.Cmd_Einde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Frm_05PrJourn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Printen Journaal"
        CType(Me.Prev.PreviewPane, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Prev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Prev.ResumeLayout(False)
        Me.Prev.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' WithEvents lets event handlers in the form bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents cmd_Terug As System.Windows.Forms.Button
    Friend WithEvents cmd_Email As System.Windows.Forms.Button
    Friend WithEvents cmd_PDF As System.Windows.Forms.Button
    Friend WithEvents cmd_Setup As System.Windows.Forms.Button
    ''' <summary>
    ''' The eight 55x47 buttons sit 61 pixels apart in one row, from x=12 (cmd_Print, TabIndex 0) to
    ''' x=439 (Cmd_Einde, TabIndex 7), and the tab order runs left to right.
    ''' </summary>
    Friend WithEvents cmd_Print As System.Windows.Forms.Button
    Friend WithEvents Cmd_Einde As System.Windows.Forms.Button
    Friend WithEvents CD1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Prev As C1.Win.C1Preview.C1PrintPreviewControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmdExport As System.Windows.Forms.Button
    ''' <summary>
    ''' The other buttons show a resource image, but CmdBoek shows the text "Boek" in white.
    ''' </summary>
    Friend WithEvents CmdBoek As System.Windows.Forms.Button
    Friend WithEvents C1PrintDocument1 As C1.C1Preview.C1PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' lstLog is created hidden at 84x43, so its entries are not shown unless code makes it
    ''' visible.
    ''' </summary>
    Friend WithEvents lstLog As System.Windows.Forms.ListBox
End Class
