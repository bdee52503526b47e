using System;
using System.Windows.Forms;
using System.Xml;

using C1.Framework;
using System.ComponentModel;
using Drawing = System.Drawing;
using WinForms = System.Windows.Forms;
using C1.Util.Localization;

namespace C1.Win.C1InputPanel {
	/// <summary>InputTextBox component.</summary>
	[DefaultEvent("TextChanged")]
	public class InputTextBox : InputComponent {
		/// <summary>
		///    <para>
		///       Creates a new instance of the <see cref="InputTextBox"/> class
		///       with default settings.
		///    </para>
		/// </summary>
		public InputTextBox() {
		}

		#region Element creation.

		/// <summary>
		/// The element width and the framework width both start at 100 to match DefaultElementWidth
		/// and DefaultWidth. If one changes, the others need the same change.
		/// </summary>
		internal override void CreateElement() {
			XInputElement = new InputTextBoxElement(this);

			XInputElement.ElementWidth = 100;
			((IFrameworkElement)XInputElement).Width = 100;
		}

		#endregion

		#region Load/Save.

		/// <summary>
		/// Settings are read in the order shown; later reads rely on the text box already being
		/// created by CreateElement. Attributes that are absent fall back to the same defaults Save
		/// omits, so a save/load round trip keeps every value.
		/// </summary>
		internal override void Load(XmlNode node) {
			LoadBase(node, ElementKind.TextBox);

			MaxLength = InputUtil.Read(node, "maxLength", 250);
			Multiline = InputUtil.Read(node, "multiline", false);
			WordWrap = InputUtil.Read(node, "wordWrap", true);
			AcceptsReturn = InputUtil.Read(node, "acceptsReturn", false);
			AcceptsTab = InputUtil.Read(node, "acceptsTab", false);
			// Only the first character of the attribute is used; an empty or absent attribute
			// means no masking character ('\0').
			string passwordChar = InputUtil.Read(node, "passwordChar", string.Empty);
			if (passwordChar.Length > 0) {
				PasswordChar = passwordChar[0];
			} else {
				PasswordChar = '\0';
			}
			UseSystemPasswordChar = InputUtil.Read(node, "useSystemPasswordChar", false);
			ReadOnly = InputUtil.Read(node, "readOnly", false);
			// Enum.Parse throws on a name that is not a HorizontalAlignment member, so a bad
			// attribute fails the whole load rather than falling back to Left.
			string sTextAlign = InputUtil.Read(node, "textAlign", string.Empty);
			if (sTextAlign.Length > 0) {
				TextAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), sTextAlign);
			} else {
				TextAlign = HorizontalAlignment.Left;
			}
		}

		/// <summary>
		/// Each attribute is written only when it differs from its default (for example, maxLength
		/// is skipped when it is 250). Load must keep using the same defaults, or omitted values
		/// would come back changed.
		/// </summary>
		internal override void Save(XmlWriter writer) {
			writer.WriteStartElement("textBox");

			SaveBase(writer, ElementKind.TextBox);

			InputUtil.Write(writer, "maxLength", MaxLength, 250);
			InputUtil.Write(writer, "multiline", Multiline, false);
			InputUtil.Write(writer, "wordWrap", WordWrap, true);
			InputUtil.Write(writer, "acceptsReturn", AcceptsReturn, false);
			InputUtil.Write(writer, "acceptsTab", AcceptsTab, false);
			// '\0' means no masking and is never written. This matches Load, which treats a
			// missing attribute as '\0'.
			if (PasswordChar != '\0') {
				writer.WriteAttributeString("passwordChar", PasswordChar.ToString());
			}
			InputUtil.Write(writer, "useSystemPasswordChar", UseSystemPasswordChar, false);
			InputUtil.Write(writer, "readOnly", ReadOnly, false);
			if (TextAlign != WinForms.HorizontalAlignment.Left) {
				writer.WriteAttributeString("textAlign", TextAlign.ToString());
			}
			writer.WriteEndElement();
		}

		#endregion

		#region TextBox accessing.

		/// <summary>Gets or sets the text associated with this component.</summary>
		public override String Text {
			get {
				return XInputTextBox.XTextBox.Text;
			}
			// A null assignment is stored as an empty string, so the getter never returns null.
			set {
				if (value == null) {
					value = string.Empty;
				}
				XInputTextBox.SetText(value);
			}
		}

		#endregion

		#region Password char.

		/// <summary>Gets or sets a character to use to mask the control text in an InputTextBox.</summary>
		[LocalizedDescription("InputTextBox.PasswordChar", "The character used to mask characters of a password in the InputTextBox.")]
		[Localizable(true), LocalizedCategory("Behavior"), RefreshProperties(RefreshProperties.Repaint), DefaultValue('\0')]
		public char PasswordChar {
			get {
				return XInputTextBox.XTextBox.PasswordChar;
			}
			set {
				XInputTextBox.XTextBox.PasswordChar = value;
			}
		}
		
		/// <summary>Gets or sets a value indicating whether the InputTextBox is using the systemdefined password character.</summary>
		[LocalizedDescription("InputTextBox.UseSystemPasswordChar", "Indicates whether the text in the InputTextBox should appear as the default password character.")]
		[LocalizedCategory("Behavior"), RefreshProperties(RefreshProperties.Repaint), DefaultValue(false)]
		public bool UseSystemPasswordChar {
			get {
				return XInputTextBox.XTextBox.UseSystemPasswordChar;
			}
			set {
				XInputTextBox.XTextBox.UseSystemPasswordChar = value;
			}
		}

		#endregion
		
		#region Max length.

		/// <summary>Gets or sets the maximum number of characters allowed in this component.</summary>
		[LocalizedDescription("InputTextBox.MaxLength", "The maximum number of characters allowed in the component.")]
		[Localizable(true), DefaultValue(250), LocalizedCategory("Behavior")]
		public int MaxLength {
			get {
				return XInputTextBox.XTextBox.MaxLength;
			}
			set {
				XInputTextBox.XTextBox.MaxLength = value;
			}
		}
		
		#endregion

		#region Read only.

		/// <summary>Gets or sets a value indicating whether text in the InputTextBox is read-only.</summary>
		[LocalizedDescription("InputTextBox.ReadOnly", "Indicates whether the contents of the component can be changed.")]
		[LocalizedCategory("Behavior"), DefaultValue(false)]
		public bool ReadOnly {
			get {
				return XInputElement.ReadOnly;
			}
			set {
				// The underlying text box is updated only on a real change. UpdateReadOnly uses
				// IsReadOnly, which may differ from this flag.
				if (XInputElement.ReadOnly != value) {
					XInputElement.ReadOnly = value;
					UpdateReadOnly();
				}
			}
		}
		internal override void UpdateReadOnly() {
			XInputTextBox.XTextBox.ReadOnly = IsReadOnly;
		}

		#endregion

		#region Text alignment.
		
		/// <summary>
		/// Determines text alignment in a InputTextBox control.
		/// </summary>
		[LocalizedDescription("InputTextBox.TextAlign", "Gets or sets how text is aligned in the InputTextBox.")]
		[Localizable(true), DefaultValue(WinForms.HorizontalAlignment.Left), LocalizedCategory("Appearance")]
		public WinForms.HorizontalAlignment TextAlign {
			get {
				return XInputTextBox.HorizontalTextAlign;
			}
			set {
				XInputTextBox.HorizontalTextAlign = value;
			}
		}
		
		#endregion

		#region Wrap mode.

		/// <summary>Determines whether the InputTextBox control should wrap words.</summary>
		[LocalizedDescription("InputTextBox.WordWrap", "Indicates whether text should be allowed to wrap within the InputTextBox.")]
		[Localizable(true), DefaultValue(true), LocalizedCategory("Behavior")]
		public bool WordWrap {
			get {
				return XInputTextBox.XTextBox.WordWrap;
			}
			set {
				XInputTextBox.XTextBox.WordWrap = value;
			}
		}

		#endregion

		#region Multiline.
		
		/// <summary>Determines whether the InputTextBox control is a multiline InputTextBox control.</summary>
		[LocalizedDescription("InputTextBox.Multiline", "Determines whether the user can type more than one line of text into the InputTextBox.")]
		[Localizable(true), DefaultValue(false), LocalizedCategory("Behavior"), RefreshProperties(RefreshProperties.Repaint)]
		public bool Multiline {
			get {
				return XInputTextBox.XTextBox.Multiline;
			}
			// Switching to multiline turns an unset vertical alignment into Spread so the box can
			// grow, and switching back undoes only that Spread. An alignment set explicitly to
			// anything else is left alone. This is skipped while Initializing so that loading does
			// not overwrite an alignment that was restored.
			set {
				TextBox textbox = XInputTextBox.XTextBox;
				if (textbox.Multiline != value) {
					textbox.Multiline = value;
					if (!Initializing) {
						if (value) {
							if (VerticalAlign == InputContentAlignment.NotSet) {
								VerticalAlign = InputContentAlignment.Spread;
							}
						} else {
							if (VerticalAlign == InputContentAlignment.Spread) {
								VerticalAlign = InputContentAlignment.NotSet;
							}
						}
					}
				}
			}
		}

		#endregion

		#region Accepts return/tab.
		
		/// <summary>Determines whether a multiline InputTextBox control should handle Enter as a InputTextBox character or as a button press.</summary>
		[LocalizedDescription("InputTextBox.AcceptsReturn", "Determines whether the InputTextBox should handle the Enter key.")]
		[LocalizedCategory("Behavior"), DefaultValue(false)]
		public bool AcceptsReturn {
			get {
				return XInputTextBox.XTextBox.AcceptsReturn;
			}
			set {
				XInputTextBox.XTextBox.AcceptsReturn = value;
			}
		}
		
		/// <summary>Determines whether a multiline InputTextBox control should handle the Tab character itself or allow Tab to be used to select the next control.</summary>
		[LocalizedDescription("InputTextBox.AcceptsTab", "Determines whether the InputTextBox should handle the Tab key.")]
		[LocalizedCategory("Behavior"), DefaultValue(false)]
		public bool AcceptsTab {
			get {
				return XInputTextBox.XTextBox.AcceptsTab;
			}
			set {
				XInputTextBox.XTextBox.AcceptsTab = value;
			}
		}

		#endregion

		#region Context menu.
		
		/// <summary>Gets or sets the shortcut menu for the InputTextBox control.</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
		public ContextMenu ContextMenu {
			get {
				return XInputTextBox.XTextBox.ContextMenu;
			}
			set {
				XInputTextBox.XTextBox.ContextMenu = value;
			}
		}
		
		#endregion

		#region TextBox instance.

		/// <summary>Gets an underlying TextBox control.</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		public TextBox TextBox {
			get {
				return XInputTextBox.XTextBox;
			}
		}

		#endregion

		#region Overrides.

		/// <summary>Gets the default element width.</summary>
		protected override int DefaultElementWidth {
			get {
				return 100;
			}
		}
		/// <summary>Gets the default width.</summary>
		protected override int DefaultWidth {
			get {
				return 100;
			}
		}

		/// <summary>Gets the vertical alignment if it's not set.</summary>
		protected override InputContentAlignment NotSetVerticalAlign {
			get {
				return InputContentAlignment.Near;
			}
		}

		internal override WinForms.Control ContainedControl {
			get {
				return TextBox;
			}
		}

		#endregion

		private InputTextBoxElement XInputTextBox {
			get {
				return (InputTextBoxElement)XInputElement;
			}
		}
	}
}
