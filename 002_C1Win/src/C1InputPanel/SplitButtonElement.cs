/*
 * Builds and styles a split button as a tree: a dock panel hosts the arrow element docked right
 * and a button panel filling the rest, which holds hidden image and text docks. Styling depends on
 * whether the element is expanded (menu item styles) or not (split dock styles), and on the hot,
 * focused or pressed state of its two parts. RefreshStyle re-applies the split styles from the
 * panel defaults after update, deactivate and reset. Keys route to the arrow element (Space, F4,
 * Alt+Down, mnemonics) or to the button panel (Return, Shift+Space). Index and count live in the
 * dock panel's left/top, with -1 meaning auto.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using C1.Util.Win;
using C1.Framework;

namespace C1.Win.C1InputPanel
{
	#region SplitButtonElement

	internal class SplitButtonElement : SplitButtonBase
	{
		/// <summary>
		/// Fill-docked part returned by GetDropDownPanel; it holds the image and text docks.
		/// </summary>
		private InputPanelBehavior _buttonPanel;

		internal SplitButtonElement(InputSplitButton control) : base(control)
		{
		}

		protected override void CreateChildren()
		{
			// Every part is created before any hosting, because the dock panel hosts
			// GetArrowElement() and _buttonPanel, which must exist.
			_dockPanel = new DockPanel();
			_buttonPanel = new InputPanelBehavior(this);
			_imageDock = new ArrowGlyph();
			_imageCell = new ImageCellElement(this);
			_textDock = new ArrowGlyph();
			_textCell = new TextCellElement(this);
			_textCell.SetText(String.Empty);
			_arrowGlyph = new ArrowGlyph();

			this.GetChildren().Add(_dockPanel);
			_dockPanel.Host(this.GetArrowElement(), DockStyle.Right);
			_dockPanel.Host(_buttonPanel, DockStyle.Fill);
			_buttonPanel.GetChildren().Add(_imageDock);
			_buttonPanel.GetChildren().Add(_textDock);
			_imageDock.GetChildren().Add(_imageCell);
			_textDock.GetChildren().Add(_textCell);
			this.GetArrowElement().GetChildren().Add(_arrowGlyph);

			// Image and text docks start hidden.
			_imageDock.SetVisible(false);
			_textDock.SetVisible(false);
		}

		internal InputPanelBehavior GetDropDownPanel()
		{
			return _buttonPanel;
		}

		internal override int GetCurrentIndex()
		{
			// Returns the dock panel's left coordinate, or -1 while left is auto.
			if (!_dockPanel.IsLeftAuto())
			{
				return _dockPanel.GetLeft();
			}
			return -1;
		}

		internal override void SetCurrentIndex(int value)
		{
			_dockPanel.SetLeft(value);
		}

		internal override int GetItemCount()
		{
			// Returns the dock panel's top coordinate, or -1 while top is auto.
			if (!_dockPanel.IsTopAuto())
			{
				return _dockPanel.GetTop();
			}
			return -1;
		}

		internal override void SetItemCount(int value)
		{
			_dockPanel.SetTop(value);
		}

		internal override IFrameworkElement GetDropDownControl()
		{
			return _dockPanel;
		}

		internal override void ApplyStyle(Defaults style)
		{
			// The dock panel location and split styles are applied before the outer and branch
			// styles. In both branches the arrow glyph is sized from its style image.
			this.SetDockPanelLocation(this.GetBounds(this.GetMetadata(), this.GetPanelBounds(), this.GetOuterBounds()));
			this.ApplySplitStyle(style);

			InputAppearance appearance = GetInputComponent().Style;
			this.SetStyle(appearance.ApplyTo(style.GetCoreElement(CoreStyles.OuterElement)));

			if (IsExpanded())
			{
				// Expanded uses menu-item styles with a fixed 25x24 image dock and scales the
				// element image to 16x16.
				_dockPanel.SetStyle(style.GetCoreElement(CoreStyles.OuterElement));
				_imageDock.SetStyle(style.GetMenuElement(MenuStyles.ItemImageCell));
				_imageDock.SetSize(new Size(25, 24));
				_textDock.SetStyle(style.GetMenuElement(MenuStyles.ItemTextCell));
				_textCell.SetStyle(appearance.ApplyTo(style.GetCoreElement(CoreStyles.InnerText)));
				ScrollBarElement arrow = style.GetMenuElement(MenuStyles.ArrowElement);
				_arrowGlyph.SetStyle(arrow);
				_arrowGlyph.SetSize(arrow.GetImage().Size);
				this.SetImage(InputUtil.ScaleImageTo16x16(this.GetImage()));
			}
			else
			{
				GetPaddedElement();
				_dockPanel.SetStyle(style.GetMenuElement(MenuStyles.SplitDockPanel));
				_imageDock.SetStyle(style.GetMenuElement(MenuStyles.ImageCell));
				_textDock.SetStyle(style.GetMenuElement(MenuStyles.TextCell));
				_textCell.SetStyle(appearance.CreateStyle(style, false));
				ScrollBarElement arrow = style.GetMenuElement(MenuStyles.DropDownArrow);
				_arrowGlyph.SetStyle(arrow);
				_arrowGlyph.SetSize(arrow.GetImage().Size);
			}

			_imageCell.ApplyStyle(style);
		}

		internal override void DrawFocusRectangle(Graphics g, C1InputPanel panel)
		{
			if (!IsModal())
			{
				// Outside modal mode, the focus rectangle is the button panel bounds shrunk 2
				// pixels per side, e.g. 100x20 at (0,0) becomes 96x16 at (2,2).
				Rectangle bounds = panel.GetElementBounds(_buttonPanel);
				bounds.Inflate(-2, -2);
				ControlPaint.DrawFocusRectangle(g, bounds, Color.Black, Color.White);
			}
		}

		#region Keyboard and Focus

		internal override void OnRefresh()
		{
			base.OnRefresh();
			this.GetSplitButton().RaiseClick();
		}

		internal override void OnUpdate()
		{
			// Drop-down panel focus is synced to its hot state before the base update, and the
			// split style is reapplied afterwards.
			this.GetDropDownPanel().SetFocused(InputUtil.IsElementHot(this.GetDropDownPanel()));
			base.OnUpdate();
			this.RefreshStyle();
		}

		internal override void OnDeactivate()
		{
			base.OnDeactivate();
			// When dropped down, focus moves from the arrow element to the drop-down panel and the
			// active element is cleared.
			if (this.IsDroppedDown())
			{
				this.GetArrowElement().SetFocused(false);
				this.GetDropDownPanel().SetFocused(true);
				IInputElement.SetActiveElement(null);
			}
			this.RefreshStyle();
		}

		internal override void OnReset()
		{
			base.OnReset();
			this.RefreshStyle();
		}

		#endregion

		protected override void UpdateHotState(bool splitButton)
		{
			// Priority order: the hot drop-down panel, then the hot arrow element, otherwise the
			// arrow loses focus and the panel takes the splitButton argument.
			if (InputUtil.IsElementHot(this.GetDropDownPanel()))
			{
				this.GetArrowElement().SetFocused(false);
				this.GetDropDownPanel().SetFocused(true);
			}
			else if (InputUtil.IsElementHot(this.GetArrowElement()))
			{
				this.GetDropDownPanel().SetFocused(false);
				this.GetArrowElement().SetFocused(true);
			}
			else
			{
				this.GetArrowElement().SetFocused(false);
				this.GetDropDownPanel().SetFocused(splitButton);
			}
		}

		public override bool IsInputKey(Keys keyData)
		{
			// For that combined key value, the key counts as input only when not expanded and the
			// drop-down panel is pressed.
			if (keyData == (Keys.LButton | Keys.RButton | Keys.Back | Keys.Shift | Keys.ShiftKey))
			{
				if (!IsExpanded() && this.GetDropDownPanel().IsPressed())
				{
					return true;
				}
			}

			return base.IsInputKey(keyData);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			// KeyData equal to Keys.Space means Space without modifiers, so Shift+Space falls
			// through to the next branch.
			if (e.KeyData == Keys.Space 
				|| e.KeyData == Keys.F4 
				|| (e.KeyCode == Keys.Down && e.Modifiers == Keys.Alt))
			{
				this.GetArrowElement().Select();
				e.Handled = true;
			}
			else if (e.KeyCode == Keys.Space && e.Modifiers == Keys.Shift)
			{
				// Expanded selects at once. Otherwise the panel is only highlighted, and OnKeyUp
				// selects it or cancels the highlight.
				if (IsExpanded())
				{
					this.GetDropDownPanel().Select();
				}
				else
				{
					this.GetDropDownPanel().SetHighlight(true);
				}

				e.Handled = true;
			}
			else if (e.KeyData == Keys.Return)
			{
				this.GetDropDownPanel().Select();
				e.Handled = true;
			}
		}

		protected override void OnKeyUp(KeyEventArgs e)
		{
			// Acts only while not expanded, the drop-down panel is pressed and Shift is held.
			if (!IsExpanded() 
				&& this.GetDropDownPanel().IsPressed()
				&& e.Modifiers == Keys.Shift)
			{
				if (e.KeyCode == Keys.Space)
				{
					this.GetDropDownPanel().Select();
					e.Handled = true;
				}
				else if (e.KeyCode == Keys.Escape)
				{
					this.GetDropDownPanel().SetHighlight(false);
					e.Handled = true;
				}
			}
		}

		internal override bool IsMnemonicMatch(char key)
		{
			// Matches only while focused and active. Control.IsMnemonic checks the character after
			// '&' in the text, e.g. 's' for "&Save".
			return HasFocus()
				&& this.IsActive()
				&& Control.IsMnemonic(key, this.GetText());
		}

		internal override bool OnMnemonic(char key)
		{
			// Always reports the mnemonic as handled after selecting the arrow element.
			this.GetArrowElement().Select();
			return true;
		}

		internal InputSplitButton GetSplitButton()
		{
			return (InputSplitButton)GetInputComponent();
		}

		internal void RefreshStyle()
		{
			// Does nothing when the component is not in a panel or the panel has no defaults.
			C1InputPanel inputPanel = GetInputComponent().InputPanel;
			if (inputPanel != null)
			{
				Defaults style = inputPanel.XInputPanel.GetDefaults();
				if (style != null)
				{
					this.ApplySplitStyle(style);
				}
			}
		}

		private void ApplySplitStyle(Defaults style)
		{
			// In modal mode, focus is removed before the states below are read.
			if (IsModal())
			{
				this.RemoveFocus();
			}

			ScrollBarElement buttonStyle = null;
			ScrollBarElement dropDownStyle = null;

			// Not expanded uses the standalone split styles, and expanded uses the item split
			// styles.
			if (!IsExpanded())
			{
				buttonStyle = style.GetMenuElement(MenuStyles.SplitButton);
				dropDownStyle = style.GetMenuElement(MenuStyles.SplitDropDown);
			}
			else
			{
				buttonStyle = style.GetMenuElement(MenuStyles.ItemSplitButton);
				dropDownStyle = style.GetMenuElement(MenuStyles.ItemSplitDropDown);
			}

			// Focused or pressed parts swap to the hot variant of their style, with the light hot
			// image from the defaults.
			if (this.GetDropDownPanel().IsFocused())
			{
				dropDownStyle = dropDownStyle.GetHot();
				dropDownStyle.SetImage(style.SplitDropDownLightHotImage());
			}

			if (this.GetArrowElement().IsFocused() || this.GetArrowElement().IsPressed())
			{
				buttonStyle = buttonStyle.GetHot();
				buttonStyle.SetImage(style.SplitButtonLightHotImage());
			}

			this.GetDropDownPanel().SetStyle(buttonStyle);
			this.GetArrowElement().SetStyle(dropDownStyle);
		}
	}
	#endregion
}
