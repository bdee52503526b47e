using System;
using System.Globalization;

namespace C1.Win.C1InputPanel
{
	/// <summary>
	/// Provides data for the <see cref="C1InputPanel.PrepareDateTimeFormat"/>
	/// event.
	/// </summary>
	public class PrepareDateTimeFormatEventArgs : EventArgs
	{
		DateTimeFormatInfo _info;

		// constructor
		internal PrepareDateTimeFormatEventArgs(DateTimeFormatInfo info)
		{
			_info = info;
		}

		/// <summary>
		/// Gets the <see cref="DateTimeFormatInfo"/> instance.
		/// </summary>
		public DateTimeFormatInfo DateTimeFormat
		{
			get
			{
				return _info;
			}
		}
	}
}
