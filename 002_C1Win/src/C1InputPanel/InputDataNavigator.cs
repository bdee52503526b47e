/*
 * Implements a data-navigator item for the input panel: a row of move, add, delete, apply, cancel,
 * save and reload buttons next to a position text box, all drawn and handled by a NavigatorElement
 * that most properties simply forward to. Binding works by pairing a data source and member,
 * looking them up in the panel's BindingContext and keeping the resulting CurrencyManager in _cm,
 * whose PositionChanged and ListChanged events drive refreshes of the element's position text and
 * count. A button press goes through ProcessButtonClick, which validates the top-level container,
 * then OnButtonClick, which raises BeforeButtonClick, runs the built-in action unless handled, and
 * raises ButtonClick. Load and Save convert the settings to and from XML attributes, leaving out
 * values equal to their defaults and restoring those same defaults when an attribute is missing.
 */
namespace C1.Win.C1InputPanel
{
	using System;
	using System.Drawing;
	using System.Drawing.Design;
	using System.ComponentModel;
	using C1.Util.Localization;
	using System.Drawing.Imaging;
	using System.Windows.Forms;
	using System.Xml;
	using System.ComponentModel.Design;

	/// <summary>
	/// Makes ButtonClick the event the WinForms designer wires up when the item is double-clicked.
	/// </summary>
	[DefaultEvent("ButtonClick")]
	public class InputDataNavigator : InputComponent
	{
		/// <summary>
		/// Format for the record-count label; the CountLabelFormat setter requires it to contain
		/// "{0}", and CreateElement seeds it with the localized default.
		/// </summary>
		private string _countLabelFormat;
		/// <summary>
		/// Currency manager this navigator is attached to, or null when there is no data source, no
		/// panel, the panel is in design mode or still initializing; PositionChanged and
		/// ListChanged handlers are hooked only while a manager is stored here.
		/// </summary>
		private CurrencyManager _cm;

		#region Ctor

		public InputDataNavigator()
		{
		}

		#endregion Ctor

		#region Internal

		/// <summary>
		/// Writes the field directly instead of going through CountLabelFormat, whose setter calls
		/// XInputDataNavigator.UpdateCount and so needs XInputElement to exist already.
		/// PositionWidth is set last for the same reason: it forwards to the element created on the
		/// line before.
		/// </summary>
		internal override void CreateElement()
		{
			_countLabelFormat = DefaultCountLabelFormat;
			XInputElement = new NavigatorElement(this);
			PositionWidth = 50;
		}

		/// <summary>
		/// Gives a newly added item its default look: one image per button taken out of a single
		/// resource image (indexes 0 to 9, with 10 passed as the count) plus a localized tooltip
		/// for each, and the 500/150 ms repeat timings that Load and Save also treat as defaults.
		/// </summary>
		internal override void InitializeNewItem(InputComponentCollection collection)
		{
			Image buttonsImage = InputUtil.GetImageFromResource("NavigatorImages.png");

			MoveFirstImage = InputUtil.ExtractImageV(buttonsImage, 0, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MoveFirst, Localizer.GetString("Move First"));

			MovePreviousImage = InputUtil.ExtractImageV(buttonsImage, 1, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MovePrevious, Localizer.GetString("Move Previous"));

			MoveNextImage = InputUtil.ExtractImageV(buttonsImage, 2, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MoveNext, Localizer.GetString("Move Next"));

			MoveLastImage = InputUtil.ExtractImageV(buttonsImage, 3, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MoveLast, Localizer.GetString("Move Last"));

			AddNewImage = InputUtil.ExtractImageV(buttonsImage, 4, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.AddNew, Localizer.GetString("Add New"));

			DeleteImage = InputUtil.ExtractImageV(buttonsImage, 5, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Delete, Localizer.GetString("Delete"));

			ApplyImage = InputUtil.ExtractImageV(buttonsImage, 6, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Apply, Localizer.GetString("Apply Changes"));

			CancelImage = InputUtil.ExtractImageV(buttonsImage, 7, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Cancel, Localizer.GetString("Cancel Changes"));

			SaveImage = InputUtil.ExtractImageV(buttonsImage, 8, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Save, Localizer.GetString("Save Data"));

			ReloadImage = InputUtil.ExtractImageV(buttonsImage, 9, 10);
			XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Reload, Localizer.GetString("Reload Data"));

			this.MoveButtonPressDelay = 500;
			this.MoveButtonPressInterval = 150;
		}

		/// <summary>
		/// The lookup in AttachBindingProperties goes through the panel's BindingContext, so a new
		/// context can yield a different currency manager and must be re-resolved here.
		/// </summary>
		internal override void OnBindingContextChanged()
		{
			base.OnBindingContextChanged();
			this.AttachBindingProperties();
		}

		/// <summary>
		/// Follows a data source change only when this navigator was bound to the previous source;
		/// a navigator bound to some other object keeps its binding. For example, if it was bound
		/// to A with member "Orders" and A is replaced by B, it rebinds to B with "Orders".
		/// </summary>
		internal override void UpdateDataSource(object dataSource, object prevDataSource)
		{
			if (base.dataSource == prevDataSource)
			{
				SetDataBinding(dataSource, base.dataMember);
			}
			base.UpdateDataSource(dataSource, prevDataSource);
		}

		/// <summary>
		/// Resolves the currency manager for the current source and member, moves the event
		/// handlers from the old manager to the new one, and refreshes the element. The
		/// BindingContext indexer can return a PropertyManager for a non-list source; the "as" cast
		/// turns that into null, so the navigator then behaves as unbound.
		/// </summary>
		private void AttachBindingProperties()
		{
			C1InputPanel inputPanel = InputPanel;
			CurrencyManager cm = null;
			if (base.dataSource != null && (inputPanel != null) && !inputPanel.InDesignMode && !inputPanel.Initializing)
			{
				BindingContext bc = inputPanel.BindingContext;
				if (bc != null)
				{
					cm = bc[base.dataSource, base.dataMember] as CurrencyManager;
				}
			}

			// Reference comparison: when the same manager comes back, nothing is unhooked,
			// rehooked or repainted, so repeated calls never subscribe the handlers twice.
			if (cm != _cm)
			{
				// Unhook the old manager first, or it would keep calling into this navigator after
				// the switch.
				if (_cm != null)
				{
					_cm.PositionChanged -= new EventHandler(cm_PositionChanged);
					_cm.ListChanged -= new ListChangedEventHandler(cm_ListChanged);
				}
				_cm = cm;
				if (cm != null)
				{
					_cm.PositionChanged += new EventHandler(cm_PositionChanged);
					_cm.ListChanged += new ListChangedEventHandler(cm_ListChanged);
				}

				// Even when the new manager is null the element is refreshed, so the buttons and
				// text reflect that there is no data.
				XInputDataNavigator.OnDataChanged();
				XInputDataNavigator.UpdatePositionText();
				XInputDataNavigator.UpdateCount();
			}
		}

		/// <summary>
		/// A move changes only the current row, so the count is left alone; the public
		/// PositionChanged event is raised after the element has already shown the new position.
		/// </summary>
		private void cm_PositionChanged(object sender, EventArgs e)
		{
			XInputDataNavigator.OnDataChanged();
			XInputDataNavigator.UpdatePositionText();
			this.RaisePositionChanged();
		}

		/// <summary>
		/// Position text is rebuilt only on Reset, when the whole list has been replaced; every
		/// change still refreshes the button states and the count, since adds and deletes alter the
		/// number of rows.
		/// </summary>
		private void cm_ListChanged(object sender, ListChangedEventArgs e)
		{
			if (e.ListChangedType == ListChangedType.Reset)
			{
				XInputDataNavigator.UpdatePositionText();
			}
			XInputDataNavigator.OnDataChanged();
			XInputDataNavigator.UpdateCount();
		}

		/// <summary>
		/// Reads the settings back from the attributes written by Save; every attribute that is
		/// missing or empty falls back to the same default that Save leaves out, so a save followed
		/// by a load gives back the same state.
		/// </summary>
		internal override void Load(XmlNode node)
		{
			base.Load(node, ElementKind.Static | ElementKind.Data);

			TypeConverter _conv;

			string strNavItems = InputUtil.Read(node, "navigatorItems", string.Empty);

			if (strNavItems.Length > 0)
			{
				// Parsed with the invariant culture to match the invariant string Save writes; no
				// attribute means all items are shown.
				_conv = TypeDescriptor.GetConverter(typeof(InputNavigatorItems));
				NavigatorItems = (InputNavigatorItems)_conv.ConvertFromString(null, System.Globalization.CultureInfo.InvariantCulture, strNavItems);
			}
			else
			{
				NavigatorItems = InputNavigatorItems.All;
			}

			ShowSaveButton = InputUtil.Read(node, "showSaveButton", false);
			ShowReloadButton = InputUtil.Read(node, "showReloadButton", false);

			_conv = TypeDescriptor.GetConverter(typeof(Size));
			// "-1, -1" is the default here, in Save and in the ImageSize DefaultValue attribute,
			// so the three must stay in step.
			string strImageSize = InputUtil.Read(node, "imageSize", "-1, -1");
			ImageSize = (Size)_conv.ConvertFromString(null, System.Globalization.CultureInfo.InvariantCulture, strImageSize);

			string strAlign = InputUtil.Read(node, "imageAlign", string.Empty);
			if (strAlign.Length > 0)
			{
				// Enum.Parse expects the enum member name exactly as written by ToString in Save;
				// an unknown name throws.
				ImageAlign = (InputImageAlignment)Enum.Parse(typeof(InputImageAlignment), strAlign);
			}
			else
			{
				ImageAlign = InputImageAlignment.MiddleCenter;
			}

			string strScaling = InputUtil.Read(node, "imageScaling", string.Empty);
			if (strScaling.Length > 0)
			{
				ImageScaling = (InputImageScaling)Enum.Parse(typeof(InputImageScaling), strScaling);
			}
			else
			{
				ImageScaling = InputImageScaling.Scale;
			}

			PositionWidth = InputUtil.Read(node, "positionWidth", 50);
			string strTextAlign = InputUtil.Read(node, "textAlign", string.Empty);
			if (strTextAlign.Length > 0)
			{
				TextAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), strTextAlign);
			}
			else
			{
				TextAlign = HorizontalAlignment.Left;
			}

			// An empty value cannot go through CountLabelFormat, whose setter throws when "{0}" is
			// missing, so the localized default is restored instead.
			string strCountLabelFormat = InputUtil.Read(node, "countLabelFormat", string.Empty);
			if (strCountLabelFormat.Length > 0)
			{
				CountLabelFormat = strCountLabelFormat;
			}
			else
			{
				this.ResetCountLabelFormat();
			}

			// The WrongPositionErrorText setter ignores text without "{0}", so an empty attribute
			// is turned into an explicit reset to the standard message.
			string strWrongPositionErrorText = InputUtil.Read(node, "wrongPositionErrorText", string.Empty);
			if (strWrongPositionErrorText.Length > 0)
			{
				WrongPositionErrorText = strWrongPositionErrorText;
			}
			else
			{
				this.ResetWrongPositionErrorText();
			}

			MoveButtonPressDelay = InputUtil.Read(node, "moveButtonPressDelay", 500);
			MoveButtonPressInterval = InputUtil.Read(node, "moveButtonPressInterval", 150);

			// Tooltips default to the empty string, the same value Save treats as default and
			// leaves out.
			MoveFirstToolTip = InputUtil.Read(node, "moveFirstToolTip", string.Empty);
			MovePreviousToolTip = InputUtil.Read(node, "movePreviousToolTip", string.Empty);
			MoveNextToolTip = InputUtil.Read(node, "moveNextToolTip", string.Empty);
			MoveLastToolTip = InputUtil.Read(node, "moveLastToolTip", string.Empty);
			AddNewToolTip = InputUtil.Read(node, "addNewToolTip", string.Empty);
			DeleteToolTip = InputUtil.Read(node, "deleteToolTip", string.Empty);
			ApplyToolTip = InputUtil.Read(node, "applyToolTip", string.Empty);
			CancelToolTip = InputUtil.Read(node, "cancelToolTip", string.Empty);
			SaveToolTip = InputUtil.Read(node, "saveToolTip", string.Empty);
			ReloadToolTip = InputUtil.Read(node, "reloadToolTip", string.Empty);

			MoveFirstImage = InputUtil.ReadImage(node, "moveFirstImage");
			MovePreviousImage = InputUtil.ReadImage(node, "movePreviousImage");
			MoveNextImage = InputUtil.ReadImage(node, "moveNextImage");
			MoveLastImage = InputUtil.ReadImage(node, "moveLastImage");
			AddNewImage = InputUtil.ReadImage(node, "addNewImage");
			DeleteImage = InputUtil.ReadImage(node, "deleteImage");
			ApplyImage = InputUtil.ReadImage(node, "applyImage");
			CancelImage = InputUtil.ReadImage(node, "cancelImage");
			SaveImage = InputUtil.ReadImage(node, "saveImage");
			ReloadImage = InputUtil.ReadImage(node, "reloadImage");
		}

		/// <summary>
		/// Writes one dataNavigator element: the base attributes first, then only the settings that
		/// differ from their defaults, in the same order Load reads them, and then the images; the
		/// element is closed at the end.
		/// </summary>
		internal override void Save(XmlWriter writer)
		{
			writer.WriteStartElement("dataNavigator");

			base.Save(writer, ElementKind.Static | ElementKind.Data);

			TypeConverter _conv;

			// All is never written, matching Load, which maps a missing attribute to All.
			if (NavigatorItems != InputNavigatorItems.All)
			{
				_conv = TypeDescriptor.GetConverter(typeof(InputNavigatorItems));
				writer.WriteAttributeString("navigatorItems", _conv.ConvertToString(null, System.Globalization.CultureInfo.InvariantCulture, NavigatorItems));
			}

			InputUtil.Write(writer, "showSaveButton", ShowSaveButton, false);
			InputUtil.Write(writer, "showReloadButton", ShowReloadButton, false);

			_conv = TypeDescriptor.GetConverter(typeof(Size));
			string strImageSize = _conv.ConvertToString(null, System.Globalization.CultureInfo.InvariantCulture, ImageSize);
			InputUtil.Write(writer, "imageSize", strImageSize, "-1, -1");

			if (ImageAlign != InputImageAlignment.MiddleCenter)
			{
				writer.WriteAttributeString("imageAlign", ImageAlign.ToString());
			}

			if (ImageScaling != InputImageScaling.Scale)
			{
				writer.WriteAttributeString("imageScaling", ImageScaling.ToString());
			}

			InputUtil.Write(writer, "positionWidth", PositionWidth, 50);

			if (TextAlign != HorizontalAlignment.Left)
			{
				writer.WriteAttributeString("textAlign", TextAlign.ToString());
			}

			// Uses the same test as the designer, so a count format equal to the current localized
			// default is left out and comes back through ResetCountLabelFormat on load.
			if (ShouldSerializeCountLabelFormat())
			{
				writer.WriteAttributeString("countLabelFormat", CountLabelFormat);
			}

			if (ShouldSerializeWrongPositionErrorText())
			{
				writer.WriteAttributeString("wrongPositionErrorText", WrongPositionErrorText);
			}

			InputUtil.Write(writer, "moveButtonPressDelay", MoveButtonPressDelay, 500);
			InputUtil.Write(writer, "moveButtonPressInterval", MoveButtonPressInterval, 150);

			InputUtil.Write(writer, "moveFirstToolTip", MoveFirstToolTip, string.Empty);
			InputUtil.Write(writer, "movePreviousToolTip", MovePreviousToolTip, string.Empty);
			InputUtil.Write(writer, "moveNextToolTip", MoveNextToolTip, string.Empty);
			InputUtil.Write(writer, "moveLastToolTip", MoveLastToolTip, string.Empty);
			InputUtil.Write(writer, "addNewToolTip", AddNewToolTip, string.Empty);
			InputUtil.Write(writer, "deleteToolTip", DeleteToolTip, string.Empty);
			InputUtil.Write(writer, "applyToolTip", ApplyToolTip, string.Empty);
			InputUtil.Write(writer, "cancelToolTip", CancelToolTip, string.Empty);
			InputUtil.Write(writer, "saveToolTip", SaveToolTip, string.Empty);
			InputUtil.Write(writer, "reloadToolTip", ReloadToolTip, string.Empty);

			InputUtil.WriteImage(writer, "moveFirstImage", MoveFirstImage);
			InputUtil.WriteImage(writer, "movePreviousImage", MovePreviousImage);
			InputUtil.WriteImage(writer, "moveNextImage", MoveNextImage);
			InputUtil.WriteImage(writer, "moveLastImage", MoveLastImage);
			InputUtil.WriteImage(writer, "addNewImage", AddNewImage);
			InputUtil.WriteImage(writer, "deleteImage", DeleteImage);
			InputUtil.WriteImage(writer, "applyImage", ApplyImage);
			InputUtil.WriteImage(writer, "cancelImage", CancelImage);
			InputUtil.WriteImage(writer, "saveImage", SaveImage);
			InputUtil.WriteImage(writer, "reloadImage", ReloadImage);

			writer.WriteEndElement();
		}

		#endregion Internal

		#region Public Properties

		/// <summary>
		/// The enabled state lives in the element; the element is repainted only when the value
		/// actually changes.
		/// </summary>
		public override bool Enabled
		{
			get
			{
				return XInputDataNavigator.GetIsEnabled();
			}
			set
			{
				var inputDataNavigator = XInputDataNavigator;
				if (inputDataNavigator.GetIsEnabled() != value)
				{
					inputDataNavigator.SetIsEnabled(value);
					inputDataNavigator.InvalidatePaint();
				}
			}
		}

		/// <summary>
		/// Replacing a non-null source clears the member before rebinding. When the old source was
		/// null, a member assigned earlier is kept, so DataMember = "Orders" followed by DataSource
		/// = ds binds to ds with "Orders".
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible), 
		  LocalizedDescription("InputDataNavigator.DataSource", "The data source object for this InputDataNavigator.")]
		public override object DataSource
		{
			get
			{
				return base.dataSource;
			}
			set
			{
				if (base.dataSource != value)
				{
					if (base.dataSource != null)
					{
						base.dataMember = string.Empty;
					}
					this.SetDataBinding(value, base.dataMember);
				}
			}
		} 

		/// <summary>
		/// A null value is stored as empty. With a source present the change rebinds at once;
		/// without one the member is only stored until a source arrives.
		/// </summary>
		[LocalizedDescription("InputDataNavigator.DataMember", "The specific list in a DataSource object that the InputDataNavigator navigates."), LocalizedCategory("Data"), DefaultValue(""), Editor("System.Windows.Forms.Design.DataMemberListEditor, System.Design", typeof(UITypeEditor))]
		public string DataMember
		{
			get
			{
				return base.dataMember;
			}
			set
			{
				if (value == null)
				{
					value = string.Empty;
				}
				if (base.dataMember != value)
				{
					if (base.dataSource != null)
					{
						this.SetDataBinding(base.dataSource, value);
					}
					else
					{
						base.dataMember = value;
					}
				}
			}
		} 
        
		/// <summary>
		/// Returns -1 while unbound, and a value set while unbound is dropped. With a manager, the
		/// new position goes to the manager, whose PositionChanged then reaches cm_PositionChanged.
		/// </summary>
		[Browsable(false), Bindable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int Position
		{
			get
			{
				if (_cm == null)
				{
					return -1;
				}
				return _cm.Position;
			}
			set
			{
				if (_cm != null)
				{
					_cm.Position = value;
				}
			}
		}

		/// <summary>
		/// Exposes the attached manager, which is null whenever AttachBindingProperties found none.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public CurrencyManager CurrencyManager
		{
			get { return _cm; }
		}

		[LocalizedDescription("InputDataNavigator.NavigatorItems", "Indicates which items should appear on the InputDataNavigator."), LocalizedCategory("Appearance"), DefaultValue(InputNavigatorItems.All), Editor("C1.Win.C1InputPanel.Design.FlagsUITypeEditor, C1.Win.C1InputPanel.4.Design", typeof(UITypeEditor))]
		public InputNavigatorItems NavigatorItems
		{
			get { return XInputDataNavigator.NavigatorItemsProperty; }
			set { XInputDataNavigator.NavigatorItemsProperty = value; }
		}

		[DefaultValue(false)]
		[LocalizedDescription("InputDataNavigator.ShowSaveButton", "Indicates whether the 'Save Data' button should appear on the InputDataNavigator.")]
		[LocalizedCategory("Appearance")]
		public bool ShowSaveButton
		{
			get { return XInputDataNavigator.ShowSaveButtonProperty; }
			set
			{
				XInputDataNavigator.ShowSaveButtonProperty = value;
			}
		}

		[DefaultValue(false)]
		[LocalizedDescription("InputDataNavigator.ShowReloadButton", "Indicates whether the 'Reload Data' button should appear on the InputDataNavigator.")]
		[LocalizedCategory("Appearance")]
		public bool ShowReloadButton
		{
			get { return XInputDataNavigator.ShowReloadButtonProperty; }
			set
			{
				XInputDataNavigator.ShowReloadButtonProperty = value;
			}
		}

		[DefaultValue(typeof(Size), "-1, -1"), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.ImageSize", "The size of the images that will be displayed on the buttons.")]
		[LocalizedCategory("Appearance")]
		public Size ImageSize
		{
			get { return XInputDataNavigator.ImageSizeProperty; }
			set
			{
				XInputDataNavigator.SetImageSizeProperty(value);
			}
		}

		[DefaultValue(InputImageAlignment.MiddleCenter), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.ImageAlign", "The alignment of the images that will be displayed on the buttons.")]
		[LocalizedCategory("Appearance")]
		public InputImageAlignment ImageAlign
		{
			get { return XInputDataNavigator.ImageAlignProperty; }
			set
			{
				XInputDataNavigator.ImageAlignProperty = value;
			}
		}

		[DefaultValue(InputImageScaling.Scale), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.ImageScaling", "Specifies how the images will be sized to fit within the buttons.")]
		[LocalizedCategory("Appearance")]
		public InputImageScaling ImageScaling
		{
			get { return XInputDataNavigator.ImageScalingProperty; }
			set
			{
				XInputDataNavigator.ImageScalingProperty = value;
			}
		}

		[DefaultValue(50), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.PositionWidth", "The width of the text box that displays the current position.")]
		[LocalizedCategory("Appearance")]
		public int PositionWidth
		{
			get { return XInputDataNavigator.PositionWidthProperty; }
			set { XInputDataNavigator.PositionWidthProperty = value; }
		}

		[DefaultValue(HorizontalAlignment.Left), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.TextAlign", "Gets or sets how text is aligned in the text box that displays the current position.")]
		[LocalizedCategory("Appearance")]
		public HorizontalAlignment TextAlign
		{
			get { return XInputDataNavigator.TextAlignProperty; }
			set
			{
				XInputDataNavigator.TextAlignProperty = value;
			}
		}

		/// <summary>
		/// ShouldSerialize and Reset methods named after a property are what the designer uses for
		/// property defaults. Here the comparison is made against the localized default at call
		/// time, so whether the value counts as default depends on the current UI culture.
		/// </summary>
		protected bool ShouldSerializeCountLabelFormat()
		{
			return !CountLabelFormat.Equals(DefaultCountLabelFormat);
		}

		protected void ResetCountLabelFormat()
		{
			CountLabelFormat = DefaultCountLabelFormat;
		}

		/// <summary>
		/// Default count label, localized "of {0}"; derived classes can supply a different default
		/// by overriding it.
		/// </summary>
		protected virtual string DefaultCountLabelFormat
		{
			get { return Localizer.GetString("of {0}"); }
		}

		/// <summary>
		/// Rejects null and any text without "{0}" with an ApplicationException, so "of {0}" is
		/// accepted and "records" throws. The count is redrawn only when the value changes.
		/// </summary>
		[Localizable(true)]
		[LocalizedDescription("InputDataNavigator.CountLabelFormat", "A string displayed as the count label.")]
		[LocalizedCategory("Appearance")]
		public string CountLabelFormat
		{
			get { return _countLabelFormat; }
			set
			{
				if (_countLabelFormat != value)
				{
					if (value == null || value.IndexOf("{0}") < 0)
					{
						throw new ApplicationException(Localizer.GetString("The Count label must contain an argument, such as '{0}'."));
					}

					_countLabelFormat = value;
					XInputDataNavigator.UpdateCount();
				}
			}
		}

		/// <summary>
		/// Same pattern as the count format, with InputConstants.InvalidPositionMessage as the
		/// default text.
		/// </summary>
		protected bool ShouldSerializeWrongPositionErrorText()
		{
			return WrongPositionErrorText != InputConstants.InvalidPositionMessage;
		}

		protected void ResetWrongPositionErrorText()
		{
			WrongPositionErrorText = InputConstants.InvalidPositionMessage;
		}

		/// <summary>
		/// Unlike CountLabelFormat, a null value or one without "{0}" is silently ignored and the
		/// previous text stays: "Row {0} not found" is accepted, "Bad row" is dropped.
		/// </summary>
		[Localizable(true)]
		[LocalizedDescription("InputDataNavigator.WrongPositionErrorText", "Error message that appears if the specified position number is incorrect.")]
		[LocalizedCategory("Localization")]
		public string WrongPositionErrorText
		{
			get { return XInputDataNavigator.wrongPosErrorText; }
			set
			{
				if ((value != null) && (value.IndexOf("{0}") >= 0))
				{
					XInputDataNavigator.wrongPosErrorText = value;
				}
			}
		}

		/// <summary>
		/// Context menu of the position text box, not of the navigator as a whole.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
		public ContextMenu ContextMenu
		{
			get { return XInputDataNavigator.textBox.ContextMenu; }
			set { XInputDataNavigator.textBox.ContextMenu = value; }
		}

		/// <summary>
		/// The same text box is returned as ContainedControl further down.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
		public TextBox TextBox
		{
			get { return XInputDataNavigator.textBox; }
		}

		#region Button ToolTips

		/// <summary>
		/// Each tooltip property reads and writes the element's per-button tooltip, keyed by the
		/// InputNavigatorButton value.
		/// </summary>
		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MoveFirstToolTip", "The ToolTip associated with the 'Move First' button.")]
		[LocalizedCategory("ToolTips")]
		public string MoveFirstToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.MoveFirst); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MoveFirst, value); }
		} 
        
		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MovePreviousToolTip", "The ToolTip associated with the 'Move Previous' button.")]
		[LocalizedCategory("ToolTips")]
		public string MovePreviousToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.MovePrevious); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MovePrevious, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MoveNextToolTip", "The ToolTip associated with the 'Move Next' button.")]
		[LocalizedCategory("ToolTips")]
		public string MoveNextToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.MoveNext); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MoveNext, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MoveLastToolTip", "The ToolTip associated with the 'Move Last' button.")]
		[LocalizedCategory("ToolTips")]
		public string MoveLastToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.MoveLast); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.MoveLast, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.AddNewToolTip", "The ToolTip associated with the 'Add New' button.")]
		[LocalizedCategory("ToolTips")]
		public string AddNewToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.AddNew); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.AddNew, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.DeleteToolTip", "The ToolTip associated with the 'Delete' button.")]
		[LocalizedCategory("ToolTips")]
		public string DeleteToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.Delete); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Delete, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.ApplyToolTip", "The ToolTip associated with the 'Apply' button.")]
		[LocalizedCategory("ToolTips")]
		public string ApplyToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.Apply); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Apply, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.CancelToolTip", "The ToolTip associated with the 'Cancel' button.")]
		[LocalizedCategory("ToolTips")]
		public string CancelToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.Cancel); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Cancel, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.SaveToolTip", "The ToolTip associated with the 'Save Data' button.")]
		[LocalizedCategory("ToolTips")]
		public string SaveToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.Save); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Save, value); }
		}

		[DefaultValue(""), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.ReloadToolTip", "The ToolTip associated with the 'Reload Data' button.")]
		[LocalizedCategory("ToolTips")]
		public string ReloadToolTip
		{
			get { return XInputDataNavigator.GetButtonToolTip(InputNavigatorButton.Reload); }
			set { XInputDataNavigator.SetButtonToolTip(InputNavigatorButton.Reload, value); }
		}

		#endregion Button ToolTips

		#region Button Images

		/// <summary>
		/// Each image property forwards to the element's matching image; InitializeNewItem and Load
		/// are what fill these in.
		/// </summary>
		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MoveFirstImage", "The image associated with the 'Move First' button.")]
		[LocalizedCategory("Images")]
		public Image MoveFirstImage
		{
			get { return XInputDataNavigator.MoveFirstImageProperty; }
			set
			{
				XInputDataNavigator.MoveFirstImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MovePreviousImage", "The image associated with the 'Move Previous' button.")]
		[LocalizedCategory("Images")]
		public Image MovePreviousImage
		{
			get { return XInputDataNavigator.MovePreviousImageProperty; }
			set
			{
				XInputDataNavigator.MovePreviousImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MoveNextImage", "The image associated with the 'Move Next' button.")]
		[LocalizedCategory("Images")]
		public Image MoveNextImage
		{
			get { return XInputDataNavigator.MoveNextImageProperty; }
			set
			{
				XInputDataNavigator.MoveNextImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.MoveLastImage", "The image associated with the 'Move Last' button.")]
		[LocalizedCategory("Images")]
		public Image MoveLastImage
		{
			get { return XInputDataNavigator.MoveLastImageProperty; }
			set
			{
				XInputDataNavigator.MoveLastImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.AddNewImage", "The image associated with the 'Add New' button.")]
		[LocalizedCategory("Images")]
		public Image AddNewImage
		{
			get { return XInputDataNavigator.AddNewImageProperty; }
			set
			{
				XInputDataNavigator.AddNewImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.DeleteImage", "The image associated with the 'Delete' button.")]
		[LocalizedCategory("Images")]
		public Image DeleteImage
		{
			get { return XInputDataNavigator.DeleteImageProperty; }
			set
			{
				XInputDataNavigator.DeleteImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.ApplyImage", "The image associated with the 'Apply' button.")]
		[LocalizedCategory("Images")]
		public Image ApplyImage
		{
			get { return XInputDataNavigator.ApplyImageProperty; }
			set
			{
				XInputDataNavigator.ApplyImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.CancelImage", "The image associated with the 'Cancel' button.")]
		[LocalizedCategory("Images")]
		public Image CancelImage
		{
			get { return XInputDataNavigator.CancelImageProperty; }
			set
			{
				XInputDataNavigator.CancelImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.SaveImage", "The image associated with the 'Save Data' button.")]
		[LocalizedCategory("Images")]
		public Image SaveImage
		{
			get { return XInputDataNavigator.SaveImageProperty; }
			set
			{
				XInputDataNavigator.SaveImageProperty = value;
			}
		}

		[Bindable(true), DefaultValue((string)null), Localizable(true)]
		[LocalizedDescription("InputDataNavigator.ReloadImage", "The image associated with the 'Reload Data' button.")]
		[LocalizedCategory("Images")]
		public Image ReloadImage
		{
			get { return XInputDataNavigator.ReloadImageProperty; }
			set
			{
				XInputDataNavigator.ReloadImageProperty = value;
			}
		}

		#endregion Button Images

		/// <summary>
		/// Maps to the element's InitialDelay, the wait before a held Move Previous or Move Next
		/// button starts repeating.
		/// </summary>
		[DefaultValue(500)]
		[LocalizedDescription("InputDataNavigator.MoveButtonPressDelay", "The interval before the 'Move Previous' and 'Move Next' buttons start firing click events, in milliseconds.")]
		[LocalizedCategory("Behavior")]
		public int MoveButtonPressDelay
		{
			get { return XInputDataNavigator.InitialDelay; }
			set { XInputDataNavigator.InitialDelay = value; }
		}

		/// <summary>
		/// Maps to the element's RepeatDelay, the gap between repeated clicks while the button
		/// stays pressed.
		/// </summary>
		[DefaultValue(150)]
		[LocalizedDescription("InputDataNavigator.MoveButtonPressInterval", "The interval between clicks when the 'Move Previous' and 'Move Next' buttons are kept pressed, in milliseconds.")]
		[LocalizedCategory("Behavior")]
		public int MoveButtonPressInterval
		{
			get { return XInputDataNavigator.RepeatDelay; }
			set { XInputDataNavigator.RepeatDelay = value; }
		}

		/// <summary>
		/// Text is hidden from the designer and code editor, and assignments are discarded; the
		/// getter still returns the base value.
		/// </summary>
		[Bindable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false), Localizable(false)]
		public override string Text
		{
			get { return base.Text; }
			set
			{
			}
		}

		/// <summary>
		/// BoundValue is hidden and assignments are discarded.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), Browsable(false), Bindable(false)]
		public override object BoundValue
		{
			get { return base.BoundValue; }
			set
			{
			}
		}

		/// <summary>
		/// DataField is hidden and assignments are discarded; binding goes through DataSource and
		/// DataMember instead.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override string DataField
		{
			get { return base.DataField; }
			set
			{
			}
		}

		/// <summary>
		/// DisableOnNoData is hidden and assignments are discarded.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public override bool DisableOnNoData
		{
			get { return base.DisableOnNoData; }
			set
			{
			}
		}

		#endregion

		#region Public Events

		/// <summary>
		/// Handlers can set Cancel on the CancelEventArgs handed in through RaiseConfirmDelete; the
		/// caller reads that same object afterwards.
		/// </summary>
		[LocalizedDescription("InputDataNavigator.ConfirmDelete", "Fires before deleting a row. Allows to ask the user and cancel deleting if necessary."), LocalizedCategory("Behavior")]
		public event CancelEventHandler ConfirmDelete;

		protected virtual void OnConfirmDelete(CancelEventArgs e)
		{
			if (ConfirmDelete != null)
			{
				ConfirmDelete(this, e);
			}
		}

		/// <summary>
		/// Each Raise method is the internal entry point for its event and raises nothing once the
		/// navigator is disposed.
		/// </summary>
		internal void RaiseConfirmDelete(CancelEventArgs e)
		{
			if (!IsDisposed)
			{
				this.OnConfirmDelete(e);
			}
		}

		[LocalizedDescription("InputDataNavigator.SaveData", "Fires when the 'Save Data' button has been clicked."), LocalizedCategory("Action")]
		public event EventHandler SaveData;

		protected virtual void OnSaveData(EventArgs e)
		{
			if (SaveData != null)
			{
				SaveData(this, e);
			}
		}

		internal void RaiseSaveData()
		{
			if (!IsDisposed)
			{
				this.OnSaveData(EventArgs.Empty);
			}
		}

		[LocalizedDescription("InputDataNavigator.ReloadData", "Fires when the 'Reload Data' button has been clicked."), LocalizedCategory("Action")]
		public event EventHandler ReloadData;

		protected virtual void OnReloadData(EventArgs e)
		{
			if (ReloadData != null)
			{
				ReloadData(this, e);
			}
		}

		internal void RaiseReloadData()
		{
			if (!IsDisposed)
			{
				this.OnReloadData(EventArgs.Empty);
			}
		}

		[LocalizedDescription("InputDataNavigator.PositionChanged", "Fires when the current position has been changed."), LocalizedCategory("Behavior")]
		public event EventHandler PositionChanged;

		protected virtual void OnPositionChanged(EventArgs e)
		{
			if (PositionChanged != null)
			{
				PositionChanged(this, e);
			}
		}

		internal void RaisePositionChanged()
		{
			if (!IsDisposed)
			{
				this.OnPositionChanged(EventArgs.Empty);
			}
		}

		[LocalizedDescription("InputDataNavigator.Error", "Fires when an exception is thrown performing an action on button click."), LocalizedCategory("Behavior")]
		public event InputNavigatorErrorEventHandler Error;

		protected virtual void OnError(InputNavigatorErrorEventArgs e)
		{
			if (Error != null)
			{
				Error(this, e);
			}
		}

		internal void RaiseError(InputNavigatorErrorEventArgs e)
		{
			if (!IsDisposed)
			{
				this.OnError(e);
			}
		}

		[LocalizedDescription("InputDataNavigator.BeforeButtonClick", "Fires when a navigator button is clicked, before its built-in processing."), LocalizedCategory("Behavior")]
		public event InputNavigatorClickEventHandler BeforeButtonClick;

		protected virtual void OnBeforeButtonClick(InputNavigatorClickEventArgs e)
		{
			if (BeforeButtonClick != null)
			{
				BeforeButtonClick(this, e);
			}
		}

		[LocalizedDescription("InputDataNavigator.ButtonClick", "Fires when a navigator button is clicked."), LocalizedCategory("Behavior")]
		public event InputNavigatorClickEventHandler ButtonClick;

		/// <summary>
		/// Order is BeforeButtonClick, then the built-in action unless a handler set Handled, then
		/// ButtonClick. ButtonClick fires even when Handled was set. Disposal is checked again
		/// before each step because a handler can dispose the navigator.
		/// </summary>
		protected virtual void OnButtonClick(InputNavigatorClickEventArgs e)
		{
			if (!IsDisposed)
			{
				this.OnBeforeButtonClick(e);
			}

			if (!IsDisposed && !e.Handled)
			{
				switch (e.Button)
				{
					case InputNavigatorButton.MoveFirst:
						XInputDataNavigator.MoveFirst();
						break;
					case InputNavigatorButton.MovePrevious:
						XInputDataNavigator.MovePrevious(false);
						break;
					case InputNavigatorButton.MoveNext:
						XInputDataNavigator.MoveNext(false);
						break;
					case InputNavigatorButton.MoveLast:
						XInputDataNavigator.MoveLast();
						break;
					case InputNavigatorButton.AddNew:
						XInputDataNavigator.AddNew();
						break;
					case InputNavigatorButton.Delete:
						XInputDataNavigator.Delete();
						break;
					case InputNavigatorButton.Apply:
						XInputDataNavigator.Apply();
						break;
					case InputNavigatorButton.Cancel:
						XInputDataNavigator.Cancel();
						break;
					case InputNavigatorButton.Save:
						// Save and Reload go through the element, which has no data action of its
						// own here.
						XInputDataNavigator.OnSaveData();
						break;
					case InputNavigatorButton.Reload:
						XInputDataNavigator.OnReloadData();
						break;
				}
			}

			if (!IsDisposed && ButtonClick != null)
			{
				ButtonClick(this, e);
			}
		}

		/// <summary>
		/// Mouse capture is kept for Move Previous and Move Next, the buttons that repeat while
		/// held; every other button releases it. When validation of the top-level container fails,
		/// the click is dropped before any event is raised.
		/// </summary>
		internal void ProcessButtonClick(InputNavigatorButton button)
		{
			if (!IsDisposed)
			{
				if (button != InputNavigatorButton.MovePrevious && button != InputNavigatorButton.MoveNext)
				{
					NativeMethods.ReleaseCapture();
				}

				if( this.ValidateParentContainer() )
				{
					OnButtonClick(new InputNavigatorClickEventArgs(button));
				}
			}
		}

		#region Hidden Events

		/// <summary>
		/// These events shadow or add members only to hide them from the designer and editor;
		/// nothing in this class raises them.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public event CancelEventHandler Validating;

		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public new event EventHandler Validated;

		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public new event EventHandler Click;

		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public new event EventHandler DoubleClick;

		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public event EventHandler TextChanged;

		[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]
		public event EventHandler BoundValueChanged;

		#endregion

		#endregion Public Events

		/// <summary>
		/// A null member is stored as empty. Attaching happens only when the source or member
		/// actually differs, so setting the same pair again does nothing.
		/// </summary>
		public void SetDataBinding(object dataSource, string dataMember)
		{
			if (dataMember == null)
			{
				dataMember = string.Empty;
			}
			if (dataSource != base.dataSource || dataMember != base.dataMember)
			{
				base.dataSource = dataSource;
				base.dataMember = dataMember;
				this.AttachBindingProperties();
			}
		}

		/// <summary>
		/// Programmatic click: ignored unless InputUtil.CanClick allows it and the button is
		/// currently visible. It then takes the same path as a user click, including container
		/// validation.
		/// </summary>
		public void ClickButton(InputNavigatorButton button)
		{
			if (InputUtil.CanClick(this))
			{
				if (XInputDataNavigator.IsButtonVisible(button))
				{
					this.ProcessButtonClick(button);
				}
			}
		}

		#region Protected Properties and Methods

		/// <summary>
		/// Near is used as the vertical alignment when none is set.
		/// </summary>
		protected override InputContentAlignment NotSetVerticalAlign
		{
			get
			{
				return InputContentAlignment.Near;
			}
		}

		/// <summary>
		/// The position text box is the control this item hosts.
		/// </summary>
		internal override Control ContainedControl
		{
			get
			{
				return TextBox;
			}
		}

		/// <summary>
		/// Returns false because this class hooks the currency manager itself in
		/// AttachBindingProperties.
		/// </summary>
		internal override bool ShouldAttachBindingEvents
		{
			get
			{
				return false;
			}
		}

		/// <summary>
		/// Returns false, so double-clicks are not supported for this item.
		/// </summary>
		internal override bool SupportDoubleClick
		{
			get
			{
				return false;
			}
		} 

		/// <summary>
		/// Read-only changes only need the element's data-dependent state refreshed.
		/// </summary>
		internal override void UpdateReadOnly()
		{
			XInputDataNavigator.OnDataChanged();
		}

		#endregion Protected Properties and Methods

		#region Private Properties and Methods

		/// <summary>
		/// Typed access to the element created in CreateElement; the cast throws if XInputElement
		/// holds some other kind of element.
		/// </summary>
		private NavigatorElement XInputDataNavigator
		{
			get
			{
				return (NavigatorElement)XInputElement;
			}
		}

		/// <summary>
		/// Walks up from the input panel to the top-most parent. If that parent is a
		/// ContainerControl, such as a form, its Validate result decides the outcome, so a
		/// Validating handler that cancels blocks the click; any other top-level control counts as
		/// valid.
		/// </summary>
		private bool ValidateParentContainer()
		{
			Control parent = InputPanel;
			for( ; ; )
			{
				if( parent.Parent == null )
				{
					break;
				}

				parent = parent.Parent;
			}

			ContainerControl cnt = parent as ContainerControl;
			return cnt == null || cnt.Validate();
		}

		#endregion Private Properties and Methods
	}
}
