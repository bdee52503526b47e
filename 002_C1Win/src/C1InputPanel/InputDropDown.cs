/*
 * Abstract base for panel items that have a drop-down part, whose open state lives in a PanelOwner
 * element. Opening is gated by InputUtil.CanClick, while closing is always allowed. The internal
 * Raise methods fire DropDown and DropDownClosed and do nothing once the item is disposed.
 */
namespace C1.Win.C1InputPanel
{
	using System.ComponentModel;
	using C1.Util.Localization;
	using System;

	public abstract class InputDropDown : InputComponent
	{
		#region Internal Constructor

		internal InputDropDown() : base()
		{
		}

		#endregion

		#region Public Properties

		[
		Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public bool DroppedDown
		{
			get { return XInputDropDown.DroppedDown; }
			set
			{
				// A false value always goes through, but true is applied only when CanClick allows
				// it; otherwise the assignment is ignored without an error.
				if (!value || InputUtil.CanClick(this))
					XInputDropDown.DroppedDown = value;
			}
		}

		#endregion

		#region Events & Invocation

		[
		LocalizedCategory("Drop-Down"),
		LocalizedDescription("InputDropDown.DropDown", "Fires when the drop-down portion of this element is shown.")
		]
		public event EventHandler DropDown;

		protected virtual void OnDropDown(EventArgs e)
		{
			if (DropDown != null)
				DropDown.Invoke(this, e);
		}

		internal void RaiseDropDown()
		{
			if (!IsDisposed)
				OnDropDown(EventArgs.Empty);
		}

		[
		LocalizedCategory("Drop-Down"),
		LocalizedDescription("InputDropDown.DropDownClosed", "Indicates that the drop-down portion of this element has closed.")
		]
		public event EventHandler DropDownClosed;

		protected virtual void OnDropDownClosed(EventArgs e)
		{
			if (DropDownClosed != null)
				DropDownClosed.Invoke(this, e);
		}

		internal void RaiseDropDownClosed()
		{
			if (IsDisposed)
				return;
			// Mouse capture is released before DropDownClosed handlers run.
			NativeMethods.ReleaseCapture();
			OnDropDownClosed(EventArgs.Empty);
		}

		#endregion

		#region Private Fields

		private PanelOwner XInputDropDown
		{
			get { return (PanelOwner)XInputElement; }
		}

		#endregion
	}
}
