/*
 * Abstract base for the items hosted in an input panel. Each instance wraps one IInputElement,
 * created by the subclass in CreateElement, and most layout, behavior and appearance properties
 * read and write straight through that element or through an InputAppearance style object. Items
 * form a tree through Owner and GetComponents, and attaching an item to a panel pushes the panel
 * reference down to its children so that bindings, tool tips and read-only state can be resolved
 * from it. XML loading and saving work attribute by attribute, with an ElementKind filter masking
 * the groups a subclass handles itself. Data binding runs through one "BoundValue" binding, whose
 * binding manager is watched so the item can be disabled while there is no current row.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
using System.Xml;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Threading;
using C1.Framework;
using System.Globalization;
using C1.Util.Localization;

namespace C1.Win.C1InputPanel
{
    /// <summary>
    /// Kept off the toolbox and hidden on the design surface. Instances come from the concrete
    /// subclasses, for example through CreateFromXmlNode, and each subclass must supply
    /// CreateElement.
    /// </summary>
    [Designer("C1.Win.C1InputPanel.Design.InputComponentDesigner, C1.Win.C1InputPanel.4.Design")]
    [DesignTimeVisible(false)]
    [ToolboxItem(false)]
    public abstract class InputComponent : Component, IInputComponent, IBindableComponent
    {
        #region Fields

        /// <summary>
        /// The inner element behind most properties. Getters, setters and Dispose dereference it
        /// without a null check, so it must be assigned during construction, when CreateElement
        /// runs, for example through XInputElement.
        /// </summary>
        private IInputElement _el;
        /// <summary>
        /// Set once at the end of Dispose. It stops a second Dispose from repeating the cleanup,
        /// and every Raise method checks it through IsDisposed so handlers are not called on a
        /// disposed item.
        /// </summary>
        private bool _disposed;
        /// <summary>
        /// The panel this item belongs to. It stays null until SetInputPanel runs, and while it is
        /// null Initializing reports true, so layout setters take their initialization shortcuts.
        /// </summary>
        private C1InputPanel _panel;
        /// <summary>
        /// Name used only while the component has no Site; once it is sited, Name returns the
        /// site's name instead.
        /// </summary>
        private string _name = string.Empty;
        /// <summary>
        /// Parent in the item tree, either the panel itself or another InputComponent. Dispose uses
        /// it to remove this item from the parent's collection and then clears it.
        /// </summary>
        private IInputComponent _owner;
        /// <summary>
        /// Requested visibility, kept apart from the element's visible flag because the element is
        /// forced visible when there is no panel or the panel is in design mode.
        /// </summary>
        private Visibility _visibility = Visibility.Visible;
        /// <summary>
        /// Holds font, fore color, FontPadding and both alignments. It is created first in the
        /// constructor because the other properties read it.
        /// </summary>
        private InputAppearance _style;
        /// <summary>
        /// This item's own binding context. When it is null, the BindingContext property falls back
        /// to the panel's context.
        /// </summary>
        private BindingContext _bindingContext;
        /// <summary>
        /// Cached data source. SetDataBinding sets it directly when no binding is created;
        /// otherwise the CollectionChanged handler fills it from the active "BoundValue" binding.
        /// </summary>
        internal object boundDataSource;
        /// <summary>
        /// Created lazily by the public DataBindings getter. Code that must not force creation
        /// reads this field or DataBindingsInner instead.
        /// </summary>
        private ControlBindingsCollection _dataBindings;
        /// <summary>
        /// Cached data member paired with boundDataSource. It is never null here, because DataField
        /// and SetDataBinding normalize null to an empty string.
        /// </summary>
        internal string boundField = string.Empty;
        /// <summary>
        /// Padding stored locally rather than in the element. The constructor sets it from the
        /// virtual DefaultPadding.
        /// </summary>
        private Padding _padding;

        #endregion

        #region Events

        /// <summary>
        /// Backing delegates for the public events. The custom add and remove accessors below
        /// update them with a compare-exchange loop, and the On methods invoke them directly.
        /// </summary>
        private CancelEventHandler _validatingEvent;
        private EventHandler _validatedEvent;
        private KeyEventHandler _keyDownEvent;
        private KeyPressEventHandler _keyPressEvent;
        private KeyEventHandler _keyUpEvent;
        private EventHandler _gotFocusEvent;
        private EventHandler _lostFocusEvent;
        private EventHandler _clickEvent;
        private EventHandler _doubleClickEvent;
        private ContextMenuShowingEventHandler _contextMenuShowingEvent;
        private EventHandler _textChangedEvent;
        private EventHandler _boundValueChangedEvent;
        private EventHandler _changeCommittedEvent;
        private EventHandler _changeCanceledEvent;
        private MouseEventHandler _mouseDownEvent;
        private MouseEventHandler _mouseMoveEvent;
        private MouseEventHandler _mouseUpEvent;
        private EventHandler _mouseEnterEvent;
        private EventHandler _mouseLeaveEvent;

        #endregion

        #region Constructor

        /// <summary>
        /// Construction order matters. The style must exist before anything reads appearance, and
        /// DefaultPadding is virtual, so a subclass override runs here before that subclass's own
        /// constructor body. CreateElement must leave _el assigned before CreateCollection or any
        /// property touches it.
        /// </summary>
        internal InputComponent()
        {
            _style = new InputAppearance(this);
            _padding = DefaultPadding;
            CreateElement();
            CreateCollection();
        }

        #endregion

        #region Dispose

        /// <summary>
        /// Cleanup happens in two stages around base.Dispose. First, child collections are cleared
        /// and this item is removed from its owner's collection. Then base.Dispose runs, and only
        /// afterwards is the inner element disposed and the flag set. Because _disposed is set
        /// last, a repeated call with disposing true skips both stages but still reaches
        /// base.Dispose.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && !_disposed)
            {
                ClearCollection();
                if (_owner != null)
                {
                    // The owner may return null when it keeps no child collection, so removal is
                    // attempted only when a collection exists and is not empty.
                    InputComponentCollection components = _owner.GetComponents();
                    if (components != null)
                    {
                        if (components.Count > 0)
                            components.Remove(this);
                    }
                    // Clearing the owner before base.Dispose means Parent reports null to anything
                    // reacting to the Disposed event raised by the base class.
                    _owner = null;
                }
            }
            base.Dispose(disposing);
            if (disposing && !_disposed)
            {
                // Disposed after base.Dispose, so the element is still usable while base cleanup
                // and Disposed handlers run.
                _el.Dispose();
                _disposed = true;
            }
        }

        #endregion

        #region Common

        /// <summary>
        /// Each concrete item must create its inner element here. The constructor calls it before
        /// any property access, and nearly every member depends on _el being set.
        /// </summary>
        internal abstract void CreateElement();

        /// <summary>
        /// Hook for items that own child components; the base item has none. It is called from the
        /// constructor right after CreateElement.
        /// </summary>
        internal virtual void CreateCollection()
        {
        }

        /// <summary>
        /// Called at the start of Dispose so container items can release their children before this
        /// item leaves its owner.
        /// </summary>
        internal virtual void ClearCollection()
        {
        }

        /// <summary>
        /// Design-time variant of ClearCollection that receives the change service; it does nothing
        /// for leaf items.
        /// </summary>
        internal virtual void ClearCollectionOnDesignSurface(IComponentChangeService changeService)
        {
        }

        /// <summary>
        /// Hook used when the editor adds an item to a collection; leaf items need no setup.
        /// </summary>
        internal virtual void InitializeNewItem(InputComponentCollection collection)
        {
        }

        /// <summary>
        /// The explicit IInputComponent members below forward to the internal virtual versions, so
        /// subclasses override only the internal ones.
        /// </summary>
        bool IInputComponent.Initializing
        {
            get
            {
                return Initializing;
            }
        }

        InputComponentCollection IInputComponent.GetComponents()
        {
            return GetComponents();
        }

        C1.Framework.IElementCollection IInputComponent.GetElements()
        {
            return GetElements();
        }

        Type[] IInputComponent.GetEditorNewItemTypes()
        {
            return GetEditorNewTypes();
        }

        int IInputComponent.GetDefaultNewTypeIndex()
        {
            return GetDefaultNewTypeIndex();
        }

        string IInputComponent.GetEditorCaption()
        {
            return GetEditorCaption();
        }

        /// <summary>
        /// Leaf items return null. Every caller in this class (Dispose, SetInputPanel,
        /// OnBindingContextChanged, RefreshBindings) checks for null before iterating.
        /// </summary>
        internal virtual InputComponentCollection GetComponents()
        {
            return null;
        }

        internal virtual C1.Framework.IElementCollection GetElements()
        {
            return null;
        }

        /// <summary>
        /// An empty array means the collection editor offers no item types to add.
        /// </summary>
        internal virtual Type[] GetEditorNewTypes()
        {
            return new Type[] { };
        }

        internal virtual int GetDefaultNewTypeIndex()
        {
            return 0;
        }

        internal virtual string GetEditorCaption()
        {
            return null;
        }

        /// <summary>
        /// Returns false and does nothing when the same panel is already set, which stops repeated
        /// propagation down the tree. The argument is dereferenced immediately, so callers must
        /// pass a non-null panel; both Owner and InputPanel check for null first. On a change, the
        /// element is refreshed, unless the panel is still initializing. The panel is then pushed
        /// to child collections, and the tool tip is reapplied.
        /// </summary>
        internal virtual bool SetInputPanel(C1InputPanel inputPanel)
        {
            if (object.ReferenceEquals(_panel, inputPanel))
                return false;

            _panel = inputPanel;

            // While the panel is initializing, element updates and read-only refreshes are
            // deferred, because other properties may still be loading.
            if (!inputPanel.Initializing)
            {
                _el.Update();
                UpdateReadOnly();
            }

            // Children receive the same panel so the whole subtree resolves binding context, tool
            // tips and read-only state from it.
            InputComponentCollection collection = GetComponents();
            if (collection != null)
                collection.SetInputPanel(inputPanel);

            // Runs even during initialization. UpdateToolTip itself does nothing unless a
            // contained control exists and the panel shows tool tips.
            UpdateToolTip();

            return true;
        }

        /// <summary>
        /// Setting the owner also tries to attach the panel. If the owner is the panel itself, it
        /// is used directly. If the owner is another InputComponent, that owner's current panel is
        /// borrowed; it may still be null, in which case attachment waits. Setting null only clears
        /// the owner and leaves _panel unchanged.
        /// </summary>
        internal IInputComponent Owner
        {
            set
            {
                _owner = value;
                if (value != null)
                {
                    C1InputPanel panel = value as C1InputPanel;
                    if (panel == null && value is InputComponent)
                        panel = ((InputComponent)value).InputPanel;
                    if (panel != null)
                        SetInputPanel(panel);
                }
            }
            get
            {
                return _owner;
            }
        }

        /// <summary>
        /// Maps the XML element name to a concrete item type through a case-sensitive switch, so
        /// "TextBox" fails where "textBox" works. An unknown name throws ArgumentException with the
        /// offending name. Only the name attribute is read here; the caller loads the rest
        /// afterwards. Example: &lt;textBox name="txt1"/&gt; produces an InputTextBox whose Name is
        /// "txt1".
        /// </summary>
        internal static InputComponent CreateFromXmlNode(XmlNode node)
        {
            InputComponent result = null;
            switch (node.Name)
            {
                case "button":
                    result = new InputButton();
                    break;
                case "checkBox":
                    result = new InputCheckBox();
                    break;
                case "comboBox":
                    result = new InputComboBox();
                    break;
                case "dataNavigator":
                    result = new InputDataNavigator();
                    break;
                case "datePicker":
                    result = new InputDatePicker();
                    break;
                case "groupHeader":
                    result = new InputGroupHeader();
                    break;
                case "htmlLabel":
                    result = new InputHtmlLabel();
                    break;
                case "image":
                    result = new InputImage();
                    break;
                case "label":
                    result = new InputLabel();
                    break;
                case "maskedTextBox":
                    result = new InputMaskedTextBox();
                    break;
                case "menu":
                    result = new InputMenu();
                    break;
                case "numericBox":
                    result = new InputNumericBox();
                    break;
                case "option":
                    result = new InputOption();
                    break;
                case "progressBar":
                    result = new InputProgressBar();
                    break;
                case "radioButton":
                    result = new InputRadioButton();
                    break;
                case "separator":
                    result = new InputSeparator();
                    break;
                case "splitButton":
                    result = new InputSplitButton();
                    break;
                case "textBox":
                    result = new InputTextBox();
                    break;
                case "timePicker":
                    result = new InputTimePicker();
                    break;
                case "trackBar":
                    result = new InputTrackBar();
                    break;
                default:
                    throw new ArgumentException(string.Format(Localizer.GetString("Unknown input component type: '{0}' (case-sensitive...)"), node.Name));
            }
            // A missing name attribute yields an empty name.
            result.Name = InputUtil.Read(node, "name", string.Empty);
            return result;
        }

        /// <summary>
        /// Each ElementKind bit set in filter skips that attribute group, so a subclass can handle
        /// the group itself. Example: filter = Text | Width leaves Text, ElementWidth, Width and
        /// HorizontalAlign untouched. Inside any group that is processed, a missing attribute
        /// resets the property to its default instead of keeping the current value. Enabled,
        /// Visibility, ToolTipText and ErrorText are always processed. Because the base Text setter
        /// throws, subclasses that keep that setter must pass ElementKind.Text.
        /// </summary>
        internal void LoadFromXml(XmlNode node, ElementKind filter)
        {
            if ((filter & ElementKind.Text) == 0)
                Text = InputUtil.Read(node, "text", string.Empty);

            if ((filter & ElementKind.DisableOnNoData) == 0)
                DisableOnNoData = InputUtil.Read(node, "disableOnNoData", true);

            if ((filter & ElementKind.Style) == 0)
            {
                // The font string is parsed with the invariant culture, matching SaveToXml, so the
                // saved form loads the same on any machine. A missing font sets Font to null.
                string value = InputUtil.Read(node, "font", string.Empty);
                if (value.Length > 0)
                {
                    TypeConverter converter = TypeDescriptor.GetConverter(typeof(Font));
                    Font = (Font)converter.ConvertFromString(null, CultureInfo.InvariantCulture, value);
                }
                else
                    Font = null;

                FontPadding = InputUtil.Read(node, "fontPadding", false);

                // The hex form written by SaveToXml is tried first, then a decimal "foreColor",
                // then the Transparent reset. Example: "FFFF0000" parsed with AllowHexSpecifier
                // yields the Int32 bit pattern -65536, which FromArgb reads as alpha 255, red 255,
                // green 0, blue 0.
                value = InputUtil.Read(node, "foreColor0x", string.Empty);
                if (value.Length > 0)
                    ForeColor = Color.FromArgb(int.Parse(value, NumberStyles.AllowHexSpecifier));
                else
                {
                    value = InputUtil.Read(node, "foreColor", string.Empty);
                    if (value.Length > 0)
                        ForeColor = Color.FromArgb(int.Parse(value));
                    else
                        ResetForeColor();
                }
            }

            // A missing "enabled" attribute means true, matching the default SaveToXml skips.
            Enabled = InputUtil.Read(node, "enabled", true);

            // Enum.Parse is case-sensitive here and throws on an unknown name. An empty or missing
            // value restores Visible.
            string aux = InputUtil.Read(node, "visibility", string.Empty);
            if (aux.Length > 0)
                Visibility = (Visibility)Enum.Parse(typeof(Visibility), aux);
            else
                Visibility = Visibility.Visible;

            ToolTipText = InputUtil.Read(node, "toolTipText", string.Empty);
            ErrorText = InputUtil.Read(node, "errorText", string.Empty);

            // When the attribute is missing, TabStop is set to false, the same default value
            // SaveToXml passes to InputUtil.Write.
            if ((filter & ElementKind.TabStop) == 0)
                TabStop = InputUtil.Read(node, "tabStop", false);

            // A missing "break" attribute yields BreakType.None, which is also the only value
            // SaveToXml omits.
            if ((filter & ElementKind.Break) == 0)
            {
                aux = InputUtil.Read(node, "break", string.Empty);
                if (aux.Length > 0)
                    Break = (BreakType)Enum.Parse(typeof(BreakType), aux);
                else
                    Break = BreakType.None;
            }

            // ElementHeight is assigned before Height and VerticalAlign. Outside initialization,
            // those two setters call ResetElementHeight when the Spread state flips, so they can
            // override the value read here.
            if ((filter & ElementKind.Height) == 0)
            {
                aux = InputUtil.Read(node, "elementHeight", string.Empty);
                if (aux.Length > 0)
                    ElementHeight = int.Parse(aux);
                else
                    ResetElementHeight();

                aux = InputUtil.Read(node, "height", string.Empty);
                if (aux.Length > 0)
                    Height = int.Parse(aux);
                else
                    ResetHeight();

                aux = InputUtil.Read(node, "verticalAlign", string.Empty);
                if (aux.Length > 0)
                    VerticalAlign = (InputContentAlignment)Enum.Parse(typeof(InputContentAlignment), aux);
                else
                    VerticalAlign = InputContentAlignment.NotSet;
            }

            // Mirrors the height group: ElementWidth first, then Width and HorizontalAlign, whose
            // setters may reset ElementWidth when the Spread state flips outside initialization.
            if ((filter & ElementKind.Width) == 0)
            {
                aux = InputUtil.Read(node, "elementWidth", string.Empty);
                if (aux.Length > 0)
                    ElementWidth = int.Parse(aux);
                else
                    ResetElementWidth();

                aux = InputUtil.Read(node, "width", string.Empty);
                if (aux.Length > 0)
                    Width = int.Parse(aux);
                else
                    ResetWidth();

                aux = InputUtil.Read(node, "horizontalAlign", string.Empty);
                if (aux.Length > 0)
                    HorizontalAlign = (InputContentAlignment)Enum.Parse(typeof(InputContentAlignment), aux);
                else
                    HorizontalAlign = InputContentAlignment.NotSet;
            }

            // Padding goes through the Padding type converter with the invariant culture, matching
            // SaveToXml. A missing attribute restores DefaultPadding.
            if ((filter & ElementKind.Padding) == 0)
            {
                string value = InputUtil.Read(node, "padding", string.Empty);
                if (value.Length > 0)
                {
                    TypeConverter converter = TypeDescriptor.GetConverter(typeof(Padding));
                    Padding = (Padding)converter.ConvertFromString(null, CultureInfo.InvariantCulture, value);
                }
                else
                    ResetPadding();
            }
        }

        /// <summary>
        /// Writes attributes in the same groups and with the same filter bits as LoadFromXml, so a
        /// subclass masks the same groups in both directions. The attributes written directly are
        /// emitted only when they differ from the value LoadFromXml would restore when they are
        /// missing. That lets omitted attributes round-trip to the same state.
        /// </summary>
        internal void SaveToXml(XmlWriter writer, ElementKind filter)
        {
            // The name is written regardless of the filter, because CreateFromXmlNode reads it
            // before LoadFromXml runs.
            InputUtil.Write(writer, "name", Name, string.Empty);

            if ((filter & ElementKind.Text) == 0)
                InputUtil.Write(writer, "text", Text, string.Empty);

            if ((filter & ElementKind.DisableOnNoData) == 0)
                InputUtil.Write(writer, "disableOnNoData", DisableOnNoData, true);

            if ((filter & ElementKind.Style) == 0)
            {
                // Font is written only when set. On load, its absence restores Font to null.
                if (Font != null)
                {
                    TypeConverter converter = TypeDescriptor.GetConverter(typeof(Font));
                    string font = converter.ConvertToString(null, CultureInfo.InvariantCulture, Font);
                    writer.WriteAttributeString("font", font);
                }

                InputUtil.Write(writer, "fontPadding", FontPadding, false);

                // Color is written as eight hex digits of the ARGB value. Example: alpha 255, red
                // 255, green 0, blue 0 gives ToArgb() = -65536 and the string "FFFF0000", which
                // LoadFromXml parses back through foreColor0x.
                if (ShouldSerializeForeColor())
                    writer.WriteAttributeString("foreColor0x", ForeColor.ToArgb().ToString("X8"));
            }

            InputUtil.Write(writer, "enabled", Enabled, true);

            // Visible is omitted because LoadFromXml restores Visible when the attribute is
            // missing.
            if (Visibility != C1.Win.C1InputPanel.Visibility.Visible)
                writer.WriteAttributeString("visibility", Visibility.ToString());

            InputUtil.Write(writer, "toolTipText", ToolTipText, string.Empty);
            InputUtil.Write(writer, "errorText", ErrorText, string.Empty);

            if ((filter & ElementKind.TabStop) == 0)
                InputUtil.Write(writer, "tabStop", TabStop, false);

            // Only a non-None break is written. On load, a missing attribute gives BreakType.None.
            if ((filter & ElementKind.Break) == 0)
                if (Break != C1.Win.C1InputPanel.BreakType.None)
                    writer.WriteAttributeString("break", Break.ToString());

            if ((filter & ElementKind.Height) == 0)
            {
                // Uses ShouldSerializeElementHeight, which also omits the element height when a
                // fixed Height with Spread alignment makes it ignored.
                if (ShouldSerializeElementHeight())
                    writer.WriteAttributeString("elementHeight", ElementHeight.ToString());

                if (ShouldSerializeHeight())
                    writer.WriteAttributeString("height", Height.ToString());

                // NotSet is omitted because a missing attribute loads as NotSet.
                if (VerticalAlign != InputContentAlignment.NotSet)
                    writer.WriteAttributeString("verticalAlign", VerticalAlign.ToString());
            }

            if ((filter & ElementKind.Width) == 0)
            {
                if (ShouldSerializeElementWidth())
                    writer.WriteAttributeString("elementWidth", ElementWidth.ToString());

                if (ShouldSerializeWidth())
                    writer.WriteAttributeString("width", Width.ToString());

                if (HorizontalAlign != InputContentAlignment.NotSet)
                    writer.WriteAttributeString("horizontalAlign", HorizontalAlign.ToString());
            }

            // Padding uses the same converter and culture as LoadFromXml, so the string
            // round-trips.
            if ((filter & ElementKind.Padding) == 0)
            {
                if (ShouldSerializePadding())
                {
                    TypeConverter converter = TypeDescriptor.GetConverter(typeof(Padding));
                    string value = converter.ConvertToString(null, CultureInfo.InvariantCulture, Padding);
                    writer.WriteAttributeString("padding", value);
                }
            }
        }

        /// <summary>
        /// Hook for subclass-specific XML content; the base item reads nothing beyond LoadFromXml.
        /// </summary>
        internal virtual void Load(XmlNode node)
        {
        }

        /// <summary>
        /// Hook for writing subclass-specific XML content; empty here.
        /// </summary>
        internal virtual void Save(XmlWriter writer)
        {

        }

        #endregion

        #region Data Components State

        /// <summary>
        /// The getter returns the effective context: this item's own context, otherwise the
        /// panel's. The setter stores only this item's own context and calls
        /// OnBindingContextChanged only on a real change, so assigning the same instance twice
        /// rebinds nothing.
        /// </summary>
        BindingContext IBindableComponent.BindingContext
        {
            get
            {
                return BindingContext;
            }
            set
            {
                if (_bindingContext != value)
                {
                    _bindingContext = value;
                    OnBindingContextChanged();
                }
            }
        }

        /// <summary>
        /// Returns the field without creating it, so the interface member can return null before
        /// the public DataBindings getter has been used.
        /// </summary>
        ControlBindingsCollection IBindableComponent.DataBindings
        {
            get
            {
                return _dataBindings;
            }
        }

        [LocalizedDescription("InputComponent.DataBindings", "Gets a reference to the collection of data bindings for the component.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        [ParenthesizePropertyName(true)]
        [LocalizedCategory("Data")]
        public ControlBindingsCollection DataBindings
        {
            // Created on first access. The CollectionChanged handler is attached only at creation
            // and only when ShouldAttachBindingEvents is true, so a subclass cannot turn that
            // property on later and get the handler.
            get
            {
                if (_dataBindings == null)
                {
                    _dataBindings = new ControlBindingsCollection(this);
                    if (ShouldAttachBindingEvents)
                        _dataBindings.CollectionChanged += new CollectionChangeEventHandler(DataBindings_CollectionChanged);
                }
                return _dataBindings;
            }
        }

        /// <summary>
        /// The value exchanged with the "BoundValue" binding. In the base class it is the Text
        /// string: null becomes DBNull, strings are assigned as they are, IConvertible values are
        /// formatted with the current culture, and anything else clears Text. With the base getter,
        /// the comparison is against a string, so a non-string value such as the int 5 never equals
        /// it and is always reformatted and assigned. Example: 12.5 under a culture with a comma
        /// decimal separator becomes "12,5". DBNull formats to an empty string.
        /// </summary>
        [LocalizedDescription("InputComponent.BoundValue", "Gets or sets the bound data value associated with this component.")]
        [LocalizedCategory("Data")]
        [Bindable(true)]
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual object BoundValue
        {
            get
            {
                return Text;
            }
            set
            {
                if (value == null)
                    value = DBNull.Value;

                if (!object.Equals(BoundValue, value))
                {
                    if (value is string)
                    {
                        Text = (string)value;
                        return;
                    }

                    if (value is IConvertible)
                    {
                        Text = ((IConvertible)value).ToString(CultureInfo.CurrentCulture);
                        return;
                    }

                    Text = string.Empty;
                }
            }
        }

        /// <summary>
        /// A new source is first bound with the current field. If that throws, the source is stored
        /// with an empty field, which stores it without creating a binding. Setting the same source
        /// again does nothing.
        /// </summary>
        [LocalizedDescription("InputComponent.DataSource", "The data source object for this input component.")]
        [LocalizedCategory("Data")]
        [AttributeProvider(typeof(IListSource))]
        [RefreshPropertiesAttribute(RefreshProperties.Repaint)]
        [MergableProperty(false)]
        [DefaultValue(null)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual object DataSource
        {
            get
            {
                return boundDataSource;
            }
            set
            {
                if (boundDataSource != value)
                {
                    try
                    {
                        SetDataBinding(value, boundField);
                    }
                    catch
                    {
                        SetDataBinding(value, string.Empty);
                    }
                }
            }
        }

        /// <summary>
        /// Without a data source, the field is only remembered until a source arrives. With a
        /// source, the binding is rebuilt; if that throws, the source is kept with an empty field.
        /// </summary>
        [LocalizedDescription("InputComponent.DataField", "The field of the data source to which this component is bound.")]
        [LocalizedCategory("Data")]
        [DefaultValue("")]
        [Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof(System.Drawing.Design.UITypeEditor))]
        [MergableProperty(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string DataField
        {
            get
            {
                return boundField;
            }
            set
            {
                if (value == null)
                    value = string.Empty;

                if (boundField != value)
                {
                    object dataSource = boundDataSource;
                    if (boundDataSource == null)
                        boundField = value;
                    else
                        try
                        {
                            SetDataBinding(dataSource, value);
                        }
                        catch
                        {
                            SetDataBinding(dataSource, string.Empty);
                        }
                }
            }
        }

        /// <summary>
        /// Kept in the element's dirty flag. Changing it immediately re-evaluates the enabled state
        /// against the current binding manager.
        /// </summary>
        [LocalizedDescription("InputComponent.DisableOnNoData", "Indicates whether the component should be disabled when it is bound to an empty data source, i.e. when CurrencyManager.Count = 0.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(true)]
        public virtual bool DisableOnNoData
        {
            get
            {
                return _el.IsDirty();
            }
            set
            {
                if (_el.IsDirty() != value)
                {
                    _el.SetDirty(value);
                    RefreshDataBinding();
                }
            }
        }

        /// <summary>
        /// Exposes the binding collection without creating it.
        /// </summary>
        internal ControlBindingsCollection DataBindingsInner
        {
            get
            {
                return _dataBindings;
            }
        }

        /// <summary>
        /// True only when a "BoundValue" binding (or the subclass's chosen binding) exists and is
        /// currently bound. A collection that was never created counts as no binding.
        /// </summary>
        internal bool HasActiveBinding
        {
            get
            {
                if (_dataBindings != null)
                {
                    Binding b = GetDataBinding(_dataBindings);
                    if (b != null && b.IsBinding)
                        return true;
                }
                return false;
            }
        }

        internal BindingContext BindingContextInner
        {
            get
            {
                return _bindingContext;
            }
        }

        /// <summary>
        /// Effective context used for binding: the item's own context wins, then the panel's, and
        /// it is null when neither exists.
        /// </summary>
        internal BindingContext BindingContext
        {
            get
            {
                if (_bindingContext != null)
                    return _bindingContext;

                if (_panel != null)
                    return _panel.BindingContext;

                return null;
            }
        }

        /// <summary>
        /// Re-resolves each binding against the effective context. Bindings to a BindingSource that
        /// has no DataSource yet are skipped. The change then cascades to child items that have no
        /// context of their own, since they inherit this one; children with their own context are
        /// left alone.
        /// </summary>
        internal virtual void OnBindingContextChanged()
        {
            if (_dataBindings != null)
            {
                for (int i = 0; i < _dataBindings.Count; i++)
                {
                    Binding b = _dataBindings[i];
                    BindingSource bs = b.DataSource as BindingSource;
                    if (bs == null || bs.DataSource != null)
                        BindingContext.UpdateBinding(BindingContext, b);
                }
            }

            InputComponentCollection components = GetComponents();
            if (components != null)
            {
                foreach (InputComponent item in components)
                    if (item.BindingContextInner == null)
                        item.OnBindingContextChanged();
            }
        }

        /// <summary>
        /// Selects the binding that drives enabling and the cached source and field. The base item
        /// uses the "BoundValue" binding; subclasses can choose another property.
        /// </summary>
        internal virtual Binding GetDataBinding(ControlBindingsCollection dataBindings)
        {
            return dataBindings["BoundValue"];
        }

        /// <summary>
        /// Replaces every binding whose source is prevDataSource, compared by reference, with an
        /// equal binding on the new source. The loop runs backwards because each match is removed
        /// and its replacement appended at the end; going downwards keeps the appended items from
        /// being visited again.
        /// </summary>
        internal virtual void UpdateDataSource(object dataSource, object prevDataSource)
        {
            if (_dataBindings != null)
            {
                for (int i = _dataBindings.Count - 1; i >= 0; i--)
                {
                    Binding b = _dataBindings[i];
                    if (b.DataSource == prevDataSource)
                    {
                        _dataBindings.RemoveAt(i);
                        _dataBindings.Add(new Binding(b.PropertyName, dataSource, b.BindingMemberInfo.BindingMember));
                    }
                }
            }
        }

        /// <summary>
        /// Re-applies the enabled state and makes sure the manager listener is attached, then
        /// recurses into every child, even when this item has no binding. Nothing is done for the
        /// binding in design mode or when the binding has no manager yet.
        /// </summary>
        internal void RefreshBindings()
        {
            if (!IsDisposed && _dataBindings != null)
            {
                Binding bnd = GetDataBinding(_dataBindings);
                if (bnd != null)
                {
                    BindingManagerBase mgr = bnd.BindingManagerBase;
                    if (mgr != null && !DesignMode)
                    {
                        UpdateEnabledState(mgr);
                        if (ShouldAttachBindingEvents)
                            AttachManagerListener(mgr);
                    }
                }
            }

            InputComponentCollection components = GetComponents();
            if (components != null)
            {
                foreach (InputComponent item in components)
                    item.RefreshBindings();
            }
        }

        /// <summary>
        /// Lighter than RefreshBindings: it only re-evaluates the enabled state for this item,
        /// without attaching listeners or recursing. The manager event handlers and the
        /// DisableOnNoData setter use it.
        /// </summary>
        internal void RefreshDataBinding()
        {
            if (!IsDisposed && _dataBindings != null)
            {
                Binding bnd = GetDataBinding(_dataBindings);
                if (bnd != null)
                {
                    BindingManagerBase mgr = bnd.BindingManagerBase;
                    if (mgr != null && !DesignMode)
                        UpdateEnabledState(mgr);
                }
            }
        }

        /// <summary>
        /// While DisableOnNoData is on and the manager has no rows or no current position, the
        /// element is locked. On the first lock, the current enabled value is saved in the detached
        /// slot and the element is disabled; later calls in the same state change nothing.
        /// Otherwise a locked element is unlocked and the saved value restored. Example: Enabled is
        /// true and the list empties, so the element is locked with true saved. The user then sets
        /// Enabled to false, which writes to the saved slot, so when a row arrives the item stays
        /// disabled.
        /// </summary>
        private void UpdateEnabledState(BindingManagerBase mgr)
        {
            if (DisableOnNoData && mgr != null)
            {
                // A position of -1 counts as no data even when rows exist.
                if (mgr.Count == 0 || mgr.Position == -1)
                {
                    if (!_el.IsLocked())
                    {
                        _el.SetLocked(true);
                        _el.SetDetached(_el.GetEnabled());
                        _el.SetEnabled(false);
                    }
                    return;
                }
            }
            if (_el.IsLocked())
            {
                _el.SetLocked(false);
                _el.SetEnabled(_el.IsDetached());
            }
        }

        /// <summary>
        /// Always removes the current "BoundValue" binding first. A new binding is added only when
        /// both a source and a non-empty member are given; the cached source and field are then
        /// filled by DataBindings_CollectionChanged. Otherwise the values are only cached.
        /// dataMember must not be null, because its Length is read.
        /// </summary>
        private void SetDataBinding(object dataSource, string dataMember)
        {
            if (_dataBindings != null)
            {
                Binding b = _dataBindings["BoundValue"];
                if (b != null)
                    _dataBindings.Remove(b);
            }

            if (dataSource != null && dataMember.Length > 0)
                DataBindings.Add(new Binding("BoundValue", dataSource, dataMember));
            else
            {
                boundDataSource = dataSource;
                boundField = dataMember;
            }
        }

        /// <summary>
        /// Keeps listeners and the cached source in step with the binding collection. When a
        /// binding is removed, its manager listener is detached. Then the current bound-value
        /// binding is looked up. If there is none, the cache is cleared and the lock released. If
        /// it exists and the change either names no binding or concerns that same binding, the
        /// cache is refreshed and the listener attached. Changes to other bindings leave the state
        /// as it is.
        /// </summary>
        private void DataBindings_CollectionChanged(object sender, CollectionChangeEventArgs e)
        {
            Binding binding = e.Element as Binding;
            if (e.Action == CollectionChangeAction.Remove && binding != null)
            {
                BindingManagerBase mgr = binding.BindingManagerBase;
                if (mgr != null && !DesignMode)
                {
                    CurrencyManager curMgr = mgr as CurrencyManager;
                    if (curMgr != null)
                        curMgr.ItemChanged -= new ItemChangedEventHandler(Manager_ItemChanged);
                    else
                        mgr.PositionChanged -= new EventHandler(Manager_PositionChanged);
                }
            }

            Binding newBind = GetDataBinding(DataBindings);
            if (newBind != null)
            {
                if (binding == null || object.ReferenceEquals(newBind, binding))
                {
                    if (ShouldUpdateDataSource)
                    {
                        boundDataSource = newBind.DataSource;
                        boundField = newBind.BindingMemberInfo.BindingMember;
                    }

                    BindingManagerBase mgr = newBind.BindingManagerBase;
                    if (mgr != null && !DesignMode)
                    {
                        AttachManagerListener(mgr);
                        UpdateEnabledState(mgr);
                        return;
                    }
                }
            }
            else
            {
                if (ShouldUpdateDataSource)
                {
                    boundDataSource = null;
                    boundField = "";
                }
                // Passing null skips the no-data check, so a locked element is unlocked and gets
                // its saved enabled value back.
                UpdateEnabledState(null);
            }
        }

        /// <summary>
        /// The handler is unsubscribed before it is subscribed, so repeated calls from
        /// RefreshBindings and CollectionChanged leave exactly one subscription. Delegates on the
        /// same target and method compare equal, so the removal matches the earlier add. Currency
        /// managers are watched through ItemChanged; other managers through PositionChanged.
        /// </summary>
        private void AttachManagerListener(BindingManagerBase mgr)
        {
            CurrencyManager curMgr = mgr as CurrencyManager;
            if (curMgr != null)
            {
                curMgr.ItemChanged -= new ItemChangedEventHandler(Manager_ItemChanged);
                curMgr.ItemChanged += new ItemChangedEventHandler(Manager_ItemChanged);
            }
            else
            {
                mgr.PositionChanged -= new EventHandler(Manager_PositionChanged);
                mgr.PositionChanged += new EventHandler(Manager_PositionChanged);
            }
        }

        /// <summary>
        /// Re-evaluates the enabled state after the current position moves.
        /// </summary>
        private void Manager_PositionChanged(object sender, EventArgs e)
        {
            RefreshDataBinding();
        }

        /// <summary>
        /// Re-evaluates the enabled state when the currency manager reports an item change.
        /// </summary>
        private void Manager_ItemChanged(object sender, ItemChangedEventArgs e)
        {
            RefreshDataBinding();
        }

        #endregion

        #region Common State

        /// <summary>
        /// Set only at the end of Dispose(true); the Raise methods check it before calling any
        /// handler.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool IsDisposed
        {
            get
            {
                return _disposed;
            }
        }

        /// <summary>
        /// The setter ignores null, so the panel cannot be detached through this property. A
        /// non-null value goes through SetInputPanel, which also propagates it to children.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public C1InputPanel InputPanel
        {
            get
            {
                return _panel;
            }
            internal set
            {
                if (value != null)
                    this.SetInputPanel(value);
            }
        }

        /// <summary>
        /// The owner as given to the Owner setter: the panel or a parent InputComponent.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public object Parent
        {
            get
            {
                return _owner;
            }
        }

        /// <summary>
        /// Always the locally stored name, even when the component is sited and Name reports the
        /// site's name.
        /// </summary>
        internal string ID
        {
            get
            {
                return _name;
            }
        }

        /// <summary>
        /// When sited, the site name wins. The setter stores only the local name, with null turned
        /// into empty, so it does not rename a sited component.
        /// </summary>
        [Browsable(false)]
        public string Name
        {
            get
            {
                if (Site == null)
                    return _name;
                return Site.Name;
            }
            set
            {
                _name = value != null ? value : string.Empty;
            }
        }

        #endregion

        #region Layout State

        /// <summary>
        /// Stored in the element's index slot. Outside initialization, a value other than -1 is
        /// silently ignored when the Height is fixed and the effective vertical alignment is
        /// Spread. Example: with Height 30 and VerticalAlign NotSet, which resolves to Spread by
        /// default, setting 20 has no effect, while -1 is always accepted.
        /// </summary>
        [LocalizedDescription("InputComponent.ElementHeight", "The height of the inner element.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        public virtual int ElementHeight
        {
            get
            {
                return _el.GetIndex();
            }
            set
            {
                if(!Initializing && value != -1 && Height != -1)
                    if(EffectiveVerticalAlign == InputContentAlignment.Spread)
                        return;
                _el.SetIndex(value);
            }
        }

        /// <summary>
        /// Skips the value when it equals the default or when a fixed Height with Spread alignment
        /// makes it ignored.
        /// </summary>
        protected virtual bool ShouldSerializeElementHeight()
        {
            return ElementHeight != DefaultElementHeight && (Height == -1 || EffectiveVerticalAlign != InputContentAlignment.Spread);
        }

        protected virtual void ResetElementHeight()
        {
            ElementHeight = DefaultElementHeight;
        }

        /// <summary>
        /// Subclasses may override this; ResetElementHeight, ShouldSerializeElementHeight and the
        /// layout setters all go through it.
        /// </summary>
        protected virtual int DefaultElementHeight
        {
            get
            {
                return -1;
            }
        }

        [LocalizedDescription("InputComponent.ElementWidth", "The width of the inner element.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        public virtual int ElementWidth
        {
            get
            {
                return _el.GetLevel();
            }
            set
            {
                if(!Initializing && value != -1 && Width != -1)
                    if(EffectiveHorizontalAlign == InputContentAlignment.Spread)
                        return;
                _el.SetLevel(value);
            }
        }

        protected virtual bool ShouldSerializeElementWidth()
        {
            return ElementWidth != DefaultElementWidth && (Width == -1 || EffectiveHorizontalAlign != InputContentAlignment.Spread);
        }

        protected virtual void ResetElementWidth()
        {
            ElementWidth = DefaultElementWidth;
        }

        protected virtual int DefaultElementWidth
        {
            get
            {
                return -1;
            }
        }

        /// <summary>
        /// Reports -1 while the element sizes its height automatically, otherwise the element's
        /// outer height.
        /// </summary>
        [LocalizedDescription("InputComponent.Height", "The height of the component. Set to -1 to let the component calculate it automatically.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        [RefreshProperties(RefreshProperties.Repaint)]
        public virtual int Height
        {
            get
            {
                if(_el.IsAutoHeight())
                    return -1;
                return _el.GetOuterHeight();
            }
            set
            {
                bool VAStateChanged = false;
                // XOR of the two equality tests (== binds tighter than ^) is true only when
                // switching between -1 and a fixed value. Example: going from -1 to 40 under
                // Spread marks the change, so ElementHeight is reset after the new height is
                // applied; going from 40 to 50 does not.
                if(!Initializing && Height == -1 ^ value == -1)
                    VAStateChanged = EffectiveVerticalAlign == InputContentAlignment.Spread;
                ((IFrameworkElement)_el).SetOuterHeight(value);
                if (VAStateChanged)
                    ResetElementHeight();
            }
        }

        /// <summary>
        /// Not virtual, but it compares against the virtual DefaultHeight, so subclasses with
        /// another default still serialize correctly.
        /// </summary>
        protected bool ShouldSerializeHeight()
        {
            return Height != DefaultHeight;
        }

        protected virtual void ResetHeight()
        {
            Height = DefaultHeight;
        }

        protected virtual int DefaultHeight
        {
            get
            {
                return -1;
            }
        }

        /// <summary>
        /// Reports -1 while the element sizes its width automatically, otherwise the element's
        /// outer width.
        /// </summary>
        [LocalizedDescription("InputComponent.Width", "The width of the component. Set to -1 to have the component calculate it automatically.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        [RefreshProperties(RefreshProperties.Repaint)]
        public virtual int Width
        {
            get
            {
                if(_el.IsAutoWidth())
                    return -1;
                return _el.GetOuterWidth();
            }
            set
            {
                bool HAStateChanged = false;
                // Same XOR test as Height: only a switch between automatic (-1) and fixed width
                // under Spread alignment triggers the ElementWidth reset that follows.
                if(!Initializing && Width == -1 ^ value == -1)
                    HAStateChanged = EffectiveHorizontalAlign == InputContentAlignment.Spread;
                ((IFrameworkElement)_el).SetOuterWidth(value);
                if (HAStateChanged)
                    ResetElementWidth();
            }
        }

        protected bool ShouldSerializeWidth()
        {
            return Width != DefaultWidth;
        }

        protected virtual void ResetWidth()
        {
            Width = DefaultWidth;
        }

        protected virtual int DefaultWidth
        {
            get
            {
                return -1;
            }
        }

        /// <summary>
        /// Stored as the style's ContentAlignment. During initialization the value is stored
        /// without side effects. Afterwards, ElementWidth is reset whenever the effective alignment
        /// moves into or out of Spread. Example: NotSet, which resolves to Spread by default,
        /// changed to Center resets ElementWidth; Center changed to Right does not.
        /// </summary>
        [LocalizedDescription("InputComponent.HorizontalAlign", "Gets or sets how content is horizontally aligned within the InputComponent.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        [DefaultValue(InputContentAlignment.NotSet)]
        [RefreshProperties(RefreshProperties.Repaint)]
        public virtual InputContentAlignment HorizontalAlign
        {
            get
            {
                return _style.ContentAlignment;
            }
            set
            {
                if (Initializing)
                {
                    _style.ContentAlignment = value;
                    return;
                }
                else
                {
                    bool oldStretch = EffectiveHorizontalAlign == InputContentAlignment.Spread;
                    _style.ContentAlignment = value;
                    if (oldStretch ^ EffectiveHorizontalAlign == InputContentAlignment.Spread)
                        ResetElementWidth();
                }
            }
        }

        /// <summary>
        /// What NotSet resolves to horizontally. The base item treats it as Spread, and subclasses
        /// can override this.
        /// </summary>
        protected virtual InputContentAlignment NotSetHorizontalAlign
        {
            get
            {
                return InputContentAlignment.Spread;
            }
        }

        /// <summary>
        /// The alignment the layout rules test: the explicit value, or the subclass's NotSet
        /// fallback.
        /// </summary>
        internal InputContentAlignment EffectiveHorizontalAlign
        {
            get
            {
                InputContentAlignment res = HorizontalAlign;
                if (res == InputContentAlignment.NotSet)
                    res = NotSetHorizontalAlign;
                return res;
            }
        }

        /// <summary>
        /// Converts by casting the underlying number, so it maps members of the two enums that
        /// share a numeric value.
        /// </summary>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Obsolete("Use the InputComponent.HorizontalAlign property instead.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ContentAlignment HorizontalAlignment
        {
            get
            {
                return (ContentAlignment)HorizontalAlign;
            }
            set
            {
                HorizontalAlign = (InputContentAlignment)value;
            }
        }

        /// <summary>
        /// Stored as the style's SecondaryContentAlignment. Outside initialization, moving into or
        /// out of effective Spread resets ElementHeight.
        /// </summary>
        [LocalizedDescription("InputComponent.VerticalAlign", "Gets or sets how content is vertically aligned within the InputComponent.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        [DefaultValue(InputContentAlignment.NotSet)]
        [RefreshProperties(RefreshProperties.Repaint)]
        public virtual InputContentAlignment VerticalAlign
        {
            get
            {
                return _style.SecondaryContentAlignment;
            }
            set
            {
                if (Initializing)
                {
                    _style.SecondaryContentAlignment = value;
                    return;
                }
                else
                {
                    bool oldStretch = EffectiveVerticalAlign == InputContentAlignment.Spread;
                    _style.SecondaryContentAlignment = value;
                    if (oldStretch ^ EffectiveVerticalAlign == InputContentAlignment.Spread)
                        ResetElementHeight();
                }
            }
        }

        /// <summary>
        /// What NotSet resolves to vertically; Spread unless a subclass overrides it.
        /// </summary>
        protected virtual InputContentAlignment NotSetVerticalAlign
        {
            get
            {
                return InputContentAlignment.Spread;
            }
        }

        internal InputContentAlignment EffectiveVerticalAlign
        {
            get
            {
                InputContentAlignment res = VerticalAlign;
                if (res == InputContentAlignment.NotSet)
                    res = NotSetVerticalAlign;
                return res;
            }
        }

        /// <summary>
        /// Casts the underlying number between ContentAlignment and InputContentAlignment, the same
        /// way the horizontal counterpart does.
        /// </summary>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Obsolete("Use the InputComponent.VerticalAlign property instead.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ContentAlignment VerticalAlignment
        {
            get
            {
                return (ContentAlignment)VerticalAlign;
            }
            set
            {
                VerticalAlign = (InputContentAlignment)value;
            }
        }

        /// <summary>
        /// On a real change, the element re-reads panel-derived settings and lays itself out again;
        /// assigning the same padding does nothing.
        /// </summary>
        [LocalizedDescription("InputComponent.Padding", "Specifies padding within the input component.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        public virtual Padding Padding
        {
            get
            {
                return _padding;
            }
            set
            {
                if (_padding != value)
                {
                    _padding = value;
                    _el.RefreshFromPanel();
                    _el.PerformLayout();
                }
            }
        }

        protected bool ShouldSerializePadding()
        {
            return Padding != DefaultPadding;
        }

        /// <summary>
        /// Not virtual; it restores the value from the virtual DefaultPadding.
        /// </summary>
        protected void ResetPadding()
        {
            Padding = DefaultPadding;
        }

        /// <summary>
        /// Zero on every side. It is also read in the constructor, so an override must not depend
        /// on subclass fields being initialized.
        /// </summary>
        protected virtual Padding DefaultPadding
        {
            get
            {
                return new Padding(0);
            }
        }

        #endregion

        #region Behavior State

        /// <summary>
        /// While the item is locked for having no data, Enabled reads and writes the saved value
        /// instead of the element's own flag. User changes made during the lock therefore take
        /// effect when UpdateEnabledState unlocks it.
        /// </summary>
        [LocalizedDescription("InputComponent.Enabled", "Indicates whether the component can respond to user interaction.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(true)]
        public virtual bool Enabled
        {
            get
            {
                return _el.IsLocked() ? _el.IsDetached() : _el.GetEnabled();
            }
            set
            {
                if (_el.IsLocked())
                    _el.SetDetached(value);
                else
                    _el.SetEnabled(value);
            }
        }

        /// <summary>
        /// The requested value is always stored, but the element is made visible regardless when
        /// there is no panel or the panel is in design mode; otherwise it is visible only for
        /// Visibility.Visible. A change triggers a layout pass.
        /// </summary>
        [LocalizedDescription("InputComponent.Visibility", "The display state of the component.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(Visibility.Visible)]
        public virtual Visibility Visibility
        {
            get
            {
                return _visibility;
            }
            set
            {
                if (_visibility != value)
                {
                    _visibility = value;
                    _el.SetVisible(_panel == null || _panel.InDesignMode ? true : value == Visibility.Visible);
                    _el.PerformLayout();
                }
            }
        }

        /// <summary>
        /// Stored in the element's detached flag.
        /// </summary>
        [LocalizedDescription("InputComponent.TabStop", "Indicates whether the user can give the focus to this component using the TAB key.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(true)]
        public virtual bool TabStop
        {
            get
            {
                return _el.HasDetachedFlag();
            }
            set
            {
                _el.SetDetachedFlag(value);
            }
        }

        /// <summary>
        /// Read and written directly on the element's break type; nothing is cached here.
        /// </summary>
        [LocalizedDescription("InputComponent.Break", "Specifies how the layout should break the flow after the component.")]
        [LocalizedCategory("Layout")]
        [Localizable(true)]
        [DefaultValue(BreakType.Row)]
        public virtual BreakType Break
        {
            get
            {
                return _el.GetBreakType();
            }
            set
            {
                _el.SetBreakType(value);
            }
        }

        /// <summary>
        /// Null is stored as empty. A change reapplies the tool tip, where ErrorText takes
        /// precedence when it is not empty.
        /// </summary>
        [LocalizedDescription("InputComponent.ToolTip", "The text that appears as a ToolTip for this component (may include HTML tags).")]
        [LocalizedCategory("Behavior")]
        [DefaultValue("")]
        [Editor("C1.Win.C1InputPanel.Design.ToolTipEditor, C1.Win.C1InputPanel.4.Design", typeof(System.Drawing.Design.UITypeEditor))]
        [Localizable(true)]
        public virtual string ToolTipText
        {
            get
            {
                return _el.GetText();
            }
            set
            {
                if (value == null)
                    value = string.Empty;

                if (value != ToolTipText)
                {
                    _el.SetText(value);
                    UpdateToolTip();
                }
            }
        }

        /// <summary>
        /// Stored as the element's text override. When it is not empty, UpdateToolTip shows it
        /// instead of ToolTipText.
        /// </summary>
        [LocalizedDescription("InputComponent.ErrorText", "Error description string with optional HTML tags.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue("")]
        [Editor("C1.Win.C1InputPanel.Design.ToolTipEditor, C1.Win.C1InputPanel.4.Design", typeof(System.Drawing.Design.UITypeEditor))]
        [Localizable(true)]
        public virtual string ErrorText
        {
            get
            {
                return _el.GetTextOverride();
            }
            set
            {
                if (value == null)
                    value = string.Empty;

                if (value != ErrorText)
                {
                    _el.SetTextOverride(value);
                    UpdateToolTip();
                }
            }
        }

        /// <summary>
        /// Kept on the element rather than in this component.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [Localizable(false)]
        public object Tag
        {
            get
            {
                return _el.GetTag();
            }
            set
            {
                _el.SetTag(value);
            }
        }

        #endregion

        #region Appearance State

        /// <summary>
        /// The base item has no text: the getter returns an empty string and the setter throws
        /// NotSupportedException. Subclasses that carry text override both. BoundValue, LoadFromXml
        /// and SaveToXml all go through this property.
        /// </summary>
        [LocalizedDescription("InputComponent.Text", "The text associated with this component.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue("")]
        [Bindable(true)]
        [Localizable(true)]
        public virtual string Text
        {
            get
            {
                return string.Empty;
            }
            set
            {
                throw new NotSupportedException(Localizer.GetString("Setting the Text property is not supported."));
            }
        }

        /// <summary>
        /// Read from the element on every access, so it reflects the latest layout.
        /// </summary>
        [LocalizedDescription("Gets the position of the component within its parent.")]
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Rectangle Bounds
        {
            get
            {
                return _el.GetBounds();
            }
        }

        /// <summary>
        /// Stored in the style. Null means no font was set; LoadFromXml assigns null when the
        /// attribute is missing.
        /// </summary>
        [LocalizedDescription("InputComponent.Font", "The Font used by the InputComponent.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(null)]
        [Localizable(true)]
        public Font Font
        {
            get
            {
                return _style.Font;
            }
            set
            {
                _style.Font = value;
            }
        }

        /// <summary>
        /// Stored in the style's Emphasized flag.
        /// </summary>
        [LocalizedDescription("InputComponent.FontPadding", "Indicates whether the InputComponent should use padding to avoid text clipping.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(false)]
        [Localizable(true)]
        public virtual bool FontPadding
        {
            get
            {
                return _style.Emphasized;
            }
            set
            {
                _style.Emphasized = value;
            }
        }

        /// <summary>
        /// Stored in the style's BackColor member. Transparent serves as the unset value for
        /// ShouldSerializeForeColor and ResetForeColor.
        /// </summary>
        [LocalizedDescription("InputComponent.ForeColor", "The Color used to display text in the InputComponent.")]
        [LocalizedCategory("Appearance")]
        public Color ForeColor
        {
            get
            {
                return _style.BackColor;
            }
            set
            {
                _style.BackColor = value;
            }
        }

        /// <summary>
        /// Transparent means unset, so only another color is serialized, including as "foreColor0x"
        /// in SaveToXml.
        /// </summary>
        protected bool ShouldSerializeForeColor()
        {
            return ForeColor != System.Drawing.Color.Transparent;
        }

        protected void ResetForeColor()
        {
            ForeColor = System.Drawing.Color.Transparent;
        }

        #endregion

        #region Events & Delegates

        /// <summary>
        /// Every event below uses the same accessor pattern: handlers are combined into a private
        /// delegate field without a lock.
        /// </summary>
        [LocalizedDescription("InputComponent.Validating", "Fires to validate the contents of a component before it loses focus.")]
        [LocalizedCategory("Focus")]
        public event CancelEventHandler Validating
        {
            add
            {
                // Compare-exchange loop: build the combined delegate from the value last seen, and
                // store it only if the field still holds that value. If another thread changed the
                // field in between, retry with the new value, so no concurrent subscription is
                // lost.
                CancelEventHandler prev, curr = this._validatingEvent;
                do
                {
                    prev = curr;
                    CancelEventHandler next = (CancelEventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._validatingEvent, next, prev);
                } while (curr != prev);
            }
            // Same loop with Delegate.Remove; removing a handler that was never added leaves the
            // delegate unchanged.
            remove
            {
                CancelEventHandler prev, curr = this._validatingEvent;
                do
                {
                    prev = curr;
                    CancelEventHandler next = (CancelEventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._validatingEvent, next, prev);
                } while (curr != prev);
            }
        }

        /// <summary>
        /// Handlers can set e.Cancel, and the caller of RaiseValidating reads the result from the
        /// same CancelEventArgs.
        /// </summary>
        protected virtual void OnValidating(CancelEventArgs e)
        {
            if (_validatingEvent != null)
                _validatingEvent(this, e);
        }

        /// <summary>
        /// Entry point for the panel; it skips disposed items so handlers never see one.
        /// </summary>
        internal void RaiseValidating(CancelEventArgs e)
        {
            if (!IsDisposed)
                OnValidating(e);
        }

        [LocalizedDescription("InputComponent.Validated", "Fires after the contents of a component have been validated.")]
        [LocalizedCategory("Focus")]
        public event EventHandler Validated
        {
            add
            {
                EventHandler prev, curr = this._validatedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._validatedEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._validatedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._validatedEvent, next, prev);
                } while (curr != prev);
            }
        }

        /// <summary>
        /// Raises the Validated event on the stored handler list.
        /// </summary>
        protected virtual void OnValidated(EventArgs e)
        {
            if (_validatedEvent != null)
                _validatedEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items, as the other Raise methods do.
        /// </summary>
        internal void RaiseValidated(EventArgs e)
        {
            if (!IsDisposed)
                OnValidated(e);
        }

        /// <summary>
        /// Same compare-exchange accessor pattern as Validating.
        /// </summary>
        [LocalizedDescription("InputComponent.KeyDown", "Fires when a key is pressed while the component has focus.")]
        [LocalizedCategory("Key")]
        public event KeyEventHandler KeyDown
        {
            add
            {
                KeyEventHandler prev, curr = this._keyDownEvent;
                do
                {
                    prev = curr;
                    KeyEventHandler next = (KeyEventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._keyDownEvent, next, prev);
                } while (curr != prev);
            }
            remove 
            {
                KeyEventHandler prev, curr = this._keyDownEvent;
                do
                {
                    prev = curr;
                    KeyEventHandler next = (KeyEventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._keyDownEvent, next, prev);
                } while (curr != prev);
            }
        }

        /// <summary>
        /// Handlers receive the same KeyEventArgs instance, so flags they set are visible to the
        /// caller after RaiseKeyDown returns.
        /// </summary>
        protected virtual void OnKeyDown(KeyEventArgs e)
        {
            if (_keyDownEvent != null)
                _keyDownEvent(this, e);
        }

        /// <summary>
        /// Passes the key arguments through unchanged for items that are not disposed.
        /// </summary>
        internal void RaiseKeyDown(KeyEventArgs e)
        {
            if (!IsDisposed)
                OnKeyDown(e);
        }

        [LocalizedDescription("InputComponent.KeyPress", "Fires when a key is pressed while the component has focus.")]
        [LocalizedCategory("Key")]
        public event KeyPressEventHandler KeyPress
        {
            add
            {
                KeyPressEventHandler prev, curr = this._keyPressEvent;
                do
                {
                    prev = curr;
                    KeyPressEventHandler next = (KeyPressEventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._keyPressEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                KeyPressEventHandler prev, curr = this._keyPressEvent;
                do
                {
                    prev = curr;
                    KeyPressEventHandler next = (KeyPressEventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._keyPressEvent, next, prev);
                } while (curr != prev);
            }
        }

        /// <summary>
        /// Handlers share the KeyPressEventArgs instance, so a Handled flag they set reaches the
        /// caller.
        /// </summary>
        protected virtual void OnKeyPress(KeyPressEventArgs e)
        {
            if (_keyPressEvent != null)
                _keyPressEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items.
        /// </summary>
        internal void RaiseKeyPress(KeyPressEventArgs e)
        {
            if (!IsDisposed)
                OnKeyPress(e);
        }

        [LocalizedDescription("InputComponent.KeyUp", "Fires when a key is released while the component has focus.")]
        [LocalizedCategory("Key")]
        public event KeyEventHandler KeyUp
        {
            add
            {
                KeyEventHandler prev, curr = this._keyUpEvent;
                do
                {
                    prev = curr;
                    KeyEventHandler next = (KeyEventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._keyUpEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                KeyEventHandler prev, curr = this._keyUpEvent;
                do
                {
                    prev = curr;
                    KeyEventHandler next = (KeyEventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._keyUpEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnKeyUp(KeyEventArgs e)
        {
            if (_keyUpEvent != null)
                _keyUpEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items, like RaiseKeyDown.
        /// </summary>
        internal void RaiseKeyUp(KeyEventArgs e)
        {
            if (!IsDisposed)
                OnKeyUp(e);
        }

        [LocalizedDescription("InputComponent.GotFocus", "Fires when the component receives the focus.")]
        [LocalizedCategory("Focus")]
        public event EventHandler GotFocus
        {
            add
            {
                EventHandler prev, curr = this._gotFocusEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._gotFocusEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._gotFocusEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._gotFocusEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnGotFocus(EventArgs e)
        {
            if (_gotFocusEvent != null)
                _gotFocusEvent(this, e);
        }

        /// <summary>
        /// Takes no arguments and raises with EventArgs.Empty.
        /// </summary>
        internal void RaiseGotFocus()
        {
            if (!IsDisposed)
                OnGotFocus(EventArgs.Empty);
        }

        [LocalizedDescription("InputComponent.LostFocus", "Fires when the component loses the focus.")]
        [LocalizedCategory("Focus")]
        public event EventHandler LostFocus
        {
            add
            {
                EventHandler prev, curr = this._lostFocusEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._lostFocusEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._lostFocusEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._lostFocusEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnLostFocus(EventArgs e)
        {
            if (_lostFocusEvent != null)
                _lostFocusEvent(this, e);
        }

        /// <summary>
        /// Raises with EventArgs.Empty unless the item is disposed.
        /// </summary>
        internal void RaiseLostFocus()
        {
            if (!IsDisposed)
                OnLostFocus(EventArgs.Empty);
        }

        [LocalizedDescription("InputComponent.Click", "Fires when the component is clicked.")]
        [LocalizedCategory("Action")]
        public event EventHandler Click
        {
            add
            {
                EventHandler prev, curr = this._clickEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._clickEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._clickEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._clickEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnClick(EventArgs e)
        {
            if (_clickEvent != null)
                _clickEvent(this, e);
        }

        /// <summary>
        /// The mouse capture is released through NativeMethods before the handlers run.
        /// </summary>
        internal void RaiseClick()
        {
            if (!IsDisposed)
            {
                NativeMethods.ReleaseCapture();
                OnClick(EventArgs.Empty);
            }
        }

        [LocalizedDescription("InputComponent.DoubleClick", "Fires when the component is double-clicked.")]
        [LocalizedCategory("Action")]
        public event EventHandler DoubleClick
        {
            add
            {
                EventHandler prev, curr = this._doubleClickEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._doubleClickEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._doubleClickEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._doubleClickEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnDoubleClick(EventArgs e)
        {
            if (_doubleClickEvent != null)
                _doubleClickEvent(this, e);
        }

        /// <summary>
        /// Releases the mouse capture first, as RaiseClick does, then raises DoubleClick.
        /// </summary>
        internal void RaiseDoubleClick()
        {
            if (!IsDisposed)
            {
                NativeMethods.ReleaseCapture();
                OnDoubleClick(EventArgs.Empty);
            }
        }

        [LocalizedDescription("InputComponent.ContextMenuShowing", "Fires when the context menu should appear.")]
        [LocalizedCategory("Behavior")]
        public event ContextMenuShowingEventHandler ContextMenuShowing
        {
            add
            {
                ContextMenuShowingEventHandler prev, curr = this._contextMenuShowingEvent;
                do
                {
                    prev = curr;
                    ContextMenuShowingEventHandler next = (ContextMenuShowingEventHandler)Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._contextMenuShowingEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                ContextMenuShowingEventHandler prev, curr = this._contextMenuShowingEvent;
                do
                {
                    prev = curr;
                    ContextMenuShowingEventHandler next = (ContextMenuShowingEventHandler)Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._contextMenuShowingEvent, next, prev);
                } while (curr != prev);
            }
        }

        /// <summary>
        /// Handlers get the ContextMenuShowingEventArgs instance the caller passed in, so changes
        /// they make are visible to the caller.
        /// </summary>
        protected virtual void OnContextMenuShowing(ContextMenuShowingEventArgs e)
        {
            if (_contextMenuShowingEvent != null)
                _contextMenuShowingEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items.
        /// </summary>
        internal void RaiseContextMenuShowing(ContextMenuShowingEventArgs e)
        {
            if (!IsDisposed)
                OnContextMenuShowing(e);
        }

        [LocalizedDescription("InputComponent.TextChanged", "Fires when the value of the Text property changes.")]
        [LocalizedCategory("Property Changed")]
        public event EventHandler TextChanged
        {
            add
            {
                EventHandler prev, curr = this._textChangedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._textChangedEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._textChangedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._textChangedEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnTextChanged(EventArgs e)
        {
            if (_textChangedEvent != null)
                _textChangedEvent(this, e);
        }

        /// <summary>
        /// Also raises BoundValueChanged, since BoundValue is derived from Text in the base item.
        /// Subclasses that override this and still want bound-value notification must keep that
        /// second call.
        /// </summary>
        internal virtual void RaiseTextChanged()
        {
            if (!IsDisposed)
            {
                OnTextChanged(EventArgs.Empty);
                RaiseBoundValueChanged(EventArgs.Empty);
            }
        }

        [LocalizedDescription("InputComponent.BoundValueChanged", "Fires when the value of the BoundValue property changes.")]
        [LocalizedCategory("Property Changed")]
        public event EventHandler BoundValueChanged
        {
            add
            {
                EventHandler prev, curr = this._boundValueChangedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._boundValueChangedEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._boundValueChangedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._boundValueChangedEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnBoundValueChanged(EventArgs e)
        {
            if (_boundValueChangedEvent != null)
                _boundValueChangedEvent(this, e);
        }

        /// <summary>
        /// Raises BoundValueChanged with EventArgs.Empty unless the item is disposed.
        /// </summary>
        internal void RaiseBoundValueChanged(EventArgs e)
        {
            if (!IsDisposed)
                OnBoundValueChanged(EventArgs.Empty);
        }

        [LocalizedDescription("InputComponent.ChangeCommitted", "Fires when the user commits changes to the component contents.")]
        [LocalizedCategory("Behavior")]
        public event EventHandler ChangeCommitted
        {
            add
            {
                EventHandler prev, curr = this._changeCommittedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._changeCommittedEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._changeCommittedEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._changeCommittedEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnChangeCommitted(EventArgs e)
        {
            if (_changeCommittedEvent != null)
                _changeCommittedEvent(this, e);
        }

        /// <summary>
        /// Raised when the user commits a change; disposed items are skipped.
        /// </summary>
        internal void RaiseChangeCommitted()
        {
            if (!IsDisposed)
                OnChangeCommitted(EventArgs.Empty);
        }

        [LocalizedDescription("InputComponent.ChangeCanceled", "Fires when the user cancels changes to the component contents.")]
        [LocalizedCategory("Behavior")]
        public event EventHandler ChangeCanceled
        {
            add
            {
                EventHandler prev, curr = this._changeCanceledEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._changeCanceledEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._changeCanceledEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._changeCanceledEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnChangeCanceled(EventArgs e)
        {
            if (_changeCanceledEvent != null)
                _changeCanceledEvent(this, e);
        }

        /// <summary>
        /// Raised when the user cancels a change; disposed items are skipped.
        /// </summary>
        internal void RaiseChangeCanceled()
        {
            if (!IsDisposed)
                OnChangeCanceled(EventArgs.Empty);
        }

        [LocalizedDescription("InputComponent.MouseDown", "Fires when the user presses a mouse button on the component.")]
        [LocalizedCategory("Mouse")]
        public event MouseEventHandler MouseDown
        {
            add
            {
                MouseEventHandler prev, curr = this._mouseDownEvent;
                do
                {
                    prev = curr;
                    MouseEventHandler next = (MouseEventHandler)Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseDownEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                MouseEventHandler prev, curr = this._mouseDownEvent;
                do
                {
                    prev = curr;
                    MouseEventHandler next = (MouseEventHandler)Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseDownEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnMouseDown(MouseEventArgs e)
        {
            if (_mouseDownEvent != null)
                _mouseDownEvent(this, e);
        }

        /// <summary>
        /// Virtual, unlike most Raise methods, so a subclass can intercept mouse-down handling.
        /// </summary>
        internal virtual void RaiseMouseDown(MouseEventArgs e)
        {
            if (!IsDisposed)
                OnMouseDown(e);
        }

        [LocalizedDescription("InputComponent.MouseMove", "Fires when the user moves the mouse over the component.")]
        [LocalizedCategory("Mouse")]
        public event MouseEventHandler MouseMove
        {
            add
            {
                MouseEventHandler prev, curr = this._mouseMoveEvent;
                do
                {
                    prev = curr;
                    MouseEventHandler next = (MouseEventHandler)Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseMoveEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                MouseEventHandler prev, curr = this._mouseMoveEvent;
                do
                {
                    prev = curr;
                    MouseEventHandler next = (MouseEventHandler)Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseMoveEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnMouseMove(MouseEventArgs e)
        {
            if (_mouseMoveEvent != null)
                _mouseMoveEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items.
        /// </summary>
        internal void RaiseMouseMove(MouseEventArgs e)
        {
            if (!IsDisposed)
                OnMouseMove(e);
        }

        [LocalizedDescription("InputComponent.MouseUp", "Fires when the user releases a mouse button over the component.")]
        [LocalizedCategory("Mouse")]
        public event MouseEventHandler MouseUp
        {
            add
            {
                MouseEventHandler prev, curr = this._mouseUpEvent;
                do
                {
                    prev = curr;
                    MouseEventHandler next = (MouseEventHandler)Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseUpEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                MouseEventHandler prev, curr = this._mouseUpEvent;
                do
                {
                    prev = curr;
                    MouseEventHandler next = (MouseEventHandler)Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseUpEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnMouseUp(MouseEventArgs e)
        {
            if (_mouseUpEvent != null)
                _mouseUpEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items.
        /// </summary>
        internal void RaiseMouseUp(MouseEventArgs e)
        {
            if (!IsDisposed)
                OnMouseUp(e);
        }

        [LocalizedDescription("InputComponent.MouseEnter", "Fires when the mouse enters the bounds of a component.")]
        [LocalizedCategory("Mouse")]
        public event EventHandler MouseEnter
        {
            add
            {
                EventHandler prev, curr = this._mouseEnterEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseEnterEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._mouseEnterEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseEnterEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnMouseEnter(EventArgs e)
        {
            if (_mouseEnterEvent != null)
                _mouseEnterEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items.
        /// </summary>
        internal void RaiseMouseEnter(EventArgs e)
        {
            if (!IsDisposed)
                OnMouseEnter(e);
        }

        [LocalizedDescription("InputComponent.MouseLeave", "Fires when the mouse leaves the bounds of a component.")]
        [LocalizedCategory("Mouse")]
        public event EventHandler MouseLeave
        {
            add
            {
                EventHandler prev, curr = this._mouseLeaveEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Combine(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseLeaveEvent, next, prev);
                } while (curr != prev);
            }
            remove
            {
                EventHandler prev, curr = this._mouseLeaveEvent;
                do
                {
                    prev = curr;
                    EventHandler next = (EventHandler)System.Delegate.Remove(prev, value);
                    curr = Interlocked.CompareExchange(ref this._mouseLeaveEvent, next, prev);
                } while (curr != prev);
            }
        }

        protected virtual void OnMouseLeave(EventArgs e)
        {
            if (_mouseLeaveEvent != null)
                _mouseLeaveEvent(this, e);
        }

        /// <summary>
        /// Skips disposed items.
        /// </summary>
        internal void RaiseMouseLeave(EventArgs e)
        {
            if (!IsDisposed)
                OnMouseLeave(e);
        }

        #endregion

        #region Methods

        /// <summary>
        /// Delegates to the element's TryFocus and returns its result.
        /// </summary>
        public virtual bool Focus()
        {
            return _el.TryFocus(false);
        }

        /// <summary>
        /// Widths and heights are reset first, then both alignments are cleared. The element sizes
        /// are reset last; since -1 is accepted by their setters regardless of the Spread guard,
        /// these final resets take effect even if earlier steps already reset them.
        /// </summary>
        internal void ResetLayout()
        {
            ResetWidth();
            ResetHeight();
            HorizontalAlign = InputContentAlignment.NotSet;
            VerticalAlign = InputContentAlignment.NotSet;
            ResetElementWidth();
            ResetElementHeight();
        }

        #endregion

        #region Virtual State

        /// <summary>
        /// Items that host a real control return it here. With null, UpdateToolTip does nothing for
        /// this item.
        /// </summary>
        internal virtual Control ContainedControl
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Read only when the DataBindings collection is first created, and in RefreshBindings.
        /// Returning false leaves the cached source and the enabled lock without automatic updates
        /// from the binding collection.
        /// </summary>
        internal virtual bool ShouldAttachBindingEvents
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// When false, DataBindings_CollectionChanged leaves boundDataSource and boundField
        /// unchanged.
        /// </summary>
        internal virtual bool ShouldUpdateDataSource
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Capability flag that subclasses may turn off; the base item reports true.
        /// </summary>
        internal virtual bool SupportDoubleClick
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Capability flag that subclasses may turn off; the base item reports true.
        /// </summary>
        internal virtual bool SupportMouseEvents
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Subclasses can report false to mark a fixed width; the base item is sizable.
        /// </summary>
        internal virtual bool HorizontallySizable
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Subclasses can report false to mark a fixed height; the base item is sizable.
        /// </summary>
        internal virtual bool VerticallySizable
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Called by SetInputPanel after the panel changes, outside initialization. Subclasses with
        /// editable controls override it.
        /// </summary>
        internal virtual void UpdateReadOnly()
        {
        }

        #endregion

        #region Internal State

        /// <summary>
        /// True when the panel is read-only; with no panel it falls back to the element's
        /// ellipsized flag.
        /// </summary>
        internal bool IsReadOnly
        {
            get
            {
                bool ro = _panel != null ? _panel.ReadOnly : false;
                if (!ro)
                    ro = _el.IsEllipsized();
                return ro;
            }
        }

        /// <summary>
        /// Applies ErrorText when it is not empty, else ToolTipText, to the contained control
        /// through the panel's ToolTip. It needs a contained control, an attached panel and
        /// ShowToolTips enabled, and does nothing otherwise.
        /// </summary>
        internal void UpdateToolTip()
        {
            if (ContainedControl != null && _panel != null && _panel.ShowToolTips)
            {
                string toolTip = ErrorText.Length > 0 ? ErrorText : ToolTipText;
                _panel.ToolTip.SetToolTip(ContainedControl, toolTip);
            }
        }

        internal InputAppearance Style
        {
            get
            {
                return _style;
            }
        }

        /// <summary>
        /// True while there is no panel, so a component that is not yet attached takes the
        /// initialization shortcuts in the alignment setters and skips the Spread checks in the
        /// size setters.
        /// </summary>
        internal bool Initializing
        {
            get
            {
                return _panel == null || _panel.Initializing;
            }
        }

        /// <summary>
        /// Direct access to the inner element, which subclasses use to assign _el during
        /// CreateElement.
        /// </summary>
        internal IInputElement XInputElement
        {
            get
            {
                return _el;
            }
            set
            {
                _el = value;
            }
        }

        #endregion

        #region IContainer Members

        /// <summary>
        /// Exposes the Component's container through the interface.
        /// </summary>
        System.ComponentModel.IContainer IInputComponent.Container
        {
            get
            {
                return Container;
            }
        }

        #endregion
    }
}
