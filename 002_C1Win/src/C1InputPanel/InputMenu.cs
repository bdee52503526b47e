using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.Windows.Forms;
using Drawing = System.Drawing;
using System.Collections.Generic;
using System.Reflection;
using System.Text;
using System.Xml;
using C1.Framework;
using C1.Util.Localization;

namespace C1.Win.C1InputPanel
{
	#region InputMenu
	/// <summary>
	/// Represents a menu button that displays another menu.
	/// </summary>
	[
	DefaultEvent("DropDown")
	]
	public class InputMenu : InputDropDown, IInputPanelItem
	{
		#region Ctors

		/// <summary>
		/// Initializes a new instance of the <see cref="InputMenu"/> class.
		/// </summary>
        public InputMenu()
		{
		}

		#endregion

		#region Methods

        internal override void CreateElement()
        {
            this.XInputElement = new InputMenuElement(this);
        }

		internal override void CreateCollection()
		{
			this._components = new InputComponentCollection(this);
		}

		internal override void ClearCollection()
		{
			this._components.Clear(true);
		}

        /// <summary>
        /// Clears the items under a designer so the change can be undone and gets serialized.
        /// Children are cleared first, each with its own change notifications, so nested items are
        /// reported before this menu's own Items property changes.
        /// </summary>
        internal override void ClearCollectionOnDesignSurface(IComponentChangeService changeService)
        {
            // clear children ahead of time
            foreach (InputComponent c in this._components)
            {
                c.ClearCollectionOnDesignSurface(changeService);
            }

            // let designer know that Items have changed
            PropertyDescriptor pd = TypeDescriptor.GetProperties(this)["Items"];
            // OnComponentChanging must come before the clear and OnComponentChanged after it.
            // Otherwise the designer records no undo state and does not mark the document as
            // changed.
            changeService.OnComponentChanging(this, pd);
            this._components.Clear(true);
            changeService.OnComponentChanged(this, pd, null, null);
        }

		/// <summary>
		/// Sets the defaults for a menu newly added through the editor: the default image and the
		/// caption "Menu".
		/// </summary>
		internal override void InitializeNewItem(InputComponentCollection collection)
		{
			this.Image = InputUtil.GetDefaultImage();
			this.Text = "Menu";
		}

		internal override InputComponentCollection GetComponents()
		{
			return _components;
		}

        internal override C1.Framework.IElementCollection GetElements()
		{
            return this.XInputMenu.XComponents.GetElements();
		}

		/// <summary>
		/// These are the child types that the collection editor can create. Load accepts any
		/// element that CreateComponent understands.
		/// </summary>
		internal override Type[] GetEditorNewTypes()
		{
			return new Type[] {
                typeof(InputGroupHeader),
				typeof(InputButton), 
				typeof(InputMenu), 
				typeof(InputSeparator), 
				typeof(InputSplitButton) };
		}

		internal override int GetDefaultNewTypeIndex()
		{
			// This index points into the array from GetEditorNewTypes, where 1 is InputButton.
			// Reordering that array changes the default type in the editor.
			return 1; // typeof(InputButton)
		}

		internal override string GetEditorCaption()
		{
            return Localizer.GetString("InputMenu Item Collection Editor");
		}

		/// <summary>
		/// Rebuilds the menu from one XML node: existing children are dropped first, so a repeated
		/// Load replaces the items instead of adding to them. Any attribute that is absent falls
		/// back to the same default that WriteMenuBody leaves out, so a saved and reloaded menu
		/// comes back the same.
		/// </summary>
		internal override void Load(System.Xml.XmlNode node)
		{
			// clear existing items
			this._components.Clear(true);

			// load base properties
            this.LoadCommon(node, ElementKind.VisibleItem);

			// load menu properties
            this.AutoEllipsis = InputUtil.Read(node, "autoEllipsis", true);

			TypeConverter sizeConverter = TypeDescriptor.GetConverter(typeof(Size));

            string size = InputUtil.Read(node, "imageSize", "-1, -1");
			// The size is parsed with the invariant culture to match how WriteMenuBody writes it,
			// so a file saved under one regional setting still loads under another. "-1, -1" is
			// the default image size.
			this.ImageSize = (Size)sizeConverter.ConvertFromString(null, System.Globalization.CultureInfo.InvariantCulture, size);

            string align = InputUtil.Read(node, "imageAlign", string.Empty);
            if (align.Length > 0)
            {
                // Enum.Parse is case-sensitive here and throws on an unknown name, so a bad
                // imageAlign value makes the whole Load fail.
                this.ImageAlign = (InputImageAlignment)Enum.Parse(typeof(InputImageAlignment), align);
            }
            else
            {
                // An absent attribute means MiddleCenter, because WriteMenuBody leaves the
                // attribute out for that value.
                this.ImageAlign = InputImageAlignment.MiddleCenter;
            }

            string scale = InputUtil.Read(node, "imageScaling", string.Empty);
            if (scale.Length > 0)
            {
                this.ImageScaling = (InputImageScaling)Enum.Parse(typeof(InputImageScaling), scale);
            }
            else
            {
                // An absent attribute means Scale, matching the value that WriteMenuBody leaves
                // out.
                this.ImageScaling = InputImageScaling.Scale;
            }

			this.ImageIndex = InputUtil.Read(node, "imageIndex", -1);
			this.ImageKey = InputUtil.Read(node, "imageKey", string.Empty);
            this.Image = InputUtil.ReadImage(node, "image");

			// add child controls
            foreach (XmlNode n in node.ChildNodes)
            {
                if (n.NodeType == XmlNodeType.Element)
                {
                    // Each element child is created and added to the collection before its own
                    // Load runs, so nested menus load depth first with their parent already set.
                    // Text, comment and whitespace nodes are skipped.
                    InputComponent child = InputComponent.CreateComponent(n);
                    this._components.Add(child);
                    child.Load(n);
                }
            }
		}
		
		internal override void Save(System.Xml.XmlWriter writer)
		{
			writer.WriteStartElement("menu");
			this.WriteMenuBody(writer);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes attributes and children into an element the caller has already opened. All
		/// attributes must be written before any child, because XmlWriter cannot add attributes
		/// once child content has started.
		/// </summary>
		internal void WriteMenuBody(System.Xml.XmlWriter writer)
		{
			// save base properties
			this.SaveCommon(writer, ElementKind.VisibleItem);
			
			// save menu properties
            InputUtil.Write(writer, "autoEllipsis", this.AutoEllipsis, true);
			
			TypeConverter sizeConverter = TypeDescriptor.GetConverter(typeof(Size));
			// With the invariant culture the default size comes out as "-1, -1", which equals the
			// default passed to Write, so the imageSize attribute is left out for the default
			// size.
			string size = sizeConverter.ConvertToString(null, System.Globalization.CultureInfo.InvariantCulture, this.ImageSize);
            InputUtil.Write(writer, "imageSize", size, "-1, -1");

			if (this.ImageAlign != InputImageAlignment.MiddleCenter)
			{
                writer.WriteAttributeString("imageAlign", this.ImageAlign.ToString());
			}

            if (this.ImageScaling != InputImageScaling.Scale)
            {
                writer.WriteAttributeString("imageScaling", this.ImageScaling.ToString());
            }

            InputUtil.Write(writer, "imageIndex", this.ImageIndex, -1);
            InputUtil.Write(writer, "imageKey", this.ImageKey, string.Empty);
            InputUtil.WriteImage(writer, "image", this.Image);

			// save children
			foreach (InputComponent child in this._components)
			{
				// Children are written in collection order, and Load adds them back in document
				// order, so the item order survives a round trip.
				child.Save(writer);
			}
		}

		#endregion

		#region Properties

		/// <summary>
		/// Gets a reference to the items (<see cref="InputComponent"/>) associated with this <see cref="InputMenu"/>.
		/// </summary>
		[
		LocalizedDescription("InputMenu.Items", "Collection of items in this InputMenu."),
		LocalizedCategory("Behavior"),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public InputComponentCollection Items
		{
			get
			{
				return this._components;
			}
		}

		/// <summary>
		/// The designer serializes Items only when there is at least one child.
		/// </summary>
		protected bool ShouldSerializeItems()
		{
			return (this._components.Count > 0);
		}
		
        /// <summary>
        /// Gets or sets the displayed text for the <see cref="InputMenu"/>.
        /// </summary>
        [Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design", typeof(System.Drawing.Design.UITypeEditor))]
        public override string Text
        {
            get
            {
                return this.XInputMenu.Text;
            }
            set
            {
                // A null value is stored as an empty string, so the getter never returns null from
                // here. TextChanged is raised only when the text actually changes.
                if (value == null)
                {
                    value = string.Empty;
                }

                if (this.Text != value)
                {
                    this.XInputMenu.Text = value;
                    this.RaiseTextChanged();
                }
            }
        }

		/// <summary>
		/// Gets or sets a value indicating whether to automatically handle text that extends beyond
		/// the width of the interface.
		/// </summary>
		[
		DefaultValue(true),
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMenu.AutoEllipsis", "Enables the automatic handling of text that extends beyond the width of the component."),
		]
		public bool AutoEllipsis
		{
			get
			{
				return this.XInputMenu.AutoEllipsis;
			}
			set
			{
				// The panel is redrawn only on a real change, and only when the menu belongs to a
				// panel.
				if (this.AutoEllipsis != value)
				{
					this.XInputMenu.AutoEllipsis = value;
                    C1InputPanel ip = this.InputPanel;
                    if (ip != null)
                    {
                        ip.Invalidate();
                    }
				}
			}
		}

        /// <summary>
        /// Gets or sets the image that is displayed on the <see cref="InputMenu"/>.
        /// </summary>
        [Localizable(true), Bindable(true)]
        [DefaultValue(null)]
        [LocalizedCategory("Appearance")]
        [LocalizedDescription("InputMenu.Image", "The image associated with the menu.")]
        public Image Image
        {
            get
            {
                return this.XInputMenu.Image;
            }
            set
            {
                this.XInputMenu.SetImage(value);
            }
        }

        /// <summary>
        /// Gets the <see cref="ImageList"/> this <see cref="InputMenu"/> is bound to.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never), Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ImageList ImageList
        {
            get
            {
                // The menu has no image list of its own; it uses the list of its panel, so this
                // returns null until the menu is on a panel.
                return this.InputPanel != null ? this.InputPanel.ImageList : null;
            }
        }

        /// <summary>
        /// Gets or sets the index of the image that is displayed on the <see cref="InputMenu"/>.
        /// </summary>
        [
        Localizable(true), 
        DefaultValue(-1),
        TypeConverter(typeof(ImageIndexConverter)),
        RefreshProperties(RefreshProperties.Repaint),
        RelatedImageList("ImageList"),
        Editor("System.Windows.Forms.Design.ImageIndexEditor, System.Design", typeof(UITypeEditor)),
        LocalizedCategory("Appearance"),
        LocalizedDescription("InputMenu.ImageIndex", "The index of the image in the ImageList.")
        ]
        public int ImageIndex
        {
            get
            {
                return this.XInputMenu.ImageIndex;
            }
            set
            {
                this.XInputMenu.SetImageIndex(value);
            }
        }

        /// <summary>
        /// Gets or sets the key accessor for the image in the <see cref="ImageIndex"/> assigned to this <see cref="InputMenu"/>.
        /// </summary>
        [
        Localizable(true), 
        DefaultValue(""),
        TypeConverter(typeof(ImageKeyConverter)),
        RefreshProperties(RefreshProperties.Repaint),
        RelatedImageList("ImageList"),
        Editor("System.Windows.Forms.Design.ImageIndexEditor, System.Design", typeof(UITypeEditor)),
        LocalizedCategory("Appearance"),
        LocalizedDescription("InputMenu.ImageKey", "The image key in the ImageList.")
        ]
        public string ImageKey
        {
            get
            {
                return this.XInputMenu.ImageKey;
            }
            set
            {
                // A null key is stored as an empty string, the default that Save leaves out.
                this.XInputMenu.SetImageKey(value != null ? value : string.Empty);
            }
        }

        /// <summary>
        /// Gets or sets the size for the image that is displayed on the <see cref="InputMenu"/>.
        /// </summary>
        [
        Localizable(true), 
        DefaultValue(typeof(Size), "-1, -1"),
        LocalizedCategory("Appearance"),
        LocalizedDescription("InputMenu.ImageSize", "The size of the image that will be displayed on the menu button.")
        ]
        public Size ImageSize
        {
            get
            {
                return this.XInputMenu.ImageSize;
            }
            set
            {
                this.XInputMenu.SetImageSize(value);
            }
        }

        /// <summary>
        /// Gets or sets the location of the image that will be displayed on the <see cref="InputMenu"/>.
        /// </summary>
        [
        Localizable(true), 
        DefaultValue(InputImageAlignment.MiddleCenter),
        LocalizedCategory("Appearance"),
        LocalizedDescription("InputMenu.ImageAlign", "The alignment of the image that will be displayed on the menu button.")
        ]
        public InputImageAlignment ImageAlign
        {
            get
            {
                return this.XInputMenu.ImageAlign;
            }
            set
            {
                this.XInputMenu.SetImageAlign(value);
            }
        }

        /// <summary>
        /// Gets or sets a value that indicates the scaling behavior of the image that is displayed on the <see cref="InputMenu"/>.
        /// </summary>
        [
        Localizable(true), 
        DefaultValue(InputImageScaling.Scale),
        LocalizedCategory("Appearance"),
        LocalizedDescription("InputMenu.ImageScaling", "Specifies how the image will be sized to fit within the menu button.")
        ]
        public InputImageScaling ImageScaling
        {
            get
            {
                return this.XInputMenu.ImageScaling;
            }
            set
            {
                this.XInputMenu.SetImageScaling(value);
            }
        }

		/// <summary>
		/// Gets/Sets context object associated with active value for data binding.
		/// </summary>
        [Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Bindable(false)]
		public override object BoundValue
		{
			// Binding is not supported on a menu, so assignments to this property are ignored.
			set
			{
			}
		}

		/// <summary>
		/// Gets/Sets context object associated with active value for data binding.
		/// </summary>
		[
		Browsable(false), 
		EditorBrowsable(EditorBrowsableState.Never)
		]
		public override object DataSource
		{
			// Ignored, because a menu does not bind to data.
			set
			{
			}
		}

		/// <summary>
		/// Gets/Sets the name of the data field or the data column to bind to.
		/// </summary>
		[
		Browsable(false), 
		EditorBrowsable(EditorBrowsableState.Never)
		]
		public override string DataField
		{
			// Ignored, because a menu does not bind to data.
			set
			{
			}
		}

        /// <summary>
        /// Gets or sets a value that indicates whether the <see cref="InputMenu"/> should automatically disable when no data is present.
        /// </summary>
        [Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override bool DisableOnNoData
        {
            // Ignored; a menu has no data value to disable on.
            set
            {
            }
        }

		/// <summary>
		/// The binding events below store handlers only. Nothing in this class raises them, and
		/// ShouldAttachBindingEvents is false.
		/// </summary>
		private EventHandler _taggedProp;

		/// <summary>
		/// Occurs when the bound value changes.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never), 
		Browsable(false)
		]
		public event EventHandler BoundValueChanged
		{
			add { this._taggedProp = (EventHandler)Delegate.Combine(this._taggedProp, value); }
			remove { this._taggedProp = (EventHandler)Delegate.Remove(this._taggedProp, value); }
		}

		private EventHandler _changeCommitted;

		/// <summary>
		/// Occurs when data binding is in effect for this control, and the current control value has changed in a way that should cause the associated data-bound value to be changed. 
		/// Use <see cref="BoundValue"/> to retrieve the proposed data-bound value.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never), 
		Browsable(false)
		]
		public event EventHandler ChangeCommitted
		{
			add { this._changeCommitted = (EventHandler)Delegate.Combine(this._changeCommitted, value); }
			remove { this._changeCommitted = (EventHandler)Delegate.Remove(this._changeCommitted, value); }
		}

		private EventHandler _changeCanceled;

		/// <summary>
		/// Occurs when data binding is in effect for this control, and the intrinsic control value has changed in a way that should cause any associated data-bound value to be recalculated. 
		/// Use <see cref="BoundValue"/> to retrieve the proposed data-bound value.
		/// </summary>
		[
		EditorBrowsable(EditorBrowsableState.Never), 
		Browsable(false)
		]
		public event EventHandler ChangeCanceled
		{
			add { this._changeCanceled = (EventHandler)Delegate.Combine(this._changeCanceled, value); }
			remove { this._changeCanceled = (EventHandler)Delegate.Remove(this._changeCanceled, value); }
		}

		/// <summary>
		/// Gets a value indicating whether to attach event handlers for data binding events.
		/// </summary>
		internal override bool ShouldAttachBindingEvents
		{
			get
			{
				// Binding event handlers are never attached for a menu.
				return false;
			}
		}

		#endregion

        #region Accessors

        internal InputMenuElement XInputMenu
        {
            // The cast holds because CreateElement always sets XInputElement to an
            // InputMenuElement.
            get { return (InputMenuElement)this.XInputElement; }
        }

        #endregion
	}
	#endregion
}
