/*
 * List popup for an InputComboBoxElement. It sizes itself around the host's frame panel, adds
 * scrolling when the list does not fit, and flips above the anchor with the grip on top when there
 * is no room below. In its view, pressing on a list item starts a drag. While dragging, hovering
 * over an item selects it, and holding the pointer above or below the frame panel lets a shared 80
 * ms timer step the selection through ScrollBy. Embedded popups forward unhandled keys and wheel
 * input to the combo box.
 */
namespace C1.Win.C1InputPanel
{
    using C1.Framework;
    using System;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    internal class ScrollingListPopup : PopupTracker
    {
        private InputComboBoxElement comboBox;
        private PanelContainer host;
        private InputOptionElement selectedItem;
        /// <summary>
        /// The timer, the dragging popup and the direction are static, so only one popup
        /// drag-scrolls at a time. The direction is only ever set to -1, 0 or 1.
        /// </summary>
        private static Timer scrollTimer;
        private static ScrollingListPopup scrollingPopup;
        private static int scrollDirection;

        static ScrollingListPopup()
        {
            scrollTimer = new Timer();
            scrollTimer.Tick += new EventHandler(ScrollingListPopup.OnScrollTimerTick);
            scrollTimer.Interval = 80;
        }

        public ScrollingListPopup(InputComboBoxElement comboBox) : base(comboBox)
        {
            this.comboBox = comboBox;
            this.host = comboBox.ac();
            // The popup accepts on close. For a combo box that is not animated, the popup is
            // embedded and keeps Enter and Escape away from the base key handling.
            this.SetAcceptOnClose(true);
            if (!comboBox.IsAnimated())
            {
                this.SetIsEmbedded(true);
                this.SetIsEnterAccepted(true);
                this.SetIsEscapeHandled(true);
            }
        }

        private static void OnScrollTimerTick(object sender, EventArgs e)
        {
            // Each tick steps the dragging popup's selection by scrollDirection. A zero direction,
            // or no dragging popup, does nothing.
            ScrollingListPopup popup = scrollingPopup;
            if (popup != null)
            {
                int direction = scrollDirection;
                if (direction == 0)
                {
                    return;
                }
                popup.ScrollBy(direction);
            }
        }

        internal InputComboBoxElement GetPanel()
        {
            return this.comboBox;
        }

        internal PanelContainer GetHost()
        {
            return this.host;
        }

        internal InputOptionElement GetSelectedItem()
        {
            return this.selectedItem;
        }

        internal void SetSelectedItem(InputOptionElement item)
        {
            this.selectedItem = item;
        }

        /// <summary>
        /// Nothing scrolls without a current selection. Otherwise the combo box's a() maps the item
        /// and the direction to the new selection.
        /// </summary>
        internal void ScrollBy(int direction)
        {
            InputOptionElement item = this.selectedItem;
            if (item != null)
            {
                this.selectedItem = this.comboBox.a(item, direction);
            }
        }

        internal override C1.Framework.XView CreateView()
        {
            return new ScrollingListView(this);
        }

        /// <summary>
        /// Resets the frame panel before the base class measures the element, then returns false so
        /// that measuring and PositionPopup still run.
        /// </summary>
        protected override bool TryCustomLayout(ref int x, ref int y, ref int width, ref int height, Rectangle anchorBounds)
        {
            FramePanel panel = this.host.GetFramePanel();
            panel.a(ScrollBars.Vertical);
            panel.q().a(Point.Empty);
            panel.s().l(-1);
            panel.l(-1);
            return false;
        }

        protected override void PositionPopup(ref int x, ref int y, ref int width, ref int height, Rectangle anchorBounds)
        {
            FramePanel panel = this.host.GetFramePanel();
            // Height is the grip plus the list height from w() plus the 4-pixel frame, and width
            // is the host's de() plus 4. The host's minimum height is the grip plus itemsHeight
            // capped at 40.
            int listHeight = this.comboBox.w();
            panel.k(listHeight);
            int gripHeight = this.comboBox.IsTransparent() ? this.host.GetGripResizer().c5() : 0;
            int itemsHeight = this.comboBox.bav();
            this.host.SetMinimumHeight(gripHeight + Math.Min(itemsHeight, 40));
            height = gripHeight + listHeight + 4;
            int contentWidth = this.host.de();
            panel.s().l(contentWidth);
            width = contentWidth + 4;
            Rectangle screenBounds = Screen.FromControl(this.GetAnchorControl()).Bounds;
            bool gripOnTop = false;
            // The popup tries below the anchor first, then above it with the grip on top. If
            // neither fits, it takes the larger side, is cut to reach the screen edge, and the
            // list area is set to that height minus the grip and frame. For example, with a screen
            // of 0..768, an anchor of 200..220 and a height of 600: below would end at 820 and
            // above would start at -400. The 200 pixels above are fewer than the 548 below, so y =
            // 220 and height = 548.
            y = anchorBounds.Bottom;
            if ((y + height) > screenBounds.Bottom)
            {
                y = anchorBounds.Top - height;
                if (y >= screenBounds.Top)
                {
                    gripOnTop = true;
                }
                else
                {
                    if ((anchorBounds.Top - screenBounds.Top) > (screenBounds.Bottom - anchorBounds.Bottom))
                    {
                        gripOnTop = true;
                        y = screenBounds.Top;
                        height = anchorBounds.Top - y;
                    }
                    else
                    {
                        y = anchorBounds.Bottom;
                        height = screenBounds.Bottom - y;
                    }
                    panel.k(height - gripHeight - 4);
                }
            }
            // A scroll bar is used when the list area is shorter than itemsHeight or the combo box
            // is transparent, and its width from t().de() is added to the popup. Otherwise
            // scrolling is turned off.
            if (((height - gripHeight - 4) < itemsHeight) || this.comboBox.IsTransparent())
            {
                panel.a(true);
                contentWidth += panel.t().de();
                panel.l(contentWidth);
                width = contentWidth + 4;
            }
            else
            {
                panel.a(false);
                panel.a(ScrollBars.None);
            }
            // The popup is never narrower than the anchor. When it is widened, the content width
            // is recomputed and, if panel.r() is true, reduced by the scroll bar width.
            if (width < anchorBounds.Width)
            {
                width = anchorBounds.Width;
                contentWidth = width - 4;
                panel.l(contentWidth);
                if (panel.r())
                {
                    contentWidth -= panel.t().de();
                }
                panel.s().l(contentWidth);
            }
            // The popup is left-aligned with the anchor, then clamped to the screen's right edge
            // and then its left edge.
            x = anchorBounds.X;
            if ((x + width) > screenBounds.Right)
            {
                x = screenBounds.Right - width;
            }
            if (x < screenBounds.Left)
            {
                x = screenBounds.Left;
            }
            // The grip goes on top only when the popup ended up above the anchor.
            this.host.SetGripOnTop(gripOnTop);
        }

        protected override void OnPopupShown()
        {
            base.OnPopupShown();
            // Only a popup that is not embedded moves focus to the text box from al(), and only
            // when that box is not already focused. Embedded popups focus their view in
            // ActivatePopup.
            if (!base.GetIsEmbedded())
            {
                TextBox textBox = this.comboBox.al();
                if (!textBox.Focused)
                {
                    textBox.Focus();
                }
            }
            this.host.SetNeedsRefresh(true);
        }

        protected override void OnPopupHidden()
        {
            // comboBox.b(null) runs before the base hook each time the popup hides.
            this.comboBox.b((InputOptionElement) null);
            base.OnPopupHidden();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            // Only embedded popups, whose view holds the focus, forward unhandled keys to the
            // combo box.
            if (base.GetIsEmbedded() && !e.Handled)
            {
                this.comboBox.c(e);
            }
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (base.GetIsEmbedded() && !e.Handled)
            {
                this.comboBox.b(e);
            }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            // The wheel is forwarded to the combo box only for embedded popups.
            if (base.GetIsEmbedded())
            {
                this.comboBox.d(null, e);
            }
        }

        private class ScrollingListView : XView
        {
            private ScrollingListPopup popup;
            /// <summary>
            /// Set by a mouse-down on a list item and cleared by the next mouse-up.
            /// </summary>
            private bool dragging;

            internal ScrollingListView(ScrollingListPopup popup)
            {
                this.popup = popup;
            }

            protected override void OnMouseDown(MouseEventArgs e)
            {
                base.OnMouseDown(e);
                // A press on a list item starts a drag. The item from b() becomes the selection,
                // capture moves to the host, and the shared timer starts with direction 0, so
                // nothing scrolls until the pointer moves past the panel vertically.
                ListItemElement item = this.CapturedElement as ListItemElement;
                if (item != null)
                {
                    this.dragging = true;
                    this.popup.SetSelectedItem(item.b());
                    this.CapturedElement = this.popup.GetHost();
                    scrollDirection = 0;
                    scrollingPopup = this.popup;
                    scrollTimer.Start();
                }
            }

            protected override void OnMouseUp(MouseEventArgs e)
            {
                // Ending a drag stops the timer. If an item is still selected and the pointer is
                // not over any list item, the combo box's b() gets null. The selection and capture
                // are cleared before the base handler runs.
                if (this.dragging)
                {
                    scrollingPopup = null;
                    scrollTimer.Stop();
                    if ((this.popup.GetSelectedItem() != null) && !(this.HoveredElement is ListItemElement))
                    {
                        this.popup.GetPanel().b((InputOptionElement) null);
                    }
                    this.popup.SetSelectedItem(null);
                    this.CapturedElement = null;
                    this.dragging = false;
                }
                base.OnMouseUp(e);
            }

            protected override void OnMouseMove(MouseEventArgs e)
            {
                // AutoHide is set only for the length of the base handler.
                this.popup.SetIsAutoHide(true);
                base.OnMouseMove(e);
                this.popup.SetIsAutoHide(false);
                ListItemElement item = this.HoveredElement as ListItemElement;
                InputComboBoxElement comboBox = this.popup.GetPanel();
                // Within 150 ms (1,500,000 ticks of 100 ns) of the tick value from u(), hovering
                // is ignored and scrolling stops.
                if ((DateTime.UtcNow.Ticks - comboBox.u()) < 1500000L)
                {
                    scrollDirection = 0;
                    return;
                }
                // Hovering over an item passes it to the combo box's b(). While dragging, it also
                // becomes the selection and scrolling stops.
                if (item != null)
                {
                    if (this.dragging)
                    {
                        scrollDirection = 0;
                        this.popup.SetSelectedItem(item.b());
                    }
                    comboBox.b(item.b());
                    return;
                }
                // Dragging to or past the frame panel's top edge scrolls up (-1), and to or past
                // its bottom edge scrolls down (1); both comparisons include the edge itself.
                // Between the two edges, leaving the panel sideways clears the selection.
                if (this.dragging && (this.popup.GetSelectedItem() != null))
                {
                    Rectangle bounds = this.c((IFrameworkElement) this.popup.GetHost().GetFramePanel());
                    if (e.Y <= bounds.Top)
                    {
                        scrollDirection = -1;
                        return;
                    }
                    if (e.Y >= bounds.Bottom)
                    {
                        scrollDirection = 1;
                        return;
                    }
                    scrollDirection = 0;
                    if (!bounds.Contains(e.X, e.Y))
                    {
                        this.popup.SetSelectedItem(null);
                        comboBox.b((InputOptionElement) null);
                    }
                }
            }

            protected override void OnMouseWheel(MouseEventArgs e)
            {
                // The wheel goes to the first element on the chain from o() through dc() for which
                // both df() and e() return true. The base handling runs only if no element takes
                // it.
                for (IFrameworkElement element = this.o(); element != null; element = element.dc())
                {
                    if (element.df() && element.e(e))
                    {
                        return;
                    }
                }
                base.OnMouseWheel(e);
            }
        }
    }
}
