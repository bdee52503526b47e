/*
 * Provides a combo-box element for C1InputPanel that shows either its own list of InputComponents
 * or rows from a bound IList or IListSource. Nearly all appearance and behavior properties pass
 * straight through to an InputComboBoxElement created in CreateElement. When a data source is set,
 * PrepareObjects gets a CurrencyManager from the panel's BindingContext, resolves the
 * DisplayMember and ValueMember property descriptors, and subscribes to list and position changes.
 * RefreshListItems compares the bound rows with the current items and marks the element for sync
 * when they differ; RebuildItems then regenerates one InputOption per row and restores the
 * selection from lastSelectedValue. Selection changes are pushed back to a "SelectedValue" binding
 * by UpdateSelectedValue, and Load and Save persist the settings and child items as XML attributes
 * and elements.
 */
namespace C1.Win.C1InputPanel {
    using System;
    using System.Reflection;
    using System.Collections;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System.ComponentModel.Design;
    using System.Globalization;
    using System.Xml;
	using C1.Util.Localization;
    using C1.Framework;

    /// <summary>
    /// Represents an element which allows you to display a combo box in C1InputPanel.
    /// </summary>
    [DefaultEvent("ChangeCommitted")]
    public class InputComboBox : InputDropDown {
        /// <summary>
        /// Child components shown in the list. When a data manager exists they are regenerated from
        /// the bound rows by RebuildItems, so edits made to them directly do not survive a rebuild.
        /// </summary>
        InputComponentCollection items;
        /// <summary>
        /// CurrencyManager for the bound list, or null when unbound. HasDataManager and most data
        /// paths test this field to choose between bound and unbound behavior.
        /// </summary>
        private CurrencyManager dataManager;
        private PropertyDescriptor displayMemberProperty;
        private PropertyDescriptor valueMemberProperty;
        /// <summary>
        /// Binding member for DisplayMember. PrepareObjects resets it to empty when the member
        /// cannot be resolved against the data source.
        /// </summary>
        private BindingMemberInfo dataManagerBindingMemberInfo = new BindingMemberInfo(string.Empty);
        /// <summary>
        /// Binding member for ValueMember. It is only kept when it shares the BindingPath of the
        /// display member and names a non-list property of the rows.
        /// </summary>
        private BindingMemberInfo valueMemberBindingMemberInfo = new BindingMemberInfo(string.Empty);
        /// <summary>
        /// Last value reported through SelectedValueChanged; DBNull.Value means nothing is
        /// selected. UpdateSelectedValue uses it to detect changes, and RebuildItems uses it to
        /// reselect the matching row after the list is regenerated.
        /// </summary>
        private object lastSelectedValue = DBNull.Value;
        /// <summary>
        /// Value captured by SaveSelectedValue so that RestoreSelectedValue can reapply it later.
        /// </summary>
        private object savedSelectedValue = DBNull.Value;
        /// <summary>
        /// Non-null only while UpdateSelectedValue is writing to a binding. During that time the
        /// SelectedValue getter returns exactly this value.
        /// </summary>
        private object updSelectedValue;
        /// <summary>
        /// int.MaxValue marks that no SelectedIndex assignment is running. While one is running,
        /// the field holds the pending index, the getter returns it, and nested assignments are
        /// ignored.
        /// </summary>
        private int selectedIndexBuffer = int.MaxValue;
        private object dataSource;
        /// <summary>
        /// Re-entrancy guard for PrepareObjects. Events raised while a data source is being swapped
        /// cannot start a second swap.
        /// </summary>
        private bool bindingManagerUnderConstruction;
        /// <summary>
        /// True while an Initialized handler is attached to a data source that is still
        /// initializing. UnPrepareDataSource uses it to detach that handler.
        /// </summary>
        private bool hasInitializingSiteNotification;
        /// <summary>
        /// False while the data source reports that it is not yet initialized. PrepareObjects skips
        /// data manager resolution until OnHandleInitialization runs it again.
        /// </summary>
        private bool bindingManagerReady;
        /// <summary>
        /// Set only around SetValue when SelectedValue is assigned from outside.
        /// UpdateSelectedValue then does not write that same value back to the "SelectedValue"
        /// binding.
        /// </summary>
        private bool internalSetValue;

        /// <summary>
        /// This occurs when the DataSource property changes.
        /// </summary>
        [
        LocalizedDescription("InputComboBox.DataSourceChanged", "Fires when the DataSource property changes."),
        LocalizedCategory("Property Changed")
        ]
        public event EventHandler DataSourceChanged;

        /// <summary>
        /// This occurs when the DisplayMember property changes.
        /// </summary>
        [
        LocalizedDescription("InputComboBox.DisplayMemberChanged", "Fires when the DisplayMember property changes."),
        LocalizedCategory("Property Changed")
        ]
        public event EventHandler DisplayMemberChanged;

        /// <summary>
        /// This occurs when the ValueMember property changes.
        /// </summary>
        [
        LocalizedDescription("InputComboBox.ValueMemberChanged", "Fires when the ValueMember property changes."),
        LocalizedCategory("Property Changed")
        ]
        public event EventHandler ValueMemberChanged;

        /// <summary>
        /// This occurs when the SelectedValue property changes.
        /// </summary>
        [
        LocalizedCategory("Property Changed"),
        LocalizedDescription("InputComboBox.SelectedValueChanged", "Fires when the SelectedValue property changes.")
        ]
        public event EventHandler SelectedValueChanged;

        /// <summary>
        /// This occurs when the FormattingEnabled property changes.
        /// </summary>
        [
        LocalizedDescription("InputComboBox.FormattingEnabledChanged", "Fires when the FormattingEnabled property changes."),
        LocalizedCategory("Property Changed")
        ]
        public event EventHandler FormattingEnabledChanged;

        /// <summary>
        /// This event allows the user to format the objects in the list of the InputComboBox when the list is populated from a 
        /// data source.
        /// </summary>
        [
        LocalizedDescription("InputComboBox.Format", "Formats a display value in the InputComboBox that is bound to a data source."),
        LocalizedCategory("Data")
        ]
        public event ListControlConvertEventHandler Format;

        /// <summary>
        /// This event occurs when the SelectedIndex property changes.
        /// </summary>
        [
        LocalizedCategory("Behavior"),
        LocalizedDescription("InputComboBox.SelectedIndexChanged", "Fires when the value of the SelectedIndex property changes.")
        ]
        public event EventHandler SelectedIndexChanged;

        /// <summary>
        /// This event occurs when the HighlightedIndex property changes.
        /// </summary>
        [
        LocalizedDescription("InputComboBox.HighlightedIndexChanged", "Fires when the value of the HighlightedIndex property changes."),
        LocalizedCategory("Behavior")
        ]
        public event EventHandler HighlightedIndexChanged;

        /// <summary>
        /// This event occurs when the BoundValue property changes.
        /// </summary>
        [
        Browsable(false),
        EditorBrowsable(EditorBrowsableState.Never),
        ]
        public event EventHandler BoundValueChanged;

        #region Constructor
        /// <summary>
        /// Initializes a new InputComboBox object with the default values of all its properties.
        /// </summary>
        public InputComboBox() {
        }
        #endregion Constructor

        /// <summary>
        /// The width of 100 matches DefaultElementWidth and DefaultWidth, so a new element starts
        /// at its default size.
        /// </summary>
        internal override void CreateElement() {
            this.XInputElement = new InputComboBoxElement(this);
            this.XInputElement.Width = 100;
            XInputElement.WidthTemplate = 100;
        }

        internal override void CreateCollection() {
            this.items = new InputComponentCollection(this);
        }

        internal override void ClearCollection() {
            this.items.Clear(true);
        }

        /// <summary>
        /// Children clear their own collections first. The combo box then clears its Items
        /// collection between OnComponentChanging and OnComponentChanged, so the designer records
        /// the change to the "Items" property.
        /// </summary>
        internal override void ClearCollectionOnDesignSurface(IComponentChangeService changeService) {
            foreach (InputComponent item in this.items) {
                item.ClearCollectionOnDesignSurface(changeService);
            }

            PropertyDescriptor pd = TypeDescriptor.GetProperties(this)["Items"];
            changeService.OnComponentChanging(this, pd);
            this.items.Clear(true);
            changeService.OnComponentChanged(this, pd, null, null);
        }

        internal override InputComponentCollection GetComponents() {
            return this.items;
        }

        internal override IElementCollection GetElements() {
            return ((InputComboBoxElement)this.XInputElement).GetElements();
        }

        /// <summary>
        /// These are the types the collection editor can add. The order matters because
        /// GetDefaultNewTypeIndex refers to a position in this array.
        /// </summary>
        internal override Type[] GetEditorNewTypes() {
            return new Type[] { typeof(InputGroupHeader), typeof(InputOption) };
        }

        /// <summary>
        /// Index 1 selects InputOption in the array from GetEditorNewTypes, so the editor adds
        /// options by default rather than group headers.
        /// </summary>
        internal override int GetDefaultNewTypeIndex() {
            return 1;
        }

        internal override string GetEditorCaption() {
            return Localizer.GetString("InputComboBox Item Collection Editor");
        }

        /// <summary>
        /// Clears any existing items first, so loading twice does not append a second copy of the
        /// children. Each attribute that is missing falls back to the same default that Save leaves
        /// out. An unrecognized enum name makes Enum.Parse throw.
        /// </summary>
        internal override void Load(XmlNode node) {
            this.items.Clear(true);
            base.Load(node, ElementKind.ComboBox);

            string st = InputUtil.Read(node, "dropDownStyle", string.Empty);
            if (st.Length > 0)
                this.DropDownStyle = (InputComboBoxStyle)Enum.Parse(typeof(InputComboBoxStyle), st);
            else
                this.DropDownStyle = InputComboBoxStyle.DropDown;

            st = InputUtil.Read(node, "autoCompleteMode", string.Empty);
            if (st.Length > 0)
                this.AutoCompleteMode = (InputAutoCompleteMode)Enum.Parse(typeof(InputAutoCompleteMode), st);
            else
                this.AutoCompleteMode = InputAutoCompleteMode.Append;
            this.AutoEllipsis = InputUtil.Read(node, "autoEllipsis", true);
            this.MaxLength = InputUtil.Read(node, "maxLength", 250);
            this.MaxDropDownItems = InputUtil.Read(node, "maxDropDownItems", 8);
            this.GripHandleVisible = InputUtil.Read(node, "gripHandleVisible", false);
            this.FormattingEnabled = InputUtil.Read(node, "formattingEnabled", false);
            this.UpdateListPosition = InputUtil.Read(node, "updateListPosition", true);
            this.ReadOnly = InputUtil.Read(node, "readOnly", false);

            st = InputUtil.Read(node, "textAlign", string.Empty);
            if (st.Length > 0)
                this.TextAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), st);
            else
                this.TextAlign = HorizontalAlignment.Left;

            // The MismatchValueErrorText setter ignores text that lacks "{0}". Stored text without
            // that placeholder therefore leaves the current message in place.
            st = InputUtil.Read(node, "mismatchValueErrorText", string.Empty);
            if (st.Length > 0)
                this.MismatchValueErrorText = st;
            else
                this.ResetMismatchValueErrorText();

            // Every XML child element becomes one item. Each component is added to the collection
            // before its own Load runs, so it already has its owner while it reads its settings.
            InputComponent child;
            foreach (XmlNode childNode in node.ChildNodes) {
                if (childNode.NodeType == XmlNodeType.Element) {
                    child = InputComponent.GetInstance(childNode);
                    this.items.Add(child);
                    child.Load(childNode);
                }
            }
        }

        /// <summary>
        /// Writes a "comboBox" element whose attributes mirror Load. Enum attributes are written
        /// only when they differ from their defaults. Numeric and boolean attributes are passed to
        /// InputUtil.Write together with the same defaults Load uses.
        /// </summary>
        internal override void Save(XmlWriter writer) {
            writer.WriteStartElement("comboBox");
            base.Save(writer, ElementKind.ComboBox);

            if (this.DropDownStyle != InputComboBoxStyle.DropDown) {
                writer.WriteAttributeString("dropDownStyle", this.DropDownStyle.ToString());
            }

            if (this.AutoCompleteMode != InputAutoCompleteMode.Append) {
                writer.WriteAttributeString("autoCompleteMode", this.AutoCompleteMode.ToString());
            }

            InputUtil.Write(writer, "autoEllipsis", this.AutoEllipsis, true);
            InputUtil.Write(writer, "maxLength", this.MaxLength, 250);
            InputUtil.Write(writer, "maxDropDownItems", this.MaxDropDownItems, 8);
            InputUtil.Write(writer, "gripHandleVisible", this.GripHandleVisible, false);
            InputUtil.Write(writer, "formattingEnabled", this.FormattingEnabled, false);
            InputUtil.Write(writer, "updateListPosition", this.UpdateListPosition, true);
            InputUtil.Write(writer, "readOnly", this.ReadOnly, false);

            if (this.TextAlign != HorizontalAlignment.Left) {
                writer.WriteAttributeString("textAlign", this.TextAlign.ToString());
            }

            if (this.ShouldSerializeMismatchValueErrorText()) {
                writer.WriteAttributeString("mismatchValueErrorText", this.MismatchValueErrorText);
            }

            // Child items are written as nested elements before the element is closed, which is
            // the shape Load reads back through node.ChildNodes.
            foreach (InputComponent item in this.items) {
                item.Save(writer);
            }

            writer.WriteEndElement();
        }

        #region Properties

        #region Designer Properties

        #region Behavior
        /// <summary>
        /// Gets or sets the data source object for the InputComboBox.
        /// </summary>
        [
        DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)
        , LocalizedDescription("InputComboBox.DataSource", "The data source object for the InputComboBox.")
        ]
        public override object DataSource {
            get { return this.dataSource; }
            // Only null, an IList, or an IListSource is accepted; anything else throws
            // ApplicationException. Assigning an equal object does nothing. A new source keeps the
            // current DisplayMember, which PrepareObjects then tries to resolve against it.
            set {
                if (value != null && !(value is IList) && !(value is IListSource)) {
                    throw new ApplicationException(Localizer.GetString("This DataSource is not supported."));
                }
                if (!object.Equals(this.dataSource, value)) {
                    PrepareObjects(value, this.dataManagerBindingMemberInfo, false);
                }
            }
        }

        /// <summary>
        /// Gets or sets the property to display for this InputComboBox.
        /// </summary>
        [
        DefaultValue(""),
        LocalizedCategory("Data"),
        LocalizedDescription("InputComboBox.DisplayMember", "The property to display for this InputComboBox."),
        Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof(System.Drawing.Design.UITypeEditor))
        ]
        public string DisplayMember {
            get { return this.dataManagerBindingMemberInfo.BindingMember; }
            // A null value is treated as empty. A changed member goes through PrepareObjects with
            // the current data source, which resolves the display property again, may replace the
            // data manager, and raises DisplayMemberChanged.
            set {
                if (value == null)
                    value = string.Empty;

                if (this.dataManagerBindingMemberInfo.BindingMember != value) {
                    BindingMemberInfo bindingMemberInfo = new BindingMemberInfo(value);
                    PrepareObjects(this.dataSource, bindingMemberInfo, false);
                }
            }
        }

        /// <summary>
        /// Gets or sets the property to use as the actual value for the items in the InputComboBox.
        /// </summary>
        [
        DefaultValue(""),
        LocalizedCategory("Data"),
        LocalizedDescription("InputComboBox.ValueMember", "The property to use as the actual value for the items in the InputComboBox."),
        Editor("System.Windows.Forms.Design.DataMemberFieldEditor, System.Design", typeof(System.Drawing.Design.UITypeEditor))
        ]
        public string ValueMember {
            get { return this.valueMemberBindingMemberInfo.BindingMember; }
            // A null value is treated as empty. The new member is stored first, and its descriptor
            // is cleared so it is resolved again from scratch.
            set {
                if (value == null)
                    value = string.Empty;

                if (this.valueMemberBindingMemberInfo.BindingMember != value) {
                    this.valueMemberBindingMemberInfo = new BindingMemberInfo(value);
                    PropertyDescriptor oldPropertyDescriptor = this.valueMemberProperty;
                    this.valueMemberProperty = null;
                    // With no DisplayMember set, the value member is also passed to PrepareObjects
                    // as the display member. Setting ValueMember to "Id" therefore makes
                    // DisplayMember "Id" as well.
                    if (this.dataManagerBindingMemberInfo.BindingMember.Length == 0) {
                        PrepareObjects(this.dataSource, this.valueMemberBindingMemberInfo, false);
                    }
                    else if (this.dataManager != null && value.Length > 0) {
                        // The value member must lie on the same path as the display member. For
                        // example, "Orders.Id" and "Orders.Name" share the path "Orders", but "Id"
                        // and "Orders.Name" do not.
                        if (this.valueMemberBindingMemberInfo.BindingPath == this.dataManagerBindingMemberInfo.BindingPath) {
                            foreach (PropertyDescriptor property in this.dataManager.GetItemProperties()) {
                                if (!typeof(IList).IsAssignableFrom(property.PropertyType) && property.Name == this.valueMemberBindingMemberInfo.BindingField) {
                                    this.valueMemberProperty = property;
                                    break;
                                }
                            }
                        }
                        // A member that cannot be resolved is reset to empty, so the ValueMember
                        // getter reports "" instead of the rejected name.
                        if (this.valueMemberProperty == null) {
                            this.valueMemberBindingMemberInfo = new BindingMemberInfo("");
                        }
                    }
                    // Notifications fire only when the resolved descriptor actually changes.
                    // NotifyValueMemberChanged resets lastSelectedValue, so it is re-read from the
                    // new member before SelectedValueChanged is raised.
                    if (this.valueMemberProperty != oldPropertyDescriptor) {
                        this.NotifyValueMemberChanged();
                        this.lastSelectedValue = this.SelectedValue;
                        this.NotifySelectedValueChanged();
                    }
                }
            }
        }        
        #endregion Behavior

        #region Appearance

        /// <summary>
        /// Gets or sets the style of the InputComboBox.
        /// </summary>
        [
        DefaultValue(InputComboBoxStyle.DropDown),
        LocalizedCategory("Appearance"),
        LocalizedDescription("InputComboBox.DropDownStyle", "Specifies the style of the InputComboBox.")
        ]
        public InputComboBoxStyle DropDownStyle {
            // Only two styles exist at the element level: anything other than DropDownList is
            // stored as DropDown.
            get {
                if (!((InputComboBoxElement)this.XInputElement).DropDown)
                    return InputComboBoxStyle.DropDownList;
                else
                    return InputComboBoxStyle.DropDown;
            }
            set {
                ((InputComboBoxElement)this.XInputElement).DropDown = value != InputComboBoxStyle.DropDownList;
            }
        }

        #endregion Appearance

        #region Behavior

        /// <summary>
        /// Gets or sets an option that controls how automatic completion works for the InputComboBox.
        /// </summary>
        [
        DefaultValue(InputAutoCompleteMode.Append),
        LocalizedCategory("Behavior"),
        LocalizedDescription("InputComboBox.AutoCompleteMode", "An option that controls how automatic completion works for the InputComboBox.")
        ]
        public InputAutoCompleteMode AutoCompleteMode {
            get { return ((InputComboBoxElement)this.XInputElement).AutoCompleteMode; }
            set { ((InputComboBoxElement)this.XInputElement).AutoCompleteMode = value; }
        }

        /// <summary>
        /// Gets or sets the collection of items in this InputComboBox.
        /// </summary>
        [
        LocalizedCategory("Behavior"),
        LocalizedDescription("InputComboBox.Items", "Collection of items in this InputComboBox."),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
        ]
        public InputComponentCollection Items {
            // When bound, the element is asked to Sync(false) before the collection is returned.
            get {
                if (this.HasDataManager) {
					((InputComboBoxElement)this.XInputElement).Sync(false);
				}
                return this.items;
            }
        }

        /// <summary>
        /// Indicates whether the Items collection should be serialized.
        /// </summary>
        protected bool ShouldSerializeItems() {
            // Bound items are regenerated from the data source, so they are serialized only when
            // the list is unbound and not empty.
            return !this.HasDataManager && (this.items.Count > 0);
        } // End of ShouldSerializeItems.

        /// <summary>
        /// Gets or sets the text part of the InputComboBox.
        /// </summary>
        public override string Text {
            // When both members are resolved, the text comes from the data row at SelectedIndex,
            // formatted through GetItemText, rather than from the editor. An index of -1 yields an
            // empty string.
            get {
                string text = string.Empty;
                if (this.UseDataMapping) {
                    int selectedIndex = this.SelectedIndex;
                    if (selectedIndex >= 0) {
                        text = this.GetItemText(this.dataManager.List[selectedIndex]);
                    }
                }
                else {
                    text = ((InputComboBoxElement)this.XInputElement).Text;
                }
                return text;
            }
            // A null value is treated as empty before it reaches the element.
            set {
                if (value == null)
                    value = string.Empty;
                ((InputComboBoxElement)this.XInputElement).Text = value;
            }
        }

        /// <summary>
        /// Enables the automatic handling of text that extends beyond
        /// the width of the component.
        /// </summary>
        [
        DefaultValue(true),
        LocalizedCategory("Behavior"),
        LocalizedDescription("InputComboBox.AutoEllipsis", "Enables the automatic handling of text that extends beyond the width of the component.")
        ]
        public bool AutoEllipsis {
            get { return ((InputComboBoxElement)this.XInputElement).AutoEllipsis; }
            // The panel is invalidated because a change in ellipsis handling changes how the text
            // is drawn.
            set {
                if (this.AutoEllipsis != value) {
                    ((InputComboBoxElement)this.XInputElement).AutoEllipsis = value;
                    C1InputPanel pane = this.InputPanel;
                    if (pane != null)
                        pane.Invalidate();
                }
            }
        }

        /// <summary>
        /// Gets or sets the maximum length of the string in the Text property in this InputComboBox.
        /// </summary>
        [
        DefaultValue(250),
        LocalizedCategory("Behavior"),
        Localizable(true),
        LocalizedDescription("InputComboBox.MaxLength", "The maximum length of the string in the Text property in this InputComboBox.")
        ]
        public int MaxLength {
            // The limit is stored on the inner TextBox, so it applies to typed text only.
            get { return ((InputComboBoxElement)this.XInputElement).TextBox.MaxLength;}
            set { ((InputComboBoxElement)this.XInputElement).TextBox.MaxLength = value; }
        }

        /// <summary>
        /// Indicates whether formatting is applied to the DisplayMember property of the InputComboBox.
        /// </summary>
        [
        DefaultValue(false),
        LocalizedCategory("Data"),
        LocalizedDescription("InputComboBox.FormattingEnabled", "Indicates whether formatting is applied to the DisplayMember property of the InputComboBox.")
        ]
        public bool FormattingEnabled {
            get { return ((InputComboBoxElement)this.XInputElement).FormattingEnabled; }
            // Turning formatting on or off can change every item's text through the Format event.
            // RefreshListItems compares the texts again and rebuilds the list if any differ.
            set {
                if (((InputComboBoxElement)this.XInputElement).FormattingEnabled != value) {
                    ((InputComboBoxElement)this.XInputElement).FormattingEnabled = value;
                    this.RefreshListItems();
                    this.NotifyFormattingEnabledChanged();
                }
            }
        }
      
        /// <summary>
        /// Specifies how text is aligned in the InputComboBox.
        /// </summary>
        [
        DefaultValue(HorizontalAlignment.Left),
        LocalizedCategory("Appearance"),
        Localizable(true),
        LocalizedDescription("InputComboBox.TextAlign", "Specifies how text is aligned in the InputComboBox.")
        ]
        public HorizontalAlignment TextAlign {
            get { return ((InputComboBoxElement)this.XInputElement).TextAlign; }
            set { ((InputComboBoxElement)this.XInputElement).TextAlign = value; }
        }

        /// <summary>
        /// Gets or sets the maximum number of entries to display in the drop-down list.
        /// </summary>
        [
        DefaultValue(8),
        LocalizedCategory("Behavior"),
        LocalizedDescription("InputComboBox.MaxDropDownItems", "The maximum number of entries to display in the drop-down list.")
        ]
        public int MaxDropDownItems {
            get { return ((InputComboBoxElement)this.XInputElement).MaxDropDownItems; }
            set { ((InputComboBoxElement)this.XInputElement).MaxDropDownItems = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the drop-down list can be resized.
        /// </summary>
        [
        DefaultValue(false),
        LocalizedCategory("Appearance"),
        LocalizedDescription("InputComboBox.GripHandleVisible", "Indicates whether the drop-down list can be resized.")
        ]
        public bool GripHandleVisible {
            get { return ((InputComboBoxElement)this.XInputElement).GripHandleVisible; }
            set { ((InputComboBoxElement)this.XInputElement).GripHandleVisible = value; }
        }

        /// <summary>
        /// Error message that appears if the typed text doesn't match any row in the lookup table.
        /// </summary>
        [
        Localizable(true),
        LocalizedCategory("Localization"),
        LocalizedDescription("InputComboBox.MismatchValueErrorText", "Error message that appears if the typed text doesn't match any row in the lookup table.")
        ]
        public string MismatchValueErrorText {
            get {
                return ((InputComboBoxElement)this.XInputElement).MismatchValueErrorText;
            }
            set {
                // Text is accepted only if it contains the "{0}" placeholder. A null value or text
                // without the placeholder is ignored, and the previous message stays.
                if (value != null && value.IndexOf("{0}") >= 0)
                    ((InputComboBoxElement)this.XInputElement).MismatchValueErrorText = value;
            }
        }
        /// <summary>
        /// Indicates whether the MismatchValueErrorText property should be serialized.
        /// </summary>
        protected bool ShouldSerializeMismatchValueErrorText() {
            // The message is serialized only when it differs from
            // InputConstants.NoMatchingOptionMessage, which ResetMismatchValueErrorText restores.
            return (this.MismatchValueErrorText != InputConstants.NoMatchingOptionMessage);
        } // End of ShouldSerializeMismatchValueErrorText.

        /// <summary>
        /// Resets the MismatchValueErrorText property to its default value.
        /// </summary>
        protected void ResetMismatchValueErrorText() {
            this.MismatchValueErrorText = InputConstants.NoMatchingOptionMessage;
        } // End of ResetMismatchValueErrorText.

        /// <summary>
        /// Indicates whether the contents of the component can be changed.
        /// </summary>
        [
        LocalizedCategory("Behavior"),
        LocalizedDescription("InputComboBox.ReadOnly", "Indicates whether the contents of the component can be changed."),
        DefaultValue(false)
        ]
        public bool ReadOnly {
            get { return ((InputComboBoxElement)this.XInputElement).ReadOnly; }
            // UpdateReadOnly copies IsReadOnly, not the raw flag, onto the inner TextBox.
            set {
                if (((InputComboBoxElement)this.XInputElement).ReadOnly != value) {
                    ((InputComboBoxElement)this.XInputElement).ReadOnly = value;
                    this.UpdateReadOnly();
                }
            }
        }

        /// <summary>
        /// Gets or sets whether the Position property of the underlying CurrencyManager should be updated 
        /// when the SelectedIndex changes.
        /// </summary>
        [
        LocalizedCategory("Data"),
        LocalizedDescription("InputComboBox.UpdateListPosition", "Indicates whether the Position property of the underlying CurrencyManager should be updated when the SelectedIndex changes."),
        DefaultValue(true)
        ]
        public bool UpdateListPosition {
            get { return ((InputComboBoxElement)this.XInputElement).UpdateListPosition; }
            // When the flag changes, SyncListPosition moves the CurrencyManager to the current
            // selection; this has an effect only if the flag is now on and a manager exists.
            set {
                if (((InputComboBoxElement)this.XInputElement).UpdateListPosition != value) {
                    ((InputComboBoxElement)this.XInputElement).UpdateListPosition = value;
                    this.SyncListPosition();
                }
            }
        }
        #endregion Behavior

        #endregion Designer Properties

        #region Run-time Only Properties
        /// <summary>
        /// Gets or sets a value representing the index of the currently selected item in the InputComboBox.
        /// </summary>
        [
        Bindable(true),
        Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public int SelectedIndex {
            get {
                // During an assignment, this returns the pending index, so code running inside the
                // setter already sees the new value.
                if (this.selectedIndexBuffer != int.MaxValue)
                    return this.selectedIndexBuffer;
                return ((InputComboBoxElement)this.XInputElement).SelectedIndex;
            }
            set {
                // Nested assignments made while a set is already running (for example from events
                // raised by ApplyOption) are ignored.
                if (this.selectedIndexBuffer == int.MaxValue) {
                    try {
                        // The index is buffered before Sync(false), so anything that reads
                        // SelectedIndex during the sync sees the target index.
                        this.selectedIndexBuffer = value;
                        ((InputComboBoxElement)this.XInputElement).Sync(false);

                        // -1 clears the selection; any other out-of-range index throws. With 3
                        // items, 3 and -2 throw, 2 selects the last item, and -1 selects nothing.
                        // The finally block restores the sentinel even when an exception is
                        // thrown.
                        if (value < 0 || value >= this.items.Count) {
                            if (value != -1)
                                throw new IndexOutOfRangeException("The value of the SelectedIndex property is out of range.");
                            ((InputComboBoxElement)this.XInputElement).ApplyOption(null, true);
                        }
                        else {
							// An item at that index that is not an InputOption, such as a group
							// header, leaves the selection unchanged.
							InputOption io = this.items[value] as InputOption;
							if (io != null) {
								((InputComboBoxElement)this.XInputElement).ApplyOption(io.XInputOption, true);
								
							}
                        }
                    }
                    finally {
                        this.selectedIndexBuffer = int.MaxValue;
                    }
                }
            }
        }

        /// <summary>
        /// Gets the currently selected InputOption in the InputComboBox.
        /// </summary>
        [
        Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public InputOption SelectedOption {
            // Maps the element's selected option back to the InputOption component that owns it;
            // returns null when nothing is selected.
            get {
                InputOptionElement xio = ((InputComboBoxElement)this.XInputElement).SelectedOption;
                if (xio != null) {
                    return (InputOption)xio.Component;
                }
                return null;
            }
            // Null clears the selection. An option that is not in Items is ignored, and the
            // current selection stays.
            set {
                ((InputComboBoxElement)this.XInputElement).Sync(false);
                if (value == null) {
                    ((InputComboBoxElement)this.XInputElement).ApplyOption(null, true);
                    return;
                }
                if (this.items.IndexOf(value) >= 0) {
                    ((InputComboBoxElement)this.XInputElement).ApplyOption(value.XInputOption, true);
                }
            }
        }

        /// <summary>
        /// Gets or sets the value of the member property specified by the ValueMember property.
        /// </summary>
        [
        Browsable(false),
        Bindable(true),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public object SelectedValue {
            get {
                // While UpdateSelectedValue writes to the binding, the value being written is
                // returned here. Otherwise an unbound list returns null, a bound list with no
                // selection returns DBNull.Value, and a selected row returns either the row itself
                // or its ValueMember value.
                if (this.updSelectedValue != null)
                    return this.updSelectedValue;

                object selectedValue = null;
                if (this.HasDataManager) {
                    int index = this.SelectedIndex;
                    if (index >= 0) {
                        selectedValue = this.dataManager.List[index];

                        if (this.valueMemberProperty != null) {
                            selectedValue = this.valueMemberProperty.GetValue(selectedValue);
                        }
                    }
                    else {
                        selectedValue = DBNull.Value;
                    }
                }

                return selectedValue;
            }
            // The flag marks this as an outside assignment, so UpdateSelectedValue does not write
            // the same value back to the binding.
            set {
                this.internalSetValue = true;
                this.SetValue(value);
                this.internalSetValue = false;
            }
        } // End of SelectedValue.

        /// <summary>
        /// Gets or sets the currently selected item in the InputComboBox.
        /// </summary>
        [
        Browsable(false),
        Bindable(true),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public object SelectedItem {
            // When unbound, the selected InputOption is returned. When bound, the data row at
            // SelectedIndex is returned, and null is returned when nothing is selected.
            get {
                object selectedItem = null;
                if (!this.HasDataManager) {
                    selectedItem = this.SelectedOption;
                }
                else {
                    int index = this.SelectedIndex;
                    if (index >= 0) {
                        selectedItem = this.dataManager.List[index];
                    }
                }
                return selectedItem;
            }
            // Null clears the selection. When unbound, only an InputOption is accepted and any
            // other object is ignored. When bound, the object is located in the list with IndexOf,
            // and an object that is not found is ignored.
            set {
                if (value == null) {
                    this.SelectedIndex = -1;
                    return;
                }

                if (!this.HasDataManager) {
                    InputOption option = value as InputOption;
                    if (option != null) {
                        this.SelectedOption = option;
                        return;
                    }
                }
                else {
                    int index = this.dataManager.List.IndexOf(value);
                    if (index >= 0) {
                        this.SelectedIndex = index;
                    }
                }
            }
        } // End of SelectedItem.

        /// <summary>
        /// Gets the index of the highlighted option in the items collection of the InputComboBox.
        /// </summary>
        [
        Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public int HighlightedIndex {
            // Highlighting is the hover position in the drop-down list and is kept separately from
            // SelectedIndex.
            get {
                return ((InputComboBoxElement)this.XInputElement).HighlightedIndex;
            }
            // Follows the same rules as SelectedIndex but has no re-entrancy buffer: -1 removes
            // the highlight, other out-of-range values throw, and non-option items are ignored.
            set {
                ((InputComboBoxElement)this.XInputElement).Sync(false);
                if (value < 0 || value >= this.items.Count) {
                    if (value == -1) {
                        ((InputComboBoxElement)this.XInputElement).HighlightOption(null);
                        return;
                    }
            
                    throw new IndexOutOfRangeException("The value of the HighlightedIndex property is out of range.");
                }
                InputOption option = this.items[value] as InputOption;
                if (option != null) {
                    ((InputComboBoxElement)this.XInputElement).HighlightOption(option.XInputOption);
                }
            } // End of set HighlightedIndex.
        } // End of HighlightedIndex.

        /// <summary>
        /// Gets the highlighted option in the InputComboBox.
        /// </summary>
        [
        Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public InputOption HighlightedOption {
            get {
                InputOptionElement xio = ((InputComboBoxElement)this.XInputElement).HighlightedOption;
                if (xio != null) {
                    return (InputOption)xio.Component;
                }
                return null;
            }
            // Null removes the highlight; options that are not in Items are ignored.
            set {
                ((InputComboBoxElement)this.XInputElement).Sync(false);
                if (value == null) {
                    ((InputComboBoxElement)this.XInputElement).HighlightOption(null);
                    return;
                }
                if (this.items.IndexOf(value) >= 0) {
                    ((InputComboBoxElement)this.XInputElement).HighlightOption(value.XInputOption);
                }
            }
        } // End of HighlightedOption.

        /// <summary>
        /// Gets or sets a value indicating the native Windows ContextMenu to associate with this control.
        /// </summary>
        [
        Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        EditorBrowsable(EditorBrowsableState.Advanced),
        ]
        public ContextMenu ContextMenu {
            // The menu belongs to the inner TextBox, so it appears only over the edit area.
            get { return ((InputComboBoxElement)this.XInputElement).TextBox.ContextMenu; }
            set { ((InputComboBoxElement)this.XInputElement).TextBox.ContextMenu = value; }
        }

        /// <summary>
        /// Gets an instance of the children TextBox control.
        /// </summary>
        [
        Browsable(false),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        EditorBrowsable(EditorBrowsableState.Advanced),
        ]
        public TextBox TextBox {
            get { return ((InputComboBoxElement)this.XInputElement).TextBox; }
        }
        /// <summary>
        /// This member overrides InputDropDown.BoundValue.
        /// </summary>
        [
        Browsable(false),
        Bindable(false),
        EditorBrowsable(EditorBrowsableState.Never),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
        ]
        public override object BoundValue {
            // The getter passes through to the base class, and assignments are ignored. Bound
            // values go through SelectedValue, SelectedIndex or Text instead, as chosen by
            // GetDataBinding.
            get {
                return base.BoundValue;
            }
            set {
            }
        }
        /// <summary>
        /// This member overrides InputControl.DataField.
        /// </summary>
        [
        Browsable(false),
        EditorBrowsable(EditorBrowsableState.Never)
        ]
        public override string DataField {
            // Assignments are ignored; the getter returns the base value.
            get {
                return base.DataField;
            }
            set {
            }
        }

        #endregion Run-time Only Properties

        #endregion Properties

        #region Events

        /// <summary>
        /// Raises the DataSourceChanged event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data. </param>
        protected virtual void OnDataSourceChanged(EventArgs e) {
            if (this.DataSourceChanged != null) {
                this.DataSourceChanged(this, e);
            }
        }

        /// <summary>
        /// Resetting lastSelectedValue to DBNull makes the next UpdateSelectedValue treat the
        /// current selection as a change. Nothing is raised after disposal.
        /// </summary>
        internal void NotifyDataSourceChanged() {
            this.lastSelectedValue = DBNull.Value;
            if (!this.IsDisposed) {
                this.OnDataSourceChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Raises the DisplayMemberChanged event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data.</param>
        protected virtual void OnDisplayMemberChanged(EventArgs e) {
            if (this.DisplayMemberChanged != null) {
                this.DisplayMemberChanged(this, e);
            }
        }

        internal void NotifyDisplayMemberChanged() {
            if (!this.IsDisposed) {
                this.OnDisplayMemberChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Raises the ValueMemberChanged event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data.</param>
        protected virtual void OnValueMemberChanged(EventArgs e) {
            if (this.ValueMemberChanged != null) {
                this.ValueMemberChanged(this, e);
            }
        }

        /// <summary>
        /// Resets lastSelectedValue for the same reason as NotifyDataSourceChanged, because values
        /// read through the old member cannot be compared with values read through the new one.
        /// </summary>
        internal void NotifyValueMemberChanged() {
            this.lastSelectedValue = DBNull.Value;
            if (!this.IsDisposed) {
                this.OnValueMemberChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Raises the SelectedValueChanged event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data.</param>
        protected virtual void OnSelectedValueChanged(EventArgs e) {
            if (this.SelectedValueChanged != null) {
                this.SelectedValueChanged(this, e);
            }
        }

        internal void NotifySelectedValueChanged() {
            if (!this.IsDisposed) {
                this.OnSelectedValueChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Runs only when bound and not disposed. It compares the current SelectedValue with
        /// lastSelectedValue; for example, moving from a row with Id 5 to one with Id 7 sees 5
        /// versus 7 and reports a change.
        /// </summary>
        internal void UpdateSelectedValue() {
            if (!this.IsDisposed && this.HasDataManager) {
                object newValue = this.SelectedValue;
                if (!object.Equals(this.lastSelectedValue, newValue)) {
                    this.lastSelectedValue = newValue;
                    // The value is written to an active "SelectedValue" binding only when the
                    // change did not come from the SelectedValue setter. updSelectedValue is held
                    // during WriteValue, so the binding reads exactly newValue, and it is cleared
                    // afterwards.
                    if (!this.internalSetValue && this.DataBindingsInner != null) {
                        Binding binding = this.DataBindings["SelectedValue"];
                        if (binding != null && binding.IsBinding) {
                            this.updSelectedValue = newValue;
                            binding.WriteValue();
                            this.updSelectedValue = null;
                        }
                    }
                    this.NotifySelectedValueChanged();
                }
            }
        }

        /// <summary>
        /// Raises the FormattingEnabledChanged event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data.</param>
        protected virtual void OnFormattingEnabledChanged(EventArgs e) {
            if (this.FormattingEnabledChanged != null) {
                this.FormattingEnabledChanged(this, e);
            }
        }

        internal void NotifyFormattingEnabledChanged() {
            if (!this.IsDisposed) {
                this.OnFormattingEnabledChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Raises the Format event.
        /// </summary>
        /// <param name="e">A ListControlConvertEventArgs that contains the event data.</param>
        protected virtual void OnFormat(ListControlConvertEventArgs e) {
            if (this.Format != null) {
                this.Format(this, e);
            }
        }

        /// <summary>
        /// Format handlers are skipped once the component is disposed.
        /// </summary>
        internal void RaiseFormat(ListControlConvertEventArgs e) {
            if (!this.IsDisposed) {
                this.OnFormat(e);
            }
        }

        /// <summary>
        /// When the data source component is disposed, the control forces a detach to a null source
        /// with an empty member. This unsubscribes the handlers and drops the data manager.
        /// </summary>
        private void OnBindingManagerDisposed(Object sender, EventArgs e) {
            this.PrepareObjects(null, new BindingMemberInfo(""), true);
        }

        /// <summary>
        /// Any list change, whether an added, removed or edited row, triggers a text comparison and
        /// possibly a rebuild.
        /// </summary>
        private void OnItemChanged(Object sender, ListChangedEventArgs e) {
            this.RefreshListItems();
        }

        /// <summary>
        /// If RefreshListItems rebuilt the list, it has already handled the position. Otherwise the
        /// selection follows the CurrencyManager position when UpdateListPosition is on.
        /// </summary>
        private void OnPositionChanged(Object sender, EventArgs e) {
            if (!this.RefreshListItems()) {
                if (this.HasDataManager && this.UpdateListPosition) {
                    // A bound control with no current selection is not moved to the list position.
                    // This happens when an active binding exists and the selected index is -1.
                    if (this.SelectedIndex >= 0 || !this.HasActiveBinding)
                        this.SelectedIndex = this.dataManager.Position;
                }
            }
        }

        /// <summary>
        /// The data source has finished initializing, so PrepareObjects is forced to run again.
        /// PrepareDataSource now sets bindingManagerReady and the data manager is resolved.
        /// </summary>
        private void OnHandleInitialization(object sender, EventArgs e) {
            this.PrepareObjects(this.dataSource, this.dataManagerBindingMemberInfo, true);
        }

        /// <summary>
        /// Raises the SelectedIndexChanged event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data. </param>
        protected virtual void OnSelectedIndexChanged(EventArgs e) {
            if (this.SelectedIndexChanged != null) {
                this.SelectedIndexChanged(this, e);
            }
        }

        /// <summary>
        /// NativeMethods.ReleaseCapture is called before SelectedIndexChanged is raised.
        /// </summary>
        internal void NotifySelectedIndexChanged() {
            if (!this.IsDisposed) {
                NativeMethods.ReleaseCapture();
                this.OnSelectedIndexChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Raises the HighlightedIndexChanged event.
        /// </summary>
        /// <param name="e">A System.EventArgs that contains the event data. </param>
        protected virtual void OnHighlightedIndexChanged(EventArgs e) {
            if (this.HighlightedIndexChanged != null) {
                this.HighlightedIndexChanged(this, e);
            }
        }

        internal void NotifyHighlightedIndexChanged() {
            if (!this.IsDisposed) {
                this.OnHighlightedIndexChanged(EventArgs.Empty);
            }
        }

        #endregion Events

        #region Methods
        /// <summary>
        /// Gets the text associated with the specified option in the InputComboBox.
        /// </summary>
        /// <param name="item">The option to return the text from.</param>
        /// <returns>The text associated with the specified option.</returns>
        public string GetItemText(object item) {
            // Reads the display property when one is resolved; otherwise the item itself is used.
            // With formatting enabled, Format handlers receive the value with string as the
            // desired type and can replace it. A null result gives "". Any other non-string value
            // is converted with the current culture, so a decimal 3.5 becomes "3.5" in en-US and
            // "3,5" in de-DE.
            object ret;
            if (this.displayMemberProperty != null) {
                ret = this.displayMemberProperty.GetValue(item);
            }
            else {
                ret = item;
            }
            if (((InputComboBoxElement)this.XInputElement).FormattingEnabled) {
                ListControlConvertEventArgs args = new ListControlConvertEventArgs(ret, typeof(string), item);
                this.RaiseFormat(args);
                ret = args.Value;
            }
            if (ret == null) {
                return string.Empty;
            }
            if (ret is string) {
                return (string)ret;
            }
            return Convert.ToString(ret, CultureInfo.CurrentCulture);
        }

        #endregion Methods

        #region Overrides

        /// <summary>
        /// Gets the default width of this element.
        /// </summary>
        protected override int DefaultElementWidth {
            get {
                return 100;
            }
        }

        /// <summary>
        /// Gets the default width of this component.
        /// </summary>
        protected override int DefaultWidth {
            get {
                return 100;
            }
        }

        /// <summary>
        /// This member overrides InputDropDown.NotSetVerticalAlign.
        /// </summary>
        protected override InputContentAlignment NotSetVerticalAlign {
            get {
                return InputContentAlignment.Near;
            }
        } // End of NotSetVerticalAlign.

        /// <summary>
        /// Gets the control contained in this component.
        /// </summary>
        internal override Control ContainedControl {
            get {
                return this.TextBox;
            }
        }

        /// <summary>
        /// Returning false means the base class does not push this element's value to a data source
        /// itself; SelectedValue is written through UpdateSelectedValue instead.
        /// </summary>
        internal override bool ShouldUpdateDataSource {
            get { return false; }
        }

        internal override void UpdateReadOnly() {
            ((InputComboBoxElement)this.XInputElement).TextBox.ReadOnly = this.IsReadOnly;
        }

        /// <summary>
        /// The CurrencyManager comes from the panel's BindingContext, so a new context forces the
        /// data source to be prepared again.
        /// </summary>
        internal override void OnBindingContextChanged() {
            base.OnBindingContextChanged();
            this.PrepareObjects(this.dataSource, this.dataManagerBindingMemberInfo, true);
        }

        /// <summary>
        /// The data source is replaced only when this combo box was bound to the previous one, so a
        /// separately assigned source is kept.
        /// </summary>
        internal override void UpdateDataSource(object dataSource, object prevDataSource) {
            if (this.dataSource == prevDataSource) {
                this.DataSource = dataSource;
            }
            base.UpdateDataSource(dataSource, prevDataSource);
        }

        /// <summary>
        /// Picks the binding that represents this element in this order: "Text", then
        /// "SelectedValue", then "SelectedIndex". It returns null when none of them is bound.
        /// </summary>
        internal override Binding GetDataBinding(ControlBindingsCollection dataBindings) {
            Binding binding = dataBindings["Text"];
            if (binding == null) {
                binding = dataBindings["SelectedValue"];
            }
            if (binding == null) {
                binding = dataBindings["SelectedIndex"];
            }
            return binding;
        }

        #endregion Overrides

        #region Internal
        internal bool HasDataManager {
            get { return (this.dataManager != null); }
        }

        /// <summary>
        /// Text reads from data rows only when both the display and value descriptors have been
        /// resolved.
        /// </summary>
        internal bool UseDataMapping {
            get { return (this.HasDataManager && this.valueMemberProperty != null && this.displayMemberProperty != null); }
        }

        internal InputComboBoxElement XInputComboBox {
            get { return (InputComboBoxElement)this.XInputElement; }
        }

        /// <summary>
        /// Returns true when the bound rows no longer match the items. The comparison first checks
        /// the counts and then the formatted text of each row. For example, if there are 3 rows and
        /// 3 items but row 1's text has changed, the list is marked for rebuild. The items
        /// themselves are regenerated later, in RebuildItems, once NeedsSync is set.
        /// </summary>
        internal bool RefreshListItems() {
            bool needsToRecreate = false;
            if (this.HasDataManager) {
                System.Collections.IList items = dataManager.List;
                needsToRecreate = (items.Count != this.items.Count);
                if (!needsToRecreate) {
                    for (int i = 0; i < items.Count; i++) {
                        if (this.GetItemText(items[i]) != this.items[i].Text) {
                            needsToRecreate = true;
                            break;
                        }
                    }
                }
                // The old index is read before the selection is cleared, because clearing changes
                // what SelectedIndex returns.
                if (needsToRecreate) {
                    int selectedIndex = -1;
                    if (this.UpdateListPosition) {
                        selectedIndex = this.SelectedIndex;
                    }
                    ((InputComboBoxElement)this.XInputElement).NeedsSync = true;
					((InputComboBoxElement)this.XInputElement).FormatText(false);
                    ((InputComboBoxElement)this.XInputElement).ApplyOption(null, false);
                    // With UpdateListPosition off, the selection stays cleared. With it on, the
                    // selection moves to the CurrencyManager position when something was selected
                    // before or no binding is active.
                    if (!this.UpdateListPosition) {
                        ((InputComboBoxElement)this.XInputElement).ApplyOption(null);
                    }
                    else if (selectedIndex >= 0 || !this.HasActiveBinding) {
                        this.SelectedIndex = this.dataManager.Position;
                    }
                }
            }
            return needsToRecreate;
        } // End of RefreshListItems.

        /// <summary>
        /// Runs only when the element is flagged by NeedsSync and a data manager exists. It adds
        /// one InputOption per row, using the formatted row text.
        /// </summary>
        internal void RebuildItems() {
            if (this.XInputElement.NeedsSync && this.HasDataManager) {
                this.items.Clear();
                System.Collections.IList list = this.dataManager.List;
                for (int i = 0; i < list.Count; i++) {
                    this.items.Add(new InputOption(this.GetItemText(list[i])));
                }
                // The flag is cleared before RefreshOptions and before any SelectedIndex
                // assignment below, because both run while the list is now up to date.
                this.XInputElement.NeedsSync = false;
                ((InputComboBoxElement)this.XInputElement).RefreshOptions();
                // With a value member, the previous selection is found again by value. DBNull
                // selects nothing, and a value that is no longer present gives -1 from
                // FindStringExact.
                if (this.valueMemberProperty != null) {
                    if (this.lastSelectedValue is DBNull) {
                        this.SelectedIndex = -1;
                        return;
                    }
                    this.SelectedIndex = this.FindStringExact(this.lastSelectedValue);
                }
            }
        }

        /// <summary>
        /// Central routine for changing the data source or the display member. Calls made while it
        /// is already running return at once. Without force, it does nothing when neither the
        /// source nor the member has changed.
        /// </summary>
        internal void PrepareObjects(object newDataSource, BindingMemberInfo newDataMemberBindingMemberInfo, bool force) {
            if (this.bindingManagerUnderConstruction)
                return;

            bool dataSourceChanged = !Object.Equals(newDataSource, this.dataSource);
            bool dataManagerBindingMemberInfoChanged = newDataMemberBindingMemberInfo.BindingMember != this.dataManagerBindingMemberInfo.BindingMember;

            if (!force && !dataSourceChanged && !dataManagerBindingMemberInfoChanged)
                return;

            try {
                this.bindingManagerUnderConstruction = true;

                // Handlers on the old source are removed before the fields are replaced, because
                // UnPrepareDataSource reads the current dataSource field.
                this.UnPrepareDataSource();

                this.dataSource = newDataSource;
                this.dataManagerBindingMemberInfo = newDataMemberBindingMemberInfo;

                this.PrepareDataSource();

                // Resolution is skipped while the source is still initializing.
                // OnHandleInitialization calls this method again with force once the source
                // reports that it is ready.
                if (this.bindingManagerReady) {
                    CurrencyManager newDataManager = null;
                    BindingContext newBindingContext = null;

                    C1InputPanel pane = this.InputPanel;
                    if (pane != null) {
                        newBindingContext = pane.BindingContext;
                    }

                    PropertyDescriptor oldDisplayMemberProperty = this.displayMemberProperty;
                    PropertyDescriptor oldValueMemberProperty = this.valueMemberProperty;
                    this.displayMemberProperty = null;
                    this.valueMemberProperty = null;

                    // Arrays whose first element is a string or a value type are bound without a
                    // member. A string[] with an empty DisplayMember therefore still gets a
                    // CurrencyManager. Any other source needs a DisplayMember before a manager is
                    // requested.
                    bool lookForList = true;
                    Array array = newDataSource as Array;
                    if (array != null && array.Length > 0) {
                        object value = array.GetValue(0);
                        if (value is string || (value != null && value.GetType().IsValueType)) {
                            lookForList = false;
                        }
                    }
                    if (newDataSource != null && newBindingContext != null) {
                        if (!lookForList || newDataMemberBindingMemberInfo.BindingMember.Length > 0) {
                            // Failures from the BindingContext lookup, such as a path that does
                            // not exist, are swallowed. The manager or display property is then
                            // left null, and the fallback below handles it.
                            try {
                                newDataManager = (CurrencyManager)newBindingContext[newDataSource, newDataMemberBindingMemberInfo.BindingPath];
                                foreach (PropertyDescriptor property in newDataManager.GetItemProperties()) {
                                    if (!typeof(IList).IsAssignableFrom(property.PropertyType) && property.Name == newDataMemberBindingMemberInfo.BindingField) {
                                        this.displayMemberProperty = property;
                                        break;
                                    }
                                }
                            }
                            catch {
                            }
                            // When no display property is found, both members are cleared. For a
                            // primitive array, newDataManager is still non-null at this point, so
                            // the swap below binds it with no display property and GetItemText
                            // shows each element as it is.
                            if (newDataManager == null || this.displayMemberProperty == null) {
                                this.dataManagerBindingMemberInfo = new BindingMemberInfo("");
                                this.valueMemberBindingMemberInfo = new BindingMemberInfo("");
                                if (lookForList) {
                                    this.dataManager = null;
                                }
                            }
                            else if (this.valueMemberBindingMemberInfo.BindingMember.Length > 0) {
                                // The value member is resolved only after the display member
                                // succeeds, and only when both members share the same path. A
                                // member that cannot be resolved is cleared to empty.
                                if (this.valueMemberBindingMemberInfo.BindingPath == this.dataManagerBindingMemberInfo.BindingPath) {
                                    foreach (PropertyDescriptor property in newDataManager.GetItemProperties()) {
                                        if (!typeof(IList).IsAssignableFrom(property.PropertyType) && property.Name == this.valueMemberBindingMemberInfo.BindingField) {
                                            this.valueMemberProperty = property;
                                            break;
                                        }
                                    }
                                }
                                if (this.valueMemberProperty == null) {
                                    this.valueMemberBindingMemberInfo = new BindingMemberInfo("");
                                }
                            }
                        }
                    }

                    // Handlers move from the old manager to the new one, so events from a previous
                    // list no longer reach this control. Every path that did not produce a manager
                    // leaves dataManager null here.
                    bool dataManagerChanged = false;
                    if (!object.Equals(this.dataManager, newDataManager)) {
                        if (this.dataManager != null) {
                            this.dataManager.ListChanged -= new ListChangedEventHandler(this.OnItemChanged);
                            this.dataManager.PositionChanged -= new EventHandler(this.OnPositionChanged);
                        }
                        this.dataManager = newDataManager;
                        if (this.dataManager != null) {
                            this.dataManager.ListChanged += new ListChangedEventHandler(this.OnItemChanged);
                            this.dataManager.PositionChanged += new EventHandler(this.OnPositionChanged);
                        }
                        dataManagerChanged = true;
                    }

                    // A change in the value descriptor resets lastSelectedValue, reads it again
                    // through the new member and raises SelectedValueChanged.
                    if (this.valueMemberProperty != oldValueMemberProperty) {
                        this.NotifyValueMemberChanged();
                        this.lastSelectedValue = this.SelectedValue;
                        this.NotifySelectedValueChanged();
                    }
                    // The items are compared again only when the rows or their display text may
                    // have changed.
                    if (dataManagerChanged || this.displayMemberProperty != oldDisplayMemberProperty) {
                        this.RefreshListItems();
                    }
                }

                // Events use the change flags computed on entry, so a forced call with an
                // unchanged source raises neither event. The finally block releases the
                // re-entrancy guard even if a handler throws.
                if (dataSourceChanged)
                    this.NotifyDataSourceChanged();

                if (dataManagerBindingMemberInfoChanged)
                    this.NotifyDisplayMemberChanged();
            }
            finally {
                this.bindingManagerUnderConstruction = false;
            }
        }

        /// <summary>
        /// Subscribes to disposal of component sources. A source that implements
        /// ISupportInitializeNotification and is not yet initialized defers binding until its
        /// Initialized event fires; any other source is ready at once.
        /// </summary>
        private void PrepareDataSource() {
            if (this.dataSource is IComponent) {
                ((IComponent)(this.dataSource)).Disposed += new EventHandler(this.OnBindingManagerDisposed);
            }
            ISupportInitializeNotification newSupportInitializeNotification = this.dataSource as ISupportInitializeNotification;
            if (newSupportInitializeNotification != null && !newSupportInitializeNotification.IsInitialized) {
                newSupportInitializeNotification.Initialized += new EventHandler(this.OnHandleInitialization);
                this.hasInitializingSiteNotification = true;
                this.bindingManagerReady = false;
            }
            else {
                this.bindingManagerReady = true;
            }
        }

        /// <summary>
        /// Mirrors PrepareDataSource on the current source. The Initialized handler is removed only
        /// if hasInitializingSiteNotification shows that it was added.
        /// </summary>
        private void UnPrepareDataSource() {
            if (this.dataSource is IComponent) {
                ((IComponent)(this.dataSource)).Disposed -= new EventHandler(this.OnBindingManagerDisposed);
            }
            ISupportInitializeNotification oldSupportInitializeNotification = this.dataSource as ISupportInitializeNotification;
            if (oldSupportInitializeNotification != null && this.hasInitializingSiteNotification) {
                oldSupportInitializeNotification.Initialized -= new EventHandler(this.OnHandleInitialization);
                this.hasInitializingSiteNotification = false;
            }
        }

        /// <summary>
        /// Without a value member, rows are compared with the value using Equals. With one, an
        /// IBindingList that supports searching performs the lookup through Find; otherwise each
        /// row's member value is compared in turn. For example, 7 against rows with Id 5, 7, 9
        /// gives 1, and a missing value gives -1.
        /// </summary>
        private int FindStringExact(object value) {
            System.Collections.IList list = this.dataManager.List;
            if (this.valueMemberProperty == null) {
                for (int i = 0; i < list.Count; i++) {
                    if (value.Equals(list[i])) {
                        return i;
                    }
                }
            }
            else {
                IBindingList bindingList = list as IBindingList;
                if (bindingList != null && bindingList.SupportsSearching) {
                    return bindingList.Find(this.valueMemberProperty, value);
                }
                for (int i = 0; i < list.Count; i++) {
                    if (value.Equals(this.valueMemberProperty.GetValue(list[i]))) {
                        return i;
                    }
                }
            }

            return -1;
        }

        /// <summary>
        /// Acts only when bound. Null or DBNull clears the selection. A value that is not found
        /// leaves the selection unchanged but is stored in lastSelectedValue, so RebuildItems can
        /// select it once the list contains that value.
        /// </summary>
        private void SetValue(object value) {
            if (this.HasDataManager) {
                if (value == null || value is System.DBNull) {
                    this.SelectedIndex = -1;
                    return;
                }

                int index = this.FindStringExact(value);
                if (index < 0) {
                    this.lastSelectedValue = value;
                    return;
                }

                this.SelectedIndex = index;
            }
        }

        /// <summary>
        /// Pairs with RestoreSelectedValue, which reapplies the saved value through the same lookup
        /// as the SelectedValue setter.
        /// </summary>
        internal void SaveSelectedValue() {
            this.savedSelectedValue = this.SelectedValue;
        }

        internal void RestoreSelectedValue() {
            this.SetValue(this.savedSelectedValue);
        }

        /// <summary>
        /// Pushes the selection to the CurrencyManager only when list-position updates are on, the
        /// list is bound, and the position actually differs.
        /// </summary>
        internal void SyncListPosition() {
            if (this.UpdateListPosition && this.HasDataManager) {
                int selectedIndex = this.SelectedIndex;
                if (this.dataManager.Position != selectedIndex) {
                    this.dataManager.Position = selectedIndex;
                }
            }
        }
        #endregion Internal
    }
}
