using System;
using System.Windows.Forms;

namespace C1.Win.C1InputPanel
{
    /// <summary>
    /// Provides data for the <see cref="C1InputPanel.SpinButtonClick"/>
    /// event.
    /// </summary>
    public class SpinButtonClickEventArgs : EventArgs
    {
        int _delta;
        bool _handled;

        /// <summary>
        /// Initializes a new instance of the <see cref="SpinButtonClickEventArgs"/> class.
        /// </summary>
        /// <param name="delta">The delta on which the value should be incremented/decremented.</param>
        public SpinButtonClickEventArgs(int delta)
        {
            _delta = delta;
        }

        /// <summary>
        /// Gets the delta on which the value should be incremented/decremented.
        /// </summary>
        public int Delta
        {
            get
            {
                return _delta;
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
