/*
 * Wraps a ProgressElement as an input panel element that starts with a range of 0 to 100, a value
 * of 0 and continuous drawing. The value, minimum and maximum setters keep minimum at or below
 * value and value at or below maximum. Moving one bound past the other drags the other along, and
 * then the value is pulled back into range. ApplyStyle switches to the disabled styles when the
 * element is disabled, and state changes tied to enabling trigger a refresh from the panel.
 */
using System;

using C1.Framework;

namespace C1.Win.C1InputPanel
{
	internal class ProgressBarElement : IInputElement
	{
		private ProgressElement _progress;
		private int _space = 10;

		internal ProgressBarElement( InputProgressBar inputProgressBar )
			: base( inputProgressBar )
		{
		}

		protected override void Initialize()
		{
			base.Initialize();

			SetLayoutAutoSize( false );

			_progress = new ProgressElement();
			_progress.SetMaximum( 100 );
			_progress.SetMinimum( 0 );
			_progress.SetValue( 0 );
			_progress.SetContinuous( true );

			this.GetChildren().Add( _progress );
		}

		internal int GetValue()
		{
			return _progress.GetValue();
		}

		internal void SetValue(int value)
		{
			if (_progress.GetValue() != value)
			{
				// Values outside the current range are passed to InputUtil's constraint checks
				// along with the property name.
				if ( value < _progress.GetMinimum() )
					InputUtil.ConstraintGE( value, _progress.GetMinimum(), "InputProgressBar.Value" );
				if ( value > _progress.GetMaximum() )
					InputUtil.ConstraintLE( value, _progress.GetMaximum(), "InputProgressBar.Value" );

				_progress.SetValue( value );
				// Re-renders through the parent component only when the value actually changed.
				MyParent.UpdateRender();
			}
		}

		internal int GetMinimum()
		{
			return _progress.GetMinimum();
		}

		internal void SetMinimum(int value)
		{
			if (_progress.GetMinimum() != value)
			{
				// Example: with a range of 0 to 20 and a value of 10, SetMinimum(50) first raises
				// the maximum to 50, then sets the minimum, then pulls the value up to 50.
				if ( _progress.GetMaximum() < value )
					SetMaximum( value );

				_progress.SetMinimum( value );

				if ( _progress.GetValue() < value )
					SetValue( value );
			}
		}

		internal int GetMaximum()
		{
			return _progress.GetMaximum();
		}

		internal void SetMaximum(int value)
		{
			if (_progress.GetMaximum() != value)
			{
				// Mirrors SetMinimum: SetMaximum(-5) on 0 to 100 first lowers the minimum to -5,
				// then sets the maximum, then lowers the value from 0 to -5.
				if ( _progress.GetMinimum() > value )
					this.SetMinimum( value );

				_progress.SetMaximum( value );

				if ( _progress.GetValue() > value )
					this.SetValue( value );
			}
		}

		internal int GetStep()
		{
			// The step is only stored and returned; nothing in this class reads it.
			return _space;
		}

		internal void SetStep(int value)
		{
			_space = value;
		}

		internal override int GetIndex()
		{
			// Returns the bar's fixed height, or -1 when it sizes automatically; GetLevel reports
			// the width the same way.
			if (!_progress.IsAutoHeight())
				return _progress.GetHeight();

			return -1;
		}

		internal override void SetIndex(int value)
		{
			_progress.SetHeight(value);
		}

		internal override int GetLevel()
		{
			if (!_progress.IsAutoWidth())
				return _progress.GetWidth();

			return -1;
		}

		internal override void SetLevel(int value)
		{
			_progress.SetWidth(value);
		}

		internal override IFrameworkElement GetElement()
		{
			return _progress;
		}

		internal override void ApplyStyle(StyleSet styles)
		{
			InputAppearance outerStyle = GetInputComponent().Style;
			this.SetStyle(outerStyle.ApplyTo(styles.GetCoreElement(CoreStyles.ProgressBar)));
			GetPaddedElement();

			_progress.SetStyle(styles.GetCoreElement(CoreStyles.ProgressBarElement));
			_progress.SetBarStyle(styles.GetCoreElement(CoreStyles.ProgressBarProgress));

			// Replaces both the frame style and the bar style with their disabled variants after
			// the normal ones have been set.
			if (IsEnabled() == false)
			{
				_progress.SetStyle(_progress.GetElementStyle().GetDisabledStyle());
				_progress.SetBarStyle(_progress.GetBarStyle().GetDisabledStyle());
			}
		}

		protected override void OnStateChanged(IFrameworkElement.ChangeFlags flags)
		{
			// Refreshes when the element's actual enabled state differs from the Enabled bit in
			// the change flags.
			if (_progress != null && IsActuallyEnabled() ^ ((flags & IFrameworkElement.ChangeFlags.Enabled) == IFrameworkElement.ChangeFlags.Enabled))
				RefreshFromPanel();
		}

		public override void OnClick(EventArgs e)
		{
			GetInputComponent().RaiseClick();
		}

		private InputProgressBar MyParent
		{
			get
			{
				return (InputProgressBar)GetInputComponent();
			}
		}
	}
}
