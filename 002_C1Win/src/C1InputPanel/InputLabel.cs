using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml;
using System.Drawing.Design;
using System.Security;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using C1.Util.Localization;

namespace C1.Win.C1InputPanel
{
    /// <summary>
    /// Represents a Windows label control. 
    /// </summary>
    [DefaultEvent("DoubleClick")]
    public partial class InputLabel : InputComponent, IInputPanelItem
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="InputLabel"/> object.
        /// </summary>
        public InputLabel()
            : base()
        {
        }

#region Overrides

        /// <summary>
        /// Creates the component element.
        /// </summary>
        internal override void CreateElement()
        {
            XInputElement = new InputLabelElement(this);
            // The element is created outside design mode; design mode is turned on elsewhere.
            XInputElement.RaiseDesignMode(false);
        }

        /// <summary>
        /// Runs when a label is added to a collection, so new labels start as "Label" rather than
        /// empty text.
        /// </summary>
        internal override void InitializeNewItem(InputComponentCollection collection)
        {
            // text must be set to "Label"
            Text = "Label";
        }

        //
        // Load/Save functions
        //

        internal override void Load(XmlNode node)
        {
            // The shared element data is loaded first, then the label attributes. Both
            // autoEllipsis and wordWrap fall back to true when absent, which matches their
            // DefaultValue.
            Load(node, ElementKind.Label);

            // load label properties
            AutoEllipsis = InputUtil.Read(node, "autoEllipsis", true);
            // A missing or empty hotkeyPrefix attribute means Show, matching Save, which writes
            // the attribute only when the value differs from Show. Enum.Parse throws on a name
            // that is not a HotkeyPrefix member.
            string hotkeyPrefix = InputUtil.Read(node, "hotkeyPrefix", string.Empty);
            if (hotkeyPrefix.Length > 0)
                HotkeyPrefix = (HotkeyPrefix)Enum.Parse(typeof(HotkeyPrefix), hotkeyPrefix);
            else
                HotkeyPrefix = HotkeyPrefix.Show;
            WordWrap = InputUtil.Read(node, "wordWrap", true);
        }

        internal override void Save(XmlWriter writer)
        {
            // The element is named "label" and must stay open until the label attributes are
            // written, because attributes can only follow the start tag.
            writer.WriteStartElement("label");
            // Shared data is written before the label attributes, the same order Load reads them
            // in.
            Save(writer, ElementKind.Label);

            // save label properties
            InputUtil.Write(writer, "autoEllipsis", AutoEllipsis, true);
            // Show is the default and is left out of the XML; Load restores it when the attribute
            // is absent.
            if (HotkeyPrefix != HotkeyPrefix.Show)
                writer.WriteAttributeString("hotkeyPrefix", HotkeyPrefix.ToString());
            // Like autoEllipsis, this is written with a default of true, matching the fallback
            // that Load uses.
            InputUtil.Write(writer, "wordWrap", WordWrap, true);

            writer.WriteEndElement();
        }
#endregion

#region Properties rewrite

        /// <summary>
        /// Gets or sets the text of the label.
        /// </summary>
        [Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design", typeof(UITypeEditor))]
        public override string Text
        {
            get
            {
                return XInputLabel.Text;
            }
            set
            {
                if (value == null)
                    value = string.Empty;
                // Setting the same text again neither touches the element nor raises TextChanged,
                // so handlers run only on a real change. Null is stored as an empty string.
                if (Text != value)
                {
                    XInputLabel.Text = value;
                    RaiseTextChanged();
                }
            }
        }
#endregion

#region Visible properties

        /// <summary>
        /// Indicates whether to enable the automatic handling of <see cref="Text"/>
        /// that extends beyond the width of the label.
        /// </summary>
        [LocalizedCategory("Behavior")]
        [DefaultValue(true)]
        [LocalizedDescription("InputLabel.AutoEllipsis", "Enables the automatic handling of text that extends beyond the width of the label.")]
        public bool AutoEllipsis
        {
            get
            {
                return XInputLabel.AutoEllipsis;
            }
            set
            {
                if (AutoEllipsis != value)
                {
                    // Only AutoEllipsis invalidates the panel here; the new value shows on the
                    // next paint, and nothing is repainted while the label is not on a panel.
                    XInputLabel.AutoEllipsis = value;

                    C1InputPanel p = InputPanel;
                    if (p != null)
                        p.Invalidate();
                }
            }
        }

        /// <summary>
        /// Specifies the type of display for hot-key prefixes in the label text.
        /// </summary>
        [LocalizedCategory("Behavior")]
        [DefaultValue(HotkeyPrefix.Show)]
        [LocalizedDescription("InputLabel.HotkeyPrefix", "Specifies the type of display for hot-key prefixes in the label text.")]
        public HotkeyPrefix HotkeyPrefix
        {
            get
            {
                return XInputLabel.HotkeyPrefix;
            }
            set
            {
                // Unlike AutoEllipsis, this setter does not invalidate the panel, so a change may
                // not show until the next repaint.
                XInputLabel.HotkeyPrefix = value;
            }
        }

        /// <summary>
        /// Indicates whether text should be allowed to wrap within the InputLabel.
        /// </summary>
        [LocalizedCategory("Behavior")]
        [DefaultValue(true)]
        [Localizable(true)]
        [LocalizedDescription("InputLabel.WordWrap", "Indicates whether text should be allowed to wrap within the InputLabel.")]
        public bool WordWrap
        {
            get
            {
                return XInputLabel.WordWrap;
            }
            set
            {
                // As with HotkeyPrefix, no repaint is requested here.
                XInputLabel.WordWrap = value;
            }
        }
#endregion

#region Additional Properties

        /// <summary>
        /// Inserts a break after the element.
        /// </summary>
        [DefaultValue(BreakType.None)]
        public override BreakType Break
        {
            get
            {
                return base.Break;
            }
            set
            {
                base.Break = value;
            }
        }

        /// <summary>
        /// A dummy property to make CodeDOM not save tabStop.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override bool TabStop
        {
            // Assignments are ignored on purpose, so the designer never writes a TabStop value;
            // reads still return the base value.
            set
            {
                // nothing
            }
            get
            {
                return base.TabStop;
            }
        }
#endregion

#region Hidden Events

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event CancelEventHandler Validating;

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event EventHandler Validated;

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event KeyEventHandler KeyDown;

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event KeyPressEventHandler KeyPress;

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event KeyEventHandler KeyUp;

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event EventHandler GotFocus;

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event EventHandler LostFocus;
#endregion

#region Hidden Ui event

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event EventHandler ChangeCommitted;

        /// <summary>
        /// This event is hidden from the user.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [Browsable(false)]
        public event EventHandler ChangeCanceled;
#endregion

#region XElement hiding

        private InputLabelElement XInputLabel
        {
            get
            {
                // The cast holds because CreateElement always assigns an InputLabelElement. Any
                // override that assigns another element type makes every label property throw
                // InvalidCastException.
                return (InputLabelElement)XInputElement;
            }
        }
#endregion
    }
}
