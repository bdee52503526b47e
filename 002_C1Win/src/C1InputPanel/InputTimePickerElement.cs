/*
 * Implements an editable time field inside an input panel: a hosted text box with up and down spin
 * buttons that edits only a time of day. ResetMask splits the format pattern into an ordered list
 * of segments (hour, minute, second, AM/PM designator, time separator, literal text), and every
 * segment shares one TimeState holding hour, minute, second and the null and edited flags.
 * Keystrokes, spin clicks and the mouse wheel go to the selected segment, which keeps a working
 * value and commits it into that shared state. SetInternalMaskState then rebuilds the text from
 * all segments and re-selects the selected one. Edits stay in the TimeState until Enter,
 * validation or leaving copies them into the stored value.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Text;
using System.Drawing;
using System.Windows.Forms;
using System.Globalization;

using C1.Framework;

namespace C1.Win.C1InputPanel
{
	internal class InputTimePickerElement : IInputElement
	{
		#region ** fields

		/// <summary>
		/// Layout tree built in Initialize: the container docks the button panel to the right and
		/// the text box host to fill, and the panel stacks the up button over the down button.
		/// </summary>
		private DockPanel _container;
		private TextBoxHost _textBoxInfo;
		private DockPanel _buttonPanel;
		private SpinButton _upButtonInfo;
		private SpinButton _downButtonInfo;

		private ArrowGlyph _upArrow;
		private ArrowGlyph _downArrow;

		private HorizontalAlignment _textAlignment;

		/// <summary>
		/// Committed value. Only its time of day matters, because the CurrentTime setter moves any
		/// value onto DateTime.MinValue. Edits made while focused live in _formatInfo until
		/// CommitEditedValue copies them back here.
		/// </summary>
		private DateTime _time;
		private string _customPattern = string.Empty;
		/// <summary>
		/// Shared editing state: ResetMask hands this same object to every segment, so a commit by
		/// one segment is seen by all the others when the text is rebuilt.
		/// </summary>
		private TimeState _formatInfo;
		/// <summary>
		/// Segments in pattern order. Concatenating their AppendTo output gives the displayed text,
		/// and each segment records its own start and length within it.
		/// </summary>
		private List<TimeSegment> _timeParts = new List<TimeSegment>();

		/// <summary>
		/// -1 and null mean no segment is selected. The index must match the selected segment's
		/// position in _timeParts, because MoveForward, MoveBackward and InnerControl_KeyPress step
		/// from it.
		/// </summary>
		private int _selectedPartIndex = -1;
		private TimeSegment _selectedPart;

		/// <summary>
		/// Holds Display or Edit only while SetInternalMaskState calls SetText, and None at all
		/// other times. InnerControl_TextChanged uses this to tell text it rebuilt itself from text
		/// typed or pasted by the user.
		/// </summary>
		private EditMode _currentMaskState;

		#endregion

		#region ** initialization

		/// <summary>
		/// The stored value starts at InputUtil.TimeAsDateTime, while the new TimeState starts null
		/// at DateTime.MinValue until UpdateText or ResetMask loads it.
		/// </summary>
		internal InputTimePickerElement(InputTimePicker inputControl)
			: base(inputControl)
		{
			_time = InputUtil.TimeAsDateTime;
			_formatInfo = new TimeState();
		}

		/// <summary>
		/// Builds the container, text box and spin button tree, then wires every event of the
		/// hosted TextBox to the handlers below. Both spin buttons get the same repeat settings so
		/// they spin at the same rate.
		/// </summary>
		protected override void Initialize()
		{
			base.Initialize();

			_container = new SpinLayoutPanel(this);

			_textBoxInfo = new TextBoxHost(this);

			_buttonPanel = new DockPanel();
			_upButtonInfo = new SpinButton();
			_upButtonInfo.AddClickHandler(new EventHandler(_upButtonInfo_Click));
			_upButtonInfo.SetRepeatInterval(500);
			_upButtonInfo.SetRepeatDelay(150);
			_downButtonInfo = new SpinButton();
			_downButtonInfo.AddClickHandler(new EventHandler(_downButtonInfo_Click));
			_downButtonInfo.SetRepeatInterval(500);
			_downButtonInfo.SetRepeatDelay(150);

			_upArrow = new ArrowGlyph();
			_downArrow = new ArrowGlyph();

			_buttonPanel.SetDock(_upButtonInfo, DockStyle.Top);
			_buttonPanel.SetDock(_downButtonInfo, DockStyle.Bottom);

			_upButtonInfo.GetChildren().Add(_upArrow);
			_downButtonInfo.GetChildren().Add(_downArrow);

			_container.SetDock(_buttonPanel, DockStyle.Right);
			_container.SetDock(_textBoxInfo, DockStyle.Fill);

			this.GetChildren().Add(_container);

			// The hosted box is single-line and takes no Tab or Return. TabStop false keeps it out
			// of the tab order. Return and Escape are handled in InnerControl_KeyDown instead.
			TextBox innerControl = _textBoxInfo.GetTextBox();
			innerControl.AcceptsTab = false;
			innerControl.TabStop = false;
			innerControl.AcceptsReturn = false;
			innerControl.Multiline = false;
			innerControl.Click += new EventHandler(InnerControl_Click);
			innerControl.DoubleClick += new EventHandler(InnerControl_DoubleClick);
			innerControl.TextChanged += new EventHandler(InnerControl_TextChanged);
			innerControl.GotFocus += new EventHandler(InnerControl_GotFocus);
			innerControl.LostFocus += new EventHandler(InnerControl_LostFocus);
			innerControl.KeyDown += new KeyEventHandler(InnerControl_KeyDown);
			innerControl.KeyUp += new KeyEventHandler(InnerControl_KeyUp);
			innerControl.KeyPress += new KeyPressEventHandler(InnerControl_KeyPress);
			innerControl.MouseDown += new MouseEventHandler(InnerControl_MouseDown);
			innerControl.MouseMove += new MouseEventHandler(InnerControl_MouseMove);
			innerControl.MouseUp += new MouseEventHandler(InnerControl_MouseUp);

			innerControl.Validating += new CancelEventHandler(InnerControl_Validating);
			innerControl.Validated += new EventHandler(InnerControl_Validated);
		}

		#endregion

		#region ** public properties

		internal DateTime CurrentTime
		{
			// While focused (IsHoverable), pending digits of the selected segment are committed
			// without finishing the entry, so a half-typed value is included and typing can
			// continue. When the field is null, the stored _time is used instead.
			get
			{
				DateTime result = _time;

				if (this.IsHoverable())
				{
					if (_selectedPart != null)
					{
						_selectedPart.Commit(false);
					}

					if (!_formatInfo.isNull)
					{
						result = _formatInfo.ToDateTime();
					}
				}

				// The time of day is added to GetBaseDate. For example, if a bound date picker
				// shows date D and the field reads 14:30:00, the result is D at 14:30.
				return this.GetBaseDate().Add(result.TimeOfDay);
			}
			set
			{
				// Pending segment digits are discarded, not committed, so they cannot overwrite
				// the value being assigned. SetStretched(false) marks the stored value as
				// non-null, and UpdateText loads it into the edit state.
				this.DeselectSelectedPart(false);

				//
				// SPECIAL CASE:
				// If binding value was changed using binding mechanism then 
				// only time portion is updated.
				DateTime onlyTime = DateTime.MinValue;
				// Keeps only the time of day. For example, any date at 09:15 becomes
				// DateTime.MinValue plus 09:15.
				value = onlyTime.Add(value.TimeOfDay);

				this.SetStretched(false);

				_time = value;
				this.UpdateText();
			}
		}
		/// <summary>
		/// Same source choice as CurrentTime, but without the null check. A null edit state makes
		/// ToDateTime return DateTime.MinValue, so this yields TimeSpan.Zero.
		/// </summary>
		internal TimeSpan CurrentTimeOfDay
		{
			get
			{
				DateTime result = _time;

				if (this.IsHoverable())
				{
					if (_selectedPart != null)
					{
						_selectedPart.Commit(false);
					}

					result = _formatInfo.ToDateTime();
				}

				return result.TimeOfDay;
			}
		}

		internal bool IsNullTime
		{
			// When not focused, the stored null flag (IsStretched) is the answer. While focused,
			// the edit state's isNull flag is used, because typing or Delete may have changed it.
			get
			{
				if (!this.IsHoverable())
				{
					return this.IsStretched();
				}
				return _formatInfo.isNull;
			}
			set
			{
				// Clearing the null flag on a field that was null reloads _time from
				// InputUtil.TimeAsDateTime, so the value that reappears is not a stale old one.
				this.DeselectSelectedPart(false);

				if (this.IsStretched() && !value)
				{
					_time = InputUtil.TimeAsDateTime;
				}

				this.SetStretched(value);

				this.UpdateText();
			}
		}

		internal string FormatPattern
		{
			get
			{
				return _customPattern;
			}
			// Null is stored as the empty string. During component initialization the mask is not
			// rebuilt, but FormatChanged is still raised. ResetMask treats empty or "t" as the
			// culture's short time pattern and "T" as its long one.
			set
			{
				if (value == null)
				{
					value = string.Empty;
				}

				if (value != _customPattern)
				{
					_customPattern = value;
					if (!this.GetInputComponent().Initializing)
					{
						ResetMask();
					}

					this.EditorChild.RaiseFormatChanged();
				}
			}
		}

		internal bool SpinButtonsVisible
		{
			get
			{
				return _buttonPanel.IsVisible();
			}
			// ApplyStyle picks the NoUpDown text box style when the panel is hidden, so a
			// visibility change is followed by RefreshFromPanel.
			set
			{
				if (_buttonPanel.IsVisible() != value)
				{
					_buttonPanel.SetVisible(value);
					RefreshFromPanel();
				}
			}
		}
		internal int SpinInterval
		{
			// The getter reads only the up button. Both buttons stay equal as long as they are set
			// through this setter.
			get
			{
				return _upButtonInfo.GetRepeatInterval();
			}
			set
			{
				_upButtonInfo.SetRepeatInterval(value);
				_downButtonInfo.SetRepeatInterval(value);
			}
		}
		internal int SpinDelay
		{
			get
			{
				return _upButtonInfo.GetRepeatDelay();
			}
			set
			{
				_upButtonInfo.SetRepeatDelay(value);
				_downButtonInfo.SetRepeatDelay(value);
			}
		}

		internal HorizontalAlignment TextAlignment
		{
			get
			{
				return _textAlignment;
			}
			// ApplyStyle maps Left, Center and Right to Near, Center and Far content alignment of
			// the text.
			set
			{
				if (_textAlignment != value)
				{
					_textAlignment = value;
					RefreshFromPanel();
				}
			}
		}

		internal DateTimeFormatInfo DateTimeFormat
		{
			// This is the clone made by TimeState.SetCulture. InnerControl_TextChanged also parses
			// typed text with it.
			get
			{
				return _formatInfo.DateTimeFormat;
			}
		}

		#endregion

		#region ** internal properties

		internal TextBox EditBox
		{
			get
			{
				return _textBoxInfo.GetTextBox();
			}
		}
		internal bool IsTextReadOnly
		{
			get
			{
				return EditBox.ReadOnly;
			}
		}

		/// <summary>
		/// Returns the container's height, or -1 while that height is automatic. GetLevel does the
		/// same for width.
		/// </summary>
		internal override int GetIndex()
		{
			if (!_container.IsAutoHeight())
			{
				return _container.GetHeight();
			}
			else
			{
				return -1;
			}
		}
		internal override void SetIndex(int value)
		{
			_container.SetHeight(value);
		}
		internal override int GetLevel()
		{
			if (!_container.IsAutoWidth())
			{
				return _container.GetWidth();
			}
			else
			{
				return -1;
			}
		}
		internal override void SetLevel(int value)
		{
			_container.SetWidth(value);
		}
		internal override IFrameworkElement GetElement()
		{
			return _container;
		}

		#endregion

		#region ** private properties
		
		private InputTimePicker EditorChild
		{
			get
			{
				return (InputTimePicker)this.GetInputComponent();
			}
		}

		#endregion

		#region ** overrides

		internal override void ApplyStyle(Defaults styles)
		{
			// The element, container, text box and spin buttons each get their own style. The text
			// appearance is cloned so changing its alignment does not alter the component's Style.
			InputAppearance appearance = this.GetInputComponent().Style;
			this.SetStyle(appearance.ApplyTo(styles.GetCoreElement(CoreStyles.TopAlignedElement)));
			this.GetPaddedElement();
			_container.SetStyle(styles.GetCoreElement(CoreStyles.UpDownTextBox).Clone());

			InputAppearance textAppearance = appearance.Clone();
			textAppearance.SecondaryContentAlignment = InputContentAlignment.Near;
			switch (this.TextAlignment)
			{
				case HorizontalAlignment.Left:
					textAppearance.ContentAlignment = InputContentAlignment.Near;
					break;
				case HorizontalAlignment.Center:
					textAppearance.ContentAlignment = InputContentAlignment.Center;
					break;
				case HorizontalAlignment.Right:
					textAppearance.ContentAlignment = InputContentAlignment.Far;
					break;
			}

			// With the buttons hidden, only the text box style is set, and the method returns
			// before any button or arrow styling.
			if (!_buttonPanel.IsVisible())
			{
				_textBoxInfo.SetStyle(textAppearance.ApplyTo(styles.GetCoreElement(CoreStyles.UpDownTextBoxElementNoUpDown)));
				return;
			}

			_textBoxInfo.SetStyle(textAppearance.ApplyTo(styles.GetCoreElement(CoreStyles.UpDownTextBoxElement)));
			_buttonPanel.SetStyle(styles.GetCoreElement(CoreStyles.OuterElement));

			_upButtonInfo.SetStyle(styles.GetCoreElement(CoreStyles.SpinUpButton).Clone());
			_upButtonInfo.GetStyle().SetImage(styles.SpinUpImage());
			_upButtonInfo.GetStyle().GetHotStyle().SetImage(styles.SpinUpHotImage());
			_upButtonInfo.GetStyle().GetPressedStyle().SetImage(styles.SpinUpPressedImage());
			_upButtonInfo.GetStyle().GetDisabledStyle().SetImage(styles.SpinUpDisabledImage());
			((IFrameworkElement)_upButtonInfo).SetSize(styles.SpinUpImage().Size);

			_downButtonInfo.SetStyle(styles.GetCoreElement(CoreStyles.SpinDownButton).Clone());
			_downButtonInfo.GetStyle().SetImage(styles.SpinDownImage());
			_downButtonInfo.GetStyle().GetHotStyle().SetImage(styles.SpinDownHotImage());
			_downButtonInfo.GetStyle().GetPressedStyle().SetImage(styles.SpinDownPressedImage());
			_downButtonInfo.GetStyle().GetDisabledStyle().SetImage(styles.SpinDownDisabledImage());
			((IFrameworkElement)_downButtonInfo).SetSize(styles.SpinDownImage().Size);

			_upArrow.SetStyle(styles.GetCoreElement(CoreStyles.SpinUpArrow));
			_upArrow.SetSize(_upArrow.GetStyle().GetImage().Size);
			_downArrow.SetStyle(styles.GetCoreElement(CoreStyles.SpinDownArrow));
			_downArrow.SetSize(_downArrow.GetStyle().GetImage().Size);
		}

		protected override void LayoutSpinButtons(Graphics g)
		{
			base.LayoutSpinButtons(g);

			// Each button gets half the panel height. For example, 21 >> 1 gives 10 to each,
			// leaving one row unassigned.
			int buttonHeight = _buttonPanel.GetHeight() >> 1;
			_downButtonInfo.SetHeight(buttonHeight);
			_upButtonInfo.SetHeight(buttonHeight);
		}

		internal override void Measure()
		{
			// Swaps the hot and normal images and borders depending on whether the mouse is over
			// the container or the field is focused, then invalidates. Nothing happens before
			// styles are applied (text box style null) or outside a panel.
			C1InputPanel panel = this.GetInputComponent().InputPanel;
			if (panel != null && _textBoxInfo.GetStyle() != null)
			{
				Defaults styles = panel.XInputPanel.GetStyles();
				ScrollBarElement textBoxStyle = styles.GetCoreElement(CoreStyles.UpDownTextBox);
				bool showButtons = _buttonPanel.IsVisible();
				if (_container.IsMouseOver() || this.IsHoverable())
				{
					_container.GetStyle().SetImage(textBoxStyle.GetHotStyle().GetImage());
					_container.GetStyle().SetBorder(textBoxStyle.GetHotStyle().GetBorder());
					_textBoxInfo.GetStyle().SetBorder(textBoxStyle.GetHotStyle().GetBorder());
					if (showButtons)
					{
						_upButtonInfo.GetStyle().SetImage(styles.SpinUpLightHotImage());
						_downButtonInfo.GetStyle().SetImage(styles.SpinDownLightHotImage());
					}
				}
				else
				{
					_container.GetStyle().SetImage(textBoxStyle.GetImage());
					_container.GetStyle().SetBorder(textBoxStyle.GetBorder());
					_textBoxInfo.GetStyle().SetBorder(textBoxStyle.GetBorder());
					if (showButtons)
					{
						_upButtonInfo.GetStyle().SetImage(styles.SpinUpImage());
						_downButtonInfo.GetStyle().SetImage(styles.SpinDownImage());
					}
				}

				Invalidate();
			}
		}

		protected override void OnStateChanged(IFrameworkElement.ChangeFlags flags)
		{
			// SetControlEnabled runs when IsEnabled() and the presence of the Enabled bit in flags
			// differ, for example enabled with the bit absent, or disabled with the bit present.
			if (_textBoxInfo != null && IsEnabled() ^ ((flags & IFrameworkElement.ChangeFlags.Enabled) == IFrameworkElement.ChangeFlags.Enabled))
			{
				this.SetControlEnabled(_textBoxInfo.GetTextBox(), IsEnabled());
			}
		}

		public override void OnValidating(CancelEventArgs e)
		{
			// Commits the selected segment's pending digits before base validation runs, so
			// validators see them.
			this.DeselectSelectedPart(true);
			base.OnValidating(e);
		}

		public override void OnLeave(EventArgs e)
		{
			// Leaving with an uncommitted edit stores it and raises OnValueCommitted.
			if (_formatInfo.isEdited)
			{
				this.CommitEditedValue();
			}
			base.OnLeave(e);
		}

		public override bool ProcessKeyCommand(Keys keyData)
		{
			// Claims the keys InnerControl_KeyDown acts on: navigation and Delete when editable,
			// and Return or Escape only while a focused field has a pending edit. All other keys
			// go to the base.
			if (!this.IsTextReadOnly)
			{
				switch (keyData)
				{
					case Keys.Up:
					case Keys.Down:
					case Keys.Left:
					case Keys.Right:
					case Keys.Delete:
					case Keys.Home:
					case Keys.End:
						return true;
				}
			}

			if (this.IsHoverable() && _formatInfo.isEdited)
			{
				if (keyData == Keys.Return || keyData == Keys.Escape)
				{
					return true;
				}
			}

			return base.ProcessKeyCommand(keyData);
		}

		public override void OnEnter(EventArgs e)
		{
			// Focus is moved into the hosted text box, where the GotFocus handler sets up editing.
			base.OnEnter(e);
			_textBoxInfo.GetTextBox().Focus();
		}

		internal override bool HandleMouse(MouseEventArgs e)
		{
			// A negative wheel delta spins down and a positive one spins up. A zero delta does
			// nothing. The return value reports whether a segment value changed.
			if (e.Delta < 0)
			{
				return this.MoveDown();
			}
			return e.Delta > 0 && this.MoveUp();
		}

		internal override void Update()
		{
			this.ResetMask();
		}

		#endregion

		#region ** methods

		internal void SpinUp()
		{
			// Handlers of SpinButtonClick may set Handled to suppress the spin. The spin also
			// needs focus to succeed, so clicking a button first focuses the field.
			SpinButtonClickEventArgs args = new SpinButtonClickEventArgs(1);
			this.EditorChild.RaiseSpinButtonClick(args);
			if (!args.Handled && this.TryFocus(false))
			{
				MoveUp();
			}
		}
		internal void SpinDown()
		{
			SpinButtonClickEventArgs args = new SpinButtonClickEventArgs(-1);
			this.EditorChild.RaiseSpinButtonClick(args);
			if (!args.Handled && this.TryFocus(false))
			{
				MoveDown();
			}
		}

		#region ** private

		/// <summary>
		/// On a null field, BeginEdit fills in the current time and the first segment is only
		/// selected, not incremented. For example, the first Up on an empty field shows the current
		/// time, and the second Up raises the hour. Returns false when read-only or when nothing
		/// changed.
		/// </summary>
		private bool MoveUp()
		{
			bool result = false;
			if (!this.IsTextReadOnly)
			{
				bool startedFromNull = this.BeginEdit();

				if (_selectedPart == null)
				{
					SelectFirstPart();
				}

				if (!startedFromNull && _selectedPart != null)
				{
					_selectedPart.Increment();
					result = true;
				}

				SetInternalMaskState(EditMode.Edit);
			}

			return result;
		}

		/// <summary>
		/// Mirror of MoveUp that decrements the selected segment.
		/// </summary>
		private bool MoveDown()
		{
			bool result = false;
			if (!this.IsTextReadOnly)
			{
				bool startedFromNull = this.BeginEdit();

				if (_selectedPart == null)
				{
					SelectFirstPart();
				}

				if (!startedFromNull && _selectedPart != null)
				{
					_selectedPart.Decrement();
					result = true;
				}

				SetInternalMaskState(EditMode.Edit);
			}

			return result;
		}

		/// <summary>
		/// Copies the edit state into the stored null flag and _time, clears isEdited, and redraws
		/// in Display mode so no ValueChanged fires. OnValueCommitted is called last, so listeners
		/// read the final value.
		/// </summary>
		private void CommitEditedValue()
		{
			this.SetStretched(_formatInfo.isNull);
			_time = _formatInfo.ToDateTime();
			_formatInfo.isEdited = false;
			SetInternalMaskState(EditMode.Display);
			this.GetInputComponent().OnValueCommitted();
		}

		/// <summary>
		/// UpdateText reloads the edit state from _time, which also clears isEdited. For this
		/// reason Escape's PerformValidation that follows commits nothing and only raises the
		/// validation events.
		/// </summary>
		private void CancelEdit()
		{
			UpdateText();
			this.GetInputComponent().RefreshValue();
			this.EditBox.SelectAll();
		}

		/// <summary>
		/// Finds this component's active binding on "BoundValue". It then looks for the first
		/// InputDatePicker in the panel bound (on BoundValue or Value) to the same data source
		/// instance and the same member. That picker's date is returned, or today's date when the
		/// picker is null. Without such a pair the result is DateTime.MinValue.
		/// </summary>
		private DateTime GetBaseDate()
		{
			object dataSource = null;
			string dataMember = null;

			foreach (Binding binding in this.GetInputComponent().DataBindings)
			{
				if (binding.PropertyName == "BoundValue" && binding.IsBinding)
				{
					dataSource = binding.DataSource;
					dataMember = binding.BindingMemberInfo.BindingMember;
					break;
				}
			}

			if (dataSource != null && dataMember != null)
			{
				C1InputPanel panel = this.GetInputComponent().InputPanel;
				if (panel != null)
				{
					for (int i = 0; i < panel.Items.Count; i++)
					{
						InputDatePicker datePicker = panel.Items[i] as InputDatePicker;
						if (datePicker != null)
						{
							bool found = false;
							foreach (Binding binding in datePicker.DataBindings)
							{
								if (binding.IsBinding && (binding.PropertyName == "BoundValue" || binding.PropertyName == "Value"))
								{
									object otherSource = binding.DataSource;
									string otherMember = binding.BindingMemberInfo.BindingMember;
									if (object.ReferenceEquals(otherSource, dataSource) && otherMember == dataMember)
									{
										found = true;
										break;
									}
								}
							}

							if (found)
							{
								if (datePicker.ValueIsNull)
								{
									return DateTime.Now.Date;
								}
								return datePicker.XInputDatePicker.GetDate();
							}
						}
					}
				}
			}

			return DateTime.MinValue;
		}

		/// <summary>
		/// Only a null, editable field starts an edit: it is filled with DateTime.Now and marked
		/// edited, and true is returned. In every other case nothing changes and false is returned,
		/// which MoveUp and MoveDown use to skip the first spin.
		/// </summary>
		private bool BeginEdit()
		{
			bool result = false;
			if (_formatInfo.isNull && !this.IsTextReadOnly)
			{
				_formatInfo.SetTime(DateTime.Now);
				_formatInfo.isNull = false;
				_formatInfo.isEdited = true;
				result = true;
			}

			return result;
		}

		private void UpdateText()
		{
			// Loads the stored value and null flag into the edit state, clearing isEdited. It then
			// redraws in Edit mode, so InnerControl_TextChanged raises ValueChanged if the text
			// changed.
			_formatInfo.SetValue(_time, this.IsStretched());

			SetInternalMaskState(EditMode.Edit);
		}

		private void SetInternalMaskState(EditMode newMaskState)
		{
			// A null state shows empty text. The mask state still wraps SetText, so TextChanged
			// does not mistake the change for user input.
			if (_formatInfo.isNull)
			{
				_currentMaskState = newMaskState;
				_textBoxInfo.SetText(string.Empty);
				_currentMaskState = EditMode.None;
				return;
			}

			StringBuilder builder = new StringBuilder();
			// Each AppendTo records its segment's start and length. The selection below relies on
			// these, so they must be fresh. For example, in "09:05" with minutes selected, the
			// selection is start 3, length 2.
			for (int i = 0; i < _timeParts.Count; i++)
			{
				_timeParts[i].AppendTo(builder);
			}

			_currentMaskState = newMaskState;
			_textBoxInfo.SetText(builder.ToString());
			_currentMaskState = EditMode.None;

			if (_selectedPart != null)
			{
				this.EditBox.Select(_selectedPart.start, _selectedPart.length);
			}
			else
			{
				this.EditBox.Select(0, 0);
			}
		}

		private void ResetMask()
		{
			// Reloads the current culture's format and raises PrepareTimeFormat before the pattern
			// is resolved and split.
			_formatInfo.SetCulture(CultureInfo.CurrentCulture);

			this.EditorChild.RaisePrepareTimeFormat();

			string pattern = _customPattern;
			if (pattern.Length == 0 || pattern == "t")
			{
				pattern = _formatInfo.DateTimeFormat.ShortTimePattern;
			}
			else if (pattern == "T")
			{
				pattern = _formatInfo.DateTimeFormat.LongTimePattern;
			}

			_timeParts.Clear();

			StringBuilder outStr = new StringBuilder(pattern);
			StringBuilder strBuilder = new StringBuilder(30);
			TimeSegment part;
			int len = outStr.Length;

			// Each pass consumes index characters from the front and adds one segment. For
			// example, "h:mm tt" gives an unpadded 12-hour HourSegment, a TimeSeparatorSegment, a
			// padded MinuteSegment, LiteralSegment(" ") and a MeridiemSegment showing the full
			// designator.
			while (len > 0)
			{
				// check for escape sequence % that requiered if we want use a single character as a part of pattern
				// (e.g. for 'H','h' etc. otherwise these characters are parsing as a part pattern).
				if (outStr[0] == '%' && len > 1)
				{
					// When '%' precedes 't' or 'T', the '%' is removed and the letter is parsed by
					// the switch below. For example, "%t" yields a one-letter designator segment.
					if (outStr[1] == 't' || outStr[1] == 'T')
					{
						outStr.Remove(0, 1);
						len--;
					}
				}

				// index counts the repeated pattern letters. One letter gives an unpadded segment
				// and two or more give a padded one. For 'H', the true first argument makes
				// HourSegment work as a 24-hour clock.
				int index = 1;
				switch (outStr[0])
				{
					case 'h':
						for (; index < len && outStr[index] == 'h'; index++) ;
						part = new HourSegment(false, index > 1);
						break;
					case 'H':
						for (; index < len && outStr[index] == 'H'; index++) ;
						part = new HourSegment(true, index > 1);
						break;
					case 'm':
						for (; index < len && outStr[index] == 'm'; index++) ;
						part = new MinuteSegment(index > 1);
						break;
					case 's':
						for (; index < len && outStr[index] == 's'; index++) ;
						part = new SecondSegment(index > 1);
						break;
					case 't':
						for (; index < len && outStr[index] == 't'; index++) ;
						// A single 't' makes the segment show only the designator's first
						// character, while "tt" shows the whole designator.
						part = new MeridiemSegment(index == 1);
						break;
					case ':':
						part = new TimeSeparatorSegment();
						break;
					// Collects literal text up to the next pattern letter, ':' or '%', removing
					// backslash escapes and quote marks. The first character is always taken, so
					// each pass makes progress. For example, " 'h' mm" yields LiteralSegment(" h
					// ") and leaves "mm".
					default:
						{
							strBuilder.Length = 0;
							index = 0;
							while (index < len)
							{
								char c = outStr[index];
								if (index > 0 && (c == 'h' || c == 'H' || c == 'm' || c == 's' || c == 't' ||
									c == ':' || c == '%'))
								{
									break;
								}

								index++;
								if (c == '\\' && index < len)
								{
									strBuilder.Append(outStr[index]);
									index++;
								}
								else if (c == '"')
								{
									for (; index < len && outStr[index] != '"'; index++)
									{
										strBuilder.Append(outStr[index]);
									}

									if (index < len)
									{
										index++;
									}
								}
								else if (c == '\'')
								{
									for (; index < len && outStr[index] != '\''; index++)
									{
										strBuilder.Append(outStr[index]);
									}

									if (index < len)
									{
										index++;
									}
								}
								else
								{
									strBuilder.Append(c);
								}
							}

							part = new LiteralSegment(strBuilder.ToString());
						}
						break;
				}

				// Every segment needs the shared state before SetInternalMaskState below calls
				// AppendTo.
				part.state = _formatInfo;
				_timeParts.Add(part);
				outStr.Remove(0, index);
				len -= index;
			}

			// The old segment objects are gone, so the selection is cleared. Display mode keeps
			// this redraw from raising ValueChanged.
			_selectedPartIndex = -1;
			_selectedPart = null;

			SetInternalMaskState(EditMode.Display);
		}

		/// <summary>
		/// With validate true, the segment's pending digits are committed through Deactivate. With
		/// false they are dropped. Either way the segment returns to showing the shared state.
		/// </summary>
		private void DeselectSelectedPart(bool validate)
		{
			if (_selectedPart != null)
			{
				_selectedPart.Deactivate(validate);
				_selectedPart = null;
			}
		}

		/// <summary>
		/// Only hour, minute, second and designator segments set IsActive, so separators and
		/// literals are skipped. This method does not deselect a previous segment; callers do that
		/// first. With no active segment, nothing is selected.
		/// </summary>
		private void SelectFirstPart()
		{
			for (int i = 0; i < _timeParts.Count; i++)
			{
				_selectedPart = _timeParts[i];
				if (_selectedPart.IsActive)
				{
					_selectedPartIndex = i;
					_selectedPart.Activate();
					return;
				}
			}

			_selectedPartIndex = -1;
			_selectedPart = null;
		}
		private void SelectLastPart()
		{
			for (int i = _timeParts.Count - 1; i >= 0; i--)
			{
				_selectedPart = _timeParts[i];
				if (_selectedPart.IsActive)
				{
					_selectedPartIndex = i;
					_selectedPart.Activate();
					return;
				}
			}

			_selectedPartIndex = -1;
			_selectedPart = null;
		}

		/// <summary>
		/// Commits the current segment and selects the next active one. At the end, forceFirstPart
		/// wraps to the first segment, and with nothing selected it selects the last one. For
		/// example, in [h, :, mm, " ", tt], Right from the hour selects minutes, and Right from the
		/// designator wraps to the hour. Typing calls this with false, so it stays on the last
		/// segment.
		/// </summary>
		private void MoveForward(bool forceFirstPart)
		{
			if (_selectedPart != null)
			{
				for (int i = _selectedPartIndex + 1; i < _timeParts.Count; i++)
				{
					if (_timeParts[i].IsActive)
					{
						this.DeselectSelectedPart(true);

						_selectedPart = _timeParts[i];
						_selectedPartIndex = i;
						_selectedPart.Activate();
						return;
					}
				}
			}

			if (forceFirstPart)
			{
				if (_selectedPart != null)
				{
					this.DeselectSelectedPart(true);
					this.SelectFirstPart();
				}
				else
				{
					this.SelectLastPart();
				}
			}
		}
		/// <summary>
		/// Mirror of MoveForward. At the start it wraps to the last segment, and with nothing
		/// selected a forced move selects the first one.
		/// </summary>
		private void MoveBackward(bool forceLastPart)
		{
			if (_selectedPart != null)
			{
				for (int i = _selectedPartIndex - 1; i >= 0; i--)
				{
					if (_timeParts[i].IsActive)
					{
						this.DeselectSelectedPart(true);

						_selectedPart = _timeParts[i];
						_selectedPartIndex = i;
						_selectedPart.Activate();
						return;
					}
				}
			}

			if (forceLastPart)
			{
				if (_selectedPart != null)
				{
					this.DeselectSelectedPart(true);
					this.SelectLastPart();
				}
				else
				{
					this.SelectFirstPart();
				}
			}
		}

		/// <summary>
		/// Picks the first active segment whose cumulative end is at or after the caret. For "9:05
		/// PM", the ends are hour 1, separator 2, minutes 4. A caret at 1 selects the hour. Carets
		/// at 2 or 3 select minutes, because the separator is inactive. The text is then redrawn in
		/// Display mode to show the selection.
		/// </summary>
		private void SelectPart(int editorCaretPosition)
		{
			int startPos = 0;
			for (int i = 0; i < _timeParts.Count; i++)
			{
				TimeSegment part = _timeParts[i];
				startPos += part.length;
				if (editorCaretPosition <= startPos && part.IsActive)
				{
					if (!object.ReferenceEquals(part, _selectedPart))
					{
						this.DeselectSelectedPart(true);
						_selectedPart = part;
						_selectedPartIndex = i;
						_selectedPart.Activate();
					}
					break;
				}
			}

			this.SetInternalMaskState(EditMode.Display);
		}

		/// <summary>
		/// The component's Validating handlers may cancel, which leaves the edit pending. Otherwise
		/// the edit is committed and Validated is raised, even when there was nothing to commit.
		/// </summary>
		private void PerformValidation()
		{
			CancelEventArgs args = new CancelEventArgs(false);
			this.GetInputComponent().RaiseValidating(args);
			if (!args.Cancel)
			{
				if (_formatInfo.isEdited)
				{
					this.CommitEditedValue();
					this.EditBox.SelectAll();
				}
				this.GetInputComponent().RaiseValidated(EventArgs.Empty);
			}
		}

		#endregion ** private

		#endregion ** methods

		#region ** event handlers

		private void _upButtonInfo_Click(object sender, EventArgs e)
		{
			this.SpinUp();
		}

		private void _downButtonInfo_Click(object sender, EventArgs e)
		{
			this.SpinDown();
		}

		private void InnerControl_Click(object sender, EventArgs e)
		{
			this.GetInputComponent().RaiseClick();
		}

		private void InnerControl_DoubleClick(object sender, EventArgs e)
		{
			this.GetInputComponent().RaiseDoubleClick();
		}

		private void InnerControl_TextChanged(object sender, EventArgs e)
		{
			// Rebuilds done by SetInternalMaskState pass through with a non-None mask state, and
			// only the Edit state raises ValueChanged. With None, the text was changed directly by
			// the user, for example by pasting.
			this.GetInputComponent().RaiseTextChanged();
			if (_currentMaskState == EditMode.None)
			{
				string text = this.EditBox.Text;
				if (text.Length == 0)
				{
					// Empty text means null. When not focused it goes straight to the stored value
					// through IsNullTime. While focused it only marks the edit state null and
					// edited.
					if (!this.IsHoverable())
					{
						this.IsNullTime = true;
						return;
					}

					this.DeselectSelectedPart(false);
					_formatInfo.isNull = true;
					_formatInfo.isEdited = true;
					this.EditorChild.RaiseValueChanged();
					return;
				}

				DateTime value;
				// Parsed with the element's own format. Any date part is dropped later, because
				// only the time of day is kept.
				if (DateTime.TryParse(text, this.DateTimeFormat, DateTimeStyles.NoCurrentDateDefault, out value))
				{
					if (!this.IsHoverable())
					{
						this.CurrentTime = value;
						return;
					}

					this.DeselectSelectedPart(false);
					_formatInfo.SetValue(value, false);
					_formatInfo.isEdited = true;
					this.EditorChild.RaiseValueChanged();
					this.EditBox.SelectAll();
					return;
				}

				// Unparsable text is replaced by the segments' text. Display mode keeps this from
				// raising ValueChanged again.
				this.SetInternalMaskState(EditMode.Display);
				return;
			}

			if (_currentMaskState == EditMode.Edit)
			{
				this.EditorChild.RaiseValueChanged();
			}
		}

		private void InnerControl_KeyDown(object sender, KeyEventArgs e)
		{
			// The component's KeyDown handlers run first and can take any key away from the
			// editing logic below by setting Handled.
			this.GetInputComponent().RaiseKeyDown(e);
			if (e.Handled)
			{
				return;
			}

			switch (e.KeyData)
			{
				case Keys.Return:
					// Enter commits the selected segment's digits and, when an edit is pending,
					// validates and stores it.
					this.DeselectSelectedPart(true);
					if (_formatInfo.isEdited)
					{
						this.PerformValidation();
					}
					e.Handled = true;
					break;
				case Keys.Escape:
					// Escape drops the selected segment's digits. With an edit pending, CancelEdit
					// restores the stored value before validation runs.
					this.DeselectSelectedPart(false);
					if (_formatInfo.isEdited)
					{
						this.CancelEdit();
						this.PerformValidation();
					}
					e.Handled = true;
					break;
				// Ctrl+A commits the segment and selects all the text, leaving no segment
				// selected.
				case Keys.A | Keys.Control:
					this.DeselectSelectedPart(true);
					this.EditBox.SelectAll();
					e.Handled = true;
					break;
				case Keys.Up:
					this.MoveUp();
					e.Handled = true;
					break;
				case Keys.Down:
					this.MoveDown();
					e.Handled = true;
					break;
				case Keys.Left:
					// Left and Right move between active segments with wrap-around, then redraw to
					// show the new selection.
					if (!this.IsTextReadOnly)
					{
						this.MoveBackward(true);
						this.SetInternalMaskState(EditMode.Edit);
						e.Handled = true;
					}
					break;
				case Keys.Right:
					if (!this.IsTextReadOnly)
					{
						this.MoveForward(true);
						this.SetInternalMaskState(EditMode.Edit);
						e.Handled = true;
					}
					break;
				case Keys.Home:
					if (!this.IsTextReadOnly)
					{
						this.DeselectSelectedPart(true);
						this.BeginEdit();
						this.SelectFirstPart();
						this.SetInternalMaskState(EditMode.Edit);
						e.Handled = true;
					}
					break;
				case Keys.End:
					if (!this.IsTextReadOnly)
					{
						this.DeselectSelectedPart(true);
						this.BeginEdit();
						this.SelectLastPart();
						this.SetInternalMaskState(EditMode.Edit);
						e.Handled = true;
					}
					break;
				case Keys.Delete:
					// Clears the field only when all of it is selected from position 0. For
					// example, "9:05 PM" fully selected becomes null, and the Edit mode redraw
					// raises ValueChanged. Every Delete is swallowed, so partial deletes never
					// reach the text.
					if (!this.IsTextReadOnly && this.EditBox.SelectionStart == 0)
					{
						int textLength = this.EditBox.Text.Length;
						if (textLength > 0 && this.EditBox.SelectionLength == textLength)
						{
							this.DeselectSelectedPart(false);
							_formatInfo.isNull = true;
							_formatInfo.isEdited = true;
							this.SetInternalMaskState(EditMode.Edit);
						}
					}
					e.Handled = true;
					break;
			}
		}

		private void InnerControl_KeyPress(object sender, KeyPressEventArgs e)
		{
			this.GetInputComponent().RaiseKeyPress(e);
			if (e.Handled)
			{
				return;
			}

			char keyChar = e.KeyChar;
			// Ctrl+A, Return and Escape characters are swallowed because KeyDown already handled
			// those keys. Ctrl+C is left to the text box so copying still works.
			if (keyChar == '\x01' || keyChar == '\r' || keyChar == '\x1b')
			{
				e.Handled = true;
				return;
			}

			if (keyChar == '\x03')
			{
				return;
			}

			if (!this.IsTextReadOnly)
			{
				// On a null field, control characters such as backspace do nothing. Any other key
				// starts an edit from the current time and goes to the first segment.
				if (!_formatInfo.isNull || !char.IsControl(e.KeyChar))
				{
					this.BeginEdit();
					if (_selectedPart == null)
					{
						this.SelectFirstPart();
					}

					if (_selectedPart != null)
					{
						// Accepted keeps the segment selected, while Completed moves on to the
						// next one without wrapping. Both mark the field edited.
						KeyPressResult result = _selectedPart.ProcessKey(e);
						if (result == KeyPressResult.Accepted)
						{
							_formatInfo.isEdited = true;
							e.Handled = true;
						}
						else if (result == KeyPressResult.Completed)
						{
							_formatInfo.isEdited = true;
							this.MoveForward(false);
							e.Handled = true;
						}
						else
						{
							// Rejected control keys pass to the text box, except backspace, which
							// is swallowed so it never removes characters from the mask.
							if (char.IsControl(e.KeyChar))
							{
								if (keyChar == '\b')
								{
									e.Handled = true;
								}
								return;
							}

							// Only the segment right after the selected one is checked. For
							// example, in "h:mm" with the hour selected, typing ':' matches the
							// separator, and MoveForward skips it to select minutes.
							if (_selectedPartIndex + 1 < _timeParts.Count && _timeParts[_selectedPartIndex + 1].MatchesChar(e.KeyChar))
							{
								this.MoveForward(false);
								e.Handled = true;
							}
						}
					}

					// Redrawn in Edit mode so the typed digits appear and ValueChanged is raised.
					this.SetInternalMaskState(EditMode.Edit);
				}
			}
		}

		private void InnerControl_KeyUp(object sender, KeyEventArgs e)
		{
			this.GetInputComponent().RaiseKeyUp(e);
		}

		private void InnerControl_GotFocus(object sender, EventArgs e)
		{
			// Nothing more happens when IsSelectable() or RequestFocus() returns true.
			if (this.IsSelectable() || this.RequestFocus())
			{
				return;
			}

			// The first focus marks the field focused, restyles it and raises Enter once.
			if (!this.IsHoverable())
			{
				this.SetHoverable(true);
				this.Measure();
				this.GetInputComponent().RaiseEnter();
			}

			if (this.IsTiled())
			{
				this.SetChecked(true);
				return;
			}

			// Focus gained without a mouse press selects all the text. After a press, SetChecked
			// makes MouseDown skip segment selection and MouseUp select all instead.
			if (!InputUtil.IsMouseDownInControl(this.EditBox))
			{
				this.EditBox.SelectAll();
				return;
			}

			this.SetChecked(true);
		}

		private void InnerControl_LostFocus(object sender, EventArgs e)
		{
			// Commits the selected segment's digits and clears the selection before the focused
			// look and the Leave event are undone.
			this.DeselectSelectedPart(true);
			this.EditBox.Select(0, 0);
			if (this.IsHoverable())
			{
				this.SetHoverable(false);
				this.Measure();
				this.GetInputComponent().RaiseLeave();
			}
		}

		private void InnerControl_MouseDown(object sender, MouseEventArgs e)
		{
			// SetPinned marks a left press so that MouseUp only acts on presses that started in
			// this box.
			this.ForwardMouseDown(e, this.EditBox);
			this.SetCollapsed(false);
			if (e.Button == MouseButtons.Left)
			{
				this.SetPinned(true);
				if (!this.IsChecked())
				{
					// A double click starts an edit on a null field and selects all. SetCollapsed
					// makes the following MouseUp keep that whole selection.
					if (e.Clicks > 1)
					{
						this.DeselectSelectedPart(true);
						if (this.BeginEdit())
						{
							this.SetInternalMaskState(EditMode.Edit);
						}
						this.EditBox.SelectAll();
						this.SetCollapsed(true);
						return;
					}

					if (!_formatInfo.isNull)
					{
						// A single click selects the segment at the caret position.
						this.SelectPart(this.EditBox.SelectionStart);
					}
				}
			}
		}

		private void InnerControl_MouseMove(object sender, MouseEventArgs e)
		{
			this.ForwardMouseMove(e, this.EditBox);
		}

		private void InnerControl_MouseUp(object sender, MouseEventArgs e)
		{
			this.ForwardMouseUp(e, this.EditBox);
			// After a focusing click or a double click, all text is selected. Otherwise the redraw
			// puts the selection back on the segment span, replacing any selection made by
			// dragging. The checked flag is cleared on every mouse up.
			if (this.IsPinned() && e.Button == MouseButtons.Left)
			{
				this.SetPinned(false);
				if (this.IsChecked() || this.IsCollapsed())
				{
					this.EditBox.SelectAll();
					this.SetCollapsed(false);
				}
				else if (!_formatInfo.isNull)
				{
					this.SetInternalMaskState(EditMode.Display);
				}
			}
			this.SetChecked(false);
		}

		private void InnerControl_Validating(object sender, CancelEventArgs e)
		{
			// Pending segment digits are committed first, so handlers of the component's
			// Validating event see them.
			this.DeselectSelectedPart(true);
			if (!this.IsSelectable())
			{
				this.GetInputComponent().RaiseValidating(e);
			}
		}

		private void InnerControl_Validated(object sender, EventArgs e)
		{
			// When validation passes, a pending edit is stored before Validated is forwarded.
			if (!this.IsSelectable())
			{
				if (_formatInfo.isEdited)
				{
					this.CommitEditedValue();
				}
				this.GetInputComponent().RaiseValidated(e);
			}
		}

		#endregion
		
		#region ** time parts

		/// <summary>
		/// Editing state shared by one element's segments: the three time fields, the last valid
		/// value, the null and edited flags, and a culture-specific copy of the formatting data.
		/// </summary>
		private class TimeState
		{
			private TextInfo _textInfo;
			private DateTimeFormatInfo _dateTimeFormat;

			/// <summary>
			/// The last value passed to SetTime. TimeSegment.Commit falls back to it when the three
			/// fields do not form a valid time.
			/// </summary>
			internal DateTime lastValue;

			internal int hour;
			internal int minute;
			internal int second;

			/// <summary>
			/// isNull means the field shows empty text. isEdited means the state differs from the
			/// stored value and still needs CommitEditedValue.
			/// </summary>
			internal bool isNull;
			internal bool isEdited;

			internal TimeState()
			{
				this.SetCulture(CultureInfo.CurrentCulture);
				// A new state starts null at DateTime.MinValue.
				this.SetValue(DateTime.MinValue, true);
			}

			internal TextInfo TextInfo
			{
				get
				{
					return _textInfo;
				}
			}
			internal DateTimeFormatInfo DateTimeFormat
			{
				get
				{
					return _dateTimeFormat;
				}
			}

			internal void SetCulture(CultureInfo culture)
			{
				_textInfo = culture.TextInfo;
				// Clone gives a writable copy, so changing this format never alters the culture's
				// own data.
				_dateTimeFormat = (DateTimeFormatInfo)culture.DateTimeFormat.Clone();
			}

			internal void SetValue(DateTime value, bool empty)
			{
				// Loading a value also clears isEdited, which is how UpdateText and CancelEdit
				// discard a pending edit.
				SetTime(value);

				isNull = empty;
				isEdited = false;
			}
			internal void SetTime(DateTime value)
			{
				this.hour = value.Hour;
				this.minute = value.Minute;
				this.second = value.Second;

				lastValue = value;
			}
			internal DateTime ToDateTime()
			{
				// Built on day 1 of year 1, so only the time of day is meaningful. The DateTime
				// constructor throws ArgumentOutOfRangeException when hour exceeds 23 or minute or
				// second exceeds 59.
				if (!isNull)
				{
					return new DateTime(1, 1, 1, hour, minute, second, 0);
				}
				return DateTime.MinValue;
			}

			internal bool CharsEqual(char c1, char c2)
			{
				// Case-insensitive comparison through the culture's TextInfo, so typing 'p'
				// matches a designator starting with 'P'.
				return (c1 == c2 || (TextInfo.ToUpper(c1) == TextInfo.ToUpper(c2)));
			}
		}

		/// <summary>
		/// Base for one piece of the displayed text. Editable subclasses keep a working value while
		/// selected and copy it into the shared state on Commit. Flags live in one BitVector32 and
		/// are addressed by single-bit masks.
		/// </summary>
		private abstract class TimeSegment
		{
			private const int ActiveFlag = 0x1;
			private const int HasInputFlag = 0x2;
			private const int NewEntryFlag = 0x4;
			private const int OverwriteFlag = 0x8;
			private const int LeadingZeroFlag = 0x10;
			private const int PaddedFlag = 0x20;
			private const int SpinRequestFlag = 0x40;
			private const int FromKeyboardFlag = 0x80;

			#region fields

			/// <summary>
			/// start and length are written by AppendTo on every rebuild and read by
			/// SetInternalMaskState and SelectPart.
			/// </summary>
			internal TimeState state;

			internal int start;
			internal int length;

			private BitVector32 _attributes;

			#endregion

			protected TimeSegment()
			{
			}

			internal abstract void AppendTo(StringBuilder builder);

			#region properties

			/// <summary>
			/// Set only by the hour, minute, second and designator constructors. Selection methods
			/// skip every segment without it.
			/// </summary>
			internal bool IsActive
			{
				get
				{
					return _attributes[ActiveFlag];
				}
				set
				{
					_attributes[ActiveFlag] = value;
				}
			}

			/// <summary>
			/// True while selected. AppendTo then shows the working value instead of reloading it
			/// from the shared state.
			/// </summary>
			internal bool HasInput
			{
				get
				{
					return _attributes[HasInputFlag];
				}
				set
				{
					_attributes[HasInputFlag] = value;
				}
			}

			/// <summary>
			/// True once the working value has been typed or spun and differs from the state.
			/// Subclass Commit only writes in this case, and padding is suppressed so a typed "5"
			/// is not shown as "05".
			/// </summary>
			internal bool IsNewEntry
			{
				get
				{
					return _attributes[NewEntryFlag];
				}
				set
				{
					_attributes[NewEntryFlag] = value;
				}
			}

			/// <summary>
			/// Set after a leading 0 is typed, so the next digit completes the segment. For
			/// example, "0" then "7" gives 07 and moves on.
			/// </summary>
			internal bool IsOverwrite
			{
				get
				{
					return _attributes[OverwriteFlag];
				}
				set
				{
					_attributes[OverwriteFlag] = value;
				}
			}

			/// <summary>
			/// In HourSegment this is true for 'H' patterns and selects the 24-hour clock.
			/// </summary>
			internal bool IsLeadingZero
			{
				get
				{
					return _attributes[LeadingZeroFlag];
				}
				set
				{
					_attributes[LeadingZeroFlag] = value;
				}
			}

			/// <summary>
			/// Determines when leading zeros are essential.
			/// </summary>
			internal bool IsPadded
			{
				// Set from a doubled pattern letter such as "hh" or "mm".
				get
				{
					return _attributes[PaddedFlag];
				}
				set
				{
					_attributes[PaddedFlag] = value;
				}
			}

			internal bool IsSpinRequest
			{
				// In HourSegment on a 12-hour clock, this records that the hour is PM so typed
				// digits stay in the afternoon.
				get
				{
					return _attributes[SpinRequestFlag];
				}
				set
				{
					_attributes[SpinRequestFlag] = value;
				}
			}

			internal bool IsFromKeyboard
			{
				// In MeridiemSegment this is true for a single 't' and makes only the designator's
				// first character show.
				get
				{
					return _attributes[FromKeyboardFlag];
				}
				set
				{
					_attributes[FromKeyboardFlag] = value;
				}
			}

			#endregion

			#region methods

			internal virtual void Activate()
			{
				// Freezes the display on the working value. Subclasses then load that value from
				// the state.
				HasInput = true;
				IsNewEntry = false;
				IsOverwrite = false;
			}
			internal void Deactivate(bool commit)
			{
				// commit true stores the working value. False leaves the state untouched, so the
				// next AppendTo shows the old value again.
				if (commit)
				{
					Commit(true);
				}

				HasInput = false;
				IsNewEntry = false;
				IsOverwrite = false;
			}

			internal virtual void Commit(bool finish)
			{
				// finish ends the entry. With false, further digits keep extending it. Subclasses
				// write their field into the state before calling this.
				if (finish)
				{
					IsNewEntry = false;
				}

				DateTime time;
				try
				{
					// If the combined fields are not a valid time, all three revert to lastValue.
					// SetTime then writes the result back and makes it the new lastValue.
					time = state.ToDateTime();
				}
				catch (ArgumentOutOfRangeException)
				{
					time = state.lastValue;
				}

				state.SetTime(time);
				IsOverwrite = false;
			}

			/// <summary>
			/// Defaults for segments that cannot be edited: spinning does nothing, keys fail and no
			/// character matches.
			/// </summary>
			internal virtual void Increment()
			{
			}

			internal virtual void Decrement()
			{
			}

			internal virtual KeyPressResult ProcessKey(KeyPressEventArgs e)
			{
				return KeyPressResult.Fail;
			}

			internal virtual bool MatchesChar(char ch)
			{
				return false;
			}

			#endregion
		}

		/// <summary>
		/// Separator part contains no data and displays as it is.
		/// </summary>
		private class LiteralSegment : TimeSegment
		{
			#region fields

			/// <summary>
			/// Already unescaped and unquoted by ResetMask.
			/// </summary>
			private string _str;

			#endregion

			internal LiteralSegment(string str)
			{
				_str = str;
			}

			internal override void AppendTo(StringBuilder builder)
			{
				// Appends the literal text unchanged and records where it starts and how long it
				// is.
				this.start = builder.Length;
				builder.Append(_str);
				this.length = builder.Length - this.start;
			}

			#region service methods

			/// <summary>
			/// Matches the first character, or the first non-space character when the literal
			/// starts with whitespace. For example, " h " matches ' ', 'h' and 'H', so typing a
			/// literal's visible letter moves past it.
			/// </summary>
			internal override bool MatchesChar(char ch)
			{
				if (string.IsNullOrEmpty(_str)) return false;

				if (this.state.CharsEqual(ch, _str[0])) return true;

				if (Char.IsWhiteSpace(_str, 0))
				{
					int strIndex = 1, strLength = _str.Length;
					for (; strIndex < strLength && Char.IsWhiteSpace(_str, strIndex); strIndex++) ;
					if (strIndex < strLength && this.state.CharsEqual(ch, _str[strIndex])) return true;
				}

				return false;
			}

			#endregion
		}

		/// <summary>
		/// Time-seperator for format.
		/// </summary>
		private class TimeSeparatorSegment : TimeSegment
		{
			#region methods

			/// <summary>
			/// Shows the culture's time separator, not the ':' written in the pattern.
			/// </summary>
			internal override void AppendTo(StringBuilder builder)
			{
				this.start = builder.Length;
				builder.Append(this.state.DateTimeFormat.TimeSeparator);
				this.length = builder.Length - this.start;
			}

			internal override bool MatchesChar(char ch)
			{
				string str = this.state.DateTimeFormat.TimeSeparator;

				// Matches only the first character of the culture's separator.
				return (!string.IsNullOrEmpty(str) && this.state.CharsEqual(ch, str[0]));
			}

			#endregion
		}

		/// <summary>
		/// Hour-part for time-mask.
		/// </summary>
		private class HourSegment : TimeSegment
		{
			#region fields

			/// <summary>
			/// _tmpHour is the working hour on a 0 to 23 scale. _value is the displayed number, the
			/// same on a 24-hour clock and 1 to 12 on a 12-hour clock.
			/// </summary>
			private int _tmpHour;
			private int _value;

			#endregion

			internal HourSegment(bool isClockMode, bool isLongFormat)
			{
				this.IsLeadingZero = isClockMode;
				this.IsPadded = isLongFormat;
				this.IsActive = true;
			}

			/// <summary>
			/// On a 12-hour clock, 0 shows as 12 with SpinRequest false. 13 shows as 1 with
			/// SpinRequest true. 12 becomes 0 and then shows as 12 with SpinRequest true.
			/// </summary>
			private void UpdateHour()
			{
				if (this.IsLeadingZero)
				{
					_value = _tmpHour;
				}
				else
				{
					if (_tmpHour < 12)
					{
						this.IsSpinRequest = false;
						_value = _tmpHour;
					}
					else
					{
						this.IsSpinRequest = true;
						_value = _tmpHour - 12;
					}

					if (_value == 0)
					{
						_value = 12;
					}
				}
			}

			internal override void AppendTo(StringBuilder builder)
			{
				this.start = builder.Length;

				// A segment that is not selected always reloads from the shared state, so a
				// designator change is reflected on the next rebuild.
				if (!HasInput)
				{
					_tmpHour = this.state.hour;
					UpdateHour();
				}
				if (!IsNewEntry && IsPadded && _value < 10)
				{
					builder.Append('0');
				}

				builder.Append(_value);

				this.length = builder.Length - this.start;
			}

			internal override void Activate()
			{
				base.Activate();

				_tmpHour = this.state.hour;
				UpdateHour();
			}

			internal override void Commit(bool finish)
			{
				// Writes the working hour into the state. Afterwards the working and displayed
				// hours are rebuilt from the state, which may have reverted to lastValue.
				if (IsNewEntry)
				{
					this.state.hour = _tmpHour;
					base.Commit(finish);

					_tmpHour = this.state.hour;
					UpdateHour();
				}
			}

			internal override void Increment()
			{
				// Spins on the 0 to 23 scale even on a 12-hour clock, so 11 PM goes to 12 AM. Each
				// spin commits immediately.
				if (_tmpHour < 23)
				{
					_tmpHour++;
				}
				else
				{
					_tmpHour = 0;
				}

				IsNewEntry = true;
				state.isEdited = true;
				Commit(true);
			}
			internal override void Decrement()
			{
				if (_tmpHour > 0)
				{
					_tmpHour--;
				}
				else
				{
					_tmpHour = 23;
				}

				IsNewEntry = true;
				state.isEdited = true;
				Commit(true);
			}

			internal override KeyPressResult ProcessKey(KeyPressEventArgs e)
			{
				KeyPressResult result = KeyPressResult.Accepted;

				bool isValueChanged = false;
				bool forceNextPart = true;

				// 12-hour example starting at 1 PM (13). Typing '1': the hour drops to 1, and
				// because the entry is new the digit replaces it. 1 is not above 2, so the result
				// is Accepted, and PM makes it 13. Typing '1' again: 13 becomes 1, and 1*10+1 = 11
				// is under 24. 11 is above 2, so the result is Completed, and PM makes it 23,
				// shown as 11.
				if (e.KeyChar >= '0' && e.KeyChar <= '9')
				{
					int pressedDigit = e.KeyChar - '0';
					if (!this.IsLeadingZero && _tmpHour > 12)
					{
						_tmpHour -= 12;
					}
					int value = _tmpHour * 10 + pressedDigit;
					bool pressedTwice = this.IsOverwrite;

					// A second digit is appended only while the entry is new and the result stays
					// under 24. Otherwise the digit starts over, so '2' then '5' gives 5.
					if (this.IsNewEntry && value < 24)
					{
						_tmpHour = value;
					}
					else
					{
						_tmpHour = pressedDigit;
						if (pressedDigit == 0)
						{
							pressedTwice = false;
							this.IsOverwrite = true;
						}
					}

					IsNewEntry = true;

					// The hour completes after a digit that follows a leading zero, or on any
					// value above 2, because no valid hour starts with such a digit.
					if (pressedTwice || _tmpHour > 2)
					{
						this.IsOverwrite = false;

						result = KeyPressResult.Completed;
					}

					// already processed character
					isValueChanged = true;
				}
				else if (e.KeyChar == '\b' && this.IsNewEntry)
				{
					// Backspace on a typed entry drops the last digit, for example 23 to 2. A
					// value of 10 or less abandons the entry and reloads the state's hour.
					IsOverwrite = false;
					if (!this.IsLeadingZero)
					{
						_tmpHour = _value;
					}

					if (_tmpHour > 10)
					{
						_tmpHour /= 10;

						// already processed character
						isValueChanged = true;
					}
					else
					{
						IsNewEntry = false;
						_tmpHour = this.state.hour;
					}
				}
				else
				{
					forceNextPart = false;
					result = KeyPressResult.Fail;
				}

				// handling result
				if (isValueChanged)
				{
					//
					// Special convert for AM/PM time (12-hour clock).
					//
					if (!IsLeadingZero)
					{
						// Keeps typed hours on the PM half of the day when the hour was PM.
						if (IsSpinRequest && _tmpHour < 12)
						{
							_tmpHour = _tmpHour + 12;
						}
					}
				}

				if (forceNextPart)
				{
					UpdateHour();
				}

				return result;
			}
		}

		/// <summary>
		/// Minute-part for time-mask.
		/// </summary>
		private class MinuteSegment : TimeSegment
		{
			#region fields

			/// <summary>
			/// Working minute while selected, in the range 0 to 59.
			/// </summary>
			private int _tmpMinute;
			#endregion

			#region construction

			internal MinuteSegment(bool isLongFormat)
			{
				this.IsPadded = isLongFormat;
				this.IsActive = true;
			}

			#endregion

			#region methods

			internal override void AppendTo(StringBuilder builder)
			{
				this.start = builder.Length;

				if (!HasInput)
				{
					_tmpMinute = this.state.minute;
				}

				if (!IsNewEntry && IsPadded && _tmpMinute < 10)
				{
					builder.Append('0');
				}

				builder.Append(_tmpMinute);

				this.length = builder.Length - this.start;
			}

			internal override void Activate()
			{
				base.Activate();

				_tmpMinute = this.state.minute;
			}

			internal override void Commit(bool finish)
			{
				if (IsNewEntry)
				{
					this.state.minute = _tmpMinute;
					base.Commit(finish);

					_tmpMinute = this.state.minute;
				}
			}

			/// <summary>
			/// Wraps 59 to 0 and 0 to 59 without carrying into the hour, and commits immediately.
			/// </summary>
			internal override void Increment()
			{
				if (_tmpMinute < 59)
				{
					_tmpMinute++;
				}
				else
				{
					_tmpMinute = 0;
				}

				IsNewEntry = true;
				state.isEdited = true;
				Commit(true);
			}
			internal override void Decrement()
			{
				if (_tmpMinute > 0)
				{
					_tmpMinute--;
				}
				else
				{
					_tmpMinute = 59;
				}

				IsNewEntry = true;
				state.isEdited = true;
				Commit(true);
			}

			internal override KeyPressResult ProcessKey(KeyPressEventArgs e)
			{
				KeyPressResult result = KeyPressResult.Accepted;

				if (e.KeyChar >= '0' && e.KeyChar <= '9')
				{
					int pressedDigit = e.KeyChar - '0';

					// For example, with 45 selected, typing '3' restarts at 3 (Accepted), then '7'
					// gives 37 (Completed). Typing '7' first completes at once, since no two-digit
					// minute starts with 7.
					int value = _tmpMinute * 10 + pressedDigit;
					bool pressedTwice = this.IsOverwrite;

					if (this.IsNewEntry && value < 60)
					{
						_tmpMinute = value;
					}
					else
					{
						_tmpMinute = pressedDigit;
						if (pressedDigit == 0)
						{
							pressedTwice = false;
							this.IsOverwrite = true;
						}
					}

					IsNewEntry = true;

					if (pressedTwice || _tmpMinute > 5)
					{
						this.IsOverwrite = false;

						result = KeyPressResult.Completed;
					}
				}
				else if (e.KeyChar == '\b' && this.IsNewEntry)
				{
					// Backspace turns 37 into 3. A value of 10 or less abandons the entry and
					// reloads the state's minute.
					this.IsOverwrite = false;
					if (_tmpMinute > 10)
					{
						_tmpMinute /= 10;
					}
					else
					{
						IsNewEntry = false;
						_tmpMinute = this.state.minute;
					}
				}
				else
				{
					result = KeyPressResult.Fail;
				}

				return result;
			}

			#endregion
		}

		/// <summary>
		/// Second-part for time-mask.
		/// </summary>
		private class SecondSegment : TimeSegment
		{
			#region fields

			/// <summary>
			/// Working second while selected. It is edited, spun and committed exactly like
			/// MinuteSegment's minute.
			/// </summary>
			private int _tmpSecond;

			#endregion

			#region construction

			internal SecondSegment(bool isLongFormat)
			{
				this.IsPadded = isLongFormat;
				this.IsActive = true;
			}

			#endregion

			#region methods

			internal override void AppendTo(StringBuilder builder)
			{
				this.start = builder.Length;

				if (!HasInput)
				{
					_tmpSecond = this.state.second;
				}

				if (!IsNewEntry && IsPadded && _tmpSecond < 10)
				{
					builder.Append('0');
				}

				builder.Append(_tmpSecond);

				this.length = builder.Length - this.start;
			}

			internal override void Activate()
			{
				base.Activate();

				_tmpSecond = this.state.second;
			}

			internal override void Commit(bool finish)
			{
				if (IsNewEntry)
				{
					this.state.second = _tmpSecond;
					base.Commit(finish);
					_tmpSecond = this.state.second;
				}
			}

			internal override void Increment()
			{
				if (_tmpSecond < 59)
				{
					_tmpSecond++;
				}
				else
				{
					_tmpSecond = 0;
				}

				IsNewEntry = true;
				state.isEdited = true;
				Commit(true);
			}
			internal override void Decrement()
			{
				if (_tmpSecond > 0)
				{
					_tmpSecond--;
				}
				else
				{
					_tmpSecond = 59;
				}

				IsNewEntry = true;
				state.isEdited = true;
				Commit(true);
			}

			internal override KeyPressResult ProcessKey(KeyPressEventArgs e)
			{
				KeyPressResult result = KeyPressResult.Accepted;

				if (e.KeyChar >= '0' && e.KeyChar <= '9')
				{
					int pressedDigit = e.KeyChar - '0';

					// A digit is appended while the entry is new and stays under 60. Above 5, or
					// after a leading zero, the segment completes.
					int value = _tmpSecond * 10 + pressedDigit;
					bool pressedTwice = this.IsOverwrite;

					if (this.IsNewEntry && value < 60)
					{
						_tmpSecond = value;
					}
					else
					{
						_tmpSecond = pressedDigit;
						if (pressedDigit == 0)
						{
							pressedTwice = false;
							this.IsOverwrite = true;
						}
					}

					IsNewEntry = true;

					if (pressedTwice || _tmpSecond > 5)
					{
						this.IsOverwrite = false;

						result = KeyPressResult.Completed;
					}
				}
				else if (e.KeyChar == '\b' && this.IsNewEntry)
				{
					this.IsOverwrite = false;
					if (_tmpSecond > 10)
					{
						_tmpSecond /= 10;
					}
					else
					{
						IsNewEntry = false;
						_tmpSecond = this.state.second;
					}
				}
				else
				{
					result = KeyPressResult.Fail;
				}

				return result;
			}

			#endregion
		}

		/// <summary>
		/// AM/PM-designator for time-mask.
		/// </summary>
		private class MeridiemSegment : TimeSegment
		{
			#region fields

			/// <summary>
			/// Holds a full 0 to 23 hour. AppendTo shows AM below 12 and PM otherwise.
			/// </summary>
			private int _value;

			#endregion

			internal MeridiemSegment(bool isShortFormat)
			{
				this.IsFromKeyboard = isShortFormat;
				this.IsActive = true;
			}

			internal override void AppendTo(StringBuilder builder)
			{
				this.start = builder.Length;

				if (!HasInput)
				{
					_value = this.state.hour;
				}

				DateTimeFormatInfo format = this.state.DateTimeFormat;
				// With an empty AM designator nothing is written, and the segment's length is 0.
				if (!string.IsNullOrEmpty(format.AMDesignator))
				{
					string designator = (_value < 12) ? format.AMDesignator : format.PMDesignator;
					if (IsFromKeyboard)
					{
						builder.Append(designator[0]);
					}
					else
					{
						builder.Append(designator);
					}
				}

				this.length = builder.Length - this.start;
			}

			internal override void Activate()
			{
				base.Activate();

				_value = this.state.hour;
			}

			internal override void Commit(bool finish)
			{
				if (IsNewEntry)
				{
					// Writes the toggled hour into the state. The hour segment, which is not
					// selected, reloads it on the next rebuild.
					this.state.hour = _value;
					base.Commit(finish);
					_value = this.state.hour;
				}
			}

			internal override void Increment()
			{
				// Both directions toggle the half of the day, for example 9 and 21.
				_value += (_value < 12) ? 12 : -12;

				this.IsNewEntry = true;
				this.state.isEdited = true;
				this.Commit(true);
			}

			internal override void Decrement()
			{
				_value += (_value < 12) ? 12 : -12;

				this.IsNewEntry = true;
				this.state.isEdited = true;
				this.Commit(true);
			}

			internal override KeyPressResult ProcessKey(KeyPressEventArgs e)
			{
				// Falls back to 'A' and 'P' when the culture has no AM designator. The comparison
				// ignores case according to the culture.
				char am = 'A';
				char pm = 'P';

				DateTimeFormatInfo format = this.state.DateTimeFormat;
				if (!String.IsNullOrEmpty(format.AMDesignator))
				{
					am = format.AMDesignator[0];
					pm = format.PMDesignator[0];
				}

				KeyPressResult result = KeyPressResult.Fail;
				// Choosing a designator moves the hour into that half of the day and completes the
				// segment, so typing moves on.
				if (this.state.CharsEqual(e.KeyChar, am))
				{
					if (_value >= 12)
					{
						_value -= 12;
					}

					IsNewEntry = true;
					result = KeyPressResult.Completed;
				}
				else if (this.state.CharsEqual(e.KeyChar, pm))
				{
					if (_value < 12)
					{
						_value += 12;
					}

					IsNewEntry = true;
					result = KeyPressResult.Completed;
				}
				else if (e.KeyChar == '\b' && this.IsNewEntry)
				{
					IsNewEntry = false;
					_value = this.state.hour;
					result = KeyPressResult.Accepted;
				}

				return result;
			}
		}

		#endregion ** time parts
	}
}
