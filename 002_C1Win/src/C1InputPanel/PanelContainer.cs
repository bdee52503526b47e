/*
 * Drop-down pane of a combo box element whose two children are a frame panel, which wraps the
 * option list, and a grip resizer. SetGripOnTop reorders those children. UpdateItems restyles the
 * pane, the scroll bar and the grip from the defaults, and DrawContent applies a pending
 * reselection and the thumb background. GripResizer reads the minimum height, grip side and frame
 * panel from here while dragging.
 */
namespace C1.Win.C1InputPanel
{
	using C1.Framework;
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	internal class PanelContainer : InputPanelGroup
	{
		private FramePanel framePanel;
		private ElementList elementList;
		private GripResizer gripResizer;
		private ArrowGlyph gripGlyph;
		private int minimumHeight;
		private bool needsRefresh;
		private bool gripOnTop;

		internal PanelContainer(InputComboBoxElement owner) : base(owner)
		{
			this.framePanel = new FramePanel();
			this.elementList = new ElementList();
			this.gripResizer = new GripResizer(this);
			this.gripGlyph = new ArrowGlyph();
			this.framePanel.a(this.elementList);
			// The scroll bar change handler swaps arrow images, and the children start frame
			// first, then grip, matching gripOnTop's default of false.
			this.framePanel.t().a(new System.EventHandler(this.OnScrollBarChanged));
			this.gripResizer.a5().Add(this.gripGlyph);
			this.a5().Add(this.framePanel);
			this.a5().Add(this.gripResizer);
		}

		internal int GetMinimumHeight()
		{
			return this.minimumHeight;
		}

		internal void SetMinimumHeight(int value)
		{
			this.minimumHeight = value;
		}

		internal bool IsGripOnTop()
		{
			return this.gripOnTop;
		}

		/// <summary>
		/// Clears and re-adds the two children so the grip comes first when it is on top. The theme
		/// is reapplied through a3() only when bb() is true on the owner.
		/// </summary>
		internal void SetGripOnTop(bool value)
		{
			if (this.gripOnTop != value)
			{
				this.a5().Clear();
				this.gripOnTop = value;
				if (value)
				{
					this.a5().Add(this.gripResizer);
					this.a5().Add(this.framePanel);
				}
				else
				{
					this.a5().Add(this.framePanel);
					this.a5().Add(this.gripResizer);
				}
				if (this.GetOwner().bb())
				{
					this.GetOwner().a3().ApplyTheme();
				}
			}
		}

		internal bool IsNeedsRefresh()
		{
			return this.needsRefresh;
		}

		internal void SetNeedsRefresh(bool value)
		{
			this.needsRefresh = value;
		}

		/// <summary>
		/// Returns the option list's items, not this container's own children, which are the frame
		/// panel and the grip.
		/// </summary>
		internal override IElementCollection GetItems()
		{
			return this.elementList.a5();
		}

		internal FramePanel GetFramePanel()
		{
			return this.framePanel;
		}

		internal LayoutManager GetLayout()
		{
			return this.framePanel.q();
		}

		internal ArrowGlyph GetGripResizer()
		{
			return this.gripResizer;
		}

		internal override void UpdateItems(Defaults styles)
		{
			this.b(styles.GetComboBoxElement(ComboBoxStyles.Pane).e());
			XView view = this.ct() as XView;
			if (view != null)
			{
				this.c7().a(view.Font);
			}
			this.framePanel.b(styles.GetComboBoxElement(ComboBoxStyles.Pane));
			this.elementList.b(styles.GetComboBoxElement(ComboBoxStyles.Pane));
			ScrollBarPanel scrollBar = this.framePanel.t();
			scrollBar.a(true);
			// The scroll bar width is 18 under large DPI and 16 otherwise.
			scrollBar.l(InputUtil.IsLargeDPI ? 18 : 16);
			ScrollBarElement element = styles.GetScrollBarElement(ScrollBarStyles.Arrow).e();
			scrollBar.h().b(element);
			element.b(styles.LineUpImage());
			element.av().b(styles.LineUpHotImage());
			element.y().b(styles.LineUpPressedImage());
			element.s().b(styles.LineUpDisabledImage());
			element = styles.GetScrollBarElement(ScrollBarStyles.Arrow).e();
			scrollBar.o().b(element);
			element.b(styles.LineDownImage());
			element.av().b(styles.LineDownHotImage());
			element.y().b(styles.LineDownPressedImage());
			element.s().b(styles.LineDownDisabledImage());
			// One page element object serves both page regions, so both share its image.
			element = styles.GetScrollBarElement(ScrollBarStyles.Page).e();
			scrollBar.b().b(element);
			scrollBar.e().b(element);
			element.b(styles.PageVerticalImage());
			element = styles.GetScrollBarElement(ScrollBarStyles.Thumb).e();
			scrollBar.d().b(element);
			element.b(styles.ThumbVerticalImage());
			element.av().b(styles.ThumbVerticalHotImage());
			element.y().b(styles.ThumbVerticalPressedImage());
			base.UpdateItems(styles);
			// When the host's IsTransparent is false, the grip is hidden and not styled. Otherwise
			// it takes the top or bottom grip style and its height from that style, and the handle
			// takes its size from its own style.
			if (!this.GetHost().IsTransparent())
			{
				this.gripResizer.aq(false);
				return;
			}
			this.gripResizer.b(this.gripOnTop ? styles.GetComboBoxElement(ComboBoxStyles.GripTopPanel) : styles.GetComboBoxElement(ComboBoxStyles.GripPanel));
			this.gripResizer.k(this.gripResizer.c7().f().Height);
			this.gripGlyph.b(styles.GetComboBoxElement(ComboBoxStyles.GripHandle));
			this.gripGlyph.d(this.gripGlyph.c7().f().Size);
			this.gripResizer.aq(true);
		}

		public override void DrawContent(Graphics graphics)
		{
			base.DrawContent(graphics);
			// A pending reselection runs once, on the next draw, and clears the flag before
			// calling into the host.
			if (this.needsRefresh)
			{
				this.needsRefresh = false;
				InputOptionElement selected = this.GetHost().ah();
				if (selected != null)
				{
					this.GetHost().a(selected, true);
				}
			}
			ScrollBarPanel.PaneBackground background = this.framePanel.t().d();
			C1InputPanel panel = this.GetOwner().GetInputComponent().InputPanel;
			// The thumb pane image is set when its c5() is at least 14 and a panel exists, and
			// cleared otherwise.
			if (panel != null && background.c5() >= 14)
			{
				background.a(panel.XInputPanel.i().ThumbVerticalElementImage());
				return;
			}
			background.a((Image)null);
		}

		internal InputComboBoxElement GetHost()
		{
			return (InputComboBoxElement)this.GetOwner();
		}

		/// <summary>
		/// Switches both line arrows between bright and normal images according to cq(), then calls
		/// cs(). Nothing happens without a panel or without either arrow style.
		/// </summary>
		private void OnScrollBarChanged(object sender, EventArgs e)
		{
			ScrollBarPanel scrollBar = this.framePanel.t();
			ScrollBarElement upStyle = scrollBar.h().c7();
			ScrollBarElement downStyle = scrollBar.o().c7();
			C1InputPanel panel = this.GetOwner().GetInputComponent().InputPanel;
			if (panel != null && upStyle != null && downStyle != null)
			{
				Defaults styles = panel.XInputPanel.i();
				if (scrollBar.cq())
				{
					upStyle.b(styles.LineUpBrightImage());
					downStyle.b(styles.LineDownBrightImage());
				}
				else
				{
					upStyle.b(styles.LineUpImage());
					downStyle.b(styles.LineDownImage());
				}
				scrollBar.cs();
			}
		}
	}
}
