/*
 * A push-button item for the input panel. Almost all of its state lives in a ButtonElement that
 * CreateElement installs and XInputButton casts back, so that element must exist before any
 * forwarding property is used. DialogResult is the only value kept in this class itself. Load and
 * Save map the state to and from a "button" XML element, writing an attribute only when it differs
 * from its default and restoring that default when the attribute is missing. Data-binding members
 * ignore writes, and several inherited events are hidden from the designer.
 */
namespace C1.Win.C1InputPanel
{
	using System.Drawing.Design;
	using System.Windows.Forms.Design;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Drawing;
	using System.ComponentModel.Design;
	using C1.Util.Localization;
	using System;
	using System.Xml;
	using System.Globalization;

	[DefaultEvent("Click")]
	public class InputButton : InputComponent, IInputPanelItem
	{
		#region Public Constructor

		public InputButton() : base()
		{
		}

		#endregion

		#region Internal Methods

		/// <summary>
		/// Installs the element that XInputButton hard-casts; any other element type here would
		/// make every forwarding property throw InvalidCastException.
		/// </summary>
		internal override void CreateElement()
		{
			XInputElement = new ButtonElement(this);
		}

		internal override void InitializeNewItem(InputComponentCollection collection)
		{
			// Gives a button newly added to a panel a visible placeholder image and caption.
			Image = InputUtil.GetDefaultImage();
			Text = "Button";
		}

		#endregion

		#region Load & Save

		/// <summary>
		/// Missing attributes fall back to the same defaults that Save omits, so the two methods
		/// must change together.
		/// </summary>
		internal override void Load(XmlNode node)
		{
			LoadAppearance(node, ElementKind.ButtonItem);

			// CheckOnClick has to be restored before "pressed", because ResetPressed only clears
			// Pressed when CheckOnClick is already true; in the other order the reset would depend
			// on the stale previous value.
			CheckOnClick = (InputUtil.Read(node, "checkOnClick", false));
			// bool.Parse accepts "True" or "False" in any case and throws FormatException on
			// anything else.
			string s = InputUtil.Read(node, "pressed", string.Empty);
			if (s.Length > 0)
				Pressed = bool.Parse(s);
			else
				ResetPressed();
			// Enum.Parse expects the member name that Save wrote, for example "OK"; without the
			// attribute the result is None.
			s = InputUtil.Read(node, "dialogResult", string.Empty);

			if (s.Length > 0)
				DialogResult = (DialogResult)Enum.Parse(typeof(DialogResult), s);
			else
				DialogResult = DialogResult.None;
			AutoEllipsis = InputUtil.Read(node, "autoEllipsis", true);

			// Parsing with the invariant culture, as Save does, keeps the "width, height" text
			// independent of the current locale; "-1, -1" matches the DefaultValue on ImageSize.
			TypeConverter converter = TypeDescriptor.GetConverter(typeof(Size));
			s = InputUtil.Read(node, "imageSize", "-1, -1");
			ImageSize = (Size)converter.ConvertFromString(null, CultureInfo.InvariantCulture, s);

			s = InputUtil.Read(node, "imageAlign", string.Empty);
			if (s.Length > 0)
				ImageAlign = (InputImageAlignment)Enum.Parse(typeof(InputImageAlignment), s);
			else
				ImageAlign = InputImageAlignment.MiddleCenter;
			s = InputUtil.Read(node, "imageScaling", string.Empty);
			if (s.Length > 0)
				ImageScaling = (InputImageScaling)Enum.Parse(typeof(InputImageScaling), s);
			else
				ImageScaling = InputImageScaling.Scale;
			ImageIndex = InputUtil.Read(node, "imageIndex", -1);
			ImageKey = InputUtil.Read(node, "imageKey", string.Empty);
			Image = InputUtil.ReadImage(node, "image");
		}

		/// <summary>
		/// Mirrors Load: each attribute is written only when its value is not the default that Load
		/// falls back to.
		/// </summary>
		internal override void Save(XmlWriter writer)
		{
			writer.WriteStartElement("button");
			SaveAppearance(writer, ElementKind.ButtonItem);

			InputUtil.Write(writer, "checkOnClick", CheckOnClick, false);
			// Pressed is written only for a toggle button that is down; in every other case Load's
			// fallback path decides the value.
			if (this.ShouldSerializePressed())
				writer.WriteAttributeString("pressed", Pressed.ToString());
			if (DialogResult != DialogResult.None)
				writer.WriteAttributeString("dialogResult", DialogResult.ToString());

			InputUtil.Write(writer, "autoEllipsis", AutoEllipsis, true);

			// ImageSize is turned into invariant text such as "-1, -1", so it can be compared with
			// the string default and read back by Load.
			TypeConverter converter = TypeDescriptor.GetConverter(typeof(Size));
			string s = converter.ConvertToString(null, CultureInfo.InvariantCulture, ImageSize);
			InputUtil.Write(writer, "imageSize", s, "-1, -1");

			if (ImageAlign != InputImageAlignment.MiddleCenter)
				writer.WriteAttributeString(
					"imageAlign",
					ImageAlign.ToString());

			if (ImageScaling != InputImageScaling.Scale)
				writer.WriteAttributeString(
					"imageScaling",
					ImageScaling.ToString());

			InputUtil.Write(writer, "imageIndex", ImageIndex, -1);
			InputUtil.Write(writer, "imageKey", ImageKey, string.Empty);
			InputUtil.WriteImage(writer, "image", Image);
			writer.WriteEndElement();
		}

		#endregion

		#region Bindings

		/// <summary>
		/// A button carries no bound value, so no binding events are hooked.
		/// </summary>
		internal override bool ShouldAttachBindingEvents
		{
			get { return false; }
		}

		#endregion

		#region Public Properties

		[
		DefaultValue(false),
		RefreshProperties(RefreshProperties.Repaint),
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputButton.CheckOnClick", "Indicates whether the button should toggle its pressed state when it is clicked.")
		]
		public bool CheckOnClick
		{
			get { return XInputButton.CheckOnClick; }
			set { XInputButton.CheckOnClick = value; }
		}

		[
		LocalizedDescription("InputButton.Pressed", "Indicates whether the button is pressed."),
		LocalizedCategory("Appearance")
		]
		public bool Pressed
		{
			get { return XInputButton.Pressed; }
			set { XInputButton.Pressed = value; }
		}

		/// <summary>
		/// Follows the designer's ShouldSerialize convention: with CheckOnClick true and Pressed
		/// true the state is persisted; with CheckOnClick false it never is.
		/// </summary>
		protected bool ShouldSerializePressed()
		{
			return CheckOnClick && Pressed;
		}

		/// <summary>
		/// Designer Reset counterpart: Pressed is cleared only in toggle mode and is left as it is
		/// otherwise.
		/// </summary>
		protected void ResetPressed()
		{
			if (CheckOnClick)
				Pressed = false;
		}

		[
		DefaultValue(DialogResult.None),
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputButton.DialogResult", "The dialog-box result produced in a modal form by clicking the button.")
		]
		public DialogResult DialogResult
		{
			// Kept in a private field rather than in the element; Save persists it only when it is
			// not None.
			get { return _dialogResult; }
			set { _dialogResult = value; }
		}

		[
		Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design", typeof(UITypeEditor))
		]
		public override string Text
		{
			get { return XInputButton.Text; }
			set
			{
				// Null is stored as an empty string, and TextChanged fires only on a real change,
				// so setting the same text, or null when the text is already empty, raises
				// nothing.
				if (value == null)
					value = string.Empty;

				if (Text != value)
				{
					XInputButton.Text = value;
					RaiseTextChanged();
				}
			}
		}

		[
		LocalizedDescription("InputButton.AutoEllipsis", "Enables the automatic handling of text that extends beyond the width of the button."),
		LocalizedCategory("Behavior"),
		DefaultValue(true)
		]
		public bool AutoEllipsis
		{
			get { return XInputButton.AutoEllipsis; }
			set
			{
				// After a change the owning panel is invalidated so the caption is redrawn with or
				// without truncation; a button not yet on a panel only updates its element.
				if (AutoEllipsis != value)
				{
					XInputButton.AutoEllipsis = value;
					C1InputPanel inputPanel = InputPanel;
					if (inputPanel != null)
						inputPanel.Invalidate();
				}
			}
		}

		#region Image Properties

		[
		DefaultValue(null),
		LocalizedDescription("InputButton.Image", "The image associated with the button."),
		Bindable(true),
		Localizable(true),
		LocalizedCategory("Appearance")
		]
		public Image Image
		{
			get { return XInputButton.Image; }
			set { XInputButton.Image = value; }
		}

		[
		EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public ImageList ImageList
		{
			// Taken from the owning panel, so it is null until the button is placed on one;
			// RelatedImageList on ImageIndex and ImageKey points the designer editors here.
			get
			{
				if (InputPanel == null)
					return null;
				return InputPanel.ImageList;
			}
		}

		[
		DefaultValue(-1),
		LocalizedDescription("InputButton.ImageIndex", "The index of the image in the ImageList."),
		LocalizedCategory("Appearance"),
		RefreshProperties(RefreshProperties.Repaint),
		Localizable(true),
		RelatedImageList("ImageList"),
		TypeConverter(typeof(ImageIndexConverter)),
		Editor("System.Windows.Forms.Design.ImageIndexEditor, System.Design", typeof(UITypeEditor))
		]
		public int ImageIndex
		{
			get { return XInputButton.ImageIndex; }
			set { XInputButton.ImageIndex = value; }
		}

		[
		TypeConverter(typeof(ImageKeyConverter)),
		Editor("System.Windows.Forms.Design.ImageIndexEditor, System.Design", typeof(UITypeEditor)),
		Localizable(true),
		RefreshProperties(RefreshProperties.Repaint),
		LocalizedDescription("InputButton.ImageKey", "The image key in the ImageList."),
		LocalizedCategory("Appearance"),
		RelatedImageList("ImageList"),
		DefaultValue("")
		]
		public string ImageKey
		{
			get { return XInputButton.ImageKey; }
			// Null becomes an empty string, which matches DefaultValue("") and Load's fallback.
			set { XInputButton.ImageKey = (value != null ? value : string.Empty); }
		}

		[
		DefaultValue(typeof(Size), "-1, -1"),
		LocalizedDescription("InputButton.ImageSize", "The size of the image that will be displayed on the button."),
		LocalizedCategory("Appearance"),
		Localizable(true)
		]
		public Size ImageSize
		{
			get { return XInputButton.ImageSize; }
			set { XInputButton.ImageSize = value; }
		}

		[
		DefaultValue(InputImageAlignment.MiddleCenter),
		LocalizedDescription("InputButton.ImageAlign", "The alignment of the image that will be displayed on the button."),
		LocalizedCategory("Appearance"),
		Localizable(true)
		]
		public InputImageAlignment ImageAlign
		{
			get { return XInputButton.ImageAlign; }
			set { XInputButton.ImageAlign = value; }
		}

		[
		DefaultValue(InputImageScaling.Scale),
		LocalizedDescription("InputButton.ImageScaling", "Indicates how the image will be sized to fit within the button."),
		LocalizedCategory("Appearance"),
		Localizable(true)
		]
		public InputImageScaling ImageScaling
		{
			get { return XInputButton.ImageScaling; }
			set { XInputButton.ImageScaling = value; }
		}

		#endregion

		#region Not data-bindable

		/// <summary>
		/// Writes are discarded so a button never takes a bound value; reads pass through to the
		/// base.
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Bindable(false)]
		public override object BoundValue
		{
			get { return base.BoundValue; }
			set { }
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public override object DataSource
		{
			get { return base.DataSource; }
			set { }
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public override string DataField
		{
			get { return base.DataField; }
			set { }
		}

		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override bool DisableOnNoData
		{
			get { return base.DisableOnNoData; }
			set { }
		}

		#endregion

		#endregion

		#region Events & Invocation

		[
		LocalizedCategory("Action"),
		LocalizedDescription("InputButton.PressedChanged", "Fires when the Pressed property is changed.")
		]
		public event EventHandler PressedChanged;

		protected virtual void OnPressedChanged(EventArgs e)
		{
			if (PressedChanged !=  null)
				PressedChanged.Invoke(this, e);
		}

		/// <summary>
		/// Does nothing once the component is disposed, so handlers never see a disposed sender.
		/// </summary>
		internal void RaisePressedChanged()
		{
			if (!IsDisposed)
				OnPressedChanged(EventArgs.Empty);
		}
		#endregion

		/// <summary>
		/// These new declarations hide the inherited events from the designer; handlers added
		/// through an InputButton reference attach to these events, not to the base ones.
		/// </summary>
		[
		Browsable(false), EditorBrowsable(EditorBrowsableState.Never)
		]
		public new event EventHandler DoubleClick;
		[
		Browsable(false), EditorBrowsable(EditorBrowsableState.Never)
		]
		public new event EventHandler BoundValueChanged;
		[
		Browsable(false), EditorBrowsable(EditorBrowsableState.Never)
		]
		public new event EventHandler ChangeCommitted;
		[
		Browsable(false), EditorBrowsable(EditorBrowsableState.Never)
		]
		public new event EventHandler ChangeCanceled;

		/// <summary>
		/// The click is forced through the element's click target only when InputUtil.CanClick
		/// allows it; otherwise the call does nothing.
		/// </summary>
		public void PerformClick()
		{
			if (InputUtil.CanClick(this))
				XInputButton.ClickTarget.ForceClick();
		}

		#region Internal Fields

		/// <summary>
		/// Double clicks are not supported for this item.
		/// </summary>
		internal override bool SupportDoubleClick
		{
			get { return false; }
		}

		#endregion

		#region Private Fields

		/// <summary>
		/// Typed view of the base element; valid because CreateElement always stores a
		/// ButtonElement.
		/// </summary>
		internal ButtonElement XInputButton
		{
			get { return (ButtonElement)XInputElement; }
		}

		private DialogResult _dialogResult = DialogResult.None;

		#endregion
	}
}
