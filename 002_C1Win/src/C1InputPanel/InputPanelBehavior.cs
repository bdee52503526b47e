/*
 * Handles mouse and focus input for a split-button element. It tracks its own hot and pressed
 * flags, marks the element clicked on a qualifying left-button release, and copies its state back
 * to the element when that state changes.
 */
using System;
using System.Windows.Forms;
using C1.Framework;

namespace C1.Win.C1InputPanel
{
	internal class InputPanelBehavior : PanelBehaviorBase 
	{
		private SplitButtonElement element;

		internal InputPanelBehavior(SplitButtonElement element)
		{
			this.element = element;
		}

		internal SplitButtonElement Owner
		{
			get
			{
				return this.element;
			}
		}

		public override void OnLostFocus(EventArgs e)
		{
			// While the dropdown is open, losing focus leaves the hot state as it is.
			if (this.element.IsDroppedDown())
			{
				return;
			}
			this.SetHot(false);
		}

		public override void OnMouseUp(MouseEventArgs e)
		{
			if (e.Button != MouseButtons.Left)
			{
				return;
			}
			// A left release counts as a click while the element is closing or while this behavior
			// is pressed.
			if (this.element.IsClosing() || this.IsPressed())
			{
				this.element.SetClicked(true);
				this.UpdateState();
			}
		}

		protected override void UpdateState()
		{
			// Returns early when the dropdown is enabled but not open and the element is not
			// closing, so pressed and hot stay unchanged.
			if (!this.element.IsClosing() && this.element.IsDropDownEnabled() && !this.element.IsDroppedDown())
			{
				return;
			}
			this.SetPressed(false);
			if (!this.element.IsClosing())
			{
				this.SetHot(false);
			}
			this.element.OnRefresh();
			if (!this.element.IsClosing() && !this.element.GetOwnerControl().IsDisposed)
			{
				// The element stays hot while its dropdown is open or the pointer is still over
				// it.
				bool flag = this.element.IsDroppedDown() || InputUtil.IsElementHot(this);
				this.SetHot(flag);
			}
		}

		protected override void ApplyStateChange(IFrameworkElement.ChangeFlags flags)
		{
			if (this.element != null)
			{
				// The XOR is true when the pressed state and the Pressed bit in flags disagree.
				// For example, pressed with the bit clear pushes true to the element.
				if (this.IsPressed() ^ ((flags & IFrameworkElement.ChangeFlags.Pressed) == IFrameworkElement.ChangeFlags.Pressed))
				{
					this.element.SetPressed(this.IsPressed());
					this.element.OnPressedChanged();
				}
				if (this.IsHot() ^ ((flags & IFrameworkElement.ChangeFlags.Hot) == IFrameworkElement.ChangeFlags.Hot))
				{
					this.element.SetHot(this.IsHot());
					this.element.OnReset();
				}
			}
		}
	}
}
