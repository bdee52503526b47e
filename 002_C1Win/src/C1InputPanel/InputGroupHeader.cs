using System;
using System.Drawing;
using System.Xml;
using System.ComponentModel;
using System.Windows.Forms;
using C1.Util.Localization;


namespace C1.Win.C1InputPanel
{
	#region InputGroupHeader
	/// <summary>
	/// Represents InputGroupHeader input element. 
	/// </summary>
	/// <remarks>
	/// <para>InputGroupHeader represents the caption of an <see cref="InputGroup"/>. 
	/// You can manipulate group's caption, collapse/expand the <b>InputGroup</b>.</para>
	/// <para>The InputGroupHeader is not editable and is non-bindable.</para>
	/// <para>The InputGroupHeader can be <see cref="Collapsible"/> and <see cref="Collapsed"/>.</para>
	/// <para>The InputGroupHeader always has a fixed element height.</para>
	/// </remarks>
	[DefaultEvent("CollapsedChanged")]
	public class InputGroupHeader : InputComponent, IInputPanelItem
	{
		public InputGroupHeader()
		{
		}

		#region internal properties

		private InputGroupHeaderElement XInputGroupHeader
		{
			// The cast only holds because CreateElement installs an InputGroupHeaderElement. Every
			// property in this class forwards through it.
			get { return (InputGroupHeaderElement)this.XInputElement; }
		}
		#endregion

		#region internal methods
		internal override void CreateElement()
		{
			// This element backs every property of the header, so it must exist before any
			// property is read or written.
			this.XInputElement = new InputGroupHeaderElement(this);
			this.XInputElement.SetIndex(22);
			this.XInputElement.SetDetachedFlag(false);
		}

		internal override void InitializeNewItem(InputComponentCollection collection)
		{
			// Newly added headers get a visible caption rather than an empty one.
			this.Text = "Group";
		}

		internal override void Load(XmlNode node)
		{			
			// These flags must stay the same as the set passed to SaveToXml in Save, or a property
			// will be written but never read back, or the reverse.
			LoadFromXml(node, ElementKind.Name |
				ElementKind.Text | ElementKind.Visible | ElementKind.FlowBreak );

			// "backColor0x" is the only color attribute Save writes, and it takes precedence. The
			// decimal "backColor" attribute is read only when the hex one is absent. With neither
			// present the color resets to Transparent, so a stale value is never kept.
			string s = InputUtil.Read(node, "backColor0x", string.Empty);
			if (s.Length > 0)
			{
				// Hex is parsed with AllowHexSpecifier, so eight digits wrap into the signed range
				// and alpha survives the round trip. For example, "FF0000FF" parses to -16776961,
				// which is opaque blue. A malformed string throws FormatException.
				this.BackColor = Color.FromArgb(
					int.Parse(s, System.Globalization.NumberStyles.AllowHexSpecifier));
			}
			else
			{
				s = InputUtil.Read(node, "backColor", string.Empty);
				if (s.Length > 0)
					this.BackColor = Color.FromArgb(int.Parse(s));
				else
					this.ResetBackColor();
			}

			this.Collapsible = InputUtil.Read(node, "collapsible", false);
			this.Collapsed = InputUtil.Read(node, "collapsed", false);

			s = InputUtil.Read(node, "hotkeyPrefix", string.Empty);
			if (s.Length > 0)
				this.HotkeyPrefix = (System.Drawing.Text.HotkeyPrefix)
					Enum.Parse(typeof(System.Drawing.Text.HotkeyPrefix), s);
			else
				this.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;

			// load image/text related props
			s = InputUtil.Read(node, "textAlign", string.Empty);
			if (s.Length > 0)
				this.TextAlign = (HorizontalAlignment)
					Enum.Parse(typeof(HorizontalAlignment), s);
			else
				this.TextAlign = HorizontalAlignment.Left;

			TypeConverter tc = TypeDescriptor.GetConverter(typeof(Size));
			s = InputUtil.Read(node, "imageSize", "-1, -1");
			// The invariant culture keeps the "-1, -1" text parseable on machines whose list
			// separator is not a comma. Save formats with the same converter and culture, so both
			// sides must change together.
			this.ImageSize = (Size)tc.ConvertFromString(null,
				System.Globalization.CultureInfo.InvariantCulture, s);

			s = InputUtil.Read(node, "imageAlign", string.Empty);
			if (s.Length > 0)
				this.ImageAlign = (InputImageAlignment)
					Enum.Parse(typeof(InputImageAlignment), s);
			else
				this.ImageAlign = InputImageAlignment.MiddleCenter;
			
			s = InputUtil.Read(node, "imageScaling", string.Empty);
			if (s.Length > 0)
				this.ImageScaling = (InputImageScaling)
					Enum.Parse(typeof(InputImageScaling), s);
			else
				this.ImageScaling = InputImageScaling.Scale;

			this.ImageIndex = InputUtil.Read(node, "imageIndex", -1);
			this.ImageKey = InputUtil.Read(node, "imageKey", string.Empty);

			// The image is read last, after ImageIndex and ImageKey have been assigned from their
			// own attributes.
			this.Image = InputUtil.ReadImage(node, "image");
		}

		internal override void Save(XmlWriter writer)
		{
			writer.WriteStartElement("groupHeader");
			
			// Keep these flags equal to the set used by LoadFromXml in Load.
			SaveToXml(writer, ElementKind.Name |
				ElementKind.Text | ElementKind.Visible | ElementKind.FlowBreak);

			if (this.ShouldSerializeBackColor())
				writer.WriteAttributeString("backColor0x", 
					this.BackColor.ToArgb().ToString("X8"));

			InputUtil.Write(writer, "collapsible", this.Collapsible, false);
			InputUtil.Write(writer, "collapsed", this.Collapsed, false);
			
			// Show is the default, so it is written only when it differs. Load restores Show when
			// the attribute is missing.
			if (this.HotkeyPrefix != System.Drawing.Text.HotkeyPrefix.Show)
				writer.WriteAttributeString("hotkeyPrefix", this.HotkeyPrefix.ToString());
			// save appearance/behavior related props
			if (this.TextAlign != HorizontalAlignment.Left)
				writer.WriteAttributeString("textAlign", this.TextAlign.ToString());
			
			TypeConverter tc = TypeDescriptor.GetConverter(typeof(Size));
			string imageSize = tc.ConvertToString(null,
				System.Globalization.CultureInfo.InvariantCulture, this.ImageSize);
			// The fallback "-1, -1" must stay identical to the default Load uses and to the
			// DefaultValue attribute on ImageSize.
			InputUtil.Write(writer, "imageSize", imageSize	, "-1, -1");
			
			if (this.ImageAlign != InputImageAlignment.MiddleCenter)
				writer.WriteAttributeString("imageAlign", this.ImageAlign.ToString());
			
			if (this.ImageScaling != InputImageScaling.Scale)
				writer.WriteAttributeString("imageScaling", this.ImageScaling.ToString());
			
			InputUtil.Write(writer, "imageIndex", this.ImageIndex, -1);
			InputUtil.Write(writer, "imageKey", this.ImageKey, string.Empty);
			
			InputUtil.WriteImage(writer, "image", this.Image);

			writer.WriteEndElement();
			
		}
		#endregion

		#region public properties

		#region Appearance
		/// <summary>
		/// Gets or sets the caption displayed in the group's header.
		/// </summary>
		/// <remarks>
		/// <para>If the value contains an ampersand character (&amp;) then the character following
		/// the ampersand becomes the keyboard mnemonic and the ampersand itself will appear in the
		/// group header. To display the ampersand itself in the group header the Text propery should
		/// contain two ampersands (&amp;&amp;).</para>
		/// </remarks>
		public override string Text
		{
			get { return this.XInputGroupHeader.Text; }
			set 
			{	
				// Null is stored as empty, so Text never returns null through this setter.
				if (value == null)
					value = string.Empty;
				// TextChanged is raised only when the text actually differs, and only after the
				// element holds the new value, so handlers read the updated text.
				if(Text != value)
				{
					XInputGroupHeader.Text = value;
					RaiseTextChanged();
				}
			}
		}

		
		/// <summary>
		/// Gets or sets the type of display for hot-key prefixes in the group header text.
		/// </summary>
		[LocalizedCategory("Behavior")]
		[LocalizedDescription("InputGroupHeader.HotkeyPrefix", "Specifies the type of display for hot-key prefixes in the group header text.")]
		[DefaultValue(System.Drawing.Text.HotkeyPrefix.Show)]
		public System.Drawing.Text.HotkeyPrefix HotkeyPrefix
		{
			get { return this.XInputGroupHeader.HotkeyPrefix; }
			set { this.XInputGroupHeader.HotkeyPrefix = value; }
		}
		#region Image, ImageXXX properties
		/// <summary>
		/// Gets or sets how text is aligned in the InputGroupHeader.
		/// </summary>
		[DefaultValue(HorizontalAlignment.Left)]
		[Localizable(true)]
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.TextAlign", "Gets or sets how text is aligned in the InputGroupHeader.")]
		public HorizontalAlignment TextAlign
		{
			get { return this.XInputGroupHeader.TextAlign; }
			set { this.XInputGroupHeader.TextAlign = value; }
		}


		/// <summary>
		/// Gets or sets the image that is displayed on a InputGroupHeader.
		/// </summary>
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.Image", "The image associated with the InputGroupHeader.")]
		[DefaultValue(null)]
		[Bindable(true)]
		[Localizable(true)]
		public Image Image
		{
			get { return this.XInputGroupHeader.Image; }
			set { this.XInputGroupHeader.Image = value; }
		}

		/// <summary>
		/// Gets the collection of images available to this <see cref="InputGroupHeader"/>.
		/// </summary>
		/// <remarks>
		/// <para><see cref="InputGroupHeader"/> uses the images stored in the
		/// <see cref="InputPanel.ImageList"/> of the parent <see cref="InputPanel"/>.
		/// Returns null when the header has no parent <see cref="InputPanel"/>.</para>
		/// </remarks>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ImageList ImageList
		{
			// This is null whenever the header is not on an InputPanel, so ImageIndex and ImageKey
			// then have no list to resolve against.
			get {return (this.InputPanel == null) ? null : this.InputPanel.ImageList;}
		}
		

		/// <summary>
		/// Gets or sets the index in the <see cref="InputGroupHeader">ImageList</see> of the
		/// image to display in the <see cref="InputGroupHeader"/>.
		/// </summary>
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.ImageIndex", "The index of the image in the ImageList.")]
		[DefaultValue(-1)]
		[RefreshProperties(RefreshProperties.Repaint)]
		[Editor("System.Windows.Forms.Design.ImageIndexEditor, System.Design", typeof(System.Drawing.Design.UITypeEditor))]
		[Localizable(true)]
		[RelatedImageList("ImageList")]
		[TypeConverter(typeof(ImageIndexConverter))]
		public int ImageIndex
		{
			get { return this.XInputGroupHeader.ImageIndex; }
			set	{ this.XInputGroupHeader.ImageIndex = value; }
		}

		/// <summary>
		/// Gets or sets the key in the <see cref="InputGroupHeader">ImageList</see> of the
		/// image to display in the <see cref="InputGroupHeader"/>.
		/// </summary>
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.ImageKey", "The image key in the ImageList.")]
		[DefaultValue("")]
		[RefreshProperties(RefreshProperties.Repaint)]
		[Editor("System.Windows.Forms.Design.ImageIndexEditor, System.Design", typeof(System.Drawing.Design.UITypeEditor))]
		[Localizable(true)]
		[RelatedImageList("ImageList")]
		[TypeConverter(typeof(ImageKeyConverter))]
		public string ImageKey
		{
			get { return this.XInputGroupHeader.ImageKey; }
			// Null is normalized to empty, so ImageKey never returns null through this setter and
			// stays consistent with the "" default in Load and Save.
			set	{ this.XInputGroupHeader.ImageKey = (value == null) ? string.Empty : value; }
		}

		/// <summary>
		/// Gets or sets the size of the image that will be displayed on the InputGroupHeader.
		/// </summary>
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.ImageSize", "The size of the image that will be displayed on the InputGroupHeader.")]
		[DefaultValue(typeof(Size), "-1, -1")]
		[Localizable(true)]
		public Size ImageSize
		{
			get { return this.XInputGroupHeader.ImageSize; }
			set { this.XInputGroupHeader.ImageSize = value; }
		}
		/// <summary>
		/// Gets or sets the alignment of the image that will be displayed on the InputGroupHeader.
		/// </summary>
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.ImageAlign", "The alignment of the image that will be displayed on the InputGroupHeader.")]
		[DefaultValue(InputImageAlignment.MiddleCenter)]
		[Localizable(true)]
		public InputImageAlignment ImageAlign
		{
			get { return this.XInputGroupHeader.ImageAlign; }
			set { this.XInputGroupHeader.ImageAlign = value; }
		}
		/// <summary>
		/// Gets or sets how the image will be sized to fit within the header.
		/// </summary>
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.ImageScaling", "Indicates how the image will be sized to fit within the InputGroupHeader.")]
		[DefaultValue(InputImageScaling.Scale)]
		[Localizable(true)]
		public InputImageScaling ImageScaling
		{
			get { return this.XInputGroupHeader.ImageScaling; }
			set { this.XInputGroupHeader.ImageScaling = value; }
		}

		#endregion

		/// <summary>
		/// Gets or sets the background color for the InputGroupHeader.
		/// </summary>
		[LocalizedCategory("Appearance")]
		[LocalizedDescription("InputGroupHeader.BackColor", "The background color for the InputGroupHeader.")]
		public Color BackColor
		{
			get { return this.XInputGroupHeader.BackColor; }
			set { this.XInputGroupHeader.BackColor = value; }
		}

		/// <summary>
		/// Determines whether the <see cref="InputGroupHeader.BackColor">BackColor</see>
		/// property should be persisted.
		/// </summary>
		/// <returns><b>True</b> if the <see cref="InputGroupHeader.BackColor">BackColor</see>
		/// property should be persisted; false otherwise.</returns> 
		/// <remarks>
		/// <para>Used by the Visual Studio development environment and other additional design-time
		/// tools to determine whether the value of the BackColor property
		/// (<see cref="InputGroupHeader.BackColor">BackColor</see>) on an instance
		/// of InputGroupHeader should be persisted.</para>
		/// </remarks>
		protected bool ShouldSerializeBackColor()
		{
			// Color equality compares name state as well as ARGB. A color loaded as "00FFFFFF" has
			// the same ARGB as Transparent but is not equal to it, so it is still persisted.
			return this.BackColor != Color.Transparent;
		}

		/// <summary>
		/// Resets the <see cref="InputGroupHeader.BackColor">BackColor</see>
		/// property to its default value.
		/// </summary>
		protected void ResetBackColor()
		{
			// Transparent is the value ShouldSerializeBackColor treats as default. Both must use
			// the same color for reset and persistence to agree.
			this.BackColor = Color.Transparent;
		}
		#endregion

		#region Behavior
		/// <summary>
		/// Gets or sets a value indicating whether the group can be expanded/collapsed.
		/// </summary>
		[LocalizedCategory("Behavior")]
		[LocalizedDescription("InputGroupHeader.Collapsible", "Indicates whether the group can be expanded/collapsed.")]
		[DefaultValue(false)]
		public bool Collapsible
		{
			get { return this.XInputGroupHeader.Collapsible; }
			set { this.XInputGroupHeader.Collapsible = value; }
		}

		/// <summary>
		/// Gets or sets a value indicating whether the group is in collapsed state.
		/// </summary>
		[LocalizedCategory("Behavior")]
		[LocalizedDescription("InputGroupHeader.Collapsed", "Indicates whether the group is in collapsed state.")]
		[DefaultValue(false)]
		public bool Collapsed
		{
			get { return this.XInputGroupHeader.Collapsed; }
			set { this.XInputGroupHeader.Collapsed = value; }
		}
		#endregion

		#region Hidden

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false), Bindable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override object BoundValue
		{
			get { return base.BoundValue; }
			// The assigned value is discarded, so the bound value never changes through this
			// header.
			set {}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override object DataSource
		{
			get	{ return base.DataSource;}
			// Assignments are discarded, so no data source can be attached to this header.
			set	{}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
		public override string DataField
		{
			get	{ return base.DataField;}
			// Assignments are discarded, so DataField always reports the base value.
			set	{}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override bool DisableOnNoData
		{
			get	{ return base.DisableOnNoData;}
			// Assignments are discarded, so DisableOnNoData always reports the base value.
			set	{}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Localizable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override int ElementWidth
		{
			get	{ return base.ElementWidth;}
			// Assignments are discarded, so the element width always reports the base value.
			set {}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>. The <see cref="InputGroupHeader"/>
		/// Width is determined by the parent <see cref="InputGroup"/>.
		/// </summary>
		[Localizable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override int Width
		{
			// The reported width is always -1, whatever is assigned, because the parent group
			// supplies the real width.
			get	{ return -1;}
			set	{}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Localizable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override InputContentAlignment HorizontalAlign
		{
			get	{ return base.HorizontalAlign;}
			// Assignments are discarded, so HorizontalAlign always reports the base value.
			set	{}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override bool TabStop
		{
			get	{ return base.TabStop;}
			// Assignments are discarded, so TabStop always reports the base value.
			set	{}
		}

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Localizable(false)]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public override BreakType Break
		{
			get	{ return base.Break;}
			// Assignments are discarded, so Break always reports the base value.
			set	{}
		}

		#endregion

		#endregion

		#region public events

		#region Appearance
		/// <summary>
		/// Fires when the BackColor property changes.
		/// </summary>
		[LocalizedCategory("Property Changed")]
		[LocalizedDescription("InputGroupHeader.BackColorChanged", "Fires when the BackColor property changes.")]
		public event EventHandler BackColorChanged;

		/// <summary>
		/// Raises the <see cref="InputGroupHeader.BackColorChanged">BackColorChanged</see>
		/// event.
		/// </summary>
		/// <param name="e">An <see cref="EventArgs"/> that contains the
		/// event data.</param>
		protected virtual void OnBackColorChanged(EventArgs e)
		{
			if (this.BackColorChanged != null)
			{
				this.BackColorChanged(this, e);
			}
		}

		internal void RaiseBackColorChanged()
		{
			// A disposed header raises no BackColorChanged, so handlers never run against a
			// disposed component.
			if (this.IsDisposed == false)
				this.OnBackColorChanged(EventArgs.Empty);
		}
		#endregion

		#region Behavior

		/// <summary>
		/// Fires when the Collapsed property changes.
		/// </summary>
		[LocalizedCategory("Behavior")]
		[LocalizedDescription("InputGroupHeader.CollapsedChanged", "Fires when the Collapsed property changes.")]
		public event EventHandler CollapsedChanged;

		/// <summary>
		/// Raises the <see cref="InputGroupHeader.CollapsedChanged">CollapsedChanged</see>
		/// event.
		/// </summary>
		/// <param name="e">An <see cref="EventArgs"/> that contains the
		/// event data.</param>
		protected virtual void OnCollapsedChanged(EventArgs e)
		{
			if (this.CollapsedChanged != null)
			{
				this.CollapsedChanged(this, e);
			}
		}

		internal void RaiseCollapsedChanged()
		{
			// A disposed header raises no CollapsedChanged, so handlers never run against a
			// disposed component.
			if (this.IsDisposed == false)
				this.OnCollapsedChanged(EventArgs.Empty);
		}
		
		#endregion

		#region Hidden

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public event CancelEventHandler Validating;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public event EventHandler Validated;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public event KeyEventHandler KeyDown;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public event KeyPressEventHandler KeyPress;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public event KeyEventHandler KeyUp;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public event EventHandler GotFocus;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public event EventHandler LostFocus;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public event EventHandler BoundValueChanged;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Browsable(false)]
		public event EventHandler ChangeCommitted;

		/// <summary>
		/// Not applicable for <see cref="InputGroupHeader"/>.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		public event EventHandler ChangeCanceled;
		#endregion

		#endregion

		protected override int DefaultElementHeight
		{
			// The header height is fixed at 22 and does not vary with content.
			get { return 22; }
		}

		protected override InputContentAlignment NotSetVerticalAlign
		{
			// When no vertical alignment has been set, the header content sits at the near edge.
			get { return InputContentAlignment.Near;}
		}

		internal override bool ShouldAttachBindingEvents
		{
			get
			{
				// The header never hooks binding events, which matches the discarded DataSource
				// and DataField setters.
				return false;
			}
		}

		internal override bool HorizontallySizable
		{
			get
			{
				// The header cannot be resized horizontally, which agrees with Width ignoring
				// assignments.
				return false;
			}
		}

	}
	#endregion
}
