using System;
using System.Windows.Forms;
using System.Globalization;
using System.ComponentModel;
using System.Xml;
using Drawing = System.Drawing;
using WinForms = System.Windows.Forms;

using C1.Framework;
using C1.Util.Localization;

namespace C1.Win.C1InputPanel
{
	/// <summary>InputTimePicker component.</summary>
	[DefaultEvent("ValueChanged")]
	public class InputTimePicker : InputComponent
	{
		/// <summary>
		///    <para>
		///       Creates a new instance of the <see cref="InputTimePicker"/> class
		///       with default settings.
		///    </para>
		/// </summary>
		public InputTimePicker()
		{
		}

		#region Element creation.

		internal override void CreateElement()
		{
			XInputElement = new InputTimePickerElement(this);

			XInputElement.ElementWidth = 100;
			((IFrameworkElement)XInputElement).Width = 100;
		}

		#endregion

		#region Load/Save.

		internal override void Load(XmlNode node)
		{
			LoadBase(node, ElementKind.TimePicker);

			// An empty or absent value means no time: ResetValue marks it null instead of setting
			// midnight. A non-empty string goes through TimeSpan.Parse, which throws if the text
			// is malformed.
			string s = InputUtil.Read(node, "value", string.Empty);
			if (s.Length > 0)
			{
				Value = System.TimeSpan.Parse(s);
			}
			else
			{
				ResetValue();
			}
			// Format is read before the spin and alignment settings. An empty string selects the
			// ShortTime standard format, as StandardFormat shows.
			Format = InputUtil.Read(node, "format", string.Empty);
			ShowSpinButtons = InputUtil.Read(node, "showSpinButtons", true);
			SpinButtonPressDelay = InputUtil.Read(node, "spinButtonPressDelay", 500);
			SpinButtonPressInterval = InputUtil.Read(node, "spinButtonPressInterval", 150);
			ReadOnly = InputUtil.Read(node, "readOnly", false);
			string sTextAlign = InputUtil.Read(node, "textAlign", string.Empty);
			if (sTextAlign.Length > 0)
			{
				TextAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), sTextAlign);
			}
			else
			{
				TextAlign = HorizontalAlignment.Left;
			}
		}

		internal override void Save(XmlWriter writer)
		{
			writer.WriteStartElement("timePicker");

			SaveBase(writer, ElementKind.TimePicker);

			// A null value writes no attribute, and Load maps a missing attribute back to null.
			// Value.ToString() writes the invariant TimeSpan form that TimeSpan.Parse reads back.
			if (ShouldSerializeValue())
			{
				writer.WriteAttributeString("value", Value.ToString());
			}
			InputUtil.Write(writer, "format", Format, string.Empty);
			InputUtil.Write(writer, "showSpinButtons", ShowSpinButtons, true);
			InputUtil.Write(writer, "spinButtonPressDelay", SpinButtonPressDelay, 500);
			InputUtil.Write(writer, "spinButtonPressInterval", SpinButtonPressInterval, 150);
			InputUtil.Write(writer, "readOnly", ReadOnly, false);
			if (TextAlign != HorizontalAlignment.Left)
			{
				writer.WriteAttributeString("textAlign", TextAlign.ToString());
			}
			writer.WriteEndElement();
		}

		#endregion

		#region Time content accessing.

		/// <summary>Gets/sets the time.</summary>
		[Bindable(true)]
		[LocalizedDescription("InputTimePicker.Value", "The time value assigned to the component.")]
		[LocalizedCategory("Data"), RefreshProperties(RefreshProperties.Repaint)]
		public TimeSpan Value
		{
			get
			{
				// Only the time of day is exposed; any date part held by the element is dropped.
				return XInputTimePicker.XDateTime.TimeOfDay;
			}
			set
			{
				// The time is stored as DateTime.MinValue plus the span. For example, 01:30
				// becomes 0001-01-01 01:30. A span of one day or more carries into the date and so
				// does not come back from the getter.
				XInputTimePicker.SetDateTime(DateTime.MinValue.Add(value));
			}
		}
		
		protected bool ShouldSerializeValue()
		{
			return !ValueIsNull;
		}
		protected void ResetValue()
		{
			ValueIsNull = true;
		}

		/// <summary>Gets or sets a value indicating whether the explicit time value is null.</summary>
		[LocalizedDescription("InputTimePicker.ValueIsNull", "Indicates whether the selected time is null.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[LocalizedCategory("Data"), DefaultValue(true), RefreshProperties(RefreshProperties.Repaint)]
		public bool ValueIsNull
		{
			get
			{
				return XInputTimePicker.XHasNull;
			}
			set
			{
				XInputTimePicker.XHasNull = value;
			}
		}

		#endregion

		#region Bound value.

		/// <summary>Gets or sets the controlled bound value.</summary>
		public override object BoundValue
		{
			// Binding sees the full DateTime, not the TimeSpan from Value, and sees DBNull when no
			// time is set.
			get
			{
				if (!ValueIsNull)
				{
					return XInputTimePicker.XDateTime;
				}
				return DBNull.Value;
			}
			set
			{
				// Null is treated as DBNull so it matches the getter and the equality check.
				if (value == null)
				{
					value = DBNull.Value;
				}
				// Assigning a value equal to the current one does nothing, so no change is
				// triggered by a repeated binding push.
				if (!object.Equals(BoundValue, value))
				{ 
					if (value is System.DateTime)
					{
						XInputTimePicker.SetDateTime((DateTime)value);
					}
					else if (value is System.DBNull)
					{
						ValueIsNull = true;
					}
					else if (value is System.IConvertible)
					{
						XInputTimePicker.SetDateTime(((IConvertible)value).ToDateTime(TimeFormat));
					}
					else
					{
						ValueIsNull = true;
					}
				}
			}
		}

		#endregion

		#region Time format.
		
		/// <summary>
		/// Gets a supported time formatter. A <see cref="DateTimeFormatInfo"/> based instance.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public DateTimeFormatInfo TimeFormat
		{
			get
			{
				return XInputTimePicker.XDateTimeFormat;
			}
		}

		/// <summary>
		/// Gets or sets custom time formatting string.
		/// </summary>
		[LocalizedDescription("InputTimePicker.Format", "The custom time format string.")]
		[LocalizedCategory("Format"), Localizable(true), DefaultValue(""), RefreshProperties(RefreshProperties.Repaint)]
		public string Format
		{
			get
			{
				return XInputTimePicker.XDateTimeFormatString;
			}
			set
			{
				XInputTimePicker.SetFormat(value);
			}
		}

		/// <summary>Gets or sets preseted time formats.</summary>
		[LocalizedDescription("InputTimePicker.StandardFormat", "Sets the standard time format.")]
		[LocalizedCategory("Format"), RefreshProperties(RefreshProperties.Repaint), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public InputTimeFormat StandardFormat
		{
			get
			{
				// An empty format and "t" both mean ShortTime. Any other string, including
				// "T"-like custom patterns, counts as Custom except the exact "T".
				string format = Format;
				if (format.Length == 0 || format == "t")
				{
					return InputTimeFormat.ShortTime;
				}
				if (format == "T")
				{
					return InputTimeFormat.LongTime;
				}
				return InputTimeFormat.Custom;
			}
			// Choosing ShortTime keeps an explicit "t" and otherwise clears the format to empty,
			// which is equivalent. Assigning Custom does nothing; a custom pattern has to be set
			// through Format.
			set
			{
				if (value == InputTimeFormat.ShortTime)
				{
					if (Format != "t")
					{
						Format = string.Empty;
					}
				}
				else if (value == InputTimeFormat.LongTime)
				{
					Format = "T";
				}
			}
		}
		
		/// <summary>
		/// StandardFormat is derived entirely from Format, so only Format is serialized.
		/// </summary>
		protected bool ShouldSerializeStandardFormat()
		{
			return false;
		}
		
		#endregion

		#region Text.

		/// <summary>
		/// Gets the composite formatted text representation of the value assigned to this control
		/// or empty string if no value was set.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false), Localizable(false), Bindable(false)]
		public override string Text
		{
			get
			{
				return XInputTimePicker.XTextBox.Text;
			}
			set
			{
				if (value == null)
				{
					value = string.Empty;
				}
				// Assigning the text already shown does nothing, so the value is not re-parsed or
				// reset.
				if (Text != value)
				{
					DateTime dt;
					// The text is parsed with the picker's own TimeFormat. NoCurrentDateDefault
					// leaves the date at 0001-01-01 when the text has no date, which matches how
					// Value stores times. Empty or unparsable text clears the value instead of
					// throwing.
					if ((value.Length > 0) && DateTime.TryParse(value, TimeFormat, DateTimeStyles.NoCurrentDateDefault, out dt))
					{
						XInputTimePicker.SetDateTime(dt);
					}
					else
					{
						ValueIsNull = true;
					}
				}
			}
		}

		#endregion

		#region Spin buttons.
		
		/// <summary>
		/// Indicates whether the spin buttons should be present in the <see cref="InputTimePicker"/> control.
		/// </summary>
		[LocalizedDescription("InputTimePicker.ShowSpinButtons", "Indicates whether the spin buttons should appear in the InputTimePicker.")]
		[LocalizedCategory("Appearance"), DefaultValue(true)]
		public bool ShowSpinButtons
		{
			get
			{
				return XInputTimePicker.XShowSpinButtons;
			}
			set
			{
				XInputTimePicker.SetSpinButtons(value);
			}
		}

		/// <summary>
		/// Gets or sets the value indicating the interval after which the spin buttons should
		/// start firing repeat clicks.
		/// </summary>
		[LocalizedDescription("InputTimePicker.SpinButtonPressDelay", "The interval before the spin buttons start firing click events, in milliseconds.")]
		[LocalizedCategory("Behavior"), DefaultValue(500)]
		public int SpinButtonPressDelay
		{
			get
			{
				return XInputTimePicker.XSpinButtonPressDelay;
			}
			set
			{
				XInputTimePicker.SetSpinButtonPressDelay(value);
			}
		}

		/// <summary>
		/// Gets or sets the interval between repeat clicks while the spin buttons
		/// are kept pressed.
		/// </summary>
		[LocalizedDescription("InputTimePicker.SpinButtonPressInterval", "The interval between clicks when the spin buttons are kept pressed, in milliseconds.")]
		[LocalizedCategory("Behavior"), DefaultValue(150)]
		public int SpinButtonPressInterval
		{
			get
			{
				return XInputTimePicker.XSpinButtonPressInterval;
			}
			set
			{
				XInputTimePicker.SetSpinButtonPressInterval(value);
			}
		}

		#endregion

		#region ReadOnly.
		
		/// <summary>
		/// Gets or sets a value indicating whether this <see cref="InputTimePicker"/> is read only. A ready
		/// only componentappears disabled while it still behaves as if it is enabled.
		/// </summary>
		[LocalizedDescription("InputTimePicker.ReadOnly", "Indicates whether the contents of the component can be changed.")]
		[LocalizedCategory("Behavior"), DefaultValue(false)]
		public bool ReadOnly
		{
			get
			{
				return XInputElement.ReadOnly;
			}
			set
			{
				if (XInputElement.ReadOnly != value)
				{
					XInputElement.ReadOnly = value;
					UpdateReadOnly();
				}
			}
		}
		internal override void UpdateReadOnly()
		{
			XInputTimePicker.XTextBox.ReadOnly = IsReadOnly;
		}

		#endregion
		
		#region Text alignment.

		/// <summary>
		/// Gets or sets text alignment in <see cref="InputTimePicker"/> control.
		/// </summary>
		[LocalizedDescription("InputTimePicker.TextAlign", "Gets or sets how text is aligned in the InputTimePicker.")]
		[Localizable(true), DefaultValue(WinForms.HorizontalAlignment.Left), LocalizedCategory("Appearance")]
		public WinForms.HorizontalAlignment TextAlign
		{
			get
			{
				return XInputTimePicker.XHorizontalAlignTextBoxText;
			}
			set
			{
				XInputTimePicker.SetHorizontalAlign(value);
			}
		}
		
		#endregion

		#region Context menu.

		/// <summary>Gets or sets the shortcut menu for this control.</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
		public ContextMenu ContextMenu
		{
			get
			{
				return XInputTimePicker.XTextBox.ContextMenu;
			}
			set
			{
				XInputTimePicker.XTextBox.ContextMenu = value;
			}
		}
		
		#endregion

		#region TextBox instance.

		/// <summary>Gets an underlying TextBox control.</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		public TextBox TextBox
		{
			get
			{
				return XInputTimePicker.XTextBox;
			}
		}

		#endregion

		#region Events.

		#region Text changed relaying.

		/// <summary>Relays the TextChanged event of the contained textbox.</summary>
		internal override void RaiseTextChanged()
		{
			// Events are suppressed after disposal; the same guard appears in every Raise method
			// below.
			if (!IsDisposed)
			{
				OnTextChanged(EventArgs.Empty);
			}
		}

		#endregion

		#region ValueChanged.

		/// <summary>
		/// Fires when the <see cref="Value"/> property changes.
		/// </summary>
		[LocalizedDescription("InputTimePicker.ValueChanged", "Fires when the Value property changes.")]
		[LocalizedCategory("Action")]
		public event EventHandler ValueChanged;

		/// <summary>Fires the <see cref="ValueChanged"/> event.</summary>
		/// <param name="e">
		///		<para>
		///			An <see cref="EventArgs"/> instance that contains the event data.
		///		</para>
		///	</param>
		protected virtual void OnValueChanged(EventArgs e)
		{
			if (ValueChanged != null)
			{
				ValueChanged(this, e);
			}
		}
		internal void RaiseValueChanged()
		{
			if (!IsDisposed)
			{
				// Listeners of ValueChanged run before the bound-value notification, so a handler
				// sees the new value before data binding pushes it.
				OnValueChanged(EventArgs.Empty);

				RaiseBoundValueChanged(EventArgs.Empty);
			}
		}
		#endregion

		#region PrepareTimeFormat.

		/// <summary>
		/// Fires when the <see cref="TimeFormat"/> property is recreated.
		/// </summary>
		[LocalizedDescription("InputTimePicker.PrepareTimeFormat", "Fires when the TimeFormat property is recreated.")]
		[LocalizedCategory("Format")]
		public event PrepareDateTimeFormatEventHandler PrepareTimeFormat;

		/// <summary>
		/// Throws the <see cref="PrepareTimeFormat"/> event.
		/// </summary>
		/// <param name="e">
		/// A <see cref="PrepareDateTimeFormatEventArgs"/> events data.
		/// </param>
		protected virtual void OnPrepareTimeFormat(PrepareDateTimeFormatEventArgs e)
		{
			if (PrepareTimeFormat != null)
			{
				PrepareTimeFormat(this, e);
			}
		}
		internal void RaisePrepareTimeFormat()
		{
			if (!IsDisposed)
			{
				// Handlers receive the live TimeFormat instance, so changes they make to it affect
				// formatting directly.
				this.OnPrepareTimeFormat(new PrepareDateTimeFormatEventArgs(this.TimeFormat));
			}
		}

		#endregion

		#region FormatChanged.

		/// <summary>
		/// Fires when the <see cref="InputTimePicker.Format"/> property changes.
		/// </summary>
		[LocalizedDescription("InputTimePicker.FormatChanged", "Fires when the Format property changes.")]
		[LocalizedCategory("Property Changed")]
		public event EventHandler FormatChanged;

		/// <summary>
		/// Fires the <see cref="FormatChanged"/> event.
		/// </summary>
		/// <param name="e">
		/// A <see cref="EventArgs"/> instance
		/// containing the event data.
		/// </param>
		protected virtual void OnFormatChanged(EventArgs e)
		{
			if (FormatChanged != null)
			{
				FormatChanged(this, e);
			}
		}
		internal void RaiseFormatChanged()
		{
			if (!IsDisposed)
			{
				this.OnFormatChanged(EventArgs.Empty);
			}
		}

		#endregion

		#region SpinButtonClick.
		
		/// <summary>
		///		<para>
		///			Fires when the up/down buttons are clicked,
		///			before their built-in processing.
		///		</para>
		/// </summary>
		[LocalizedDescription("InputTimePicker.SpinButtonClick", "Fires when the up/down buttons are clicked, before their built-in processing.")]
		[LocalizedCategory("Behavior")]
		public event SpinButtonClickEventHandler SpinButtonClick;

		/// <summary>Fires the <see cref="SpinButtonClick"/> event.</summary>
		/// <param name="e">
		///		<para>
		///			An <see cref="SpinButtonClickEventArgs"/> object that contains the event data.
		///		</para>
		/// </param>
		protected virtual void OnSpinButtonClick(SpinButtonClickEventArgs e)
		{
			if (SpinButtonClick != null)
			{
				SpinButtonClick(this, e);
			}
		}
		internal void RaiseSpinButtonClick(SpinButtonClickEventArgs e)
		{
			if (!IsDisposed)
			{
				OnSpinButtonClick(e);
			}
		}

		/// <summary>
		/// Performs a spin-up spin button click as if the button was physically clicked. Respects the <see cref="InputComponent.AllowSpin"/> component's
		/// constraint.
		/// </summary>
		public void UpButton()
		{
			// Programmatic spin clicks go through the same CanClick check as a physical click, so
			// they respect AllowSpin.
			if (InputUtil.CanClick(this))
			{
				XInputTimePicker.MoveValueUp();
			}
		}
		/// <summary>
		/// Performs a spin-down spin button click as if the button was physically clicked. Respects the <see cref="InputComponent.AllowSpin"/> component's
		/// constraint.
		/// </summary>
		public void DownButton()
		{
			if (InputUtil.CanClick(this))
			{
				XInputTimePicker.MoveValueDown();
			}
		}

		#endregion

		#endregion

		#region Overrides.

		/// <summary>Gets the default element width.</summary>
		protected override int DefaultElementWidth
		{
			get
			{
				return 100;
			}
		}
		/// <summary>Gets the default width.</summary>
		protected override int DefaultWidth
		{
			get
			{
				return 100;
			}
		}

		/// <summary>Gets the vertical alignment if it's not set.</summary>
		protected override InputContentAlignment NotSetVerticalAlign
		{
			get
			{
				return InputContentAlignment.Near;
			}
		}

		internal override Control ContainedControl
		{
			get
			{
				return TextBox;
			}
		}

		#endregion

		internal InputTimePickerElement XInputTimePicker
		{
			get
			{
				return (InputTimePickerElement)XInputElement;
			}
		}
	}
}
