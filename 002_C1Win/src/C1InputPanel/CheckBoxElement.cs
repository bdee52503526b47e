/*
 * Keeps the check state of a check box inside an input panel. It redraws the box and raises events
 * on the wrapped global CheckBoxElement when the state changes, when the box is clicked, when
 * focus leaves, and when the enabled or focusable flags change. OnMouseUp calls Toggle, and Toggle
 * changes the state only through SetChecked or SetCheckState. SetCheckState is the one place that
 * raises the check-state-changed event and picks between a second redraw and hiding the tooltip.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using C1.Framework;
using System.Windows.Forms.VisualStyles;

namespace C1.Win.C1InputPanel
{
	internal class CheckBoxElement : PanelBehaviorBase
	{
        #region fields

        /// <summary>
        /// Wrapped element whose events, flags and handler this behavior reads and updates.
        /// </summary>
        private global::CheckBoxElement input;
        private CheckState checkState;

        #endregion

        #region constructors

        internal CheckBoxElement(global::CheckBoxElement input)
            : base()
        {
            this.input = input;
        }

        #endregion

        #region check state

        internal bool IsChecked()
        {
            return (this.checkState == CheckState.Checked);
        }

        internal void SetChecked(bool value)
        {
            this.SetCheckState(value ? CheckState.Checked : CheckState.Unchecked);
        }

        internal CheckState GetCheckState()
        {
            return this.checkState;
        }

        internal void SetCheckState(CheckState value)
        {
            // Setting the current value again does nothing, so no redraw or event fires.
            if (value != this.checkState)
            {
                this.checkState = value;

                // While the owning input is initializing, the new state is stored without
                // redrawing or raising the event.
                if (!((IInputComponent)this.input.Input).Initializing)
                {
                    this.InvalidateDisplay(false);
                    this.input.InternalEvents.RaiseOnCheckStateChanged(EventArgs.Empty);

                    // A focus-mode or hot element gets a second invalidation with true; otherwise
                    // only the tooltip is hidden.
                    if (this.input.FocusMode || InputUtil.IsElementHot(this))
                    {
                        this.InvalidateDisplay(true);
                    }
                    else
                    {
                        this.InvalidateHandler();
                    }
                }
            }
        }
        #endregion

        #region images

        internal Image GetCheckBoxImage(CheckBoxState state)
        {
            C1InputPanel cip = this.input.Input.InputPanel;
            // Returns null when the input is not attached to a panel.
            if (cip != null)
            {
                XInputPanel xip = cip.XInputPanel;
                return xip.Images.Image(state);
            }
            return null;
        }
        #endregion

        #region overrides

        protected override void Toggle()
        {
            // Nothing toggles in design mode, and a Default element toggles only while in focus
            // mode.
            if (!this.input.DesignMode && (!this.input.Default || this.input.FocusMode))
            {
                if (!this.input.ThreeState)
                    SetChecked(!IsChecked());
                else
                {
                    // Three-state boxes cycle Checked to Indeterminate to Unchecked and back to
                    // Checked.
                    switch (this.GetCheckState())
                    {
                        case CheckState.Checked:
                            SetCheckState(CheckState.Indeterminate);
                            break;
                        case CheckState.Indeterminate:
                            SetCheckState(CheckState.Unchecked);
                            break;
                        case CheckState.Unchecked:
                            SetCheckState(CheckState.Checked);
                            break;
                    }
                }
                // The click is raised after the state change, so click handlers see the new state.
                this.input.InternalEvents.RaiseOnClick();
            }
        }

        protected override void OnFlagsChanged(IFrameworkElement.ChangeFlags oldState)
        {
            if (this.input != null)
            {
                // True exactly when the enabled state differs from before: for example, now
                // enabled and the old flags had Disabled.
                if (this.Enabled == ((oldState & IFrameworkElement.ChangeFlags.Disabled) == IFrameworkElement.ChangeFlags.Disabled))
                {
                    this.input.Enabled = this.Enabled;
                    this.input.Invalidate();
                }

                // Same test for focusability, which keeps the input's TabStop equal to Focusable.
                if (this.Focusable == ((oldState & IFrameworkElement.ChangeFlags.NotFocusable) == IFrameworkElement.ChangeFlags.NotFocusable))
                {
                    this.input.TabStop = this.Focusable;
                    this.input.OnTabStopChanged();
                }

                this.InvalidateHandler();
            }
        }

        public override void OnMouseUp(MouseEventArgs e)
        {
            // Only a left-button release on an enabled element toggles the box.
            if (e.Button == MouseButtons.Left && this.Enabled)
            {
                this.input.ThreeDRemoveBorder = true;
                Toggle();
                this.Pressed = false;
            }
        }

        public override void OnLeave(EventArgs e)
        {
            // In focus mode the display is left as it is when focus leaves.
            if (!this.input.FocusMode)
            {
                this.InvalidateDisplay(false);
            }
        }
        #endregion

        #region helpers
        private void InvalidateHandler()
        {
            if (this.input.Handler != null)
            {
                this.input.Handler.HideToolTip();
            }
        }

		#endregion helpers
	}
}
