/*
 * Hosts a WinForms TextBox as a child of an input panel element, configured as a single-line,
 * non-tab-stop box capped at 250 characters. Its click, key, mouse, focus and validation events
 * are relayed to the owning input component. Typing sets the wrapping flag to mark a pending edit.
 * Return validates and commits it, Escape rolls back to _lastValue, and leaving or validation
 * commits it. Position is kept in the host's left/top, with -1 meaning auto. SetText3 sets text
 * programmatically under the rounded flag, so TextChanged does not mark that text as an edit.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using C1.Util.Win;
using C1.Framework;

namespace C1.Win.C1InputPanel
{
	#region InputTextBoxElement

	internal class InputTextBoxElement : IInputElement
	{
		/// <summary>
		/// Host element created and added as a child in Initialize; it stays null until then, which
		/// OnFlagsChanged guards against.
		/// </summary>
		private TextBoxHost _textBox;
		private HorizontalAlignment _textAlignment;
		/// <summary>
		/// Value that Escape rolls back to. It is captured on focus when no edit is pending, on
		/// every commit, and by SetText3.
		/// </summary>
		private String _lastValue;

		/// <summary>
		/// Initializes a new instance of InputTextBoxElement class
		/// </summary>
		internal InputTextBoxElement(InputTextBox textBox):base(textBox)
		{
		}

		#region Initialize Child Controls

		/// <summary>
		/// Sets up object hierarchy
		/// </summary>
		protected override void Initialize()
		{
			base.Initialize();

			// Initialize TextBox
			_textBox = new TextBoxHost(this);
			// The host is added to the element tree before its inner TextBox is configured and
			// wired.
			this.GetChildren().Add(_textBox);
			TextBox textBox = _textBox.GetTextBox();
			textBox.MaxLength = 250;
			textBox.AcceptsTab = false;
			textBox.TabStop = false;
			textBox.AcceptsReturn = false;
			textBox.Multiline = false;
			// Event Handlers
			textBox.Click += new EventHandler(this.TextBox_Click);
			textBox.DoubleClick += new EventHandler(this.TextBox_DoubleClick);
			textBox.TextChanged += new EventHandler(this.TextBox_TextChanged);
			textBox.GotFocus += new EventHandler(this.TextBox_GotFocus);
			textBox.LostFocus += new EventHandler(this.TextBox_LostFocus);
			textBox.KeyDown += new KeyEventHandler(this.TextBox_KeyDown);
			textBox.KeyUp += new KeyEventHandler(this.TextBox_KeyUp);
			textBox.KeyPress += new KeyPressEventHandler(this.TextBox_KeyPress);
			textBox.MouseDown += new MouseEventHandler(TextBox_MouseDown);
			textBox.MouseMove += new MouseEventHandler(TextBox_MouseMove);
			textBox.MouseUp += new MouseEventHandler(TextBox_MouseUp);
			textBox.Validating += new CancelEventHandler(this.TextBox_Validating);
			textBox.Validated += new EventHandler(this.TextBox_Validated);
		}

		#endregion

		#region Properties

		#region Overrides

		internal HorizontalAlignment GetTextAlignment()
		{
			return _textAlignment;
		}

		internal void SetTextAlignment(HorizontalAlignment value)
		{
			// The element is refreshed only on an actual change. ApplyStyle maps Left/Center/Right
			// to Near/Center/Far content alignment.
			if (_textAlignment != value)
			{
				_textAlignment = value;
				RefreshFromPanel();
			}
		}

		internal TextBox GetTextBox()
		{
			return _textBox.GetTextBox();
		}

		internal override int GetIndex()
		{
			// Returns the host's left coordinate, or -1 while left is auto.
			if (!_textBox.IsLeftAuto())
			{
				return _textBox.GetLeft();
			}
			else
				return -1;
		}

		internal override void SetIndex(int value)
		{
			_textBox.SetLeft(value);
		}

		internal override int GetLevel()
		{
			// Returns the host's top coordinate, or -1 while top is auto.
			if (!_textBox.IsTopAuto())
				return _textBox.GetTop();
			else
				return -1;
		}

		internal override void SetLevel(int value)
		{
			_textBox.SetTop(value);
		}

		internal override IFrameworkElement GetElement()
		{
			return _textBox;
		}

		#endregion

		#endregion

		#region Style

		/// <summary>
		/// Updates skin
		/// </summary>
		/// <param name="style"></param>
		internal override void ApplyStyle(Defaults style)
		{
			InputAppearance appearance = GetInputComponent().Style;
			this.SetStyle(appearance.ApplyTo(style.GetCoreElement(CoreStyles.TopAlignedElement)));
			GetPaddedElement();
			// A clone is adjusted for the text box style rather than the component's appearance
			// itself. The secondary alignment is forced to Near, and content alignment follows
			// _textAlignment, e.g. Right becomes Far.
			InputAppearance captionAlignment = appearance.Clone();
			captionAlignment.SecondaryContentAlignment = InputContentAlignment.Near;
			switch (_textAlignment)
			{
				case HorizontalAlignment.Left:
					captionAlignment.ContentAlignment = InputContentAlignment.Near;
					break;
				case HorizontalAlignment.Center:
					captionAlignment.ContentAlignment = InputContentAlignment.Center;
					break;
				case HorizontalAlignment.Right:
					captionAlignment.ContentAlignment = InputContentAlignment.Far;
					break;
			}
			_textBox.SetStyle(captionAlignment.ApplyTo(style.GetCoreElement(CoreStyles.TextBoxElement)));
		}

		/// <summary>
		/// Updates the textbox style
		/// </summary>
		internal override void Measure()
		{
			ScrollBarElement element = _textBox.GetStyle();
			C1InputPanel panel = GetInputComponent().InputPanel;
			// Does nothing until the component sits in a panel and the host has a style. While
			// focused or hoverable, the focus image and fore color from the panel defaults replace
			// the normal ones, and then layout is redone.
			if ((panel != null) && (element != null))
			{
				Defaults style = panel.XInputPanel.GetDefaults();
				ScrollBarElement textBoxElement = style.GetCoreElement(CoreStyles.TextBoxElement);
				if (_textBox.IsFocused() || IsHoverable())
				{
					element.SetImage(textBoxElement.GetFocus().GetImage());
					element.SetForeColor(textBoxElement.GetFocus().GetForeColor());
				}
				else
				{
					element.SetImage(textBoxElement.GetImage());
					element.SetForeColor(textBoxElement.GetForeColor());
				}

				UpdateLayout();
			}
		}

		protected override void OnFlagsChanged(IFrameworkElement.ChangeFlags flags)
		{
			// Pushes the enabled state to the inner TextBox only when IsEnabled() equals whether
			// the Disabled bit is present in the changed flags.
			if (_textBox != null && IsEnabled() == ((flags & IFrameworkElement.ChangeFlags.Disabled) == IFrameworkElement.ChangeFlags.Disabled))
			{
				this.SetControlEnabled(_textBox.GetTextBox(), IsEnabled());
			}
		}

		#endregion

		#region Event Handling

		#region Global Events

		public override void OnLeave(EventArgs e)
		{
			// A pending edit is committed when focus leaves the element.
			if (IsWrapping())
			{
				this.CommitChanges();
			}
			base.OnLeave(e);
		}

		public override bool IsInputKey(Keys keyData)
		{
			// While an edit is pending, Return and Escape count as input keys, so they reach
			// TextBox_KeyDown to commit or roll back.
			if (IsWrapping())
			{
				if (keyData == Keys.Return || keyData == Keys.Escape)
				{
					return true;
				}
			}
			return base.IsInputKey(keyData);
		}

		public override void OnEnter(EventArgs e)
		{
			base.OnEnter(e);
			_textBox.GetTextBox().Focus();
		}

		private void TextBox_Click(object sender, EventArgs e)
		{
			GetInputComponent().RaiseClick();
		}

		private void TextBox_DoubleClick(object sender, EventArgs e)
		{
			GetInputComponent().RaiseDoubleClick();
		}

		private void TextBox_TextChanged(object sender, EventArgs e)
		{
			// SetText3 sets the rounded flag around its assignment, so only user or other
			// non-rounded changes mark an edit as pending.
			if (!IsRounded())
			{
				SetWrapping(true);
			}
			GetInputComponent().RaiseTextChanged();
		}

		private void TextBox_LostFocus(object sender, EventArgs e)
		{
			_textBox.GetTextBox().Select(0, 0); //(This is to remove highlighting)

			// Pairs with TextBox_GotFocus, which sets hoverable. Leave is raised and the normal
			// style restored only once per focus cycle.
			if (IsHoverable())
			{
				SetHoverable(false);
				Measure();
				GetInputComponent().RaiseLeave();
			}
		}

		private void TextBox_KeyUp(object sender, KeyEventArgs e)
		{
			GetInputComponent().RaiseKeyUp(e);
		}

		private void TextBox_KeyDown(object sender, KeyEventArgs e)
		{
			// Component handlers run first, and setting Handled there suppresses the Delete,
			// Return and Escape handling below.
			GetInputComponent().RaiseKeyDown(e);

			if (!e.Handled)
			{
				if (e.KeyData == Keys.Delete)
				{
					TextBox textBox = this.GetTextBox();
					// With no selection and the caret before the end, Delete selects the next
					// character. For example, text "abc" with the caret at 1 selects "b".
					if(!textBox.Multiline && textBox.SelectionLength == 0 && 
						textBox.SelectionStart < textBox.Text.Length)
					{
						textBox.Select(textBox.SelectionStart, 1);
					}
				}
				else if (e.KeyData == Keys.Return && !this.GetTextBox().AcceptsReturn)
				{
					e.Handled = true;
					if (IsWrapping())
					{
						this.ValidateControl();
					}
				}
				else if(e.KeyData == Keys.Escape)
				{
					e.Handled = true;
					if (IsWrapping())
					{
						// Restore runs before validation, so Validating and Validated see the
						// rolled-back text.
						this.RestoreValue();
						this.ValidateControl();
					}
				}
			}
		}

		private void TextBox_KeyPress(object sender, KeyPressEventArgs e)
		{
			GetInputComponent().RaiseKeyPress(e);
		}

		private void TextBox_GotFocus(object sender, EventArgs e)
		{
			// Returns at once when IsSelectable() or RequestFocus() is true. Otherwise, the first
			// focus of a cycle marks the element hoverable, snapshots the text unless an edit is
			// pending, restyles and raises Enter.
			if(IsSelectable() || RequestFocus())
			{
				return;
			}

			if (!IsHoverable())
			{
				SetHoverable(true);
				if (!IsWrapping())
				{
					_lastValue = this.GetTextBox().Text;
				}
				Measure();
				GetInputComponent().RaiseEnter();
			}

			// Keyboard focus selects all text. Mouse focus instead sets the checked flag, and
			// TextBox_MouseUp then selects all after the left click completes.
			if(!InputUtil.IsMouseDownInControl(_textBox.GetTextBox()))
			{
				_textBox.GetTextBox().SelectAll();
			}
			else
			{
				SetChecked(true);
			}
		}

		private void TextBox_MouseDown(object sender, MouseEventArgs e)
		{
			this.ForwardMouseDown(e, this.GetTextBox());
		}

		private void TextBox_MouseMove(object sender, MouseEventArgs e)
		{
			this.ForwardMouseMove(e, this.GetTextBox());
		}

		private void TextBox_MouseUp(object sender, MouseEventArgs e)
		{
			this.ForwardMouseUp(e, this.GetTextBox());
			
			// Select-all happens only for the click that gave focus. The checked flag is cleared
			// on every mouse up.
			if(e.Button == MouseButtons.Left && IsChecked())
			{
				_textBox.GetTextBox().SelectAll();
			}

			SetChecked(false);
		}

		private void TextBox_Validating(object sender, CancelEventArgs e)
		{
			// Validation events are forwarded only when IsSelectable() is false, and the same test
			// gates TextBox_Validated.
			if (!IsSelectable())
			{
				GetInputComponent().RaiseValidating(e);
			}
		}

		private void TextBox_Validated(object sender, EventArgs e)
		{
			if (!IsSelectable())
			{
				if (IsWrapping())
				{
					CommitChanges();
				}
				GetInputComponent().RaiseValidated(e);
			}
		}

		#endregion

		#region Private Methods

		private void CommitChanges()
		{
			// The flag is cleared and the new last value recorded before CommitValue, so the
			// component commits with no edit pending.
			SetWrapping(false);
			_lastValue = this.GetTextBox().Text;
			GetInputComponent().CommitValue();
		}

		/// <summary>
		/// Rollback to the last value or cancels any control modification.
		/// </summary>
		private void RestoreValue()
		{
			// Component text is assigned only when it differs. The wrapping flag is cleared
			// afterwards, so any TextChanged raised by that assignment leaves it clear.
			if (this.GetTextBox().Text != _lastValue)
			{
				GetInputComponent().Text = _lastValue;
			}
			SetWrapping(false);
			GetInputComponent().RevertValue();
			_textBox.Select();
		}

		/// <summary>
		/// Validates the control
		/// </summary>
		private void ValidateControl()
		{
			// Fresh args start uncancelled. If a Validating handler cancels, the edit stays
			// pending and Validated is not raised.
			CancelEventArgs e = new CancelEventArgs(false);
			GetInputComponent().RaiseValidating(e);
			if (!e.Cancel)
			{
				// Do this to update the last value with what the user has just typed
				if (IsWrapping())
				{
					CommitChanges();
					_textBox.Select();
				}
				GetInputComponent().RaiseValidated(EventArgs.Empty);
			}
		}

		#endregion

		internal void SetText3(String text)
		{
			// The snapshot is updated before the text changes, so a later Escape returns to this
			// value.
			_lastValue = text;
			SetWrapping(false);
			SetRounded(true);
			this.GetTextBox().Text = text;
			SetRounded(false);
		}
		#endregion
	}
	#endregion
}
