' Stand-in for ComponentOne C1.Win.C1Preview (C1PrintPreviewControl with its preview pane, toolbars
' and panels). A plain control: the pane shows the laid-out pages of its C1PrintDocument one under
' the other, and the toolbar items are ordinary ToolStrip items, so the designer code runs.
Imports System.ComponentModel
Imports C1.C1Preview

Namespace C1.Win.C1Preview

    Public Enum ZoomModeEnum
        Custom
        ActualSize
        PageWidth
        Percentage
    End Enum

    <Flags>
    Public Enum ShowRulersFlags
        None = 0
    End Enum

    <Flags>
    Public Enum C1PreviewActionFlags
        None = 0
    End Enum

    Public Class PrintOptions
        Public Property PageScaling As PageScalingEnum
    End Class

    ''' <summary>Paints the pages of its document, scaled by the zoom, in a scrolling panel.</summary>
    Public Class C1PreviewPane
        Inherits ScrollableControl
        Implements ISupportInitialize
        Private _document As Object
        Private _pages As List(Of Page)
        Private _zoom As Single = 1
        Public Property ZoomSteps As Single() = {0.25F, 0.5F, 0.75F, 1, 1.5F, 2, 3, 4}
        ''' <summary>
        ''' ZoomMode, IntegrateExternalTools and ShowRulers are stored and never read here: the pane
        ''' never fits pages to its width as the ComponentOne pane does in PageWidth mode, and its
        ''' zoom moves only through ZoomSteps.
        ''' </summary>
        Public Property ZoomMode As ZoomModeEnum
        Public Property IntegrateExternalTools As Boolean
        Public Property ShowRulers As ShowRulersFlags
        Public ReadOnly Property PrintOptions As New PrintOptions
        ''' <summary>Raised when the pages or the scroll position change, so the page number follows.</summary>
        Friend Event PageChanged As EventHandler

        Public Sub New()
            AutoScroll = True
            DoubleBuffered = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Property Document As Object
            Get
                Return _document
            End Get
            Set(ByVal value As Object)
                Dim oud As C1PrintDocument = TryCast(_document, C1PrintDocument)
                If oud IsNot Nothing Then RemoveHandler oud.PagesGenerated, AddressOf DocumentGenerated
                _document = value
                Dim doc As C1PrintDocument = TryCast(value, C1PrintDocument)
                _pages = If(doc Is Nothing OrElse doc.Body.Children.Count = 0, Nothing, doc.PagesIn(Nothing))
                If doc IsNot Nothing Then AddHandler doc.PagesGenerated, AddressOf DocumentGenerated
                Relayout()
            End Set
        End Property

        Private Sub DocumentGenerated(ByVal sender As Object, ByVal e As EventArgs)
            _pages = DirectCast(sender, C1PrintDocument).Pages
            Relayout()
        End Sub

        Friend ReadOnly Property PageCount As Integer
            Get
                Return If(_pages Is Nothing, 0, _pages.Count)
            End Get
        End Property

        Private ReadOnly Property PixelsPerMm As Single
            Get
                Return _zoom * 96 / 25.4F
            End Get
        End Property

        Private Sub Relayout()
            Dim h As Single = 10
            Dim w As Single = 0
            If _pages IsNot Nothing Then
                For Each p As Page In _pages
                    h += p.Size.Height * PixelsPerMm + 10
                    w = Math.Max(w, p.Size.Width * PixelsPerMm + 20)
                Next
            End If
            AutoScrollMinSize = New Size(CInt(w), CInt(h))
            Invalidate()
            RaiseEvent PageChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Top of the page of this index (from 0) in the scrolled area: the pages above it with their gaps.</summary>
        Private Function PageTop(ByVal index As Integer) As Integer
            Return CInt(_pages.Take(index).Sum(Function(p) p.Size.Height * PixelsPerMm + 10))
        End Function

        ''' <summary>The page (from 1) at the top of the view; the last one when scrolled to the end.</summary>
        Friend ReadOnly Property CurrentPage As Integer
            Get
                If _pages Is Nothing Then Return 0
                Dim y As Integer = -AutoScrollPosition.Y
                If y > 0 AndAlso y >= DisplayRectangle.Height - ClientSize.Height Then Return _pages.Count
                Return Enumerable.Range(0, _pages.Count).Count(Function(i) PageTop(i) <= y)
            End Get
        End Property

        ''' <summary>Scrolls page n (from 1, kept within the document) to the top of the view.</summary>
        Friend Sub GoToPage(ByVal n As Integer)
            If _pages Is Nothing Then Return
            AutoScrollPosition = New Point(-AutoScrollPosition.X, PageTop(Math.Max(1, Math.Min(n, _pages.Count)) - 1))
            RaiseEvent PageChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
            MyBase.OnScroll(se)
            RaiseEvent PageChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            RaiseEvent PageChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _pages Is Nothing Then Return
            Dim top As Single = 10 + AutoScrollPosition.Y
            For Each p As Page In _pages
                PageRenderer.Draw(e.Graphics, p, PixelsPerMm, 10 + AutoScrollPosition.X, top)
                top += p.Size.Height * PixelsPerMm + 10
            Next
        End Sub

        Public Sub DoZoomIn()
            Dim bigger As IEnumerable(Of Single) = ZoomSteps.Where(Function(z) z > _zoom)
            If bigger.Any() Then _zoom = bigger.Min()
            Relayout()
        End Sub

        Public Sub DoZoomOut()
            Dim smaller As IEnumerable(Of Single) = ZoomSteps.Where(Function(z) z < _zoom)
            If smaller.Any() Then _zoom = smaller.Max()
            Relayout()
        End Sub

        Public Sub DoScrollUp()
            AutoScrollPosition = New Point(-AutoScrollPosition.X, Math.Max(0, -AutoScrollPosition.Y - 40))
            RaiseEvent PageChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub DoScrollDown()
            AutoScrollPosition = New Point(-AutoScrollPosition.X, -AutoScrollPosition.Y + 40)
            RaiseEvent PageChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PreviewThumbnailView
        Inherits ListView
        ''' <summary>
        ''' A plain ListView that nothing here fills and that never reads UseImageAsThumbnail, so no
        ''' page thumbnails appear, unlike the ComponentOne thumbnail view.
        ''' </summary>
        Public Property UseImageAsThumbnail As Boolean
    End Class

    ''' <summary>
    ''' A preview window: the pane in the content panel, the toolbars in the top panel and the
    ''' navigation, search and status parts beside it.
    ''' </summary>
    Public Class C1PrintPreviewControl
        Inherits ToolStripContainer
        Implements ISupportInitialize

        Public ReadOnly Property PreviewPane As New C1PreviewPane With {.Dock = DockStyle.Fill}
        Public ReadOnly Property ToolBars As New PreviewToolBars
        Public ReadOnly Property PreviewNavigationPanel As New TabControl With {.Dock = DockStyle.Left, .Width = 170, .Visible = False}
        ''' <summary>
        ''' The outline and thumbnail views are never added to PreviewNavigationPanel, which stays
        ''' an empty TabControl when shown, while the ComponentOne control lists the document
        ''' outline and page thumbnails there.
        ''' </summary>
        Public ReadOnly Property PreviewOutlineView As New TreeView
        Public ReadOnly Property PreviewThumbnailView As New PreviewThumbnailView
        Public ReadOnly Property PreviewTextSearchPanel As New Panel With {.Dock = DockStyle.Right, .Visible = False}
        Public ReadOnly Property PreviewStatusBar As New StatusStrip
        Public ReadOnly Property PreviewStatusText As New ToolStripStatusLabel
        Public Property ThumbnailViewCaption As String = ""
        ''' <summary>
        ''' Stored and never read, so every toolbar button stays enabled whatever actions are set,
        ''' while the ComponentOne control enables only the listed actions.
        ''' </summary>
        Public Property AvailablePreviewActions As C1PreviewActionFlags

        Public Sub New()
            ContentPanel.Controls.Add(PreviewPane)
            ContentPanel.Controls.Add(PreviewTextSearchPanel)
            ContentPanel.Controls.Add(PreviewNavigationPanel)
            PreviewStatusBar.Items.Add(PreviewStatusText)
            BottomToolStripPanel.Controls.Add(PreviewStatusBar)
            ' The page toolbar, which the programs hide, comes last, so its room does not push the page
            ' buttons off the row. Each toolbar takes its own width whenever its buttons or page number
            ' change: where Mono's toolbar panel sizes a toolbar while placing it, it puts the toolbar's
            ' window back at its old place.
            For Each bar As PreviewToolBar In {ToolBars.Zoom, ToolBars.Text, ToolBars.Navigation, ToolBars.File, ToolBars.Page}
                Dim strip As ToolStrip = bar.ToolStrip
                AddHandler strip.Layout, Sub() strip.Width = strip.GetPreferredSize(Size.Empty).Width
                strip.PerformLayout()
                TopToolStripPanel.Controls.Add(strip)
            Next
            ' Only the buttons wired here get handlers: Open, Page setup, Back, Forward, the
            ' view-mode, hand, select and find buttons and the zoom tool do nothing when clicked,
            ' unlike their ComponentOne counterparts, and the pane always shows the pages one
            ' under the other.
            AddHandler ToolBars.File.Print.Click, Sub() Print()
            AddHandler ToolBars.File.Save.Click, Sub() Save()
            AddHandler ToolBars.File.Reflow.Click, Sub() Document = Document
            AddHandler ToolBars.Zoom.ZoomIn.Click, Sub() PreviewPane.DoZoomIn()
            AddHandler ToolBars.Zoom.ZoomOut.Click, Sub() PreviewPane.DoZoomOut()
            AddHandler ToolBars.Navigation.GoFirst.Click, Sub() PreviewPane.GoToPage(1)
            AddHandler ToolBars.Navigation.GoPrev.Click, Sub() PreviewPane.GoToPage(PreviewPane.CurrentPage - 1)
            AddHandler ToolBars.Navigation.GoNext.Click, Sub() PreviewPane.GoToPage(PreviewPane.CurrentPage + 1)
            AddHandler ToolBars.Navigation.GoLast.Click, Sub() PreviewPane.GoToPage(PreviewPane.PageCount)
            AddHandler PreviewPane.PageChanged, Sub()
                                                    ToolBars.Navigation.LblPage.Text = CStr(PreviewPane.CurrentPage)
                                                    ToolBars.Navigation.LblOfPages.Text = "/ " & PreviewPane.PageCount
                                                End Sub
        End Sub

        Public Property Document As Object
            Get
                Return PreviewPane.Document
            End Get
            Set(ByVal value As Object)
                PreviewPane.Document = value
            End Set
        End Property

        Public Property NavigationPanelVisible As Boolean
            Get
                Return PreviewNavigationPanel.Visible
            End Get
            Set(ByVal value As Boolean)
                PreviewNavigationPanel.Visible = value
            End Set
        End Property

        Private Sub Print()
            Dim doc As C1PrintDocument = TryCast(Document, C1PrintDocument)
            If doc IsNot Nothing Then doc.PrintDialog()
        End Sub

        Private Sub Save()
            Dim doc As C1PrintDocument = TryCast(Document, C1PrintDocument)
            If doc Is Nothing Then Return
            ' The dialog offers PDF alone, while the ComponentOne Save button can export to
            ' further formats.
            Using dlg As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf", .DefaultExt = "pdf"}
                If dlg.ShowDialog() = DialogResult.OK Then doc.Export(dlg.FileName)
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>One toolbar of the control; its items are ordinary ToolStrip items.</summary>
        Public Class PreviewToolBar
            Public ReadOnly Property ToolStrip As New ToolStrip

            Public Property Visible As Boolean
                Get
                    Return ToolStrip.Visible
                End Get
                Set(ByVal value As Boolean)
                    ToolStrip.Visible = value
                End Set
            End Property

            Protected Function Button(ByVal text As String) As ToolStripButton
                Dim b As New ToolStripButton(text) With {.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText}
                ToolStrip.Items.Add(b)
                Return b
            End Function
        End Class

        Public Class FileToolBar
            Inherits PreviewToolBar
            Public ReadOnly Open As ToolStripButton = Button("Open")
            Public ReadOnly Save As ToolStripButton = Button("Save")
            Public ReadOnly Print As ToolStripButton = Button("Print")
            Public ReadOnly PageSetup As ToolStripButton = Button("Page setup")
            Public ReadOnly Reflow As ToolStripButton = Button("Reflow")
            ''' <summary>
            ''' The ToolTip strings of these toolbar classes are stored and never given to the
            ''' buttons, unlike the ComponentOne toolbars, which show them as the buttons' tips.
            ''' </summary>
            Public Property ToolTipFileOpen As String
            Public Property ToolTipFileSave As String
            Public Property ToolTipPageSetup As String
            Public Property ToolTipPrint As String
            Public Property ToolTipReflow As String
        End Class

        Public Class NavigationToolBar
            Inherits PreviewToolBar
            Public ReadOnly GoFirst As ToolStripButton = Button("|<")
            Public ReadOnly GoPrev As ToolStripButton = Button("<")
            Public ReadOnly LblPage As New ToolStripLabel
            Public ReadOnly LblOfPages As New ToolStripLabel
            Public ReadOnly GoNext As ToolStripButton = Button(">")
            Public ReadOnly GoLast As ToolStripButton = Button(">|")
            Public ReadOnly HistoryPrev As ToolStripButton = Button("Back")
            Public ReadOnly HistoryNext As ToolStripButton = Button("Forward")
            Public Property ToolTipPageNo As String
            Public Property ToolTipGoToFirstPage As String
            Public Property ToolTipGoToPrevPage As String
            Public Property ToolTipGoToNextPage As String
            Public Property ToolTipGoToLastPage As String
            Public Property ToolTipHistoryPrev As String
            Public Property ToolTipHistoryNext As String

            Public Sub New()
                ToolStrip.Items.Insert(2, LblPage)
                ToolStrip.Items.Insert(3, LblOfPages)
            End Sub
        End Class

        Public Class PageToolBar
            Inherits PreviewToolBar
            Public ReadOnly [Single] As ToolStripButton = Button("Single")
            Public ReadOnly Continuous As ToolStripButton = Button("Continuous")
            Public ReadOnly Facing As ToolStripButton = Button("Facing")
            Public ReadOnly FacingContinuous As ToolStripButton = Button("Facing continuous")
            Public Property ToolTipViewSinglePage As String
            Public Property ToolTipViewContinuous As String
            Public Property ToolTipViewFacing As String
            Public Property ToolTipViewFacingContinuous As String
        End Class

        Public Class TextToolBar
            Inherits PreviewToolBar
            Public ReadOnly Hand As ToolStripButton = Button("Hand")
            Public ReadOnly SelectText As ToolStripButton = Button("Select")
            Public ReadOnly Find As ToolStripButton = Button("Find")
            Public Property ToolTipToolHand As String
            Public Property ToolTipToolTextSelect As String
            Public Property ToolTipFind As String
        End Class

        Public Class ZoomToolBar
            Inherits PreviewToolBar
            Public ReadOnly ZoomIn As ToolStripButton = Button("+")
            Public ReadOnly ZoomOut As ToolStripButton = Button("-")
            ''' <summary>
            ''' ZoomInTool and ZoomOutTool are never added to this split button's drop-down, so its
            ''' menu is empty, unlike the ComponentOne zoom tool.
            ''' </summary>
            Public ReadOnly ZoomTool As New ToolStripSplitButton("Zoom")
            Public ReadOnly ZoomInTool As New ToolStripMenuItem("Zoom in")
            Public ReadOnly ZoomOutTool As New ToolStripMenuItem("Zoom out")
            Public Property ToolTipZoomIn As String
            Public Property ToolTipZoomOut As String
            Public Property ToolTipZoomTool As String
            Public Property ToolTipZoomFactor As String
            Public Property ToolTipToolZoomIn As String
            Public Property ToolTipToolZoomOut As String

            Public Sub New()
                ToolStrip.Items.Add(ZoomTool)
            End Sub
        End Class

        Public Class PreviewToolBars
            Public ReadOnly Property File As New FileToolBar
            Public ReadOnly Property Navigation As New NavigationToolBar
            Public ReadOnly Property Page As New PageToolBar
            Public ReadOnly Property Text As New TextToolBar
            Public ReadOnly Property Zoom As New ZoomToolBar
        End Class
    End Class

End Namespace
