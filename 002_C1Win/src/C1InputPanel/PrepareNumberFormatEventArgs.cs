using System;
using System.Globalization;

namespace C1.Win.C1InputPanel
{
	/// <summary>
	/// Provides data for the <see cref="C1InputPanel.PrepareNumberFormat"/>
	/// event.
	/// </summary>
	public class PrepareNumberFormatEventArgs : EventArgs
	{
		NumberFormatInfo _info;

		// constructor
		internal PrepareNumberFormatEventArgs(NumberFormatInfo info)
		{
			_info = info;
		}

		/// <summary>
		/// Gets the <see cref="NumberFormatInfo"/> instance.
		/// </summary>
		public NumberFormatInfo NumberFormat
		{
			get
			{
				return _info;
			}
		}
	}
}
