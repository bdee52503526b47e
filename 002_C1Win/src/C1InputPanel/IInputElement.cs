/*
 * Abstract base for input panel elements that ties each element to its InputComponent. It keeps
 * the element's text, tooltip sources, focus tracker, tag and 28 one-bit flags packed in a
 * BitVector32. A static timer shared by all instances watches the most recently activated element:
 * SetActiveElement records it with a timestamp, and about 320 ms later OnTimerTick confirms the
 * popups stacked above that element's focus tracker. Focus and validation run through the owning
 * C1InputPanel: OnValidating stores the element when validation is canceled, OnLeave clears it,
 * and RequestFocus uses it to send focus back. The mouse helpers convert child-control events into
 * panel coordinates before routing them.
 */
namespace C1.Win.C1InputPanel
{
	using C1.Framework;
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Windows.Forms;
	using System.Collections.Specialized;

	internal abstract class IInputElement : ElementBase, ITooltipProvider
	{
		internal abstract void ApplyStyle(Defaults styles);

		/// <summary>
		/// Only a change of element restarts the timestamp that OnTimerTick measures from. An
		/// element without a focus tracker clears the active element instead of being stored, so
		/// the timer then has nothing to act on.
		/// </summary>
		internal static void SetActiveElement(IInputElement element)
		{
			if (IInputElement.activeElement != element)
			{
				IInputElement.activationTicks = DateTime.UtcNow.Ticks;
				if (element != null && element.GetFocusTracker() != null)
				{
					IInputElement.activeElement = element;
				}
				else
				{
					IInputElement.activeElement = null;
				}
			}
		}

		/// <summary>
		/// Runs on every 100 ms tick. 3,200,000 ticks of 100 ns is 320 ms, so the action fires on
		/// the first tick after 320 ms since activation. activationTicks is then set to
		/// long.MaxValue - 3200000, so the sum in the test cannot overflow and stays above the
		/// current time until SetActiveElement resets it.
		/// </summary>
		private static void OnTimerTick(object sender, EventArgs e)
		{
			if (IInputElement.activeElement != null && IInputElement.activeElement.cp())
			{
				if (DateTime.UtcNow.Ticks > IInputElement.activationTicks + 3200000L)
				{
					IInputElement.activationTicks = long.MaxValue - 3200000L;
					// The control must exist, not be disposed and be visible; otherwise the
					// one-shot action is dropped, because the timestamp was already pushed out.
					Control control = IInputElement.activeElement.ct();
					if (control != null && !control.IsDisposed && control.Visible)
					{
						// For a split button, a8 is called only when bb() is false and closing
						// reached the element's own tracker or emptied the popup stack.
						if (IInputElement.activeElement is SplitButtonBase)
						{
							SplitButtonBase button = (SplitButtonBase)IInputElement.activeElement;
							if (!button.bb())
							{
								if (IInputElement.ClosePopupsAbove())
								{
									button.a8();
								}
							}
						}
						else
						{
							IInputElement.ClosePopupsAbove();
						}
					}
				}
			}
		}

		/// <summary>
		/// Confirms popups from the top down until the current popup is null or is the active
		/// element's tracker (true), or is a ScrollingListPopup (false, left open). The loop ends
		/// only through those cases, so it depends on ConfirmPopup changing which popup
		/// GetCurrentPopup returns.
		/// </summary>
		private static bool ClosePopupsAbove()
		{
			PopupTracker tracker = IInputElement.activeElement.GetFocusTracker();
			while (true)
			{
				PopupTracker current = PopupTracker.GetCurrentPopup();
				if (current == null)
				{
					return true;
				}
				if (current == tracker)
				{
					return true;
				}
				if (current is ScrollingListPopup)
				{
					return false;
				}
				current.ConfirmPopup();
			}
		}

		/// <summary>
		/// These start empty rather than null, so the Length checks in the tooltip getter work on a
		/// fresh element.
		/// </summary>
		private string text = string.Empty;
		private string textOverride = string.Empty;
		private string description = string.Empty;
		private BreakType breakType = BreakType.Row;
		/// <summary>
		/// inputComponent is assigned before Initialize runs, so overrides of Initialize can reach
		/// it; the derived constructor body runs only after Initialize returns.
		/// </summary>
		internal IInputElement(InputComponent component)
		{
			this.inputComponent = component;
			this.Initialize();
		}

		/// <summary>
		/// Of the local flags, only Dirty and Stretched start true; every other bit of the
		/// BitVector32 starts false.
		/// </summary>
		protected virtual void Initialize()
		{
			base.b(Orientation.Horizontal);
			this.at(true);
			this.an(false);
			this.ap(true);
			this.SetDirty(true);
			this.SetStretched(true);
		}

		internal virtual void OnShown()
		{
		}

		/// <summary>
		/// Picks textOverride when it is non-empty, else text, else the description. It returns
		/// empty when the mouse, converted to the view's client coordinates, is not contained in
		/// view.c for the enabled element. Without a view or an enabled element, the text is
		/// returned unchecked.
		/// </summary>
		string ITooltipProvider.a()
		{
			string tooltip = this.textOverride.Length > 0 ? this.textOverride : this.text;
			if (tooltip.Length == 0)
			{
				tooltip = this.GetDescription();
			}
			if (tooltip.Length > 0)
			{
				XView view = this.ct() as XView;
				IFrameworkElement element = this.GetEnabledElement();
				if (view != null && element != null)
				{
					Point mouse = view.PointToClient(Control.MousePosition);
					if (!view.c(element).Contains(mouse))
					{
						tooltip = string.Empty;
					}
				}
			}
			return tooltip;
		}

		internal InputComponent GetInputComponent()
		{
			return this.inputComponent;
		}

		internal virtual PopupTracker GetFocusTracker()
		{
			return this.focusTracker;
		}

		internal virtual void SetFocusTracker(PopupTracker value)
		{
			this.focusTracker = value;
		}

		internal bool IsInDesignMode()
		{
			C1InputPanel panel = this.inputComponent.InputPanel;
			return panel != null && panel.InDesignMode;
		}

		internal virtual int GetIndex()
		{
			return -1;
		}

		internal virtual void SetIndex(int value)
		{
		}

		internal virtual int GetLevel()
		{
			return -1;
		}

		internal virtual void SetLevel(int value)
		{
		}

		internal virtual IFrameworkElement GetElement()
		{
			return this;
		}

		/// <summary>
		/// Reads the Detached change flag of the base element. This is separate from the
		/// FlagDetached bit that IsDetached and SetDetached keep in the local bit vector; TryFocus
		/// checks this one.
		/// </summary>
		internal virtual bool HasDetachedFlag()
		{
			return ((IFrameworkElement)this).b(IFrameworkElement.ChangeFlags.Detached);
		}

		internal virtual void SetDetachedFlag(bool value)
		{
			this.a(IFrameworkElement.ChangeFlags.Detached, value);
		}

		internal virtual IFrameworkElement GetEnabledElement()
		{
			return this.GetElement();
		}

		internal string GetText()
		{
			return this.text;
		}

		internal void SetText(string value)
		{
			this.text = value;
		}

		internal string GetTextOverride()
		{
			return this.textOverride;
		}

		/// <summary>
		/// Repaints the element bounds grown by the panel's error frame thickness on each side:
		/// with thickness 2, a 100×20 rectangle at (10,10) is invalidated as 104×24 at (8,8).
		/// </summary>
		internal void SetTextOverride(string value)
		{
			this.textOverride = value;
			C1InputPanel panel = this.ct() as C1InputPanel;
			if (panel != null)
			{
				Rectangle bounds = this.GetElement().c(null);
				int thickness = panel.errorFrameThicknessValue;
				bounds.Inflate(thickness, thickness);
				panel.Invalidate(bounds);
			}
		}

		internal string GetDescription()
		{
			return this.description;
		}

		internal void SetDescription(string value)
		{
			this.description = value;
		}

		internal BreakType GetBreakType()
		{
			return this.breakType;
		}

		/// <summary>
		/// Only a real change reaches the panel, so setting the same value triggers no c8 call on
		/// XInputPanel.
		/// </summary>
		internal void SetBreakType(BreakType value)
		{
			if (this.breakType != value)
			{
				this.breakType = value;
				C1InputPanel panel = this.inputComponent.InputPanel;
				if (panel != null)
				{
					panel.XInputPanel.c8();
				}
			}
		}

		internal object GetTag()
		{
			return this.tag;
		}

		internal void SetTag(object value)
		{
			this.tag = value;
		}

		/// <summary>
		/// Both this check and IsModal look at the stored focusTracker field directly, not at a
		/// GetFocusTracker override.
		/// </summary>
		internal bool IsPopup()
		{
			return this.focusTracker is ScrollingListPopup;
		}

		internal bool IsModal()
		{
			return this.focusTracker is bd;
		}

		internal virtual void PaintOverlay(Graphics graphics, C1InputPanel panel)
		{
		}

		internal virtual void Measure()
		{
		}

		internal virtual void Reset()
		{
		}

		/// <summary>
		/// Hides the popup only while it is visible, passing this element to HidePopup.
		/// </summary>
		internal virtual void NotifyFocusTracker()
		{
			if (this.focusTracker != null && this.focusTracker.Visible)
			{
				this.focusTracker.HidePopup(this);
			}
		}

		internal virtual bool HandleMouse(MouseEventArgs e)
		{
			return false;
		}

		public override void OnPaint(Graphics graphics, Rectangle clip)
		{
			base.OnPaint(graphics, clip);
			// The overlay draws after the base paint, and only when db() is true and the component
			// has a panel.
			if (this.db())
			{
				C1InputPanel panel = this.inputComponent.InputPanel;
				if (panel != null)
				{
					this.PaintOverlay(graphics, panel);
				}
			}
		}

		public override void OnEnter(EventArgs e)
		{
			LayoutManager layout = (LayoutManager)base.a(typeof(LayoutManager));
			if (layout != null)
			{
				layout.a(this);
			}
			base.OnEnter(e);
		}

		/// <summary>
		/// Outside design mode, normal hit testing applies. In design mode this element is returned
		/// only when dl() and cu() are true and the point falls within the computed bounds; nothing
		/// beneath it is tested.
		/// </summary>
		public override IFrameworkElement HitTest(Point point)
		{
			if (!this.IsInDesignMode())
			{
				return base.HitTest(point);
			}
			Rectangle bounds = this.c9().aq().b(this.cr());
			return (!this.dl() || !bounds.Contains(point) || !this.cu()) ? null : this;
		}

		/// <summary>
		/// A canceled validation leaves this element in panel.inputElement, which RequestFocus
		/// later uses to move focus back to it.
		/// </summary>
		public override void OnValidating(CancelEventArgs e)
		{
			this.inputComponent.RaiseValidating(e);
			if (e.Cancel)
			{
				C1InputPanel panel = this.ct() as C1InputPanel;
				if (panel != null)
				{
					panel.inputElement = this;
				}
			}
		}

		public override void OnLeave(EventArgs e)
		{
			C1InputPanel panel = this.ct() as C1InputPanel;
			if (panel != null)
			{
				panel.inputElement = null;
			}
			this.inputComponent.RaiseValidated(e);
		}

		internal virtual bool HandleKeyPress(char key)
		{
			return false;
		}

		internal virtual bool HandleKeyDown(char key)
		{
			return false;
		}

		internal virtual void Update()
		{
		}

		/// <summary>
		/// Skipped while the panel suppresses updates or when the component has no panel.
		/// </summary>
		internal void RefreshFromPanel()
		{
			C1InputPanel panel = this.inputComponent.InputPanel;
			if (panel != null && !panel.UpdatingSuppressed)
			{
				this.ApplyStyle(panel.XInputPanel.i());
			}
		}

		/// <summary>
		/// A non-empty imageKey wins over imageIndex, and an index is used only when it is inside
		/// the list's range. Any miss, including a key the ImageList lacks, falls back to image;
		/// for example, index 3 against a two-image list returns image. imageKey must not be null.
		/// </summary>
		internal Image ResolveImage(Image image, int imageIndex, string imageKey)
		{
			Image result = null;
			if (imageIndex >= 0 || imageKey.Length > 0)
			{
				ImageList imageList = null;
				C1InputPanel panel = this.inputComponent.InputPanel;
				if (panel != null)
				{
					imageList = panel.ImageList;
				}
				if (imageList != null)
				{
					if (imageKey.Length > 0)
					{
						result = imageList.Images[imageKey];
					}
					else if (imageIndex >= 0 && imageIndex < imageList.Images.Count)
					{
						result = imageList.Images[imageIndex];
					}
				}
			}
			if (result == null)
			{
				result = image;
			}
			return result;
		}

		internal ScrollBarElement GetPaddedElement()
		{
			// The component's Padding becomes an ElementPadding applied to the style from c7() and
			// to each of its four sub-styles that exist; a null style is returned as is.
			Padding padding = this.inputComponent.Padding;
			ElementPadding elementPadding = new ElementPadding(padding.Left, padding.Top, padding.Right, padding.Bottom);
			ScrollBarElement style = this.c7();
			if (style != null)
			{
				style.b(elementPadding);
				if (style.av() != null)
				{
					style.av().b(elementPadding);
				}
				if (style.y() != null)
				{
					style.y().b(elementPadding);
				}
				if (style.af() != null)
				{
					style.af().b(elementPadding);
				}
				if (style.s() != null)
				{
					style.s().b(elementPadding);
				}
			}
			return style;
		}

		/// <summary>
		/// Returns true at once when db() is true. Otherwise it tries dk() only if c3() holds, an
		/// adl host reports CanFocus on i(), the Detached change flag is set when requireDetached
		/// is true, and the element has no focus tracker. Tiled is set only for the duration of the
		/// dk() call.
		/// </summary>
		internal bool TryFocus(bool requireDetached)
		{
			bool focused = false;
			if (this.db())
			{
				focused = true;
			}
			else
			{
				adl host = this as adl;
				if (this.c3())
				{
					if (host == null || host.i().CanFocus)
					{
						if (!requireDetached || this.HasDetachedFlag())
						{
							if (this.focusTracker == null)
							{
								this.SetTiled(true);
								focused = this.dk();
								this.SetTiled(false);
							}
						}
					}
				}
			}
			return focused;
		}

		/// <summary>
		/// Returns true at once when dj() holds. Selectable is turned on for the dk() attempt and
		/// off again on both paths. When dk() fails and the panel holds an element whose validation
		/// was canceled, focus goes to the panel and then to that element, and true is reported
		/// even though this element did not take focus.
		/// </summary>
		internal bool RequestFocus()
		{
			C1InputPanel panel = this.inputComponent.InputPanel;
			if (this.dj())
			{
				return true;
			}
			this.SetSelectable(true);
			if (!this.dk() && panel != null && panel.inputElement != null)
			{
				this.SetSelectable(false);
				panel.Focus();
				panel.inputElement.dk();
				return true;
			}
			this.SetSelectable(false);
			return false;
		}

		/// <summary>
		/// When disabling the control that has focus, f(null) is called and focus is moved to the
		/// panel, with HandleElementFocus off during Focus and back on after. The Enabled change
		/// comes last.
		/// </summary>
		protected void SetControlEnabled(Control control, bool enabled)
		{
			if (!enabled && control.Focused)
			{
				C1InputPanel panel = this.inputComponent.InputPanel;
				if (panel != null)
				{
					panel.f(null);
					panel.HandleElementFocus = false;
					panel.Focus();
					panel.HandleElementFocus = true;
				}
			}
			control.Enabled = enabled;
		}

		/// <summary>
		/// Maps the point through screen coordinates from the source control into the panel: with e
		/// at (5,6), the source at screen (100,200) and the panel at screen (80,150), the panel
		/// gets (25,56). Button, clicks and delta are copied, and ForwardMouseUp and
		/// ForwardMouseMove use the same mapping.
		/// </summary>
		protected void ForwardMouseDown(MouseEventArgs e, Control source)
		{
			C1InputPanel panel = this.ct() as C1InputPanel;
			if (panel != null)
			{
				Point location = panel.PointToClient(source.PointToScreen(e.Location));
				MouseEventArgs args = new MouseEventArgs(e.Button, e.Clicks, location.X, location.Y, e.Delta);
				panel.RouteMouseDown(this.inputComponent, args);
			}
		}

		protected void ForwardMouseUp(MouseEventArgs e, Control source)
		{
			C1InputPanel panel = this.ct() as C1InputPanel;
			if (panel != null)
			{
				Point location = panel.PointToClient(source.PointToScreen(e.Location));
				MouseEventArgs args = new MouseEventArgs(e.Button, e.Clicks, location.X, location.Y, e.Delta);
				panel.RouteMouseUp(this.inputComponent, args);
			}
		}

		protected void ForwardMouseMove(MouseEventArgs e, Control source)
		{
			C1InputPanel panel = this.ct() as C1InputPanel;
			if (panel != null)
			{
				Point location = panel.PointToClient(source.PointToScreen(e.Location));
				MouseEventArgs args = new MouseEventArgs(e.Button, e.Clicks, location.X, location.Y, e.Delta);
				panel.RouteMouseMove(this.inputComponent, args);
			}
		}

		/// <summary>
		/// Single-bit masks for the BitVector32 indexer, from bit 0 up to bit 27. Each getter and
		/// setter pair below reads or writes one bit and leaves the others unchanged.
		/// </summary>
		private const int FlagSelectable = 1;

		private const int FlagFocusable = 2;

		private const int FlagHoverable = 4;

		private const int FlagChecked = 8;

		private const int FlagExpanded = 16;

		private const int FlagHighlighted = 32;

		private const int FlagDirty = 64;

		private const int FlagLocked = 128;

		private const int FlagDetached = 256;

		private const int FlagPinned = 512;

		private const int FlagCollapsed = 1024;

		private const int FlagDraggable = 2048;

		private const int FlagResizable = 4096;

		private const int FlagTransparent = 8192;

		private const int FlagBordered = 16384;

		private const int FlagScrollable = 32768;

		private const int FlagWrapping = 65536;

		private const int FlagRounded = 131072;

		private const int FlagShadowed = 262144;

		private const int FlagAnimated = 524288;

		private const int FlagSticky = 1048576;

		private const int FlagReversed = 2097152;

		private const int FlagStretched = 4194304;

		private const int FlagInverted = 8388608;

		private const int FlagCompact = 16777216;

		private const int FlagTiled = 33554432;

		private const int FlagEllipsized = 67108864;

		private const int FlagHidden = 134217728;

		private InputComponent inputComponent;

		private PopupTracker focusTracker;

		private object tag;

		/// <summary>
		/// Holds the 28 flags; the struct starts at zero, so every flag is false until set.
		/// </summary>
		private BitVector32 flags;

		/// <summary>
		/// Shared by all instances together with activeElement and activationTicks.
		/// </summary>
		private static Timer timer;

		private static IInputElement activeElement;

		private static long activationTicks;

		/// <summary>
		/// Runs once, on first use of the class, and starts the 100 ms timer that drives
		/// OnTimerTick.
		/// </summary>
		static IInputElement()
		{
			timer = new Timer();
			timer.Tick += new EventHandler(OnTimerTick);
			timer.Interval = 100;
			timer.Enabled = true;
		}

		internal bool IsSelectable()
		{
			return this.flags[FlagSelectable];
		}

		internal void SetSelectable(bool value)
		{
			this.flags[FlagSelectable] = value;
		}

		internal bool IsFocusable()
		{
			return this.flags[FlagFocusable];
		}

		internal void SetFocusable(bool value)
		{
			this.flags[FlagFocusable] = value;
		}

		internal bool IsHoverable()
		{
			return this.flags[FlagHoverable];
		}

		internal void SetHoverable(bool value)
		{
			this.flags[FlagHoverable] = value;
		}

		internal bool IsChecked()
		{
			return this.flags[FlagChecked];
		}

		internal void SetChecked(bool value)
		{
			this.flags[FlagChecked] = value;
		}

		internal bool IsExpanded()
		{
			return this.flags[FlagExpanded];
		}

		internal void SetExpanded(bool value)
		{
			this.flags[FlagExpanded] = value;
		}

		internal bool IsHighlighted()
		{
			return this.flags[FlagHighlighted];
		}

		internal void SetHighlighted(bool value)
		{
			this.flags[FlagHighlighted] = value;
		}

		internal bool IsDirty()
		{
			return this.flags[FlagDirty];
		}

		internal void SetDirty(bool value)
		{
			this.flags[FlagDirty] = value;
		}

		internal bool IsLocked()
		{
			return this.flags[FlagLocked];
		}

		internal void SetLocked(bool value)
		{
			this.flags[FlagLocked] = value;
		}

		internal bool IsDetached()
		{
			return this.flags[FlagDetached];
		}

		internal void SetDetached(bool value)
		{
			this.flags[FlagDetached] = value;
		}

		internal bool IsPinned()
		{
			return this.flags[FlagPinned];
		}

		internal void SetPinned(bool value)
		{
			this.flags[FlagPinned] = value;
		}

		internal bool IsCollapsed()
		{
			return this.flags[FlagCollapsed];
		}

		internal void SetCollapsed(bool value)
		{
			this.flags[FlagCollapsed] = value;
		}

		internal bool IsDraggable()
		{
			return this.flags[FlagDraggable];
		}

		internal void SetDraggable(bool value)
		{
			this.flags[FlagDraggable] = value;
		}

		internal bool IsResizable()
		{
			return this.flags[FlagResizable];
		}

		internal void SetResizable(bool value)
		{
			this.flags[FlagResizable] = value;
		}

		internal bool IsTransparent()
		{
			return this.flags[FlagTransparent];
		}

		internal void SetTransparent(bool value)
		{
			this.flags[FlagTransparent] = value;
		}

		internal bool IsBordered()
		{
			return this.flags[FlagBordered];
		}

		internal void SetBordered(bool value)
		{
			this.flags[FlagBordered] = value;
		}

		internal bool IsScrollable()
		{
			return this.flags[FlagScrollable];
		}

		internal void SetScrollable(bool value)
		{
			this.flags[FlagScrollable] = value;
		}

		internal bool IsWrapping()
		{
			return this.flags[FlagWrapping];
		}

		internal void SetWrapping(bool value)
		{
			this.flags[FlagWrapping] = value;
		}

		internal bool IsRounded()
		{
			return this.flags[FlagRounded];
		}

		internal void SetRounded(bool value)
		{
			this.flags[FlagRounded] = value;
		}

		internal bool IsShadowed()
		{
			return this.flags[FlagShadowed];
		}

		internal void SetShadowed(bool value)
		{
			this.flags[FlagShadowed] = value;
		}

		internal bool IsAnimated()
		{
			return this.flags[FlagAnimated];
		}

		internal void SetAnimated(bool value)
		{
			this.flags[FlagAnimated] = value;
		}

		internal bool IsSticky()
		{
			return this.flags[FlagSticky];
		}

		internal void SetSticky(bool value)
		{
			this.flags[FlagSticky] = value;
		}

		internal bool IsReversed()
		{
			return this.flags[FlagReversed];
		}

		internal void SetReversed(bool value)
		{
			this.flags[FlagReversed] = value;
		}

		internal bool IsStretched()
		{
			return this.flags[FlagStretched];
		}

		internal void SetStretched(bool value)
		{
			this.flags[FlagStretched] = value;
		}

		internal bool IsInverted()
		{
			return this.flags[FlagInverted];
		}

		internal void SetInverted(bool value)
		{
			this.flags[FlagInverted] = value;
		}

		internal bool IsCompact()
		{
			return this.flags[FlagCompact];
		}

		internal void SetCompact(bool value)
		{
			this.flags[FlagCompact] = value;
		}

		internal bool IsTiled()
		{
			return this.flags[FlagTiled];
		}

		internal void SetTiled(bool value)
		{
			this.flags[FlagTiled] = value;
		}

		internal bool IsEllipsized()
		{
			return this.flags[FlagEllipsized];
		}

		internal void SetEllipsized(bool value)
		{
			this.flags[FlagEllipsized] = value;
		}

		internal bool IsHidden()
		{
			return this.flags[FlagHidden];
		}

		internal void SetHidden(bool value)
		{
			this.flags[FlagHidden] = value;
		}
	}
}
