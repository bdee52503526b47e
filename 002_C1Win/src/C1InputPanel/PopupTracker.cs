/*
 * Base form for input-panel popups that can nest. A popup's parent is the form that holds its
 * anchor control, a parent popup links to its open child through childPopup, and the first
 * non-popup form up that chain is the root. ShowPopup links the popup and makes it visible, which
 * sizes and places it in OnVisibleChanged. It then activates the popup, which installs it as an
 * application message filter and as the shared currentPopup. Clicks and focus changes seen by
 * PreFilterMessage, deactivation, cancel mode and key presses lead to the hide routines. These all
 * go through HideSelf, which closes children first, restores owner state and then commits or
 * dismisses.
 */
namespace C1.Win.C1InputPanel
{
    using C1.Framework;
    using System;
    using System.Collections;
    using System.Collections.Specialized;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Runtime.CompilerServices;
    using System.Security.Permissions;
    using System.Windows.Forms;

    internal abstract class PopupTracker : Form, IMessageFilter
    {
        /// <summary>
        /// Each flag constant is a distinct power of two used directly as a BitVector32 mask, so
        /// each one maps to its own bit of flags. A new flag needs the next unused power of two.
        /// </summary>
        private const int AcceptOnCloseFlag = 1;
        private const int ClosingFlag = 2;
        private const int EmbeddedFlag = 4;
        private const int FocusSavedFlag = 8;
        private const int AutoHideFlag = 16;
        private const int BorderlessFlag = 32;
        private const int EscapeHandledFlag = 64;
        private const int LockedFlag = 128;
        private const int EnterAcceptedFlag = 256;
        private const int OwnerTopMostFlag = 512;
        private const int RoundedRegionFlag = 1024;
        /// <summary>
        /// The popup whose message filter was most recently installed. It is shared by every popup
        /// and is cleared by RemoveMessageFilter.
        /// </summary>
        private static PopupTracker currentPopup;
        private PanelOwner owner;
        /// <summary>
        /// The open popup anchored inside this one. It is cleared when the child is hidden through
        /// this popup or when the chain is unlinked during a hide.
        /// </summary>
        private PopupTracker childPopup;
        /// <summary>
        /// The non-popup parent form whose TopMost ShowPopup switched off. It is kept so HideSelf
        /// can switch TopMost back on.
        /// </summary>
        private System.Windows.Forms.Form topMostOwner;
        /// <summary>
        /// Popups that were already marked FocusSaved when SaveFocusState ran. RestoreFocusState
        /// leaves those marked and then drops the list.
        /// </summary>
        private ArrayList focusSavedPopups;
        private C1.Framework.XView view;
        private BitVector32 flags = new BitVector32(0);

        internal abstract C1.Framework.XView CreateView();

        public PopupTracker(PanelOwner owner)
        {
            this.owner = owner;
            this.SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
            this.SetStyle(ControlStyles.ResizeRedraw, true);
            this.SetStyle(ControlStyles.Opaque, true);
            base.KeyPreview = true;
            base.StartPosition = FormStartPosition.Manual;
            base.FormBorderStyle = FormBorderStyle.None;
            base.ShowInTaskbar = false;
            this.SetIsRoundedRegion(true);
            // CreateView is virtual and runs here, before any derived constructor body. Overrides
            // therefore must not depend on fields that a subclass sets in its own constructor.
            this.view = this.CreateView();
            this.view.BorderStyle = BorderStyle.None;
            this.view.Cursor = Cursors.Default;
            this.view.ScrollBars = ScrollBars.None;
            this.view.Element = (IFrameworkElement) this.owner.a2();
            this.view.Dock = DockStyle.None;
            this.view.Anchor = AnchorStyles.Left | AnchorStyles.Top;
            // The text rendering hint and font are copied from the anchor only when the anchor is
            // an XView.
            XView anchorView = this.owner.ct() as XView;
            if (anchorView != null)
            {
                this.view.TextRenderingHint = anchorView.TextRenderingHint;
                this.view.Font = anchorView.Font;
            }
            base.Controls.Add(this.view);
        }

        protected override void Dispose(bool disposing)
        {
            // Removing the filter here stops Application from keeping a filter that points at a
            // disposed popup, and it also clears currentPopup.
            if (object.ReferenceEquals(currentPopup, this))
            {
                this.RemoveMessageFilter();
            }
            base.Dispose(disposing);
        }

        internal static PopupTracker GetCurrentPopup()
        {
            return currentPopup;
        }

        internal static void SetCurrentPopup(PopupTracker popup)
        {
            currentPopup = popup;
        }

        internal PanelOwner GetOwner()
        {
            return this.owner;
        }

        internal C1.Framework.XView GetView()
        {
            return this.view;
        }

        internal bool GetAcceptOnClose()
        {
            return this.flags[AcceptOnCloseFlag];
        }

        internal void SetAcceptOnClose(bool value)
        {
            this.flags[AcceptOnCloseFlag] = value;
        }

        internal bool GetIsClosing()
        {
            return this.flags[ClosingFlag];
        }

        internal void SetIsClosing(bool value)
        {
            this.flags[ClosingFlag] = value;
        }

        internal bool GetIsEmbedded()
        {
            return this.flags[EmbeddedFlag];
        }

        internal void SetIsEmbedded(bool value)
        {
            // The handle is recreated only when the value really changes, because CreateParams
            // picks window styles from this flag.
            if (value != this.GetIsEmbedded())
            {
                this.flags[EmbeddedFlag] = value;
                this.RecreateHandle();
            }
        }

        internal bool GetIsFocusSaved()
        {
            return this.flags[FocusSavedFlag];
        }

        internal void SetIsFocusSaved(bool value)
        {
            this.flags[FocusSavedFlag] = value;
        }

        internal bool GetIsAutoHide()
        {
            return this.flags[AutoHideFlag];
        }

        internal void SetIsAutoHide(bool value)
        {
            this.flags[AutoHideFlag] = value;
        }

        internal bool GetIsBorderless()
        {
            return this.flags[BorderlessFlag];
        }

        internal void SetIsBorderless(bool value)
        {
            this.flags[BorderlessFlag] = value;
        }

        internal bool GetIsEscapeHandled()
        {
            return this.flags[EscapeHandledFlag];
        }

        internal void SetIsEscapeHandled(bool value)
        {
            this.flags[EscapeHandledFlag] = value;
        }

        internal bool GetIsLocked()
        {
            return this.flags[LockedFlag];
        }

        internal void SetIsLocked(bool value)
        {
            this.flags[LockedFlag] = value;
        }

        internal bool GetIsEnterAccepted()
        {
            return this.flags[EnterAcceptedFlag];
        }

        internal void SetIsEnterAccepted(bool value)
        {
            this.flags[EnterAcceptedFlag] = value;
        }

        private bool GetIsOwnerTopMost()
        {
            return this.flags[OwnerTopMostFlag];
        }

        private void SetIsOwnerTopMost(bool value)
        {
            this.flags[OwnerTopMostFlag] = value;
        }

        internal bool GetIsRoundedRegion()
        {
            return this.flags[RoundedRegionFlag];
        }

        internal void SetIsRoundedRegion(bool value)
        {
            this.flags[RoundedRegionFlag] = value;
        }

        internal virtual void ApplyTheme()
        {
            // Nothing changes when the input component has no InputPanel.
            C1InputPanel panel = this.owner.GetInputComponent().InputPanel;
            if (panel != null)
            {
                Defaults defaults = panel.XInputPanel.i();
                this.BackColor = defaults.PanelColor;
                this.owner.a2().UpdateItems(defaults);
            }
        }

        protected virtual bool TryCustomLayout(ref int x, ref int y, ref int width, ref int height, Rectangle anchorBounds)
        {
            return false;
        }

        protected virtual void PositionPopup(ref int x, ref int y, ref int width, ref int height, Rectangle anchorBounds)
        {
            // The 4 extra pixels hold the 2-pixel frame on each side. OnPaint draws that frame,
            // and OnVisibleChanged keeps the view clear of it.
            if (!this.GetIsBorderless())
            {
                width += 4;
                height += 4;
            }
            Rectangle bounds = Screen.FromControl(this.GetAnchorControl()).Bounds;
            // When owner.ar() is true, the popup opens beside the anchor. It goes 1 pixel to the
            // right of the anchor, or else 1 pixel to its left, or else flush with the screen's
            // right edge. Its top follows the anchor's top and is clamped to the screen.
            if (this.owner.ar())
            {
                x = anchorBounds.Right + 1;
                if ((x + width) > bounds.Right)
                {
                    x = (anchorBounds.Left - width) - 1;
                    if (x < bounds.Left)
                    {
                        x = bounds.Right - width;
                    }
                }
                y = anchorBounds.Top;
                if ((y + height) > bounds.Bottom)
                {
                    y = bounds.Bottom - height;
                }
                if (y < bounds.Top)
                {
                    y = bounds.Top;
                }
            }
            else
            {
                // Otherwise the popup opens below the anchor. It is left-aligned when at least as
                // wide as the anchor and right-aligned when narrower; an anchor spanning 100..300
                // with a popup width of 150 gives x = 150. The horizontal clamps run in order, so
                // a popup wider than the screen ends up at the screen's left edge.
                if (width >= anchorBounds.Width)
                {
                    x = anchorBounds.X;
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
                y = anchorBounds.Bottom;
                // The popup flips above the anchor when it would cross the screen bottom. If it
                // would then cross the screen top as well, it is placed flush with the screen
                // bottom.
                if ((y + height) > bounds.Bottom)
                {
                    y = anchorBounds.Top - height;
                    if (y < bounds.Top)
                    {
                        y = bounds.Bottom - height;
                    }
                }
            }
        }

        /// <summary>
        /// The anchor defaults to owner.ct(). It determines the parent form, the screen used for
        /// placement and the anchor rectangle.
        /// </summary>
        protected virtual System.Windows.Forms.Control GetAnchorControl()
        {
            return this.owner.ct();
        }

        /// <summary>
        /// Called at the end of OnVisibleChanged, after the bounds, the region and the view have
        /// been set up.
        /// </summary>
        protected virtual void OnPopupShown()
        {
            this.owner.i();
        }

        /// <summary>
        /// Called by HideSelf when the popup accepts, after it has become invisible; element may be
        /// null.
        /// </summary>
        protected virtual void CommitElement(C1.Framework.IFrameworkElement element)
        {
            this.owner.a(element);
        }

        /// <summary>
        /// Called by HideSelf when the popup does not accept, after it has become invisible.
        /// </summary>
        protected virtual void OnDismissed()
        {
            this.owner.ao();
        }

        /// <summary>
        /// Called from OnVisibleChanged each time the popup turns invisible, so during HideSelf it
        /// runs before CommitElement or OnDismissed.
        /// </summary>
        protected virtual void OnPopupHidden()
        {
            this.owner.ab();
        }

        protected override CreateParams CreateParams
        {
            [SecurityPermission(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.UnmanagedCode)]
            get
            {
                // Adds fixed class and window style bits, plus one class bit only on Windows XP or
                // later. Further window and extended style bits are added only for popups that are
                // not embedded. The result depends on the embedded flag, which is why
                // SetIsEmbedded recreates the handle.
                CreateParams createParams = base.CreateParams;
                createParams.ClassStyle |= 0x800;
                if (InputUtil.IsWinXPOrBetter)
                {
                    createParams.ClassStyle |= 0x20000;
                }
                createParams.Style |= 0x4000000;
                if (!this.GetIsEmbedded())
                {
                    createParams.Style |= 0x42000000;
                    createParams.ExStyle |= 0x8000000;
                }
                createParams.ExStyle |= 0x80;
                return createParams;
            }
        }

        protected override void CreateHandle()
        {
            base.CreateHandle();
            // Setting the native parent to zero leaves the new window without a parent window.
            NativeMethods.SetParent(this.Handle, IntPtr.Zero);
            // Embedded popups get WM_SETFOCUS through DefWndProc directly, so only the default
            // window procedure sees it. Popups that are not embedded clear the managed Parent
            // instead.
            if (this.GetIsEmbedded())
            {
                // WM_SETFOCUS
                Message message = Message.Create(this.Handle, 7, IntPtr.Zero, IntPtr.Zero);
                this.DefWndProc(ref message);
                return;
            }
            base.Parent = null;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // The frame is 2 pixels wide: a highlight rectangle inset by 1, shadow dots 2x2 pixels
            // in size at the four corners, and a dark outline at the edge. With the Opaque style
            // no background is painted, and the view covers the inside.
            if (!this.GetIsBorderless())
            {
                Rectangle client = this.ClientRectangle;
                int left = client.X;
                int top = client.Y;
                int right = left + client.Width - 1;
                int bottom = top + client.Height - 1;
                Graphics graphics = e.Graphics;
                Pen pen = Defaults.HighlightPen;
                graphics.DrawRectangle(pen, left + 1, top + 1, right - left - 2, bottom - top - 2);
                pen = Defaults.ShadowPen;
                graphics.DrawRectangle(pen, left, top, 1, 1);
                graphics.DrawRectangle(pen, right - 1, top, 1, 1);
                graphics.DrawRectangle(pen, left, bottom - 1, 1, 1);
                graphics.DrawRectangle(pen, right - 1, bottom - 1, 1, 1);
                pen = Defaults.DarkShadowPen;
                graphics.DrawRectangle(pen, left, top, right - left, bottom - top);
            }
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (!this.Visible)
            {
                this.OnPopupHidden();
                return;
            }
            // The anchor must be an XView here. Its c() gives the rectangle of the owner's
            // element, which is then converted to screen coordinates.
            XView anchorView = this.GetAnchorControl() as XView;
            Rectangle anchorBounds = anchorView.c(this.owner.GetElement());
            anchorBounds = anchorView.RectangleToScreen(anchorBounds);
            int x = 0;
            int y = 0;
            int width = 0;
            int height = 0;
            // A subclass may supply the whole rectangle itself. Otherwise the view's element is
            // measured with a temporary Graphics through a(), its size is read from de() and c5(),
            // and PositionPopup adjusts that size and chooses the position.
            if (!this.TryCustomLayout(ref x, ref y, ref width, ref height, anchorBounds))
            {
                IFrameworkElement element = this.view.Element;
                using (Graphics graphics = this.view.CreateGraphics())
                {
                    element.a(graphics);
                }
                width = element.de();
                height = element.c5();
                this.PositionPopup(ref x, ref y, ref width, ref height, anchorBounds);
            }
            this.SetBounds(x, y, width, height);
            // The view fills the form when the popup is borderless; otherwise it sits 2 pixels in
            // from each edge, inside the frame.
            if (this.GetIsBorderless())
            {
                this.view.SetBounds(0, 0, width, height);
            }
            else
            {
                this.view.SetBounds(2, 2, width - 4, height - 4);
            }
            // The region is rebuilt on every show because its outline follows the new client size.
            this.UpdateRegion();
            this.view.aa();
            this.OnPopupShown();
        }

        [SecurityPermission(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.UnmanagedCode)]
        protected override void WndProc(ref Message m)
        {
            int msg = m.Msg;
            // Cancel mode closes this popup and every ancestor popup.
            if (msg == 0x1f)
            {
                // WM_CANCELMODE
                this.HideChain();
            }
            else if (msg == 0x112)
            {
                // WM_SYSCOMMAND: SC_CLOSE and SC_KEYMENU
                int command = m.WParam.ToInt32();
                // Close is passed on to the root form's handle through NativeMethods.a, and
                // key-menu is swallowed. Both return zero without reaching the base form handling.
                if ((command == 0xf060) || (command == 0xf100))
                {
                    if (command == 0xf060)
                    {
                        System.Windows.Forms.Form root = this.GetRootForm();
                        if (root != null)
                        {
                            NativeMethods.a(root.Handle, m.Msg, m.WParam, IntPtr.Zero);
                        }
                    }
                    m.Result = IntPtr.Zero;
                    return;
                }
            }
            base.WndProc(ref m);
            // These results overwrite what the base handler produced: a click never activates the
            // popup, and the whole window reports itself as client area.
            switch (m.Msg)
            {
                case 0x21:
                    // WM_MOUSEACTIVATE: MA_NOACTIVATE
                    m.Result = (IntPtr) 3;
                    return;
                case 0x84:
                    // WM_NCHITTEST: HTCLIENT
                    m.Result = (IntPtr) 1;
                    return;
            }
        }

        protected override void OnDeactivate(EventArgs e)
        {
            base.OnDeactivate(e);
            // Deactivation is ignored while a HideSelf is running. Otherwise, losing activation to
            // anything other than another popup or the root form hides the whole chain.
            if (!this.GetIsClosing())
            {
                System.Windows.Forms.Form active = System.Windows.Forms.Form.ActiveForm;
                System.Windows.Forms.Form root = this.GetRootForm();
                if (!(active is PopupTracker) && !object.ReferenceEquals(active, root))
                {
                    this.HideChain();
                }
            }
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (!e.Handled)
            {
                // Enter closes the chain with accept unless EnterAccepted is set, and Escape
                // closes without accept unless EscapeHandled is set. Setting either flag leaves
                // that key unhandled here.
                if ((e.KeyChar == '\r') && !this.GetIsEnterAccepted())
                {
                    e.Handled = true;
                    // HideWithElement accepts even when AcceptOnClose is false, and it still
                    // respects the Locked flag.
                    this.HideWithElement(null, true, false);
                }
                if ((e.KeyChar == (char) 27) && !this.GetIsEscapeHandled())
                {
                    e.Handled = true;
                    this.ClosePopup(false);
                }
            }
        }

        internal void ShowPopup()
        {
            // Nothing is shown when the anchor control has no form.
            System.Windows.Forms.Form parent = this.GetParentForm();
            if (parent == null)
            {
                return;
            }
            // Any open popups off this popup's parent path are hidden first: HideUntil closes them
            // from the current popup up to the parent.
            if ((currentPopup != null) && (currentPopup != parent))
            {
                currentPopup.HideUntil(parent);
            }
            PopupTracker parentPopup = parent as PopupTracker;
            if (parentPopup != null)
            {
                // The parent stops filtering messages, and ActivatePopup below installs this
                // popup's filter, so currentPopup then names the newest popup.
                parentPopup.childPopup = this;
                if (parentPopup == currentPopup)
                {
                    parentPopup.RemoveMessageFilter();
                }
            }
            else if (parent.TopMost)
            {
                // The root form's TopMost is turned off while the popup is open; HideSelf restores
                // it.
                this.SetIsOwnerTopMost(true);
                this.topMostOwner = parent;
                parent.TopMost = false;
            }
            // PreFilterMessage closes the popup once DialogResult is not None, so DialogResult has
            // to be reset before showing.
            base.DialogResult = DialogResult.None;
            // Becoming visible runs OnVisibleChanged, which sizes and places the popup before it
            // is activated and made topmost.
            this.Visible = true;
            this.ActivatePopup();
            base.TopMost = true;
        }

        internal void ConfirmPopup()
        {
            // Whether the popup accepts follows the AcceptOnClose flag.
            this.ClosePopup(this.GetAcceptOnClose());
        }

        internal void ClosePopup(bool accept)
        {
            // The whole close, including the focus moves, hiding and reactivation, is bracketed by
            // owner.i(true) and owner.i(false).
            this.owner.i(true);
            System.Windows.Forms.Form parent = this.GetParentForm();
            PopupTracker parentPopup = parent as PopupTracker;
            PopupTracker focusPopup = null;
            // A focusable root form or an embedded parent popup takes focus before this popup
            // hides. A parent popup that is not embedded is passed to HideSelf instead, so its
            // chain stays marked FocusSaved while this popup becomes invisible.
            if (((parent != null) && parent.CanFocus) && ((parentPopup == null) || parentPopup.GetIsEmbedded()))
            {
                parent.Focus();
            }
            else if ((parentPopup != null) && !parentPopup.GetIsEmbedded())
            {
                focusPopup = parentPopup;
            }
            this.HideSelf(null, accept, focusPopup);
            // Only this popup and its children close. The parent popup stays open and is
            // reactivated; with no parent popup, the root form is activated and focused.
            if (parentPopup != null)
            {
                parentPopup.childPopup = null;
                parentPopup.ActivatePopup();
            }
            else
            {
                this.ActivateRootForm(true);
            }
            this.owner.i(false);
        }

        /// <summary>
        /// Returns true when the window belongs to this popup, to another popup or to the root
        /// form. It returns false for a zero handle, for a window with no managed control, or for
        /// any other form. For another popup or the root form, it closes popups down to that form,
        /// unless the control is owner.ap() on this popup's focusable form.
        /// </summary>
        private bool ProcessActivatedWindow(IntPtr handle)
        {
            bool flag = false;
            if (handle != IntPtr.Zero)
            {
                System.Windows.Forms.Form form = null;
                Control control = Control.FromChildHandle(handle);
                if (control != null)
                {
                    form = control.FindForm();
                    if (form == this)
                    {
                        flag = true;
                    }
                    else if ((form is PopupTracker) || (form == this.GetRootForm()))
                    {
                        if ((form != this.GetFocusableForm()) || (control != this.owner.ap()))
                        {
                            this.HideUntil(form);
                        }
                        flag = true;
                    }
                }
            }
            return flag;
        }

        /// <summary>
        /// Hides this popup and its children only, with no focus or activation changes for the
        /// parents.
        /// </summary>
        internal void HideCurrentPopup()
        {
            this.owner.i(true);
            this.HideSelf(null, this.GetAcceptOnClose(), null);
            this.owner.i(false);
        }

        /// <summary>
        /// Closes this popup and every ancestor popup, each one accepting according to its own
        /// AcceptOnClose, and activates nothing afterwards.
        /// </summary>
        internal void HideChain()
        {
            PopupTracker popup = this;
            do
            {
                popup.HideSelf(null, popup.GetAcceptOnClose(), null);
                popup = popup.GetParentForm() as PopupTracker;
                if (popup != null)
                {
                    popup.childPopup = null;
                }
            }
            while (popup != null);
        }

        /// <summary>
        /// Closes popups from this one upward until it reaches target or one of target's ancestors,
        /// which stays open. With the chain root, A, B, C, this = C and target = A: C is hidden, B
        /// is not on A's path and is hidden too, and A is on it, so the loop stops and A is
        /// reactivated. A target that is not a popup matches nothing, so every popup closes and the
        /// root form is activated.
        /// </summary>
        private void HideUntil(System.Windows.Forms.Form target)
        {
            System.Windows.Forms.Form form = this.GetRootForm();
            // Focus moves to the root form first, between SaveFocusState and RestoreFocusState, so
            // the chain is marked FocusSaved during the move.
            if ((form != null) && form.CanFocus)
            {
                this.SaveFocusState();
                form.Focus();
                this.RestoreFocusState();
            }
            PopupTracker popup = this;
            bool flag;
            do
            {
                flag = false;
                popup.HideSelf(null, popup.GetAcceptOnClose(), null);
                popup = popup.GetParentForm() as PopupTracker;
                if (popup != null)
                {
                    popup.childPopup = null;
                    for (PopupTracker targetPopup = target as PopupTracker; targetPopup != null; targetPopup = targetPopup.GetParentForm() as PopupTracker)
                    {
                        if (object.ReferenceEquals(popup, targetPopup))
                        {
                            flag = true;
                            break;
                        }
                    }
                }
                else
                {
                    flag = true;
                }
            }
            while (!flag);
            // With a null target, every popup is hidden and nothing is reactivated.
            if (target != null)
            {
                if (popup == null)
                {
                    this.ActivateRootForm(true);
                }
                else
                {
                    popup.ActivatePopup();
                }
            }
        }

        private void HideSelf(C1.Framework.IFrameworkElement element, bool accept, PopupTracker focusPopup)
        {
            // The Closing flag stops re-entry from the events raised while hiding, such as
            // OnDeactivate calling HideChain.
            if (!this.GetIsClosing())
            {
                this.SetIsClosing(true);
                // Children close first, each with its own AcceptOnClose and no element.
                if (this.childPopup != null)
                {
                    this.childPopup.HideSelf(null, this.childPopup.GetAcceptOnClose(), null);
                    this.childPopup = null;
                }
                if (currentPopup == this)
                {
                    this.RemoveMessageFilter();
                }
                // Setting Visible to false triggers OnPopupHidden, so that hook runs before
                // CommitElement or OnDismissed.
                if (focusPopup == null)
                {
                    this.Visible = false;
                }
                else
                {
                    focusPopup.SaveFocusState();
                    this.Visible = false;
                    focusPopup.RestoreFocusState();
                }
                // TopMost on the owner comes back only if the owner's handle still exists, but the
                // saved reference is cleared either way.
                if (this.GetIsOwnerTopMost())
                {
                    if (this.topMostOwner.IsHandleCreated)
                    {
                        this.topMostOwner.TopMost = true;
                    }
                    this.topMostOwner = null;
                    this.SetIsOwnerTopMost(false);
                }
                if (accept)
                {
                    this.CommitElement(element);
                }
                else
                {
                    this.OnDismissed();
                }
                this.SetIsClosing(false);
            }
        }

        /// <summary>
        /// Accepts when an element is given or when AcceptOnClose is set; a locked popup ignores
        /// the call.
        /// </summary>
        internal void HidePopup(C1.Framework.IFrameworkElement element)
        {
            this.HideWithElement(element, element != null || this.GetAcceptOnClose(), false);
        }

        /// <summary>
        /// A locked popup ignores the call unless force is set. The walk upward stops at the first
        /// locked ancestor, which stays open and is activated. If no ancestor is locked, the root
        /// form is activated and focused.
        /// </summary>
        internal void HideWithElement(C1.Framework.IFrameworkElement element, bool accept, bool force)
        {
            if (force || !this.GetIsLocked())
            {
                System.Windows.Forms.Form form = this.GetRootForm();
                if ((form != null) && form.CanFocus)
                {
                    this.SaveFocusState();
                    form.Focus();
                    this.RestoreFocusState();
                }
                PopupTracker popup = this;
                do
                {
                    popup.HideSelf(element, accept, null);
                    // The first popup hides with the given element and accept value. Each later
                    // ancestor hides with no element and with the AcceptOnClose of the popup
                    // hidden just before it.
                    accept = popup.GetAcceptOnClose();
                    element = null;
                    popup = popup.GetParentForm() as PopupTracker;
                    if (popup == null)
                    {
                        break;
                    }
                    popup.childPopup = null;
                }
                while (!popup.GetIsLocked());
                if (popup == null)
                {
                    this.ActivateRootForm(true);
                }
                else
                {
                    popup.ActivatePopup();
                }
            }
        }

        internal void UpdateRegion()
        {
            this.UpdateBounds();
            if (this.GetIsRoundedRegion())
            {
                int width = base.ClientSize.Width;
                int height = base.ClientSize.Height;
                GraphicsPath path = new GraphicsPath();
                // UpdateBounds runs first so that ClientSize reflects the bounds just set. The
                // outline cuts one pixel from each top corner and two from each bottom corner. For
                // a 100 x 50 client it runs through (0,1), (1,0), (99,0), (100,1), (100,48),
                // (98,50), (2,50), (0,48). The path is disposed once the Region has been built
                // from it.
                path.AddLines(new Point[] { new Point(0, 1), new Point(1, 0), new Point(width - 1, 0), new Point(width, 1), new Point(width, height - 2), new Point(width - 2, height), new Point(2, height), new Point(0, height - 2), new Point(0, 1) });
                this.Region = new System.Drawing.Region(path);
                path.Dispose();
            }
        }

        /// <summary>
        /// Marks this popup and every ancestor FocusSaved, and records the ones already marked so
        /// that RestoreFocusState clears only the marks this call added; calls can therefore nest.
        /// Each call must be followed by RestoreFocusState on the same popup, which depends on that
        /// list.
        /// </summary>
        private void SaveFocusState()
        {
            this.focusSavedPopups = new ArrayList();
            PopupTracker popup = this;
            do
            {
                if (popup.GetIsFocusSaved())
                {
                    this.focusSavedPopups.Add(popup);
                }
                else
                {
                    popup.SetIsFocusSaved(true);
                }
                popup = popup.GetParentForm() as PopupTracker;
            }
            while (popup != null);
        }

        private void RestoreFocusState()
        {
            PopupTracker popup = this;
            do
            {
                // Disposed popups are skipped.
                if (!this.focusSavedPopups.Contains(popup) && !popup.IsDisposed)
                {
                    popup.SetIsFocusSaved(false);
                }
                popup = popup.GetParentForm() as PopupTracker;
            }
            while (popup != null);
            this.focusSavedPopups = null;
        }

        /// <summary>
        /// Makes this popup the filtering popup and currentPopup and brings it to the front. It
        /// shows the root form as active without focusing it, and an embedded popup focuses its
        /// view while the focus marks are held.
        /// </summary>
        private void ActivatePopup()
        {
            this.InstallMessageFilter();
            base.BringToFront();
            this.ActivateRootForm(false);
            if (this.GetIsEmbedded() && this.view.CanFocus)
            {
                this.SaveFocusState();
                this.view.Focus();
                this.RestoreFocusState();
            }
        }

        private void ActivateRootForm(bool focus)
        {
            System.Windows.Forms.Form root = this.GetRootForm();
            if (root != null)
            {
                // WM_NCACTIVATE with wParam 1 is sent through NativeMethods.a, so the root form's
                // caption is drawn active even though the form is not the active form.
                if (System.Windows.Forms.Form.ActiveForm != root)
                {
                    // WM_NCACTIVATE
                    NativeMethods.a(root.Handle, 0x86, (IntPtr) 1, IntPtr.Zero);
                }
                if (focus && root.CanFocus)
                {
                    this.SaveFocusState();
                    root.Focus();
                    this.RestoreFocusState();
                }
                // Forms that allow transparency are repainted.
                if (root.AllowTransparency)
                {
                    root.Invalidate();
                }
            }
        }

        /// <summary>
        /// Walks up the parent forms past every popup. It returns null when some popup in the chain
        /// has no anchor form.
        /// </summary>
        internal System.Windows.Forms.Form GetRootForm()
        {
            System.Windows.Forms.Form form = this.GetParentForm();
            while (form is PopupTracker)
            {
                form = ((PopupTracker) form).GetParentForm();
            }
            return form;
        }

        /// <summary>
        /// Returns the first form, starting with this popup, that is either not a popup or an
        /// embedded popup. It returns null when the chain ends before one is found.
        /// </summary>
        internal System.Windows.Forms.Form GetFocusableForm()
        {
            System.Windows.Forms.Form form = this;
            do
            {
                PopupTracker popup = form as PopupTracker;
                if ((popup == null) || popup.GetIsEmbedded())
                {
                    return form;
                }
                form = popup.GetParentForm();
            }
            while (form != null);
            return null;
        }

        internal System.Windows.Forms.Form GetParentForm()
        {
            // The parent is the form that contains the anchor control, so nesting is defined
            // entirely by where each popup is anchored.
            System.Windows.Forms.Control control = this.GetAnchorControl();
            if (control == null)
            {
                return null;
            }
            return control.FindForm();
        }

        private void InstallMessageFilter()
        {
            Application.AddMessageFilter(this);
            currentPopup = this;
        }

        private void RemoveMessageFilter()
        {
            Application.RemoveMessageFilter(this);
            currentPopup = null;
        }

        [SecurityPermission(SecurityAction.InheritanceDemand, Unrestricted = true)]
        public bool PreFilterMessage(ref Message m)
        {
            // Always returns false, so every message still reaches its window; the filter only
            // watches messages.
            bool handled = false;
            // For message 15, a focused window outside the focusable form is handled as if it had
            // been activated, which may close popups.
            if (m.Msg == 15)
            {
                System.Windows.Forms.Form focusable = this.GetFocusableForm();
                IntPtr focus = NativeMethods.GetFocus();
                if ((focusable != null) && !NativeMethods.IsChild(focusable.Handle, focus))
                {
                    this.ProcessActivatedWindow(focus);
                }
            }
            else if ((m.Msg == 0x201) || (m.Msg == 0x203) || (m.Msg == 0x204) || (m.Msg == 0xa1) || (m.Msg == 0xa3))
            {
                // For the listed mouse messages, a click in this popup, another popup or the root
                // form goes to ProcessActivatedWindow. A click anywhere else closes the whole
                // chain when the window's ancestor from GetAncestor lacks either of two
                // extended-style bits, read through NativeMethods.a.
                handled = this.ProcessActivatedWindow(m.HWnd);
                if (!handled)
                {
                    IntPtr root = NativeMethods.GetAncestor(m.HWnd, 2u);
                    int exStyle = NativeMethods.a(root, -20);
                    if (((exStyle & 8) != 8) || ((exStyle & 0x80) != 0x80))
                    {
                        this.HideChain();
                        handled = true;
                    }
                }
            }
            // A DialogResult set on the popup closes the chain with force on the next message that
            // was not handled above. The close accepts only for OK or Yes.
            if (!handled && (base.DialogResult != DialogResult.None))
            {
                this.HideWithElement(null, (base.DialogResult == DialogResult.OK) || (base.DialogResult == DialogResult.Yes), true);
            }
            return false;
        }
    }
}
