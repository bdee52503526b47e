using System;
using System.Drawing;
using System.Windows.Forms;

namespace C1.Win.C1InputPanel
{
    /// <summary>
    /// Provides data for the <see cref="C1InputPanel.LinkClicked"/> event.
    /// </summary>
    public class LinkClickedEventArgs : EventArgs
    {
        MouseButtons _button;
        string _HRef, _target;
        int _x, _y;

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkClickedEventArgs"/> class.
        /// </summary>
        /// <param name="button">Specifies which mouse button was pressed.</param>
        /// <param name="location">Specifies the location of the mouse whene the event was raised.</param>
        /// <param name="hRef">Specifies a relative path to the file which should be opened in the target.</param>
        /// <param name="target">Specifies HonmeSite object where a file specified by the HRef property should be opened.</param>
        public LinkClickedEventArgs(MouseButtons button, Point location, string hRef, string target)
        {
            _button = button;
            _HRef = hRef;
            _target = target;
            _x = location.X;
            _y = location.Y;
        }

        /// <summary>
        /// Gets the mouse button that was pressed.
        /// </summary>
        public MouseButtons Button
        {
            get
            {
                return _button;
            }
        }
        /// <summary>
        /// Gets the location of the mouse pointer.
        /// </summary>
        public Point Location
        {
            get
            {
                // A new Point is built on every call from the stored coordinates, so changing the
                // returned value does not change these arguments.
                return new Point(_x, _y);
            }
        }
        /// <summary>
        /// Gets the horizontal location of the mouse.
        /// </summary>
        public int X
        {
            get
            {
                return _x;
            }
        }
        /// <summary>
        /// Gets the vertical location of the mouse.
        /// </summary>
        public int Y
        {
            get
            {
                return _y;
            }
        }
        /// <summary>
        /// Gets a relative path to the file which should be opened in the target.
        /// </summary>
        public string HRef
        {
            get
            {
                return _HRef;
            }
        }
        /// <summary>
        /// Gets HonmeSite object where a file specified by the HRef property should be opened.
        /// </summary>
        public string Target
        {
            get
            {
                return _target;
            }
        }
    }
}
