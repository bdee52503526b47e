/*
 * Builds the visual for one combo box option as a chain of an outer list item, a panel and a text
 * cell, created in Initialize. ApplyStyle styles each part from the combo box style set, with the
 * component's InputAppearance layered onto the outer element and the text. Relayout runs after
 * styling and after every Measure. It copies the outer element's normal or hot background onto the
 * text cell depending on mouse-over, so the text follows hover. Focus notification ends by raising
 * the owning option's Click.
 */
using C1.Framework;

namespace C1.Win.C1InputPanel
{
	internal class InputOptionElement : IInputElement
	{
		private ListItemElement _outer;
		private ArrowGlyph _textCellsPanel;
		private TextElement _textCell;

		internal InputOptionElement( InputOption parent )
			: base( parent )
		{
		}

		protected override void Initialize()
		{
			base.Initialize();

			SetLayoutAutoSize( false );

			// 1. outer panel
			_outer = new ListItemElement( this );

			// textCell panels
			_textCellsPanel = new ArrowGlyph();
			_textCell = new TextElement();
			_textCell.SetText( string.Empty );

			_outer.GetChildren().Add( _textCellsPanel );
			_textCellsPanel.GetChildren().Add( _textCell );

			this.GetChildren().Add( _outer );
		}

		internal string GetText2()
		{
			return _textCell.GetText();
		}

		internal void SetText2(string value)
		{
			_textCell.SetText(value);
		}

		internal InputComboBoxElement GetComboBox()
		{
			// Returns null when the owning component's Owner is not an InputComboBox.
			InputComboBox comboBox = GetInputComponent().Owner as InputComboBox;
			if (comboBox == null)
				return null;

			return comboBox.XInputComboBox;
		}

		internal override void ApplyStyle(StyleSet styles)
		{
			// css
			InputAppearance outerStyle = GetInputComponent().Style;
			this.SetStyle(outerStyle.ApplyTo(styles.GetComboBoxElement(ComboBoxStyles.OptionOuter)));

			_outer.SetStyle(styles.GetComboBoxElement(ComboBoxStyles.OptionElement));

			_textCellsPanel.SetStyle(styles.GetComboBoxElement(ComboBoxStyles.OptionTextCell));

			// text object
			_textCell.SetStyle(outerStyle.ApplyTo(styles.GetComboBoxElement(ComboBoxStyles.OptionText)));

			Relayout();
		}

		internal override void Measure()
		{
			base.Measure();

			Relayout();
		}

		internal override void NotifyFocusTracker()
		{
			// Base focus tracking runs only when the combo box does not draw its own focus
			// rectangle, but the option's Click is raised either way.
			if (!GetComboBox().ShowFocusRect())
				base.NotifyFocusTracker();

			MyParent.RaiseClick();
		}

		private InputOption MyParent
		{
			get
			{
				return (InputOption)GetInputComponent();
			}
		}

		internal void SetOptionVisible(bool focus)
		{
			// Sets the tracker focused while the outer element's pseudo-focus changes, then
			// restores the tracker's earlier state, so highlighting an option leaves the tracker's
			// focus as it was.
			bool myFocus = false;
			if (GetFocusTracker() != null)
			{
				myFocus = GetFocusTracker().GetFocused();
				GetFocusTracker().SetFocused(true);
			}

			if (focus)
				_outer.SetPseudoFocused(true);
			else
			{
				// Hiding the option clears both real and pseudo focus on the outer element, while
				// showing it only sets pseudo focus.
				_outer.SetFocused(false);
				_outer.SetPseudoFocused(false);
			}

			if (GetFocusTracker() != null)
				GetFocusTracker().SetFocused(myFocus);
		}

		private void Relayout()
		{
			ScrollBarElement outerStyle = _outer.GetElementStyle();
			// Acts only when a hot style exists and its background is a different object from the
			// normal one; the comparison is by reference, not by value.
			if (outerStyle != null && outerStyle.GetHotStyle() != null && (object)outerStyle.GetBackground() != (object)outerStyle.GetHotStyle().GetBackground())
			{
				_textCell.GetElementStyle().SetBackground(IsMouseOver() ? outerStyle.GetHotStyle().GetBackground() : outerStyle.GetBackground());
			}
		}
	}
}
