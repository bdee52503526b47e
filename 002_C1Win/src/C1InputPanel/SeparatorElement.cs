/*
 * Draws a separator line as a single child cell inside an input panel. When the element is modal,
 * ApplyStyle uses menu separator styling, sets its own height from the line width and its width to
 * -1, and returns early. Otherwise it uses the centered input separator style with the component's
 * appearance layered on. Clicks are forwarded to the owning component.
 */
using System;

using C1.Framework;

namespace C1.Win.C1InputPanel
{
	internal class SeparatorElement : IInputElement
	{
		private ArrowGlyph _childCell;

		internal SeparatorElement( InputSeparator parent )
			: base( parent )
		{
		}

		protected override void Initialize()
		{
			base.Initialize();

			SetLayoutAutoSize( false );

			_childCell = new ArrowGlyph();

			GetChildren().Add( _childCell );
		}

		internal override int GetIndex()
		{
			// Returns the cell's fixed height, or -1 when it sizes automatically; GetLevel does
			// the same for width.
			if (!_childCell.IsAutoHeight())
				return _childCell.GetHeight();

			return -1;
		}

		internal override void SetIndex(int value)
		{
			_childCell.SetHeight(value);
		}

		internal override int GetLevel()
		{
			if (!_childCell.IsAutoWidth())
				return _childCell.GetWidth();

			return -1;
		}

		internal override void SetLevel(int value)
		{
			_childCell.SetWidth(value);
		}

		internal override IFrameworkElement GetElement()
		{
			return _childCell;
		}

		internal override void ApplyStyle(StyleSet styles)
		{
			if (IsModal())
			{
				SetStyle(styles.GetCoreElement(CoreStyles.OuterElement));
				_childCell.SetStyle( styles.GetMenuElement(MenuStyles.ItemSeparator) );

				// Adjust height of separator
				((IFrameworkElement)this).SetHeight(_childCell.GetElementStyle().GetLineWidth().Height);
				((IFrameworkElement)this).SetWidth(-1);
				return;
			}

			InputAppearance outerStyle = GetInputComponent().Style;
			this.SetStyle(outerStyle.ApplyTo(styles.GetCoreElement(CoreStyles.CenterAlignedElement)));
			_childCell.SetStyle(styles.GetCoreElement(CoreStyles.InputSeparator));

			GetPaddedElement();
		}

		// Object Model Handler
		public override void OnClick(EventArgs e)
		{
			GetInputComponent().RaiseClick();
		}
	}
}
