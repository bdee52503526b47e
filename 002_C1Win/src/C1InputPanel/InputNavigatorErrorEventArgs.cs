using System;

namespace C1.Win.C1InputPanel
{
    /// <summary>
    /// Provides data for the <see cref="C1InputPanel.NavigationButtonError"/>
    /// event.
    /// </summary>
    public class InputNavigatorErrorEventArgs : EventArgs
    {
        InputNavigatorButton _button;
        Exception _exception;
        bool _handled;

        /// <summary>
        /// Initializes a new instance of the <see cref="InputNavigatorErrorEventArgs"/> class.
        /// </summary>
        /// <param name="button">Specifies the <see cref="InputNavigatorButton"/> which raised the event.</param>
        /// <param name="exception">Specifies the handling exception</param>
        public InputNavigatorErrorEventArgs(InputNavigatorButton button, Exception exception)
        {
            _button = button;
            // Stored as given, so a null exception is passed through without any check.
            _exception = exception;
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
        /// Gets the thrown exception.
        /// </summary>
        public Exception Exception
        {
            get
            {
                return _exception;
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
