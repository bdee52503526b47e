/*
 * Builds a track bar input element: a dock panel holding a minus button, a slider strip and a plus
 * button, with a thumb inside the slider. The integer value, range, step and tick settings live in
 * this panel, and every change goes through SetValue, which invalidates the element and notifies
 * the owning InputTrackBar. Keyboard, mouse wheel, spin-button clicks and slider presses all
 * funnel into the Move/Step helpers or SetValueFromPoint. OnPaint turns the value into a margin on
 * the slider's style so the layout places the thumb, then draws tick images along the slider.
 * Changing orientation rebuilds the dock layout and swaps the stored size and alignment settings.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using C1.Framework;

namespace C1.Win.C1InputPanel
{
    internal class TrackBarPanel : IInputElement
    {
        /// <summary>
        /// Outer container; its width and height double as the Level and Index values reported
        /// below.
        /// </summary>
        private DockPanel _outerPanel;
        /// <summary>
        /// Plus button, docked right when horizontal and top when vertical; it increases the value.
        /// </summary>
        private SpinButton _frontBtn;
        /// <summary>
        /// Minus button, docked left when horizontal and bottom when vertical; it decreases the
        /// value.
        /// </summary>
        private SpinButton _backBtn;
        private SliderControl _thumbPanel;
        /// <summary>
        /// Thumb lives inside _thumbPanel; its on-screen position comes from the margin OnPaint
        /// writes to the slider's style.
        /// </summary>
        private ThumbControl _thumb;
        /// <summary>
        /// Range and value start at 0..10 with value 0; SetMinimum and SetMaximum keep _minimum
        /// &lt;= _value &lt;= _maximum.
        /// </summary>
        private int _minimum;
        private int _value;
        private int _maximum = 10;
        /// <summary>
        /// Grid size for arrow and page moves; it is a divisor in the Move/Step helpers, so
        /// SetStepFrequency accepts only positive values.
        /// </summary>
        private int _stepFrequency = 1;
        /// <summary>
        /// Distance between ticks in value units; 0 turns tick drawing off.
        /// </summary>
        private int _tickFrequency = 5;

        internal TrackBarPanel( InputTrackBar owner ) :
            base( owner )
        {
        }

        /// <summary>
        /// Creates the child elements; both spin buttons start with a 500 repeat delay and a 150
        /// repeat interval, changeable through SetButtonDelay and SetButtonInterval.
        /// </summary>
        protected override void Initialize()
        {
            base.Initialize();

            _outerPanel = new DockPanel();
            _frontBtn = new SpinButton();
            _frontBtn.AddClick( new EventHandler( OnFrontBtn_Click ) );
            _frontBtn.SetRepeatDelay( 500 );
            _frontBtn.SetRepeatInterval( 150 );
            _backBtn = new SpinButton();
            _backBtn.AddClick( new EventHandler( OnBackBtn_Click ) );
            _backBtn.SetRepeatDelay( 500 );
            _backBtn.SetRepeatInterval( 150 );
            _thumbPanel = new SliderControl( this );
            _thumb = new ThumbControl( this );
            GetChildren().Add( _outerPanel );
            _thumbPanel.GetChildren().Add( _thumb );

            // Must come after the children exist, since it docks the buttons and slider into
            // _outerPanel.
            InitializeLayout();
        }

        internal ThumbControl GetThumbControl()
        {
            return _thumb;
        }

        internal SliderControl GetSliderControl()
        {
            return _thumbPanel;
        }

        /// <summary>
        /// A missing input panel counts as editable, so the move helpers still change the value.
        /// </summary>
        internal bool GetIsReadOnly()
        {
            C1InputPanel inputPanel = GetInputComponent().InputPanel;
            if (inputPanel == null)
            {
                return false;
            }
            return inputPanel.ReadOnly;
        }

        internal Orientation GetOrientation()
        {
            return GetLayoutOrientation();
        }

        /// <summary>
        /// Changing orientation outside initialization turns the control by a quarter: primary and
        /// secondary alignment swap, as do width and height. For example a horizontal bar with
        /// width 200 and auto height (Level 200, Index -1) ends with Level -1 and Index 200.
        /// </summary>
        internal void SetOrientation(Orientation value)
        {
            if (GetLayoutOrientation() != value)
            {
                if (GetInputComponent().Initializing)
                {
                    ((ElementBase)this).SetLayoutOrientation(value);
                }
                else
                {
                    InputAppearance savedStyle = GetOwnerTrackBar().Style;
                    InputContentAlignment savedXAlign = savedStyle.ContentAlignment;
                    InputContentAlignment savedYAlign = savedStyle.SecondaryContentAlignment;
                    int savedLevel = GetLevel();
                    int savedIndex = GetIndex();
                    int savedWidth = GetWidth();
                    int savedHeight = GetHeight();
                    ((ElementBase)this).SetLayoutOrientation(value);
                    savedStyle.ContentAlignment = savedYAlign;
                    savedStyle.SecondaryContentAlignment = savedXAlign;
                    // Level is the outer panel width and Index its height, so the crossed
                    // arguments move the old width to the height and back.
                    SetLevel(savedIndex);
                    SetIndex(savedLevel);
                    ((IFrameworkElement)this).SetWidth(savedHeight);
                    ((IFrameworkElement)this).SetHeight(savedWidth);
                }

                // Docking depends on orientation, so the children are re-added in their new
                // places.
                InitializeLayout();
                RefreshFromPanel();
            }
        }

        /// <summary>
        /// Both buttons always receive the same delay and interval, so reading the plus button
        /// alone stands for both.
        /// </summary>
        internal int GetButtonDelay()
        {
            return _frontBtn.GetRepeatDelay();
        }

        internal void SetButtonDelay( int value )
        {
            _backBtn.SetRepeatDelay( value );
            _frontBtn.SetRepeatDelay( value );
        }

        internal int GetButtonInterval()
        {
            return _frontBtn.GetRepeatInterval();
        }

        internal void SetButtonInterval( int value )
        {
            _backBtn.SetRepeatInterval( value );
            _frontBtn.SetRepeatInterval( value );
        }

        internal int GetValue()
        {
            return _value;
        }

        /// <summary>
        /// Values outside [_minimum, _maximum] go to the InputUtil constraint helpers with the
        /// property name. This method raises NotifyValueChanged only; the user-driven move helpers
        /// also call RaiseValueChanged.
        /// </summary>
        internal void SetValue( int value )
        {
            if (_value != value)
            {
                if (value < _minimum)
                {
                    InputUtil.ConstraintGE(value, _minimum, "InputTrackBar.Value");
                }
                if (value > _maximum)
                {
                    InputUtil.ConstraintLE(value, _maximum, "InputTrackBar.Value");
                }
                _value = value;
                InvalidateElement();
                GetOwnerTrackBar().NotifyValueChanged();
            }
        }

        internal int GetMinimum()
        {
            return _minimum;
        }

        /// <summary>
        /// A new minimum above the maximum drags the maximum up with it, and a value below the new
        /// minimum is raised through SetValue.
        /// </summary>
        internal void SetMinimum( int value )
        {
            if (_minimum != value)
            {
                _minimum = value;
                if (_maximum < value)
                {
                    _maximum = value;
                }
                if (_value < value)
                {
                    SetValue(value);
                    // SetValue already invalidated the element, so the trailing invalidate is
                    // skipped.
                    return;
                }
                InvalidateElement();
            }
        }

        internal int GetMaximum()
        {
            return _maximum;
        }

        /// <summary>
        /// Mirror of SetMinimum: a lower maximum drags the minimum down with it and pulls the value
        /// down through SetValue.
        /// </summary>
        internal void SetMaximum( int value )
        {
            if (_maximum != value)
            {
                _maximum = value;
                if (_minimum > value)
                {
                    _minimum = value;
                }
                if (_value > value)
                {
                    SetValue(value);
                    return;
                }
                InvalidateElement();
            }
        }

        internal int GetStepFrequency()
        {
            return _stepFrequency;
        }

        /// <summary>
        /// Zero or negative values go to InputUtil.ConstraintPositive, because the step is a
        /// divisor in the move helpers. No repaint is needed, since the step does not change
        /// drawing.
        /// </summary>
        internal void SetStepFrequency( int value )
        {
            if (_stepFrequency != value)
            {
                if (value <= 0)
                {
                    InputUtil.ConstraintPositive("InputTrackBar.StepFrequency");
                }
                _stepFrequency = value;
            }
        }

        internal int GetTickFrequency()
        {
            return _tickFrequency;
        }

        /// <summary>
        /// Zero is allowed and turns ticks off; negative values go to InputUtil.ConstraintGE.
        /// </summary>
        internal void SetTickFrequency( int value )
        {
            if (_tickFrequency != value)
            {
                if (value < 0)
                {
                    InputUtil.ConstraintGE(value, 0, "InputTrackBar.TickFrequency");
                }
                _tickFrequency = value;
                InvalidateElement();
            }
        }

        /// <summary>
        /// Reports the outer panel width, or -1 when that width is auto-sized; SetOrientation uses
        /// this pair with GetIndex to swap sizes.
        /// </summary>
        internal override int GetLevel()
        {
            if (!_outerPanel.IsAutoWidth())
            {
                return _outerPanel.GetWidth();
            }
            return -1;
        }

        internal override void SetLevel( int value )
        {
            if (GetLevel() != value)
            {
                _outerPanel.SetWidth(value);
                RefreshFromPanel();
            }
        }

        /// <summary>
        /// Same as GetLevel, but for the outer panel height.
        /// </summary>
        internal override int GetIndex()
        {
            if (!_outerPanel.IsAutoHeight())
            {
                return _outerPanel.GetHeight();
            }
            return -1;
        }

        internal override void SetIndex( int value )
        {
            if( GetIndex() != value )
            {
                _outerPanel.SetHeight(value);
                RefreshFromPanel();
            }
        }

        /// <summary>
        /// The thumb is the element the base treats as the main element, while the slider is the
        /// one whose enabled state is tracked (see SliderControl.OnStateChanged).
        /// </summary>
        internal override IFrameworkElement GetElement()
        {
            return _thumb;
        }

        internal override IFrameworkElement GetEnabledElement()
        {
            return _thumbPanel;
        }

        /// <summary>
        /// Both buttons are sized to their style images, then the bar, dock panel, slider and thumb
        /// get the horizontal or vertical style set. The slider's cross-axis size follows its
        /// image.
        /// </summary>
        internal override void ApplyStyle( Defaults styles )
        {
            InputAppearance appearance = GetInputComponent().Style;

            _backBtn.SetStyle( styles.GetTrackBarElement( TrackBarStyles.MinusButton ) );
            ((IFrameworkElement)_backBtn).SetSize( _backBtn.GetStyle().GetImage().Size );
            _frontBtn.SetStyle( styles.GetTrackBarElement( TrackBarStyles.PlusButton ) );
            ((IFrameworkElement)_frontBtn).SetSize( _frontBtn.GetStyle().GetImage().Size );

            if( GetLayoutOrientation() == Orientation.Horizontal )
            {
                SetStyle( appearance.ApplyTo( styles.GetTrackBarElement( TrackBarStyles.HorizontalBar ) ) );

                _outerPanel.SetStyle( styles.GetTrackBarElement( TrackBarStyles.HorizontalDockPanel ) );

                // Cloned so the slider has its own style object; OnPaint later changes this
                // style's margin to position the thumb.
                _thumbPanel.SetStyle( styles.GetTrackBarElement( TrackBarStyles.HorizontalSlider ).Clone() );
                _thumbPanel.SetHeight( _thumbPanel.GetStyle().GetImage().Height );

                _thumb.SetStyle( styles.GetTrackBarElement( TrackBarStyles.HorizontalThumb ) );
                ((IFrameworkElement)_thumb).SetSize( _thumb.GetStyle().GetImage().Size );
            }
            else
            {
                SetStyle( appearance.ApplyTo( styles.GetTrackBarElement( TrackBarStyles.VerticalBar ) ) );

                _outerPanel.SetStyle( styles.GetTrackBarElement( TrackBarStyles.VerticalDockPanel ) );

                _thumbPanel.SetStyle( styles.GetTrackBarElement( TrackBarStyles.VerticalSlider ).Clone() );
                _thumbPanel.SetWidth( _thumbPanel.GetStyle().GetImage().Width );

                _thumb.SetStyle( styles.GetTrackBarElement( TrackBarStyles.VerticalThumb ) );
                ((IFrameworkElement)_thumb).SetSize( _thumb.GetStyle().GetImage().Size );
            }

            GetPaddedElement();
        }

        /// <summary>
        /// The thumb is placed by turning the value into a leading margin on the slider style. For
        /// a horizontal bar with outer width 200, no padding, 16-wide buttons and a 10-wide thumb,
        /// the track is 158 pixels. With range 0..10 and value 5, the margin is 5*158/10 = 79.
        /// </summary>
        public override void OnPaint( Graphics graphics, Rectangle itemRect )
        {
            int baseSliderSize;
            int availSlideSize;
            int thumbSize;
            // Range is at least 1, so a minimum equal to the maximum does not divide by zero.
            double range = (double)Math.Max(_maximum - _minimum, 1);
            ElementPadding thumbMargin;
            if( GetLayoutOrientation() == Orientation.Horizontal )
            {
                thumbSize = _thumb.GetWidth();
                availSlideSize = _outerPanel.GetWidth() - _outerPanel.GetStyle().GetPadding().GetHorizontal() - _backBtn.GetWidth()
                    - _frontBtn.GetWidth() - thumbSize;
                baseSliderSize = (int)((double)(_value - _minimum) * (double)availSlideSize / range);
                thumbMargin = new ElementPadding(baseSliderSize, 0, 0, 0);
            }
            else
            {
                thumbSize = _thumb.GetHeight();
                availSlideSize = _outerPanel.GetHeight() - _outerPanel.GetStyle().GetPadding().GetVertical() - _backBtn.GetHeight()
                    - _frontBtn.GetHeight() - thumbSize;
                // Vertical bars measure from the top using _maximum - _value, so the maximum sits
                // at the top and the minimum at the bottom.
                baseSliderSize = (int)((double)(_maximum - _value) * (double)availSlideSize / range);
                thumbMargin = new ElementPadding(0, baseSliderSize, 0, 0);
            }

            // Layout only runs again when the computed margin really changes. The whole tree is
            // then repainted from the root element, so the thumb appears at its new spot in this
            // same paint pass.
            if (_thumbPanel.GetStyle() != null && ElementPadding.Differs(_thumbPanel.GetStyle().GetMargin(), thumbMargin))
            {
                _thumbPanel.GetStyle().SetMargin(thumbMargin);

                InvalidateElement();
                IFrameworkElement absolute = this;
                while (absolute.GetParent() != null)
                {
                    absolute = absolute.GetParent();
                }
                absolute.PaintAll(graphics);
            }

            base.OnPaint(graphics, itemRect);

            //draw tick
            if (_tickFrequency > 0 && _tickFrequency < _maximum - _minimum)
            {
                Defaults itemStyle = null;

                // Ticks also need the panel's Defaults for the tick image; without an input panel
                // nothing is drawn.
                C1InputPanel inputPanel = GetInputComponent().InputPanel;
                if (inputPanel != null)
                {
                    itemStyle = inputPanel.XInputPanel.GetDefaults();
                }
                if (itemStyle != null)
                {
                    Rectangle itemBounds = inputPanel.GetElementBounds( _thumbPanel );
                    Rectangle thumbBounds = inputPanel.GetElementBounds( _thumb );

                    double val = 0;
                    if (GetLayoutOrientation() == Orientation.Horizontal)
                    {
                        int halfThumbSize = thumbBounds.Width / 2;
                        // Tick positions use the slider bounds minus half a thumb at each end,
                        // matching the mapping in SetValueFromPoint.
                        availSlideSize = itemBounds.Width - halfThumbSize - halfThumbSize;
                        int thumbPreferWidth = itemStyle.SliderHorizontalTickImage().Width;
                        int cY = thumbBounds.Height / 2 + thumbBounds.Y;
                        // Ticks are drawn only if their pixel spacing exceeds the tick image
                        // width. For example, a 120-wide slider, a 10-wide thumb (track 110),
                        // range 10 and frequency 5 give a spacing of 55.
                        if ((int)((double)_tickFrequency * (double)availSlideSize / range) > thumbPreferWidth)
                        {
                            int offsetItem = thumbPreferWidth / 2;
                            // Walks val from 0 up to range in tick-frequency steps, both ends
                            // included. The example above draws ticks at 0, 5 and 10, offset 0, 55
                            // and 110 pixels from the track start, each centred by subtracting
                            // half the image width.
                            while ((int)(range - val) >= 0)
                            {
                                int cX = itemBounds.X + halfThumbSize + (int)(val * availSlideSize / range) - offsetItem;
                                // A tick whose point on the thumb's centre line falls inside the
                                // thumb bounds is skipped, so it is not drawn over the thumb.
                                if (!thumbBounds.Contains(cX, cY))
                                {
                                    graphics.DrawImage(itemStyle.SliderHorizontalTickImage(), cX, itemBounds.Y, itemStyle.SliderHorizontalTickImage().Width, itemBounds.Height);
                                }
                                val += _tickFrequency;
                            }
                        }
                    }
                    else
                    {
                        int halfThumbSize = thumbBounds.Height / 2;
                        availSlideSize = itemBounds.Height - halfThumbSize - halfThumbSize;
                        int thumbPreferHeight = itemStyle.SliderVerticalTickImage().Height;
                        int cX = thumbBounds.Width / 2 + thumbBounds.X;
                        if ((int)((double)_tickFrequency * (double)availSlideSize / range) > thumbPreferHeight)
                        {
                            int offsetItem = thumbPreferHeight / 2;
                            while ((int)(range - val) >= 0)
                            {
                                // Vertical ticks count up from the bottom of the track, matching
                                // the inverted value axis used for the thumb.
                                int cY = itemBounds.Y + halfThumbSize + availSlideSize - (int)(val * availSlideSize / range) - offsetItem;
                                if (!thumbBounds.Contains(cX, cY))
                                {
                                    graphics.DrawImage(itemStyle.SliderVerticalTickImage(), itemBounds.X, cY, itemBounds.Width, itemStyle.SliderVerticalTickImage().Height);
                                }
                                val += _tickFrequency;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Draws the focus rectangle two pixels outside the outer panel, using the core OuterText
        /// fore colour and InputPanel back colour.
        /// </summary>
        internal override void PaintOverlay( Graphics graphics, C1InputPanel inputPanel )
        {
            Color innerText = inputPanel.XInputPanel.GetDefaults().GetCoreElement(CoreStyles.OuterText).GetForeColor();
            Color focusBack = inputPanel.XInputPanel.GetDefaults().GetCoreElement(CoreStyles.InputPanel).GetBackColor();
            Rectangle rect = inputPanel.GetElementBounds( _outerPanel );
            rect.Inflate( 2, 2 );
            ControlPaint.DrawFocusRectangle( graphics, rect, innerText, focusBack );
        }

        /// <summary>
        /// Returns true for exactly the navigation keys that OnKeyDown acts on; every other key
        /// goes to the base.
        /// </summary>
        public override bool ProcessCmdKey( Keys keyData )
        {
            switch( keyData )
            {
                case Keys.Left:
                case Keys.Right:
                case Keys.Up:
                case Keys.Down:
                case Keys.Home:
                case Keys.End:
                case Keys.PageDown:
                case Keys.PageUp:
                    return true;
            }
            return base.ProcessCmdKey( keyData );
        }

        public override void OnEnter( EventArgs e )
        {
            _thumb.DisplayFocusCues( true );
            base.OnEnter( e );

            GetInputComponent().RaiseEnter();
        }

        /// <summary>
        /// Invalidates the same rectangle, inflated by 2, that PaintOverlay draws into, so the
        /// focus rectangle is erased after the focus cues are turned off.
        /// </summary>
        public override void OnLeave2( EventArgs e )
        {
            _thumb.DisplayFocusCues( false );

            C1InputPanel inputPanel = GetInputComponent().InputPanel;
            if (inputPanel != null)
            {
                Rectangle paintBounds = inputPanel.GetElementBounds( _outerPanel );
                paintBounds.Inflate( 2, 2 );
                inputPanel.Invalidate( paintBounds );
            }

            GetInputComponent().RaiseLeave();
        }

        public override void OnKeyDown( KeyEventArgs e )
        {
            // The user's KeyDown handler runs first; if it sets Handled, the built-in navigation
            // is skipped.
            GetInputComponent().RaiseKeyDown( e );

            if( e.Handled )
            {
                return;
            }

            switch( e.KeyData )
            {
                // Left and Down both decrease the value. Down means smaller because vertical bars
                // put the maximum at the top.
                case Keys.Left:
                case Keys.Down:
                    MoveLeft();
                    e.Handled = true;
                    break;

                case Keys.Up:
                case Keys.Right:
                    MoveRight();
                    e.Handled = true;
                    break;

                // Page keys jump about five steps, Home and End go to the range ends.
                case Keys.PageDown:
                    StepBackward();
                    e.Handled = true;
                    break;

                case Keys.PageUp:
                    StepForward();
                    e.Handled = true;
                    break;

                case Keys.Home:
                    MoveToFirst();
                    e.Handled = true;
                    break;

                case Keys.End:
                    MoveToEnd();
                    e.Handled = true;
                    break;
            }
        }

        public override void OnKeyUp( KeyEventArgs e )
        {
            GetInputComponent().RaiseKeyUp( e );
        }

        public override void OnKeyPress( KeyPressEventArgs e )
        {
            GetInputComponent().RaiseKeyPress( e );
        }

        /// <summary>
        /// Mouse wheel input: a negative delta decreases the value and a positive one increases it.
        /// Holding only Control turns the single step into a page step. Returns whether the value
        /// changed; a zero delta returns false.
        /// </summary>
        internal override bool HandleMouse( MouseEventArgs e )
        {
            if( e.Delta < 0 )
            {
                // Compares against Control alone, so Control combined with another modifier still
                // makes a single step.
                if( Control.ModifierKeys != Keys.Control )
                {
                    return( MoveLeft() );
                }
                else
                {
                    return( StepBackward() );
                }
            }
            else if( e.Delta > 0 )
            {
                if( Control.ModifierKeys != Keys.Control )
                {
                    return( MoveRight() );
                }
                else
                {
                    return( StepForward() );
                }                
            }
            return( false );
        }

        internal InputTrackBar GetOwnerTrackBar()
        {
            return ( InputTrackBar )GetInputComponent();
        }

        /// <summary>
        /// Clears and re-docks the three children for the current orientation, with the fill slider
        /// added last. Safe to call again on each orientation change.
        /// </summary>
        private void InitializeLayout()
        {
            _outerPanel.GetChildren().Clear();
            if( GetLayoutOrientation() == Orientation.Horizontal )
            {
                _outerPanel.AddChild( _backBtn, DockStyle.Left );
                _outerPanel.AddChild( _frontBtn, DockStyle.Right );
                _outerPanel.AddChild( _thumbPanel, DockStyle.Fill );
            }
            else
            {
                _outerPanel.AddChild( _backBtn, DockStyle.Bottom );
                _outerPanel.AddChild( _frontBtn, DockStyle.Top );
                _outerPanel.AddChild( _thumbPanel, DockStyle.Fill );
            }
        }

        #region Event Handler
        //Front
        private void OnFrontBtn_Click( object sender, EventArgs e )
        {
            // When the detached flag is set, the click only moves the value if focus can be taken.
            if (!HasDetachedFlag() || TryFocus(false))
                MoveRight();
        }

        //Back
        private void OnBackBtn_Click( object sender, EventArgs e )
        {
            if (!HasDetachedFlag() || TryFocus(false))
                MoveLeft();
        }

        #endregion

        #region Move Function

        /// <summary>
        /// Snaps up to the next multiple of the step counted from the minimum, capped at the
        /// maximum. For example, min 0, step 3: value 4 gives (1+1)*3 = 6, value 6 gives 9, and
        /// with max 8 the result is capped to 8. Returns false when read-only or already at the
        /// target.
        /// </summary>
        private bool MoveRight()
        {
            bool bMoved = false;
            if( !GetIsReadOnly() )
            {
                int newValue = ( ( _value - _minimum ) / _stepFrequency + 1 ) * _stepFrequency + _minimum;
                if( newValue > _maximum )
                {
                    newValue = _maximum;
                }
                if( GetValue() != newValue )
                {
                    SetValue( newValue );
                    GetOwnerTrackBar().RaiseValueChanged();
                    bMoved = true;
                }
            }
            return( bMoved );
        }

        private bool MoveLeft()
        {
            bool bMoved = false;
            if( !GetIsReadOnly() )
            {
                // Integer division truncates toward zero, and _value - _minimum is not negative
                // inside the range, so this is the count of whole steps below the value.
                int newValue = ( _value - _minimum ) / _stepFrequency;
                // A value already on the grid moves one full step down. For example, step 3: value
                // 6 goes to 3, while value 4 goes to 3 and value 8 goes to 6.
                if( newValue * _stepFrequency + _minimum == _value )
                {
                    newValue--;
                }
                newValue = newValue * _stepFrequency + _minimum;
                // A result below the minimum is ignored rather than clamped, so from a value at
                // the minimum this does nothing.
                if (newValue >= _minimum)
                {
                    if (GetValue() != newValue)
                    {
                        SetValue(newValue);
                        GetOwnerTrackBar().RaiseValueChanged();
                        bMoved = true;
                    }
                }
            }
            return ( bMoved );
        }

        // Step Forward
        private bool StepForward()
        {
            bool bMoved = false;
            if( !GetIsReadOnly() )
            {
                // Goes to the grid point five steps above the grid point at or below the value,
                // capped at the maximum. For example, step 3 and value 4 give (1+5)*3 = 18.
                int newValue = ( ( _value - _minimum ) / _stepFrequency + 5 ) * _stepFrequency + _minimum;
                if( newValue > _maximum )
                {
                    newValue = _maximum;
                }
                if( GetValue() != newValue )
                {
                    SetValue( newValue );
                    GetOwnerTrackBar().RaiseValueChanged();
                    bMoved = true;
                }
            }
            return( bMoved );
        }

        // Step Backward
        private bool StepBackward()
        {
            bool bMoved = false;
            if( !GetIsReadOnly() )
            {
                // Same grid floor as MoveLeft, including the extra step when the value is on the
                // grid, then four steps more. Unlike MoveLeft, the result is clamped to the
                // minimum. For example, step 3, value 6: 2 becomes 1 then -3, giving -9, which
                // clamps to 0 with min 0.
                int newValue = ( _value - _minimum ) / _stepFrequency;
                if( newValue * _stepFrequency + _minimum == _value )
                {
                    newValue--;
                }
                newValue -= 4;
                newValue = newValue * _stepFrequency + _minimum;
                if( newValue < _minimum )
                {
                    newValue = _minimum;
                }
                if( GetValue() != newValue  )
                {
                    SetValue( newValue );
                    GetOwnerTrackBar().RaiseValueChanged();
                    bMoved = true;
                }
            }
            return( bMoved );
        }

        // Move To First
        private void MoveToFirst()
        {
            if( !GetIsReadOnly() && GetValue() != _minimum )
            {
                SetValue( _minimum );
                GetOwnerTrackBar().RaiseValueChanged();
            }
        }

        // Move to Last
        private void MoveToEnd()
        {
            if (!GetIsReadOnly() && GetValue() != _maximum)
            {
                SetValue( _maximum );
                GetOwnerTrackBar().RaiseValueChanged();
            }
        }

        #endregion

        #region Private Class Definition

        /// <summary>
        /// Thumb button. While the slider is handling a press it is suppressed, so its Click is not
        /// raised. Releasing the left button on it moves the value to the release point.
        /// </summary>
        internal class ThumbControl : ButtonElement
        {
            private TrackBarPanel _owner;
            private bool _suppressed;

            internal ThumbControl( TrackBarPanel owner )
            {
                _owner = owner;
            }

            internal void SetSuppressed( bool value )
            {
                _suppressed = value;
            }

            public override void OnClick( EventArgs e )
            {
                if( !_suppressed )
                {
                    base.OnClick( e );
                }
            }

            public override void OnMouseDown( MouseEventArgs e )
            {
                base.OnMouseDown( e );
                if( e.Button == MouseButtons.Left )
                {
                    // Pressing the thumb with the left button asks the owner to take focus.
                    _owner.TryFocus( true );
                }
            }

            public override void OnMouseUp( MouseEventArgs e )
            {
                base.OnMouseUp( e );
                if( e.Button == MouseButtons.Left )
                {
                    // With the detached flag set, the value only follows the release point if the
                    // owner has focus.
                    if( !_owner.HasDetachedFlag() || _owner.IsFocused() )
                    {
                        _owner.GetSliderControl().SetValueFromPoint( e.X, e.Y );
                    }
                }
            }

            public override void OnMouseEnter( EventArgs e )
            {
                DisplayFocusCues( true );
            }

            /// <summary>
            /// The cues stay visible after the pointer leaves while the owner holds focus, matching
            /// OnEnter and OnLeave2.
            /// </summary>
            public override void OnMouseLeave( EventArgs e )
            {
                if( !_owner.IsFocused() )
                {
                    DisplayFocusCues( false );
                }
            }
        }

        /// <summary>
        /// Clickable strip between the buttons. A left press jumps the value to the pressed point
        /// and suppresses the thumb's Click until the left button is released.
        /// </summary>
        internal class SliderControl : ArrowGlyph
        {
            private TrackBarPanel _owner;

            internal SliderControl( TrackBarPanel owner )
            {
                _owner = owner;
                SetClickable( true );
            }

            public override void OnMouseDown( MouseEventArgs e )
            {
                base.OnMouseDown( e );
                if( e.Button == MouseButtons.Left )
                {
                    if( !_owner.HasDetachedFlag() || _owner.TryFocus( true ) )
                    {
                        _owner.GetThumbControl().SetSuppressed( true );

                        SetValueFromPoint( e.X, e.Y );
                    }
                }
            }

            public override void OnMouseUp( MouseEventArgs e )
            {
                if( e.Button == MouseButtons.Left )
                {
                    // Suppression is cleared before the base handles the release, so the thumb
                    // reacts normally to later clicks.
                    _owner.GetThumbControl().SetSuppressed( false );
                }
                base.OnMouseUp( e );
            }

            protected override void OnStateChanged( IFrameworkElement.ChangeFlags flags )
            {
                // When the owner is not focused, the thumb's focus cues are set to IsEnabled()
                // whenever IsEnabled() and the presence of the Enabled bit in flags disagree.
                bool changed = IsEnabled() ^ ( ( flags & IFrameworkElement.ChangeFlags.Enabled ) == IFrameworkElement.ChangeFlags.Enabled );

                if ( changed && !_owner.IsFocused() )
                {
                    _owner.GetThumbControl().DisplayFocusCues( IsEnabled() );
                }
            }

            /// <summary>
            /// Turns off the Background and Border flags for the base paint, so only the glyph part
            /// is drawn, then restores the saved flags.
            /// </summary>
            protected override void OnPaint( Graphics graphics )
            {
                bool paintBackground = GetFlag( IFrameworkElement.ChangeFlags.Background );
                bool paintBorder = GetFlag( IFrameworkElement.ChangeFlags.Border );

                base.SetFlag( IFrameworkElement.ChangeFlags.Background, false );
                base.SetFlag( IFrameworkElement.ChangeFlags.Border, false );

                base.OnPaint( graphics );

                base.SetFlag( IFrameworkElement.ChangeFlags.Background, paintBackground );
                base.SetFlag( IFrameworkElement.ChangeFlags.Border, paintBorder );
            }

            /// <summary>
            /// Maps a pointer position inside the slider to a value, leaving half a thumb at each
            /// end. For example, bounds X 100 and width 120 with a 10-wide thumb: mouse X 160 gives
            /// (160-100-5)/110 = 0.5, which rounds to 5 for range 0..10.
            /// </summary>
            internal void SetValueFromPoint( int mouseX, int mouseY )
            {
                C1InputPanel inputPanel = _owner.GetInputComponent().InputPanel;
                // Unlike GetIsReadOnly, a missing input panel means no change here.
                if( inputPanel != null && !inputPanel.ReadOnly )
                {
                    Rectangle bounds = inputPanel.GetElementBounds( this );
                    if( bounds.Contains( mouseX, mouseY ) )
                    {
                        Rectangle thumbBounds = inputPanel.GetElementBounds( _owner.GetThumbControl() );

                        double percent;
                        int thumbMarginSide;
                        if( _owner.GetLayoutOrientation() == Orientation.Horizontal )
                        {
                            thumbMarginSide = thumbBounds.Width / 2;
                            percent = (double)( mouseX - bounds.X - thumbMarginSide ) / (double)( bounds.Width - thumbMarginSide - thumbMarginSide );
                        }
                        else
                        {
                            thumbMarginSide = thumbBounds.Height / 2;
                            percent = (double)( mouseY - bounds.Y - thumbMarginSide ) / (double)( bounds.Height - thumbMarginSide - thumbMarginSide );
                            // Inverted so the top of a vertical slider maps to the maximum.
                            percent = 1.0 - percent;
                        }

                        int val = ( int )Math.Round( percent * ( _owner.GetMaximum() - _owner.GetMinimum() ) );
                        val += _owner.GetMinimum();
                        // Presses in the half-thumb margins give a percent below 0 or above 1;
                        // these clamps pin them to the range ends.
                        if( val < _owner.GetMinimum() )
                        {
                            val = _owner.GetMinimum();
                        }
                        if( val > _owner.GetMaximum() )
                        {
                            val = _owner.GetMaximum();
                        }

                        if( _owner.GetValue() != val)
                        {
                            _owner.SetValue(val);
                            _owner.GetOwnerTrackBar().RaiseValueChanged();
                        }
                    }
                }
            }
        }

        #endregion
    }
}
