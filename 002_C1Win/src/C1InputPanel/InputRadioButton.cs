/*
 * Implements a radio button's visual element and its keyboard behavior inside an input panel.
 * Initialize builds an outer option element holding a dock panel with an image cell, whose glyph
 * comes from RadioButtonImage, and a text cell. ApplyStyle docks the image left, right or top
 * according to the alignment and pads the text away from it by the panel's child spacing. Entering
 * the element checks the button and raises Click unless it is already checked or the panel is
 * read-only. Up and Down move selection to the nearest visible, enabled sibling in the shared
 * Buttons list.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

using C1.Framework;

namespace C1.Win.C1InputPanel
{
	internal class RadioButtonElement : IInputElement
	{
		private RadioOptionElement _option;
		private DockPanel _cells;
		private ArrowGlyph _imageCell;
		private ArrowGlyph _textBg;
		private RadioButtonImage _bitmap;
		private TextElement _text;
		private HorizontalAlignment _alignment;
		/// <summary>
		/// Holds the caption from SetCaption, kept apart from the label text that _text displays
		/// and GetLabelText returns.
		/// </summary>
		private string _radioCue = string.Empty;
		/// <summary>
		/// Starts true; SetDetachedFlag updates it together with the Detached flag, and
		/// HasDetachedFlag returns this field.
		/// </summary>
		private bool _useCheckCue = true;

		internal RadioButtonElement( InputRadioButton inputRadioButton )
			: base( inputRadioButton )
		{
		}

		protected override void Initialize()
		{
			base.Initialize();

			SetFocusable( true );
			SetFlag( IFrameworkElement.ChangeFlags.Detached, false );

			// 1. outer panel
			_option = new RadioOptionElement( this );

			// 2. elements panel
			_cells = new DockPanel();
			_imageCell = new ArrowGlyph();

			// 3. text wrapper
			_textBg = new ArrowGlyph();
			_bitmap = new RadioButtonImage();
			_text = new RadioButtonTextCell( this );
			_text.SetText( string.Empty );

			_imageCell.GetChildren().Add( _bitmap );
			_textBg.GetChildren().Add( _text );

			_cells.AddChild( _imageCell, DockStyle.Left );
			_cells.AddChild( _textBg, DockStyle.Fill );

			_option.GetChildren().Add( _cells );

			this.GetChildren().Add( _option );
		}

		internal bool GetReadOnly()
		{
			C1InputPanel panel = GetInputComponent().InputPanel;
			// Without an owning panel the button counts as editable.
			return (panel != null) ? panel.ReadOnly : false;
		}

		internal bool IsChecked2()
		{
			return _option.IsChecked();
		}

		internal void SetChecked2(bool value)
		{
			_option.SetChecked(value);
		}

		internal string GetCaption()
		{
			return _radioCue;
		}

		internal void SetCaption(string value)
		{
			// Null is stored as an empty string, so GetCaption never returns null.
			if (value == null)
				value = string.Empty;

			_radioCue = value;
		}

		internal string GetLabelText()
		{
			return _text.GetText();
		}

		internal void SetLabelText(string value)
		{
			_text.SetText(value);
		}

		internal RadioButtonImage GetRadioImage()
		{
			return _bitmap;
		}

		internal override bool HasDetachedFlag()
		{
			return _useCheckCue;
		}

		internal override void SetDetachedFlag(bool value)
		{
			this.SetFlag(IFrameworkElement.ChangeFlags.Detached, value);
			_useCheckCue = value;
		}

		internal HorizontalAlignment GetAlignment()
		{
			return _alignment;
		}

		internal void SetAlignment(HorizontalAlignment value)
		{
			if (value != _alignment)
			{
				_alignment = value;

				// Only a real change refreshes from the panel; the new alignment takes effect
				// through the docking switch in ApplyStyle.
				RefreshFromPanel();
			}
		}

		internal override int GetIndex()
		{
			// Returns the option's fixed height, or -1 when it sizes itself automatically;
			// GetLevel reports the width the same way.
			if (!_option.IsAutoHeight())
				return _option.GetHeight();

			return -1;
		}

		internal override void SetIndex(int value)
		{
			_option.SetHeight(value);
		}

		internal override int GetLevel()
		{
			if (!_option.IsAutoWidth())
				return _option.GetWidth();

			return -1;
		}

		internal override void SetLevel(int value)
		{
			_option.SetWidth(value);
		}

		internal override IFrameworkElement GetElement()
		{
			return _bitmap;
		}

		internal override IFrameworkElement GetEnabledElement()
		{
			return _option;
		}

		internal override void ApplyStyle(StyleSet styles)
		{
			InputAppearance outerStyle = GetInputComponent().Style;
			this.SetStyle(outerStyle.ApplyTo(styles.GetCoreElement(CoreStyles.CheckRadio)));
			GetPaddedElement();

			// internal style
			_option.SetStyle(styles.GetCoreElement(CoreStyles.OuterElement));
			_cells.SetStyle(styles.GetCoreElement(CoreStyles.OuterElement));

			_imageCell.SetStyle(styles.GetCoreElement(CoreStyles.ImageCell));

			C1InputPanel panel = GetInputComponent().InputPanel;

			// Falls back to 4 by 2 pixels of spacing when the element has no panel.
			Size childSpacing = (panel != null) ? panel.ChildSpacing : new Size( 4, 2 );

			switch (_alignment)
			{
				case HorizontalAlignment.Left:
					_textBg.SetStyle(styles.GetCoreElement(CoreStyles.CheckRadioLeft).Clone());
					// For Left, the image docks left and the text gets left padding equal to the
					// horizontal spacing, 4 pixels with the fallback.
					_textBg.GetElementStyle().SetPadding(new ElementPadding(childSpacing.Width, 0, 0, 0));	// childSpacing

					if (_cells.GetLayoutHint(_imageCell) != DockStyle.Left)
						_cells.SetLayoutHint(_imageCell, DockStyle.Left);

					break;

				case HorizontalAlignment.Right:
					_textBg.SetStyle(styles.GetCoreElement(CoreStyles.CheckRadioRight).Clone());
					_textBg.GetElementStyle().SetPadding(new ElementPadding(0, 0, childSpacing.Width, 0));	// childSpacing

					if (_cells.GetLayoutHint(_imageCell) != DockStyle.Right)
						_cells.SetLayoutHint(_imageCell, DockStyle.Right);

					break;

				case HorizontalAlignment.Center:
					_textBg.SetStyle(styles.GetCoreElement(CoreStyles.CheckRadioTop).Clone());
					// Center stacks the image above the text, so the gap comes from the vertical
					// spacing instead, 2 pixels with the fallback.
					_textBg.GetElementStyle().SetPadding(new ElementPadding(0, childSpacing.Height, 0, 0));	// childSpacing

					if (_cells.GetLayoutHint(_imageCell) != DockStyle.Top)
						_cells.SetLayoutHint(_imageCell, DockStyle.Top);

					break;
			}

			_text.SetStyle(outerStyle.CreateStyle(styles, true));
		}

		internal override void PaintOverlay(Graphics g, C1InputPanel panel)
		{
			Color themeColor = panel.XInputPanel.GetStyle().GetCoreElement(CoreStyles.OuterText).GetForeColor();
			Color baseColor = panel.XInputPanel.GetStyle().GetCoreElement(CoreStyles.InputPanel).GetBackColor();

			Rectangle bounds = panel.GetElementBounds( _text );
			// Widens the text bounds by 2 pixels on each side and adds 1 to the height before
			// drawing the focus rectangle in the theme's text and panel colors.
			bounds.Inflate( 2, 0 );
			bounds.Height += 1;
			ControlPaint.DrawFocusRectangle( g, bounds, themeColor, baseColor );
		}

		public override void OnEnter(EventArgs e)
		{
			// Gaining focus selects the button; Click is raised only when the checked state
			// actually changes, and a read-only panel blocks the change.
			if (!IsChecked2() && !GetReadOnly())
			{
				SetChecked2(true);

				GetRadioButton().RaiseClick();
			}

			_option.SetPseudoFocused(true);
			base.OnEnter(e);

			GetInputComponent().RaiseGotFocus();
		}

		public override void OnLeave3(EventArgs e)
		{
			_option.SetPseudoFocused(false);

			C1InputPanel p = GetInputComponent().InputPanel;
			if (p != null)
			{
				// Invalidates the area PaintOverlay draws in, taken one pixel taller above and
				// below, so the focus rectangle is repainted away once focus leaves.
				Rectangle invalidRect = p.GetElementBounds( _text );
				invalidRect.Inflate( 2, 1 ); // 1 for upper focus line.
				invalidRect.Height += 1; // 1 for the lower focus line.
				p.Invalidate( invalidRect );
			}

			GetInputComponent().RaiseLostFocus();
		}

		#region event handler

		// logic to dispatch KeyEventArgs
		public override bool IsInputKey(Keys keyData)
		{
			// Up and Down are claimed as input keys so they reach OnKeyDown for moving between
			// buttons.
			if (keyData == Keys.Up || keyData == Keys.Down)
				return true;

			return base.IsInputKey(keyData);
		}

		// handle option to activate/inactivate marker
		public override void OnKeyDown(KeyEventArgs e)
		{
			GetInputComponent().RaiseKeyDown(e);

			// A KeyDown handler on the component can set Handled to suppress the arrow-key moves.
			if (e.Handled == false)
			{
				if (e.KeyData == Keys.Up)
				{
					_PerformKeyUp();
					e.Handled = true;
				}
				else if (e.KeyData == Keys.Down)
				{
					_PerformKeyDown();
					e.Handled = true;
				}
			}
		}

		// handle option to activate/inactivate marker
		public override void OnKeyPress(KeyPressEventArgs e)
		{
			GetInputComponent().RaiseKeyPress(e);

			base.OnKeyPress(e);
		}

		#endregion

		internal override bool HandleKeyPress(char charCode)
		{
			// Accepts a character only for a visible, enabled button whose label text has it as
			// the mnemonic; HandleKeyDown then selects the option.
			return IsVisible() && IsEnabled() && Control.IsMnemonic(charCode, GetLabelText());
		}

		internal override bool HandleKeyDown(char charCode)
		{
			_option.Select();
			return true;
		}

		internal InputRadioButton GetRadioButton()
		{
			return (InputRadioButton)GetInputComponent();
		}

		private void _PerformKeyUp()
		{
			if (GetReadOnly())
				return;

			InputRadioButton radioButton = GetRadioButton();
			radioButton.CloseDropDown();

			// Scans backward from the previous button. With buttons 0 to 3, this one at 2 and
			// button 1 hidden, the loop stops at 0; if none qualifies, index ends at -1 and
			// nothing is selected.
			int index = radioButton.ButtonIndex - 1;

			List<InputRadioButton> buttons = radioButton.Buttons;
			IInputElement next = null;
			for (; index >= 0; index--)
			{
				next = buttons[index].XInputElement;
				if (next.IsVisible() && next.IsEnabled())
					break;
			}

			if (index >= 0)
				((RadioButtonElement)next)._option.Select();
		}

		private void _PerformKeyDown()
		{
			if (GetReadOnly())
				return;

			InputRadioButton radioButton = GetRadioButton();
			radioButton.CloseDropDown();

			// Mirrors _PerformKeyUp going forward; when index reaches buttons.Count, no visible,
			// enabled button follows and the selection stays.
			int index = radioButton.ButtonIndex + 1;

			List<InputRadioButton> buttons = radioButton.Buttons;
			IInputElement next = null;
			for (; index < buttons.Count; index++)
			{
				next = buttons[index].XInputElement;
				if (next.IsVisible() && next.IsEnabled())
					break;
			}

			if (index < buttons.Count)
				((RadioButtonElement)next)._option.Select();
		}
	}

	#region RadioButtonImage

	internal class RadioButtonImage : ImageProvider
	{
		public override object GetImage()
		{
			RadioOptionElement option = (RadioOptionElement)this.GetVisualObject(typeof(RadioOptionElement));
			// Disabled takes precedence over pressed, and pressed over hover.
			RadioButtonState state = RadioButtonState.UncheckedNormal;
			if (option.IsEnabled() == false)
			{
				state = RadioButtonState.UncheckedDisabled;
			}
			else if (option.IsPressed())
			{
				state = RadioButtonState.UncheckedPressed;
			}
			else if (option.IsMouseOver())
			{
				state = RadioButtonState.UncheckedHot;
			}

			// checked states follow the four unchecked states
			if (option.IsChecked())
			{
				// Relies on RadioButtonState numbering the four checked states directly after the
				// four unchecked ones, so UncheckedHot (2) becomes CheckedHot (6).
				state += 4;
			}
			return option.GetThemeImage(state);
		}
	}

	#endregion
}
