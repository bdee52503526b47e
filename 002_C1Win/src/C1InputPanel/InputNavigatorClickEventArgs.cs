using System;

namespace C1.Win.C1InputPanel
{
    /// <summary>
    /// Provides data for the <see cref="C1InputPanel.NavigationButtonClick"/>
    /// event.
    /// </summary>
    public class InputNavigatorClickEventArgs : EventArgs
    {
        InputNavigatorButton _button;
        bool _handled;
        /// <summary>
        /// Initializes a new instance of the <see cref="InputNavigatorClickEventArgs"/> class.
        /// </summary>
        /// <param name="button">The <see cref="InputNavigatorButton"/> that was clicked.</param>
        public InputNavigatorClickEventArgs(InputNavigatorButton button)
        {
            _button = button;
        }
        /// <summary>
        /// Gets the clicked button.
        /// </summary>
        public InputNavigatorButton Button
        {
            get
            {
                return _button;
            }
        }

        /// <summary>
        /// Gets ot sets a value indicating whether the <see cref="C1InputPanel"/>
        /// should perform it default action.
        /// </summary>
        public bool Handled
        {
            get
            {
                return _handled;
            }
            set
            {
                _handled = value;
            }
        }
    }
}
