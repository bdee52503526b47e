/*
 * Holds the input panel's appearance settings (theme, back and accent colors, background image and
 * layout, border width and color) and turns them into element styles. Each setter stores a value
 * only when it differs from the current one, then asks the owning C1InputPanel to refresh its
 * layout and, for some properties, raises the matching change event on it. ApplyStyleLayout reads
 * the cached theme from GetStyle and clones its entries onto this element, the inner cell and both
 * scroll bars, then restyles every item of the panel. Between layout passes, the scroll handlers
 * and Paint swap arrow and thumb images, reading the same cached theme.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using C1.Framework;

namespace C1.Win.C1InputPanel
{
	/// <summary>
	/// Root element of the input panel. It owns the theme StyleSet, the scrollable inner panel
	/// holding the items, and the background, border and scroll bar styling.
	/// </summary>
	internal class PanelElement : FramePanel
	{
		/// <summary>
		/// Owner whose RefreshLayout and change events the setters call. It is set once in the
		/// constructor.
		/// </summary>
		private C1InputPanel _panel;
		private VisualStyle _visualStyle;
		/// <summary>
		/// Shared by ApplyStyleLayout, the scroll handlers and Paint, so all of them take their
		/// images from the same theme instance.
		/// </summary>
		private StyleSet _leftoverStyle;
		/// <summary>
		/// Content cell that holds the items. It receives the inner-panel style and the panel's
		/// ChildSpacing.
		/// </summary>
		private InnerElement _childrenCell;
		/// <summary>
		/// Transparent acts as "not set" here; ApplyStyleLayout only writes other colors.
		/// </summary>
		private Color _backColor;
		/// <summary>
		/// Written into the theme's DefaultBackColor on each ApplyStyleLayout call. Its setter
		/// raises the panel's ForeColorChanged event.
		/// </summary>
		private Color _accentColor;
		private Image _backgroundImageInternal;
		private ImageLayout _imageLayoout;
		/// <summary>
		/// Starts at zero, which leaves the theme border in place.
		/// </summary>
		private int _borderWidth;
		private Color _borderColor;

		/// <summary>
		/// Defaults are the System theme, a tiled image layout, transparent back and accent colors,
		/// and a mid-gray border.
		/// </summary>
		internal PanelElement( C1InputPanel panel )
		{
			_panel = panel;

			_visualStyle = VisualStyle.System;

			_imageLayoout = ImageLayout.Tile;

			_backColor = Color.Transparent;
			_accentColor = Color.Transparent;
			_borderColor = StyleSet.MidGrayColor;

			// Both scroll bars are created here. Their scroll events drive the arrow image swaps
			// in OnVerticalScroll and OnHorizontalScroll.
			InitScrollView(ScrollBars.Both);
			this.GetVerticalScrollBar().AddScrollHandler(new EventHandler(this.OnVerticalScroll));
			this.GetHorizontalScrollBar().AddScrollHandler(new EventHandler(this.OnHorizontalScroll));

			// GetInnerPanel returns this same cell, and ApplyStyleLayout restyles it on every
			// pass.
			_childrenCell = new InnerElement(this);
			this.SetContent(_childrenCell);
		}

		/// <summary>
		/// Every caller in this class reads the theme through here rather than through the field,
		/// so a cleared cache is refilled before it is used.
		/// </summary>
		internal StyleSet GetStyle()
		{
			// lazy creation
			if (_leftoverStyle == null)
			{
				// Cached until SetVisualStyle clears it, so a theme change is loaded on the next
				// request.
				_leftoverStyle = StyleSet.GetTheme( _visualStyle );
			}

			return _leftoverStyle;
		}

		internal VisualStyle GetVisualStyle()
		{
			return _visualStyle;
		}

		/// <summary>
		/// The cache is cleared before RefreshLayout, so the refresh loads the new theme on its
		/// next GetStyle call. Unlike most setters, this one raises no change event.
		/// </summary>
		internal void SetVisualStyle(VisualStyle value)
		{
			if (_visualStyle != value)
			{
				_visualStyle = value;
				_leftoverStyle = null;
				_panel.RefreshLayout();
			}
		}

		internal Image GetBackgroundImage()
		{
			return _backgroundImageInternal;
		}

		internal void SetBackgroundImage(Image value)
		{
			// The comparison is by reference, so a different Image object counts as a change even
			// if it holds the same picture. Null clears the image.
			if ((object)_backgroundImageInternal != (object)value)
			{
				_backgroundImageInternal = value;
				_panel.RefreshLayout();
				_panel.RaiseBackgroundImageChanged();
			}
		}

		internal ImageLayout GetImageLayout()
		{
			return _imageLayoout;
		}

		/// <summary>
		/// The layout only has an effect in ApplyStyleLayout while a background image is set. The
		/// refresh and the event still happen when none is set.
		/// </summary>
		internal void SetImageLayout(ImageLayout value)
		{
			if (_imageLayoout != value)
			{
				_imageLayoout = value;
				_panel.RefreshLayout();
				_panel.RaiseBackgroundImageLayoutChanged();
			}
		}

		internal Color GetBackColor()
		{
			return _backColor;
		}

		internal void SetBackColor(Color value)
		{
			if (_backColor != value)
			{
				_backColor = value;
				_panel.RefreshLayout();
				_panel.RaiseBackColorChanged();
			}
		}

		internal Color GetAccentColor()
		{
			return _accentColor;
		}

		internal void SetAccentColor(Color value)
		{
			if (_accentColor != value)
			{
				_accentColor = value;
				_panel.RefreshLayout();
				_panel.RaiseForeColorChanged();
			}
		}

		internal int GetBorderWidth()
		{
			return _borderWidth;
		}

		/// <summary>
		/// There is no range check. Zero or a negative width is stored as given, and
		/// ApplyStyleLayout then keeps the theme border.
		/// </summary>
		internal void SetBorderWidth(int value)
		{
			if (_borderWidth != value)
			{
				_borderWidth = value;
				_panel.RefreshLayout();
			}
		}

		internal Color GetBorderColor()
		{
			return _borderColor;
		}

		/// <summary>
		/// A color change refreshes the layout even while the width is zero, although the color is
		/// only applied once the width is positive.
		/// </summary>
		internal void SetBorderColor(Color value)
		{
			if (_borderColor != value)
			{
				_borderColor = value;
				_panel.RefreshLayout();
			}
		}

		internal C1InputPanel GetInputPanel()
		{
			return _panel;
		}

		internal InnerElement GetInnerPanel()
		{
			return _childrenCell;
		}

		internal void OnAttach()
		{
		}

		internal void Reset()
		{
		}

		/// <summary>
		/// Clones are made fresh on each call, so an image, back color or border applied on an
		/// earlier pass does not carry over once that setting is turned off.
		/// </summary>
		internal void ApplyStyleLayout()
		{
			StyleSet outerStyle = GetStyle();
			// Theme entries are cloned because padding, spacing, background and border are set on
			// them below.
			this.SetStyle(outerStyle.GetCoreElement(CoreStyles.InputPanel).Clone());
			// Panel padding goes on the outer element as a thickness, while spacing between items
			// goes on the inner cell.
			GetElementStyle().SetPadding(InputUtil.PaddingToThickness(_panel.Padding));
			_childrenCell.SetStyle(outerStyle.GetCoreElement(CoreStyles.InnerPanel).Clone());
			_childrenCell.GetElementStyle().SetSpacing(_panel.ChildSpacing);
			// Set on the shared StyleSet before the children are restyled at the end, so the items
			// pick up the accent color.
			outerStyle.DefaultBackColor = _accentColor;

			// compile visual properties
			if (_backgroundImageInternal != null)
			{
				GetElementStyle().SetBackgroundImage(_backgroundImageInternal);
				// None pins the unscaled image to the top-left corner and Center keeps its size
				// but centers it. Tile, Stretch and Zoom map directly to the element fit of the
				// same name. Alignment is set only for None and Center.
				switch (_imageLayoout)
				{
					case ImageLayout.None:
						GetElementStyle().SetImageFit(ElementFit.None);
						GetElementStyle().SetImageAlign(ElementAlign.TopLeft);
						break;

					case ImageLayout.Tile:
						GetElementStyle().SetImageFit(ElementFit.Tile);
						break;

					case ImageLayout.Center:
						GetElementStyle().SetImageFit(ElementFit.None);
						GetElementStyle().SetImageAlign(ElementAlign.MiddleCenter);
						break;

					case ImageLayout.Stretch:
						GetElementStyle().SetImageFit(ElementFit.Stretch);
						break;

					case ImageLayout.Zoom :
						GetElementStyle().SetImageFit(ElementFit.Zoom);
						break;
				}
			}

			// Transparent means the theme background color is kept.
			if (_backColor != Color.Transparent)
				GetElementStyle().SetBackColor(_backColor);

			// A border is applied only for a positive width. With zero, the theme border stays.
			if (_borderWidth > 0)
			{
				// The border thickness is built from the single width value, and the color is
				// applied with it.
				GetElementStyle().SetBorderThickness(new ElementPadding(_borderWidth));
				GetElementStyle().SetBorderColor(_borderColor);
			}

			// The outer element's font follows the panel's Font on every pass.
			GetElementStyle().SetFont(_panel.Font);

			// scrollbars
			bool isEnabled = _panel.Enabled;
			// Vertical bar. Each arrow gets its own clone, so each can carry its own image set.
			// While the panel is disabled, the normal image is the disabled one.
			ScrollBarPanel scroll = this.GetVerticalScrollBar();
			scroll.SetScrollEnabled(true);
			// Bar thickness is 18 px on large DPI and 16 px otherwise.
			scroll.SetWidth(InputUtil.IsLargeDPI ? 18 : 16);

			ScrollBarElement scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Arrow).Clone();
			scroll.GetDecreaseArrow().SetStyle(scrollStyle);
			scrollStyle.SetBackgroundImage(isEnabled ? outerStyle.LineUpImage() : outerStyle.LineUpDisabledImage());
			scrollStyle.GetHotStyle().SetBackgroundImage(outerStyle.LineUpHotImage());
			scrollStyle.GetPressedStyle().SetBackgroundImage(outerStyle.LineUpPressedImage());
			scrollStyle.GetDisabledStyle().SetBackgroundImage(outerStyle.LineUpDisabledImage());

			scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Arrow).Clone();
			scroll.GetIncreaseArrow().SetStyle(scrollStyle);
			scrollStyle.SetBackgroundImage(isEnabled ? outerStyle.LineDownImage() : outerStyle.LineDownDisabledImage());
			scrollStyle.GetHotStyle().SetBackgroundImage(outerStyle.LineDownHotImage());
			scrollStyle.GetPressedStyle().SetBackgroundImage(outerStyle.LineDownPressedImage());
			scrollStyle.GetDisabledStyle().SetBackgroundImage(outerStyle.LineDownDisabledImage());

			scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Page).Clone();
			// One Page clone is shared by both page regions, so the image set on the next line
			// applies to both.
			scroll.GetDecreasePage().SetStyle(scrollStyle);
			scroll.GetIncreasePage().SetStyle(scrollStyle);
			scrollStyle.SetBackgroundImage(outerStyle.PageVerticalImage());

			scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Thumb).Clone();
			scroll.GetThumb().SetStyle(scrollStyle);
			// When the panel is disabled, the thumb is drawn with the page image and blends into
			// the track.
			scrollStyle.SetBackgroundImage(isEnabled ? outerStyle.ThumbVerticalImage() : outerStyle.PageVerticalImage());
			scrollStyle.GetHotStyle().SetBackgroundImage(outerStyle.ThumbVerticalHotImage());
			scrollStyle.GetPressedStyle().SetBackgroundImage(outerStyle.ThumbVerticalPressedImage());

			// The horizontal bar mirrors the vertical one with left/right and horizontal images.
			// Its thickness is set as a height, not a width.
			scroll = this.GetHorizontalScrollBar();
			scroll.SetScrollEnabled(true);
			scroll.SetHeight(InputUtil.IsLargeDPI ? 18 : 16);

			scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Arrow).Clone();
			scroll.GetDecreaseArrow().SetStyle(scrollStyle);
			scrollStyle.SetBackgroundImage(isEnabled ? outerStyle.ScrollBarLeftImage() : outerStyle.ScrollBarLeftDisabledImage());
			scrollStyle.GetHotStyle().SetBackgroundImage(outerStyle.ScrollBarLeftHotImage());
			scrollStyle.GetPressedStyle().SetBackgroundImage(outerStyle.ScrollBarLeftPressedImage());
			scrollStyle.GetDisabledStyle().SetBackgroundImage(outerStyle.ScrollBarLeftDisabledImage());

			scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Arrow).Clone();
			scroll.GetIncreaseArrow().SetStyle(scrollStyle);
			scrollStyle.SetBackgroundImage(isEnabled ? outerStyle.ScrollBarRightImage() : outerStyle.ScrollBarRightDisabledImage());
			scrollStyle.GetHotStyle().SetBackgroundImage(outerStyle.ScrollBarRightHotImage());
			scrollStyle.GetPressedStyle().SetBackgroundImage(outerStyle.ScrollBarRightPressedImage());
			scrollStyle.GetDisabledStyle().SetBackgroundImage(outerStyle.ScrollBarRightDisabledImage());

			scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Page).Clone();
			scroll.GetDecreasePage().SetStyle(scrollStyle);
			scroll.GetIncreasePage().SetStyle(scrollStyle);
			scrollStyle.SetBackgroundImage(outerStyle.PageHorizontalImage());

			scrollStyle = outerStyle.GetScrollBarElement(ScrollBarStyles.Thumb).Clone();
			scroll.GetThumb().SetStyle(scrollStyle);
			// As on the vertical bar, a disabled panel shows the page image on the thumb.
			scrollStyle.SetBackgroundImage(isEnabled ? outerStyle.ThumbHorizontalImage() : outerStyle.PageHorizontalImage());
			scrollStyle.GetHotStyle().SetBackgroundImage(outerStyle.ThumbHorizontalHotImage());
			scrollStyle.GetPressedStyle().SetBackgroundImage(outerStyle.ThumbHorizontalPressedImage());

			// recompile styles of all child controls
			foreach (InputComponent item in _panel.Items)
				item.XInputElement.ApplyStyle(outerStyle);
		}

		#region Scrollbar handlers

		/// <summary>
		/// The images set here go onto the arrow clones made by ApplyStyleLayout. The next
		/// ApplyStyleLayout replaces them with its own enabled or disabled images.
		/// </summary>
		private void OnVerticalScroll(object sender, EventArgs e)
		{
			ScrollBarPanel view = this.GetVerticalScrollBar();
			ScrollBarElement upStyle = view.GetDecreaseArrow().GetElementStyle();
			ScrollBarElement downStyle = view.GetIncreaseArrow().GetElementStyle();
			StyleSet styles = GetStyle();
			// Skipped while either arrow has no style yet. The arrows show their bright images
			// only while the mouse is over the bar.
			if (upStyle != null && downStyle != null)
			{
				if (view.IsMouseOver())
				{
					upStyle.SetBackgroundImage(styles.LineUpBrightImage());
					downStyle.SetBackgroundImage(styles.LineDownBrightImage());
				}
				else
				{
					upStyle.SetBackgroundImage(styles.LineUpImage());
					downStyle.SetBackgroundImage(styles.LineDownImage());
				}

				// Invalidate makes the bar repaint with the new arrow images.
				view.Invalidate();
			}
		}

		/// <summary>
		/// Works like OnVerticalScroll for the left and right arrows, using the horizontal bright
		/// images.
		/// </summary>
		private void OnHorizontalScroll(object sender, EventArgs e)
		{
			ScrollBarPanel view = this.GetHorizontalScrollBar();
			ScrollBarElement leftStyle = view.GetDecreaseArrow().GetElementStyle();
			ScrollBarElement rightStyle = view.GetIncreaseArrow().GetElementStyle();
			StyleSet styles = GetStyle();
			// Skipped while either arrow has no style.
			if (leftStyle != null && rightStyle != null)
			{
				if (view.IsMouseOver())
				{
					leftStyle.SetBackgroundImage(styles.ScrollBarLeftBrightImage());
					rightStyle.SetBackgroundImage(styles.ScrollBarRightBrightImage());
				}
				else
				{
					leftStyle.SetBackgroundImage(styles.ScrollBarLeftImage());
					rightStyle.SetBackgroundImage(styles.ScrollBarRightImage());
				}

				view.Invalidate();
			}
		}
		#endregion Scrollbar handlers

		/// <summary>
		/// The glyph is recomputed on every paint, so it appears or disappears as the thumb crosses
		/// the 14 px limit or the bar is enabled or disabled. Setting null clears a glyph left by
		/// an earlier paint.
		/// </summary>
		public override void Paint(Graphics g)
		{
			base.Paint(g);

			// The grip glyph is drawn only on an enabled bar whose thumb is at least 14 px long. A
			// 13 px thumb gets no glyph.
			ScrollBarPanel.PaneBackground thumb = this.GetVerticalScrollBar().GetThumb();
			thumb.SetGlyph(this.GetVerticalScrollBar().IsEnabled() && thumb.GetHeight() >= 14 ? GetStyle().ThumbVerticalElementImage() : null);
			thumb = this.GetHorizontalScrollBar().GetThumb();
			// The horizontal thumb is measured by its width instead of its height, with the same
			// 14 px limit.
			thumb.SetGlyph(this.GetHorizontalScrollBar().IsEnabled() && thumb.GetWidth() >= 14 ? GetStyle().ThumbHorizontalElementImage() : null);
		}
	}
}
