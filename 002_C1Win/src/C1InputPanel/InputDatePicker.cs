using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Globalization;
using System.Xml;
using C1.Framework;
using C1.Util.Localization;

namespace C1.Win.C1InputPanel
{
	/// <summary>
	/// A date picker element of the input panel.
	/// </summary>
	[DefaultEvent("ValueChanged")]
	public class InputDatePicker : InputDropDown
	{
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the <see cref="C1.Win.C1InputPanel.InputDatePicker"/> class.
		/// </summary>
		public InputDatePicker()
			: base()
		{
		}
		#endregion

		#region Protected methods
		internal override void CreateElement()
		{
			// The element must be created before the sizes below are set on it, and before any
			// property that goes through XInputDatePicker is used.
			XInputElement = new InputDatePickerElement(this);

			XInputElement.DefaultHeight = 100;
			((IFrameworkElement)XInputElement).DefaultWidth = 100;
		}
		#endregion

		#region Serialization

		internal override void Load(XmlNode node)
		{
			base.Load(node, ElementKind.FixedSerializableProperties);

			string str;

			// Save writes the value with the invariant culture, so it is parsed back with the same
			// culture to round-trip on any machine locale.
			str = InputUtil.Read(node, "value", string.Empty);
			// A missing or empty "value" attribute means the date was null when saved.
			if (str.Length > 0)
				Value = DateTime.Parse(str, CultureInfo.InvariantCulture);
			else
				ResetValue();

			// Defaults read here must match the defaults Save omits, or a loaded element would
			// differ from the saved one.
			Format = InputUtil.Read(node, "format", string.Empty);
			ShowToday = InputUtil.Read(node, "showToday", true);
			ReadOnly = InputUtil.Read(node, "readOnly", false);

			str = InputUtil.Read(node, "textAlign", string.Empty);
			// A missing "textAlign" attribute means Left, because Save writes nothing for Left.
			if (str.Length > 0)
				TextAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), str);
			else
				TextAlign = HorizontalAlignment.Left;
		}

		internal override void Save(XmlWriter writer)
		{
			writer.WriteStartElement("datePicker");
			base.Save(writer, ElementKind.FixedSerializableProperties);

			// No "value" attribute is written for a null date; Load reads that absence as a reset
			// to null.
			if (ShouldSerializeValue())
				writer.WriteAttributeString("value", Value.ToString(CultureInfo.InvariantCulture));

			InputUtil.Write(writer, "format", Format, string.Empty);
			InputUtil.Write(writer, "showToday", ShowToday, true);
			InputUtil.Write(writer, "readOnly", ReadOnly, false);

			// Only a non-default alignment is written, matching the Left fallback in Load.
			if (TextAlign != HorizontalAlignment.Left)
				writer.WriteAttributeString("textAlign", TextAlign.ToString());

			// Closes the "datePicker" element opened above; the base properties and all attributes
			// must be written before this.
			writer.WriteEndElement();
		}
		#endregion
		#region Value

		/// <summary>
		/// Gets or sets the currently selected date.
		/// </summary>
		/// <value>The date value assigned to the component.</value>
		[LocalizedDescription("InputDatePicker.Value", "The date value assigned to the component.")]
		[LocalizedCategory("Data")]
		[Bindable(true)]
		[RefreshProperties(RefreshProperties.Repaint)]
		public DateTime Value
		{
			get { return XInputDatePicker.Value; }
			set { XInputDatePicker.Value = value; }
		}

		/// <summary>
		/// Indicates whether the content should be serialized to the code.
		/// </summary>
		/// <returns>True if the content should be serialized to the code, false otherwise.</returns>
		protected bool ShouldSerializeValue()
		{
			// Only a set date is serialized; a null date is restored through ResetValue.
			return !ValueIsNull;
		}

		/// <summary>
		///	Resets the Value property to null.
		/// </summary>
		protected void ResetValue()
		{
			// Clearing the value is done by flagging it null, not by assigning a DateTime.
			ValueIsNull = true;
		}

		#endregion

		#region ValueIsNull

		/// <summary>
		///	Gets or sets a value indicating whether the selected date is null.
		/// </summary>
		[LocalizedDescription("InputDatePicker.ValueIsNull", "Indicates whether the selected date is null.")]
		[LocalizedCategory("Data")]
		[DefaultValue(true)]
		[RefreshProperties(RefreshProperties.Repaint)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool ValueIsNull
		{
			get { return XInputDatePicker.ValueIsNull; }
			set { XInputDatePicker.ValueIsNull = value; }
		}

		#endregion

		#region BoundValue

		/// <summary>
		/// Gets or sets the value of the component that should be used when the component is data-bound.
		/// </summary>
		/// <value>The value to be data-bound.</value>
		public override object BoundValue
		{
			get
			{
				// An empty picker reports DBNull rather than a default DateTime, so a bound data
				// source stores a database null.
				if (!ValueIsNull)
					return Value;
				else
					return DBNull.Value;
			}
			set
			{
				// Null is treated as DBNull so the comparison below and the type checks see a
				// single empty marker.
				if (value == null)
					value = DBNull.Value;

				// The comparison runs against BoundValue, so a null value (already turned into
				// DBNull) on an empty picker changes nothing and raises no events.
				if (!Object.Equals(BoundValue, value))
				{
					// NOTE:
					// We should respect the type of the assigned object.
					// If the data type of underlying column is DateTime then we should set
					// the value of the object
					if (value is DateTime)
						Value = (DateTime)value;
					else if (value is DBNull)
						ValueIsNull = true;
					else if (value is IConvertible)
						Value = ((IConvertible)value).ToDateTime(DateFormat);
					else
						ValueIsNull = true;
				}
			}
		}

		#endregion

		#region DateFormat

		/// <summary>
		/// Gets the format information used when rendering the value of the component.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public DateTimeFormatInfo DateFormat
		{
			get { return XInputDatePicker.DateFormat; }
		}

		#endregion

		#region Format

		/// <summary>
		/// Gets or sets the custom date format string.
		/// </summary>
		/// <value>The custom format string.</value>
		[LocalizedDescription("InputDatePicker.Format", "The custom date format string.")]
		[LocalizedCategory("Format")]
		[Localizable(true)]
		[DefaultValue("")]
		[RefreshProperties(RefreshProperties.Repaint)]
		public string Format
		{
			get { return XInputDatePicker.Format; }
			set { XInputDatePicker.Format = value; }
		}

		/// <summary>
		/// Gets or sets the standard date format.
		/// </summary>
		[LocalizedDescription("InputDatePicker.StandardFormat", "Sets the standard date format.")]
		[LocalizedCategory("Format")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[RefreshProperties(RefreshProperties.Repaint)]
		public InputDateFormat StandardFormat
		{
			get
			{
				string format = Format;
				// An empty Format and "d" both mean the short date; any format not listed here
				// reads back as Custom.
				if (format.Length == 0 || format == "d")
					return InputDateFormat.ShortDate;
				if (format == "D")
					return InputDateFormat.LongDate;
				if (format == "m" || format == "M")
					return InputDateFormat.MonthDay;
				if (format == "y" || format == "Y")
					return InputDateFormat.YearMonth;
				return InputDateFormat.Custom;
			}
			set
			{
				// Setting the value already in effect does nothing, so an empty Format is not
				// rewritten and "M" or "Y" are not replaced with their lowercase forms.
				if (value != StandardFormat)
				{
					// Custom has no case, so assigning it leaves Format unchanged; only a nonempty
					// Format string produces Custom.
					switch (value)
					{
						case InputDateFormat.ShortDate:
							Format = string.Empty;
							break;

						case InputDateFormat.LongDate:
							Format = "D";
							break;

						case InputDateFormat.MonthDay:
							Format = "m";
							break;

						case InputDateFormat.YearMonth:
							Format = "y";
							break;
					}
				}
			}
		}

		/// <summary>
		/// Indicates whether the StandardFormat property should be persisted in code.
		/// </summary>
		/// <returns>This member always returns false.</returns>
		protected bool ShouldSerializeStandardFormat()
		{
			// StandardFormat is derived entirely from Format, so only Format is persisted.
			return false;
		}

		#endregion

		#region Text

		/// <summary>Gets the text of the InputDatePicker.</summary>
		/// <returns>The text of the InputDatePicker.</returns>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Localizable(false)]
		[Bindable(false)]
		public override string Text
		{
			get { return XInputDatePicker.TextBox.Text; }
			set
			{
				if (value == null)
					value = string.Empty;
				if (Text != value)
				{
					// Update to the new value if the content  
					// is succesfully converted
					DateTime tmp;
					// NoCurrentDateDefault keeps a time-only string from taking today's date; it
					// gets day 1 of year 1 instead. Empty or unparsable text clears the value
					// instead of keeping the old date.
					if ((value.Length > 0) && DateTime.TryParse(value, DateFormat, DateTimeStyles.NoCurrentDateDefault, out tmp))
						Value = tmp;
					else
						ValueIsNull = true;
				}
			}
		}
		#endregion

		#region ShowToday
		/// <summary>
		///	Gets or sets a value indicating whether the today date is displayed at the bottom of the Calendar.
		///	The default value is true.
		/// </summary>
		[LocalizedDescription("InputDatePicker.ShowToday", "Indicates whether the today date is displayed at the bottom of the Calendar.")]
		[LocalizedCategory("Appearance")]
		[DefaultValue(true)]
		public bool ShowToday
		{
			get { return XInputDatePicker.ShowToday; }
			set { XInputDatePicker.ShowToday = value; }
		}
		#endregion

		#region ReadOnly

		/// <summary>
		/// Indicates whether the contents of the component can be changed.
		/// </summary>
		[LocalizedDescription("InputDatePicker.ReadOnly", "Indicates whether the contents of the component can be changed.")]
		[LocalizedCategory("Behavior")]
		[DefaultValue(false)]
		public bool ReadOnly
		{
			get { return XInputElement.ReadOnly; }
			set
			{
				// UpdateReadOnly runs only on a real change, so assigning the current state does
				// no work.
				if (XInputElement.ReadOnly != value)
				{
					XInputElement.ReadOnly = value;
					UpdateReadOnly();
				}
			}
		}

		#endregion

		#region TextAlign

		/// <summary>
		///	Gets or sets how text is aligned in the InputDatePicker.
		///	This property only applies to the textbox part. The default value is HorizontalAlignment.Left.
		/// </summary>
		[LocalizedDescription("InputDatePicker.TextAlign", "Gets or sets how text is aligned in the InputDatePicker.")]
		[LocalizedCategory("Appearance")]
		[Localizable(true)]
		[DefaultValue(HorizontalAlignment.Left)]
		public HorizontalAlignment TextAlign
		{
			get { return XInputDatePicker.TextAlign; }
			set { XInputDatePicker.TextAlign = value; }
		}

		#endregion

		#region Textbox

		/// <summary>
		///	Gets or sets the value to be assigned to the Popup property of the textbox.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public ContextMenu ContextMenu
		{
			get { return XInputDatePicker.TextBox.ContextMenu; }
			set { XInputDatePicker.TextBox.ContextMenu = value; }
		}

		/// <summary>
		/// Gets the textbox part of the InputDatePicker.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public TextBox TextBox
		{
			get { return XInputDatePicker.TextBox; }
		}

		#endregion

		#region Internal methods

		internal override void RaiseTextChanged()
		{
			//Suspending events when the facade is disposed 
			//must avoid the use of the disposed components
			if (!IsDisposed)
				OnTextChanged(EventArgs.Empty);
		}

		#endregion

		#region ValueChanged Event

		/// <summary>
		/// Occurs when the Value property changes.
		/// </summary>
		[LocalizedDescription("InputDatePicker.ValueChanged", "Fires when the Value property changes.")]
		[LocalizedCategory("Action")]
		public event EventHandler ValueChanged;

		/// <summary>
		/// Raises the <see cref="ValueChanged"/> event. 
		/// </summary>
		/// <param name="e">The event data.<see cref="System.EventArgs.Empty"/> 
		/// to pass to the ValueChanged event.</param>
		protected virtual void OnValueChanged(EventArgs e)
		{
			if (ValueChanged != null)
				ValueChanged(this, e);
		}

		internal void RaiseValueChanged()
		{
			//Suspending events when the facade is disposed 
			//must avoid the use of the disposed components
			if (!IsDisposed)
			{
				// ValueChanged is raised before the text change notification, so handlers of
				// ValueChanged see the new value first.
				OnValueChanged(EventArgs.Empty);
				FireTextChanged(EventArgs.Empty);
			}
		}
		#endregion

		#region PrepareDateFormat Event

		/// <summary>
		/// Occurs when the DateFormat property is recreated.
		/// </summary>
		[LocalizedDescription("InputDatePicker.PrepareDateFormat", "Fires when the DateFormat property is recreated.")]
		[LocalizedCategory("Format")]
		public event PrepareDateTimeFormatEventHandler PrepareDateFormat;

		/// <summary>
		/// Raises the <see cref="PrepareDateFormat"/> event. 
		/// </summary>
		/// <param name="e">The event data.<see cref="PrepareDateTimeFormatEventArgs"/> 
		/// to pass to the PrepareDateFormat event.</param>
		protected virtual void OnPrepareDateFormat(PrepareDateTimeFormatEventArgs e)
		{
			if (PrepareDateFormat != null)
				PrepareDateFormat(this, e);
		}

		internal void RaisePrepareDateFormat()
		{
			//Suspending events when the facade is disposed 
			//must avoid the use of the disposed components
			if (!IsDisposed)
			{
				// The current DateFormat instance is passed so handlers can adjust it before it is
				// used.
				OnPrepareDateFormat(new PrepareDateTimeFormatEventArgs(DateFormat));
			}
		}
		#endregion

		#region FormatChanged Event

		/// <summary>
		/// Occurs when the Format property changes.
		/// </summary>
		[LocalizedDescription("InputDatePicker.FormatChanged", "Fires when the Format property changes.")]
		[LocalizedCategory("Property Changed")]
		public event EventHandler FormatChanged;

		/// <summary>
		/// Raises the <see cref="FormatChanged"/> event.
		/// </summary>
		/// <param name="e">The event data.<see cref="System.EventArgs.Empty"/> 
		/// to pass to the FormatChanged event.</param>
		protected virtual void OnFormatChanged(EventArgs e)
		{
			if (FormatChanged != null)
				FormatChanged(this, e);
		}

		internal void RaiseFormatChanged()
		{
			//Suspending events when the facade is disposed 
			//must avoid the use of the disposed components
			if (!IsDisposed)
				OnFormatChanged(EventArgs.Empty);
		}
		#endregion

		#region default sizes / element alignments

		/// <summary>
		/// Gets the default element width.
		/// </summary>
		protected override int DefaultElementWidth
		{
			get { return 100; }
		}

		/// <summary>
		/// Gets the default width of the InputPanelItem.
		/// </summary>
		protected override int DefaultWidth
		{
			get { return 100; }
		}

		/// <summary>
		/// Gets the default vertical alignment.
		/// </summary>
		protected override InputContentAlignment NotSetVerticalAlign
		{
			get { return InputContentAlignment.Near; }
        }
        #endregion

		#region Internal properties

		/// <summary>
		/// Gets the Control for the current element.
		/// </summary>
		internal override Control ContainedControl
		{
			get
			{
				// The text box is the control used for this item, so the dropdown part is not
				// returned.
				return this.TextBox;
			}
		}

		/// <summary>
		/// Updates the ReadOnly state of the current facade.
		/// </summary>
		internal override void UpdateReadOnly()
		{
			// IsReadOnly is used rather than ReadOnly, so the text box follows the combined
			// read-only state of the item.
			TextBox.ReadOnly = IsReadOnly;
		}

		#endregion
		#region Private definitions

		/// <summary>
		/// Gets the date picker element.
		/// </summary>
		internal InputDatePickerElement XInputDatePicker
		{
			// This cast assumes CreateElement has made an InputDatePickerElement; any other
			// element type throws here.
			get { return (InputDatePickerElement)XInputElement; }
		}
		#endregion
	}
}
