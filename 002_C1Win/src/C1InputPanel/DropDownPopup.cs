/*
 * Drop-down popup for an InputDatePickerElement. It runs embedded and leaves Enter and Escape to
 * other handlers, so the base key-press code does not close it. It centers itself under the anchor
 * when it is wider than the anchor, and it closes on F4 or Alt+Up. Its view releases mouse capture
 * whenever a clearable element takes it.
 */
namespace C1.Win.C1InputPanel
{
    using C1.Framework;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    internal class DropDownPopup : PopupTracker
    {
        public DropDownPopup(InputDatePickerElement element) : base(element)
        {
            this.SetIsEmbedded(true);
            this.SetIsEnterAccepted(true);
            this.SetIsEscapeHandled(true);
        }

        internal override C1.Framework.XView CreateView()
        {
            return new DropDownView();
        }

        protected override void PositionPopup(ref int x, ref int y, ref int width, ref int height, Rectangle anchorBounds)
        {
            // The 4 pixels for the frame are added here even when the popup is borderless; the
            // base version skips them in that case.
            width += 4;
            height += 4;
            Rectangle bounds = Screen.FromControl(this.GetAnchorControl()).Bounds;
            // A popup at least as wide as the anchor is centered on it. For an anchor with X 100
            // and width 80, a popup of width 120 gives x = 100 - (40 >> 1) = 80. A narrower popup
            // is right-aligned with the anchor.
            if (width >= anchorBounds.Width)
            {
                x = anchorBounds.X - ((width - anchorBounds.Width) >> 1);
            }
            else
            {
                x = anchorBounds.Right - width;
            }
            if ((x + width) > bounds.Right)
            {
                x = bounds.Right - width;
            }
            if (x < bounds.Left)
            {
                x = bounds.Left;
            }
            // The popup opens below the anchor and flips above it when it would cross the screen
            // bottom. If it would then cross the screen top, it sits flush with the screen bottom.
            y = anchorBounds.Bottom;
            if ((y + height) > bounds.Bottom)
            {
                y = anchorBounds.Top - height;
                if (y < bounds.Top)
                {
                    y = bounds.Bottom - height;
                }
            }
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            // A KeyData of F4 means F4 with no modifier, and Alt+Up needs Alt alone. Both keys
            // close through ConfirmPopup, so whether the popup accepts depends on the
            // AcceptOnClose flag, which this class never sets.
            if (!e.Handled && ((e.KeyData == Keys.F4) || ((e.Modifiers == Keys.Alt) && (e.KeyCode == Keys.Up))))
            {
                e.Handled = true;
                this.ConfirmPopup();
            }
        }

        private class DropDownView : XView
        {
            public DropDownView()
            {
                this.SmallChange = new Size(0, 0);
            }

            protected override void OnMouseDown(MouseEventArgs e)
            {
                base.OnMouseDown(e);
                // Capture is dropped as soon as the base handler has given it to a clearable
                // element.
                if (this.CapturedElement is ElementContainer.ClearableElement)
                {
                    this.CapturedElement = null;
                }
            }
        }
    }
}
