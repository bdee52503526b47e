using System;
using System.Drawing;

namespace C1.Win.C1InputPanel
{
    /// <summary>
    /// Provides data for the <see cref="C1InputPanel.ContextMenuShowing"/>
    /// event.
    /// </summary>
    public class ContextMenuShowingEventArgs : EventArgs
    {
        Point _location;
        bool _handled;

        /// <summary>
        /// Initializes a new instance of the <see cref="ContextMenuShowingEventArgs"/> class.
        /// </summary>
        /// <param name="x">The horizontal location.</param>
        /// <param name="y">The vertical location.</param>
        public ContextMenuShowingEventArgs(int x, int y)
        {
          // Location is stored once, and X and Y are read from it, so the three always agree.
          _location = new Point(x, y);
        }
        /// <summary>
        /// Gets the location of the mouse.
        /// </summary>
        public Point Location
        {
            get
            {
                return _location;
            }
        }
        /// <summary>
        /// Gets a value indicating the horizontal coordinate of the mouse.
        /// </summary>
        public int X
        {
            get
            {
                return _location.X;
            }
        }

        /// <summary>
        /// Gets a value indicating the vertical coordinate of the mouse.
        /// </summary>
        public int Y
        {
            get
            {
                return _location.Y;
            }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the context menu shouldn't be shown.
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
