/*
 * Drag handle that resizes the combo box popup and its view vertically. OnMouseDown records how
 * far the press is from the moving edge and clears the form region. OnMouseMove turns pointer
 * movement into a new height, clamped to the container's minimum. OnMouseUp restores the popup
 * region and ends the drag.
 */
namespace C1.Win.C1InputPanel
{
	using C1.Framework;
	using System.Windows.Forms;
	using System.Drawing;

	internal class GripResizer : ArrowGlyph
	{
		private int dragOffset;
		private PanelContainer container;
		private bool dragging;

		internal GripResizer(PanelContainer container)
		{
			this.container = container;
			this.ap(true);
		}

		public override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button == MouseButtons.Left)
			{
				Form form = this.container.GetOwner().a3();
				XView view = this.container.ct() as XView;
				if (form != null && view != null)
				{
					form.Region = null;
					if (this.container.IsGripOnTop())
					{
						this.dragOffset = e.Y;
					}
					else
					{
						this.dragOffset = view.Height - e.Y;
					}
					this.dragging = true;
				}
			}
		}

		public override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (e.Button == MouseButtons.Left)
			{
				PopupTracker popup = this.container.GetOwner().a3();
				if (popup != null)
				{
					popup.UpdateRegion();
				}
				this.dragging = false;
			}
		}

		public override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (this.dragging)
			{
				PopupTracker popup = this.container.GetOwner().a3();
				XView view = this.container.ct() as XView;
				if (popup != null && view != null)
				{
					int height = 0;
					if (this.container.IsGripOnTop())
					{
						// With the grip on top, moving up grows the view: height 200, offset 4 and
						// Y at -16 give 220. With the grip at the bottom, offset 5 and Y at 235
						// give 240.
						height = view.Height + this.dragOffset - e.Y;
					}
					else
					{
						height = e.Y + this.dragOffset;
					}
					if (height < this.container.GetMinimumHeight())
					{
						height = this.container.GetMinimumHeight();
					}
					int delta = height - view.Height;
					FramePanel framePanel = this.container.GetFramePanel();
					framePanel.k(framePanel.c5() + delta);
					view.Height += delta;
					if (this.container.IsGripOnTop())
					{
						// Moves the popup up by delta while growing it by delta, so its bottom
						// edge stays put when the grip is on top.
						popup.SetBounds(0, popup.Top - delta, 0, popup.Height + delta, BoundsSpecified.Y | BoundsSpecified.Height);
					}
					else
					{
						popup.Height += delta;
					}
				}
			}
		}
	}
}
