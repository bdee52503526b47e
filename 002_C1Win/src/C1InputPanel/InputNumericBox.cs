/*
 * Wraps a numeric text-box element in a panel component that exposes a decimal value with bounds,
 * increment, number formatting and spin-button settings. Nearly every property forwards to the
 * NumericBoxElement built in CreateElement and reached through the XInputNumericBox cast, so that
 * element holds the actual state. Load and Save read and write the settings as XML attributes, and
 * each setting pairs a default with matching ShouldSerialize and Reset members, so an omitted
 * attribute restores the same default on load. The element calls back through the internal Raise
 * methods, which drop events once the component is disposed and otherwise forward them to the
 * public events.
 */
namespace C1.Win.C1InputPanel
{
    using C1.Framework;
    using C1.Util;
    using C1.Util.Localization;
    using System;
    using System.ComponentModel;
    using System.ComponentModel.Design.Serialization;
    using System.Globalization;
    using System.Windows.Forms;
    using System.Xml;
    using C1.Win.C1InputPanel.Design;

    /// <summary>
    /// ValueChanged is the default event, and it is fired from RaiseValueChanged whenever the
    /// element reports a new value.
    /// </summary>
    [DefaultEvent("ValueChanged")]
    public class InputNumericBox : InputComponent
    {
        public InputNumericBox() { }

        // ** create
        internal override void CreateElement()
        {
            // Every typed member below casts XInputElement to NumericBoxElement, so the element
            // created here must stay of that type or the XInputNumericBox cast throws
            // InvalidCastException.
            this.XInputElement = new NumericBoxElement(this);
            // Both widths are 100, the same figure that DefaultElementWidth and DefaultWidth
            // further down return.
            this.XInputElement.DefaultContainerWidthInLines = 100;
            this.XInputElement.DefaultElementWidth = 100;
        }

        #region ** I/O

        /// <summary>
        /// Restores the settings written by Save. Numeric attributes are parsed with the invariant
        /// culture, matching how Save formats them, so "12.5" reads back as twelve and a half under
        /// any current culture. An absent or empty attribute falls back to the Reset method, which
        /// sets the same default that the ShouldSerialize check compares against.
        /// </summary>
        internal override void Load(XmlNode node)
        {
            base.LoadEnums(node, ElementKind.NumericBox);
            // The bounds are loaded before the value because the Value setter compares against
            // Minimum and Maximum. For example, with a stored minimum of 200, maximum of 300 and
            // value of 250, loading the value first would test 250 against the default 0 to 100
            // range and reach the maximum check.
            string s = InputUtil.Read(node, "minimum", string.Empty);
            if (s.Length > 0)
            {
                this.Minimum = decimal.Parse(s, CultureInfo.InvariantCulture);
            }
            else
            {
                this.ResetMinimum();
            }
            s = InputUtil.Read(node, "maximum", string.Empty);
            if (s.Length > 0)
            {
                this.Maximum = decimal.Parse(s, CultureInfo.InvariantCulture);
            }
            else
            {
                this.ResetMaximum();
            }
            // A missing value attribute means the saved value was null, because Save omits it when
            // ValueIsNull is set, so ResetValue restores that null state rather than a number.
            s = InputUtil.Read(node, "value", string.Empty);
            if (s.Length > 0)
            {
                this.Value = decimal.Parse(s, CultureInfo.InvariantCulture);
            }
            else
            {
                this.ResetValue();
            }
            s = InputUtil.Read(node, "increment", string.Empty);
            if (s.Length > 0)
            {
                this.Increment = decimal.Parse(s, CultureInfo.InvariantCulture);
            }
            else
            {
                this.ResetIncrement();
            }
            // These fallbacks (empty string, -1, true, 500, 150, false) are the same defaults that
            // Save passes to InputUtil.Write, and they match the DefaultValue attributes on the
            // properties.
            this.Format = InputUtil.Read(node, "format", string.Empty);
            this.DecimalPlaces = InputUtil.Read(node, "decimalPlaces", -1);
            this.CurrencySymbol = InputUtil.Read(node, "currencySymbol", string.Empty);
            this.PositivePattern = InputUtil.Read(node, "positivePattern", -1);
            this.NegativePattern = InputUtil.Read(node, "negativePattern", -1);
            this.ShowSpinButtons = InputUtil.Read(node, "showSpinButtons", true);
            this.SpinButtonPressDelay = InputUtil.Read(node, "spinButtonPressDelay", 500);
            this.SpinButtonPressInterval = InputUtil.Read(node, "spinButtonPressInterval", 150);
            this.ReadOnly = InputUtil.Read(node, "readOnly", false);
            // Enum.Parse reads back the enum name that Save writes through TextAlign.ToString(),
            // such as "Right".
            s = InputUtil.Read(node, "textAlign", string.Empty);
            if (s.Length > 0)
            {
                TextAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), s);
            }
            else
            {
                TextAlign = HorizontalAlignment.Left;
            }
            // An absent attribute restores the built-in message. A stored text still goes through
            // the OutOfRangeErrorText setter, which ignores it unless it contains {0}, {1} and
            // {2}.
            s = InputUtil.Read(node, "outOfRangeErrorText", string.Empty);
            if (s.Length > 0)
            {
                OutOfRangeErrorText = s;
            }
            else
            {
                ResetOutOfRangeErrorText();
            }
        }
        /// <summary>
        /// Writes one numericBox element whose attributes mirror what Load reads. Minimum, maximum,
        /// value, increment, alignment and error text are written only when the ShouldSerialize
        /// checks or the alignment comparison find them different from their defaults, and Load
        /// supplies those defaults again.
        /// </summary>
        internal override void Save(XmlWriter writer)
        {
            writer.WriteStartElement("numericBox");
            base.SaveEnums(writer, ElementKind.NumericBox);
            if (this.ShouldSerializeMinimum())
            {
                writer.WriteAttributeString("minimum", this.Minimum.ToString(CultureInfo.InvariantCulture));
            }
            if (this.ShouldSerializeMaximum())
            {
                writer.WriteAttributeString("maximum", this.Maximum.ToString(CultureInfo.InvariantCulture));
            }
            if (this.ShouldSerializeValue())
            {
                writer.WriteAttributeString("value", this.Value.ToString(CultureInfo.InvariantCulture));
            }
            if (this.ShouldSerializeIncrement())
            {
                writer.WriteAttributeString("increment", this.Increment.ToString(CultureInfo.InvariantCulture));
            }
            InputUtil.Write(writer, "format", this.Format, string.Empty);
            InputUtil.Write(writer, "decimalPlaces", this.DecimalPlaces, -1);
            InputUtil.Write(writer, "currencySymbol", this.CurrencySymbol, string.Empty);
            InputUtil.Write(writer, "positivePattern", this.PositivePattern, -1);
            InputUtil.Write(writer, "negativePattern", this.NegativePattern, -1);
            InputUtil.Write(writer, "showSpinButtons", this.ShowSpinButtons, true);
            InputUtil.Write(writer, "spinButtonPressDelay", this.SpinButtonPressDelay, 500);
            InputUtil.Write(writer, "spinButtonPressInterval", this.SpinButtonPressInterval, 150);
            InputUtil.Write(writer, "readOnly", this.ReadOnly, false);
            // HorizontalAlignment.Left has the value 0, so the default alignment is left out, and
            // Load's fallback supplies Left again.
            if (TextAlign != 0)
            {
                writer.WriteAttributeString("textAlign", TextAlign.ToString());
            }
            if (ShouldSerializeOutOfRangeErrorText())
            {
                writer.WriteAttributeString("outOfRangeErrorText", OutOfRangeErrorText);
            }
            writer.WriteEndElement();
        }
        #endregion

        #region ** object model

        [LocalizedDescription("InputNumericBox.Value", "The current Decimal value in the component."), LocalizedCategory("Data"), RefreshProperties(RefreshProperties.Repaint), Bindable(true)]
        public decimal Value
        {
            get
            {
                return this.XInputNumericBox.Value;
            }
            set
            {
                // Out-of-range values are handed to InputUtil.ConstraintGE or ConstraintLE along
                // with the property name, and the assignment below runs only if those helpers
                // return. A value equal to a bound passes both tests, so with bounds 0 to 100 both
                // 0 and 100 are accepted.
                if (value < Minimum)
                    InputUtil.ConstraintGE(value, Minimum, "InputNumericBox.Value");
                if (value > Maximum)
                    InputUtil.ConstraintLE(value, Maximum, "InputNumericBox.Value");

                XInputNumericBox.Value = value;
            }
        }

        /// <summary>
        /// A null value is persisted by omission: no value attribute is written, and Load then
        /// calls ResetValue.
        /// </summary>
        protected bool ShouldSerializeValue()
        {
            return !ValueIsNull;
        }

        /// <summary>
        /// Resetting marks the value as null rather than setting it to 0, so a reset leaves the
        /// component with no value.
        /// </summary>
        protected void ResetValue()
        {
            ValueIsNull = true;
        }

        /// <summary>
        /// This property is hidden from designer serialization, so its state is persisted only
        /// through whether Value is serialized.
        /// </summary>
        [LocalizedDescription("InputNumericBox.ValueIsNull", "Indicates whether the current value is null.")]
        [LocalizedCategory("Data")]
        [DefaultValue(true)]
        [RefreshProperties(RefreshProperties.Repaint)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]

        public bool ValueIsNull
        {
            get { return XInputNumericBox.ValueIsNull; }
            set { XInputNumericBox.ValueIsNull = value; }
        }

        /// <summary>
        /// This is the data-binding view of the value. Null maps to DBNull.Value in both
        /// directions, so a bound source sees DBNull whenever ValueIsNull is true.
        /// </summary>
        public override object BoundValue
        {
            get
            {
                return ValueIsNull ? (object)DBNull.Value : (object)Value;
            }
            set
            {
                if (value == null)
                    value = DBNull.Value;

                // Returning when the values are equal avoids re-assigning an unchanged value.
                // object.Equals also compares the boxed type, so an int 5 against a current
                // decimal 5 is not equal and still goes through the conversion below, ending with
                // the same 5.
                if (object.Equals(BoundValue, value))
                    return;

                // Decimals are taken directly and DBNull makes the box null. Other IConvertible
                // values, strings included, convert with the current culture, so "1,5" is one and
                // a half under a culture whose decimal separator is a comma. Converted values
                // still pass through the Value setter's range checks, and a value that is not
                // IConvertible makes the box null.
                if (value is System.Decimal)
                    Value = (Decimal)value;
                else if (value is DBNull)
                    ValueIsNull = true;
                else if (value is IConvertible)
                    Value = ((IConvertible)value).ToDecimal(CultureInfo.CurrentCulture);
                else
                    ValueIsNull = true;
            }
        }

        [LocalizedDescription("InputNumericBox.Minimum", "The minimum value accepted by the component.")]
        [LocalizedCategory("Behavior")]
        [RefreshProperties(RefreshProperties.Repaint)]
        public decimal Minimum
        {
            get { return XInputNumericBox.Minimum; }
            set { XInputNumericBox.Minimum = value; }
        }

        /// <summary>
        /// Minimum defaults to 0, Maximum to 100 and Increment to 1. These ShouldSerialize and
        /// Reset pairs decide what Save omits and what Load restores.
        /// </summary>
        protected bool ShouldSerializeMinimum()
        {
            return this.Minimum != (decimal)0.0;
        }

        protected void ResetMinimum()
        {
            this.Minimum = (decimal)0.0;
        }

        [LocalizedDescription("InputNumericBox.Maximum", "The maximum value accepted by the component.")]
        [LocalizedCategory("Behavior")]
        [RefreshProperties(RefreshProperties.Repaint)]
        public decimal Maximum
        {
            get { return XInputNumericBox.Maximum; }
            set { XInputNumericBox.Maximum = value; }
        }

        protected bool ShouldSerializeMaximum()
        {
            return this.Maximum != 100.0M;
        }

        protected void ResetMaximum()
        {
            this.Maximum = 100.0M;
        }

        [LocalizedDescription("InputNumericBox.Increment", "The amount by which the Value property changes when the users presses the up and down keys.")]
        [LocalizedCategory("Behavior")]
        public decimal Increment
        {
            get { return XInputNumericBox.Increment; }
            set { XInputNumericBox.Increment = value; }
        }

        protected bool ShouldSerializeIncrement()
        {
            return this.Increment != 1;
        }

        protected void ResetIncrement()
        {
            this.Increment = 1;
        }

        /// <summary>
        /// This is the element's live NumberFormatInfo, and the same object is handed to
        /// PrepareNumberFormat handlers.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public NumberFormatInfo NumberFormat
        {
            get { return XInputNumericBox.NumberFormat; }
        }

        [LocalizedDescription("InputNumericBox.Format", "The format of the value dispalyed in the InputNumericBox.")]
        [LocalizedCategory("Format")]
        [DefaultValue("")]
        [Localizable(true)]
        [RefreshProperties(RefreshProperties.All)]
        public string Format
        {
            get { return XInputNumericBox.Format; }
            set { XInputNumericBox.Format = value; }
        }

        [LocalizedDescription("InputNumericBox.StandardFormat", "Sets the standard numeric format.")]
        [LocalizedCategory("Format")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [RefreshProperties(RefreshProperties.All)]
        public InputNumberFormat StandardFormat
        {
            // Classifies Format by stripping up to two trailing digits, the precision part of a
            // standard format string, and then mapping the remaining single letter. For example,
            // "N2" becomes "N" and yields Number, and "F10" is cut to "F1" and then "F" and yields
            // FixedPoint. "C123" stays four characters long and yields Custom, as do "0.00" and
            // "#".
            get
            {
                var f = Format;
                var len = f.Length;
                // The three-character test runs first so that a two-digit precision is removed in
                // two steps. A format such as "12" is cut to "1", which the inner switch does not
                // recognise, so it yields Custom.
                if (len == 3 && f[2] >= '0' && f[2] <= '9')
                {
                    f = f.Substring(0, 2);
                    len = 2;
                }
                if (len == 2 && f[1] >= '0' && f[1] <= '9')
                {
                    f = f.Substring(0, 1);
                    len = 1;
                }
                switch (len)
                {
                    // An empty Format means general formatting, which is also what the setter
                    // writes for General.
                    case 0:
                        return InputNumberFormat.General;
                    case 1:
                        switch (f)
                        {
                            case "g":
                            case "G":
                                return InputNumberFormat.General;
                            case "c":
                            case "C":
                                return InputNumberFormat.Currency;
                            case "d":
                            case "D":
                                return InputNumberFormat.Decimal;
                            case "e":
                            case "E":
                                return InputNumberFormat.Scientific;
                            case "f":
                            case "F":
                                return InputNumberFormat.FixedPoint;
                            case "n":
                            case "N":
                                return InputNumberFormat.Number;
                            case "p":
                            case "P":
                                return InputNumberFormat.Percent;
                            case "X":
                            case "x":
                                return InputNumberFormat.Hexadecimal;
                            default:
                                return InputNumberFormat.Custom;
                        }
                    default:
                        return InputNumberFormat.Custom;
                }
            }
            set
            {
                // Returning early when the class already matches keeps the existing precision, so
                // setting Number while Format is "N2" leaves "N2". Any real change replaces Format
                // with a bare letter and drops the digits.
                if (value == StandardFormat)
                    return;
                // The element's number format is reset before every real change, including a
                // change to Custom. Custom has no case below, so Format keeps its previous text in
                // that case.
                XInputNumericBox.ResetNumberFormat();
                switch (value)
                {
                    case InputNumberFormat.Currency:
                        this.Format = "c";
                        break;
                    case InputNumberFormat.Decimal:
                        this.Format = "d";
                        break;
                    case InputNumberFormat.Scientific:
                        this.Format = "e";
                        break;
                    case InputNumberFormat.FixedPoint:
                        this.Format = "f";
                        break;
                    case InputNumberFormat.General:
                        this.Format = string.Empty;
                        break;
                    case InputNumberFormat.Number:
                        this.Format = "n";
                        break;
                    case InputNumberFormat.Percent:
                        this.Format = "p";
                        break;
                    // Hexadecimal is the only class written in upper case, and .NET's "X"
                    // specifier produces upper-case hex digits.
                    case InputNumberFormat.Hexadecimal:
                        this.Format = "X";
                        break;
                }
            }
        }

        /// <summary>
        /// StandardFormat is derived entirely from Format, which is persisted in its own right, so
        /// StandardFormat is never serialized.
        /// </summary>
        protected bool ShouldSerializeStandardFormat()
        {
            return false;
        }

        /// <summary>
        /// -1 is the unset value for DecimalPlaces, PositivePattern and NegativePattern, and Load
        /// and Save use the same -1.
        /// </summary>
        [LocalizedDescription("InputNumericBox.DecimalPlaces", "The number of decimal places to display in the InputNumericBox.")]
        [LocalizedCategory("Format")]
        [DefaultValue(-1)]
        [Localizable(true)]
        public int DecimalPlaces
        {
            get { return XInputNumericBox.DecimalPlaces; }
            set { XInputNumericBox.DecimalPlaces = value; }
        }

        [LocalizedDescription("InputNumericBox.CurrencySymbol", "The string to use as the currency symbol.")]
        [LocalizedCategory("Format")]
        [DefaultValue("")]
        [Localizable(true)]
        public string CurrencySymbol
        {
            get { return XInputNumericBox.CurrencySymbol; }
            set { XInputNumericBox.CurrencySymbol = value; }
        }

        [LocalizedDescription("InputNumericBox.PositivePattern", "The format pattern for positive values. The meaning depends on the StandardFormat.")]
        [LocalizedCategory("Format")]
        [DefaultValue(-1)]
        [Localizable(true)]
        [TypeConverter(typeof(PositivePatternConverter))]
        public int PositivePattern
        {
            get { return XInputNumericBox.PositivePattern; }
            set { XInputNumericBox.PositivePattern = value; }
        }

        [LocalizedDescription("InputNumericBox.NegativePattern", "The format pattern for negative values. The meaning depends on the StandardFormat.")]
        [LocalizedCategory("Format")]
        [DefaultValue(-1)]
        [Localizable(true)]
        [TypeConverter(typeof(NegativePatternConverter))]
        public int NegativePattern
        {
            get { return XInputNumericBox.NegativePattern; }
            set { XInputNumericBox.NegativePattern = value; }
        }

        /// <summary>
        /// The raw text is hidden from the designer, the property grid and binding, so the content
        /// is persisted and bound through Value and BoundValue instead.
        /// </summary>
        [Localizable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Bindable(false)]
        [Browsable(false)]
        public override string Text
        {
            get { return XInputNumericBox.Text; }
            set { XInputNumericBox.Text = value; }
        }

        [LocalizedDescription("InputNumericBox.ShowSpinButtons", "Indicates whether the spin buttons should appear in the InputNumericBox.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(true)]
        public bool ShowSpinButtons
        {
            get { return XInputNumericBox.ShowSpinButtons; }
            set { XInputNumericBox.ShowSpinButtons = value; }
        }

        [LocalizedDescription("InputNumericBox.SpinButtonPressDelay", "The interval before the spin buttons start firing click events, in milliseconds.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(500)]
        public int SpinButtonPressDelay
        {
            get { return XInputNumericBox.SpinButtonPressDelay; }
            set { XInputNumericBox.SpinButtonPressDelay = value; }
        }

        [LocalizedDescription("InputNumericBox.SpinButtonPressInterval", "The interval between clicks when the spin buttons are kept pressed, in milliseconds.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(150)]
        public int SpinButtonPressInterval
        {
            get { return XInputNumericBox.SpinButtonPressInterval; }
            set { XInputNumericBox.SpinButtonPressInterval = value; }
        }

        [LocalizedDescription("InputNumericBox.OutOfRangeErrorText", "Error message that appears if the entered value is out the allowable bounds.")]
        [LocalizedCategory("Localization")]
        [Localizable(true)]
        public string OutOfRangeErrorText
        {
            get
            {
                return XInputNumericBox.OutOfRangeErrorText;
            }
            set
            {
                // A null text, or one missing any of the {0}, {1} and {2} placeholders, is ignored
                // without error, and the previous message stays in place.
                if (object.Equals(value, null))
                    return;
                if (value.IndexOf("{0}") < 0 ||
                    value.IndexOf("{1}") < 0 ||
                    value.IndexOf("{2}") < 0)
                    return;
                XInputNumericBox.OutOfRangeErrorText = value;
            }
        }

        protected bool ShouldSerializeOutOfRangeErrorText() 
        {
            // Compares against the built-in OutOfBoundsMessage, so only a customised text is
            // written by Save.
            return OutOfRangeErrorText != InputConstants.OutOfBoundsMessage;
        }

        protected void ResetOutOfRangeErrorText()
        {
            OutOfRangeErrorText = InputConstants.OutOfBoundsMessage;
        }

        [LocalizedDescription("InputNumericBox.ReadOnly", "Indicates whether the contents of the component can be changed.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(false)]
        public bool ReadOnly
        {
            // XInputElement is the same object that XInputNumericBox casts, so reading it here
            // gives the element's own read-only flag.
            get { return this.XInputElement.ReadOnly; }
            set
            {
                // Returning when nothing changes means UpdateReadOnly runs only on a real change.
                if (this.XInputElement.ReadOnly == value)
                    return;

                this.XInputElement.ReadOnly = value;
                UpdateReadOnly();
            }
        }

        [LocalizedDescription("InputNumericBox.TextAlign", "Gets or sets how text is aligned in the InputNumericBox.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(HorizontalAlignment.Left)]
        [Localizable(true)]
        public HorizontalAlignment TextAlign
        {
            get { return XInputNumericBox.TextAlign; }
            set { XInputNumericBox.TextAlign = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Advanced)]

        public ContextMenu ContextMenu
        {
            // The menu belongs to the inner text box, so it is the text box that shows it.
            get { return this.TextBox.ContextMenu; }
            set { this.TextBox.ContextMenu = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        [Browsable(false)]

        public System.Windows.Forms.TextBox TextBox
        {
            // This is the element's own text box, and ContainedControl also returns it.
            get { return XInputNumericBox.TextBoxControl; }
        }
        #endregion
         
        #region ** events

        internal override void RaiseTextChanged()
        {
            // The disposed check lets the element call back after disposal without reaching any
            // handlers; the other Raise methods follow the same rule.
            if (IsDisposed)
                return;
            this.OnTextChanged(EventArgs.Empty);
        }

        [LocalizedDescription("InputNumericBox.ValueChanged", "Fires when the Value property changes.")]
        [LocalizedCategory("Action")]
        public event EventHandler ValueChanged;

        protected virtual void OnValueChanged(EventArgs e)
        {
            if (this.ValueChanged != null)
                this.ValueChanged(this, e);
        }

        internal void RaiseValueChanged()
        {
            if (IsDisposed)
                return;
            // ValueChanged handlers run first, and NotifyAmbientValueChanged is then called with
            // the same empty arguments.
            this.OnValueChanged(EventArgs.Empty);
            NotifyAmbientValueChanged(EventArgs.Empty);
        }

        [LocalizedDescription("InputNumericBox.PrepareNumberFormat", "Fires when the NumberFormat property is recreated.")]
        [LocalizedCategory("Format")]
        public event PrepareNumberFormatEventHandler PrepareNumberFormat;

        protected virtual void OnPrepareNumberFormat(PrepareNumberFormatEventArgs e)
        {
            if (this.PrepareNumberFormat != null)
                this.PrepareNumberFormat(this, e);
        }

        internal void RaisePrepareNumberFormat()
        {
            if (IsDisposed)
                return;
            // The arguments are built around the element's current NumberFormat, so handlers see
            // the format as it stands when the event fires.
            this.OnPrepareNumberFormat(new PrepareNumberFormatEventArgs(NumberFormat));
        }

        [LocalizedDescription("InputNumericBox.FormatChanged", "Fires when the Format property changes.")]
        [LocalizedCategory("Property Changed")]
        public event EventHandler FormatChanged;

        protected virtual void OnFormatChanged(EventArgs e)
        {
            if (this.FormatChanged != null)
                this.FormatChanged(this, e);
        }

        internal void RaiseFormatChanged()
        {
            if (IsDisposed)
                return;
            this.OnFormatChanged(EventArgs.Empty);
        }

        [LocalizedDescription("InputNumericBox.SpinButtonClick", "Fires when the up/down buttons are clicked, before their built-in processing.")]
        [LocalizedCategory("Behavior")]
        public event SpinButtonClickEventHandler SpinButtonClick;

        protected virtual void OnSpinButtonClick(SpinButtonClickEventArgs e)
        {
            if (this.SpinButtonClick != null)
                this.SpinButtonClick(this, e);
        }

        internal void RaiseSpinButtonClick(SpinButtonClickEventArgs e)
        {
            // The arguments come from the element and are passed to the handlers as they are.
            if (IsDisposed)
                return;
            this.OnSpinButtonClick(e);
        }
        #endregion

        // ** actions

        public void UpButton()
        {
            // InputUtil.CanClick gates both spin actions, so when it refuses, the call does
            // nothing and the element is never asked to step.
            if (!InputUtil.CanClick(this))
                return;

            this.XInputNumericBox.UpButton();
        }

        public void DownButton()
        {
            if (!InputUtil.CanClick(this))
                return;
            this.XInputNumericBox.DownButton();
        }

        // ** implementation of the element's properties

        protected override int DefaultElementWidth
        {
            get
            {
                // Matches the DefaultElementWidth of 100 that CreateElement assigns to the
                // element.
                return 100;
            }
        }

        protected override int DefaultWidth
        {
            get
            {
                return 100;
            }
        }

        protected override InputContentAlignment NotSetVerticalAlign
        {
            get
            {
                // When no vertical alignment has been chosen, the box is placed at the near edge.
                return InputContentAlignment.Near;
            }
        }

        internal override Control ContainedControl
        {
            get
            {
                // The contained control is the element's text box, the same one the TextBox
                // property returns.
                return this.TextBox;
            }
        }

        internal override void UpdateReadOnly()
        {
            // The base IsReadOnly is pushed onto the text box, not the ReadOnly property itself,
            // so the text box follows the component's overall read-only state.
            this.XInputNumericBox.TextBoxControl.ReadOnly = this.IsReadOnly;
        }

        private NumericBoxElement XInputNumericBox
        {
            // All typed access to the element goes through this cast, and it holds because
            // CreateElement installs a NumericBoxElement.
            get { return ((NumericBoxElement)this.XInputElement); }
        }
    }
}
