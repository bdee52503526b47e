namespace C1.Win.C1InputPanel
{
#region Namespaces.

using System;
using System.Xml;
using System.Drawing.Design;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using C1.Util.Localization;
using C1.Framework;

#endregion Namespaces.

	/// <summary>
	/// Represents a masked text box hosted in the input panel.
	/// </summary>
[DefaultEvent("TextChanged")]
	public class InputMaskedTextBox : InputComponent
	{
#region ** ctor

		/// <summary>
		/// Initializes a new instance of the InputMaskedTextBox class.
		/// </summary>
		public InputMaskedTextBox()
		{
		}

/// <summary>
/// Creates the element that this component's properties read and write through; XInputMaskedTextBox
/// casts it back to MaskedTextElement, so it must stay that type.
/// </summary>
internal override void CreateElement()
{
	// Both widths are set to 100 here, the same value returned by DefaultElementWidth and
	// DefaultWidth, so a new instance starts at its default size.
	XInputElement = new MaskedTextElement(this);
	XInputElement.ElementWidth = 100;
    ((IFrameworkElement)XInputElement).Width = 100;
	}

		/// <summary>
		/// Reads every attribute that Save writes. When an attribute is missing, Load applies the
		/// same default that Save leaves out, so a save followed by a load returns the same values.
		/// </summary>
		internal override void Load(XmlNode node)
		{
			this.LoadCommonProperties(node, ElementKind.Default);

			// The mask is read before the options that depend on it, so those options are applied
			// to a box that already has its mask.
			Mask = InputUtil.Read(node, "mask", "");

			// Only the first character of the attribute is used. Both a missing attribute and an
			// empty one fall back to '_', which Save never writes.
			var p = InputUtil.Read(node, "promptChar", "");
			if (p.Length > 0)
			{
				PromptChar = p[0];
			}
			else
			{
				PromptChar = '_';
			}

			ResetOnPrompt = InputUtil.Read(node, "resetOnPrompt", true);
			AllowPromptAsInput = InputUtil.Read(node, "allowPromptAsInput", true);
			HidePromptOnLeave = InputUtil.Read(node, "hidePromptOnLeave", false);
			AsciiOnly = InputUtil.Read(node, "asciiOnly", false);
			BeepOnError = InputUtil.Read(node, "beepOnError", false);

			p = InputUtil.Read(node, "insertKeyMode", "");
			if (p.Length > 0)
			{
				// Enum.Parse matches names case-sensitively and throws ArgumentException for an
				// unknown name, so a bad value stops the load at this point. The same applies to
				// the other enum attributes below.
				InsertKeyMode = (InsertKeyMode)Enum.Parse(typeof(InsertKeyMode), p);
			}
			else
			{
				InsertKeyMode = InsertKeyMode.Default;
			}

			SkipLiterals = InputUtil.Read(node, "skipLiterals", true);

			p = InputUtil.Read(node, "cutCopyMaskFormat", "");
			if (p.Length > 0)
			{
				// An empty or missing value gives IncludeLiterals, matching the condition Save
				// uses to leave this attribute out.
				CutCopyMaskFormat = (MaskFormat)Enum.Parse(typeof(MaskFormat), p);
			}
			else
			{
				CutCopyMaskFormat = MaskFormat.IncludeLiterals;
			}

			p = InputUtil.Read(node, "textMaskFormat", "");
			if (p.Length > 0)
			{
				TextMaskFormat = (MaskFormat)Enum.Parse(typeof(MaskFormat), p);
			}
			else
			{
				TextMaskFormat = MaskFormat.IncludeLiterals;
			}

			// This goes through the ReadOnly setter, so the hosted box is updated only when the
			// value actually changes.
			ReadOnly = InputUtil.Read(node, "readOnly", false);

			p = InputUtil.Read(node, "textAlign", "");
			if (p.Length > 0)
			{
				TextAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), p);
			}
			else
			{
				TextAlign = HorizontalAlignment.Left;
			}
		}

		/// <summary>
		/// Attributes that hold their default value are not written. Load restores those defaults,
		/// so the defaults used here and in Load must stay the same.
		/// </summary>
		internal override void Save(XmlWriter writer)
		{
			// Every attribute below is written inside this element, and WriteEndElement at the end
			// closes it. All attribute writes must happen between the two.
			writer.WriteStartElement("maskedTextBox");

			this.SaveCommonProperties(writer, ElementKind.Default);

			InputUtil.Write(writer, "mask", Mask, "");

			// '_' is the default that Load uses, so it is left out of the output.
			if (PromptChar != '_')
			{
				writer.WriteAttributeString("promptChar", PromptChar.ToString());
			}

			InputUtil.Write(writer, "resetOnPrompt", ResetOnPrompt, true);
			InputUtil.Write(writer, "allowPromptAsInput", AllowPromptAsInput, true);
			InputUtil.Write(writer, "hidePromptOnLeave", HidePromptOnLeave, false);
			InputUtil.Write(writer, "asciiOnly", AsciiOnly, false);
			InputUtil.Write(writer, "beepOnError", BeepOnError, false);

			// The enum is stored by name through ToString, which Enum.Parse in Load reads back.
			if (InsertKeyMode != InsertKeyMode.Default)
			{
				writer.WriteAttributeString("insertKeyMode", InsertKeyMode.ToString());
			}

			InputUtil.Write(writer, "skipLiterals", SkipLiterals, true);

			if (CutCopyMaskFormat != MaskFormat.IncludeLiterals)
			{
				writer.WriteAttributeString("cutCopyMaskFormat", CutCopyMaskFormat.ToString());
			}

			if (TextMaskFormat != MaskFormat.IncludeLiterals)
			{
				writer.WriteAttributeString("textMaskFormat", TextMaskFormat.ToString());
			}

			InputUtil.Write(writer, "readOnly", ReadOnly, false);

			if (TextAlign != HorizontalAlignment.Left)
			{
				writer.WriteAttributeString("textAlign", TextAlign.ToString());
			}

			writer.WriteEndElement();
		}
#endregion ** ctor

#region ** properties

		/// <summary>
		/// Gets or sets a value indicating whether prompt characters are valid as input.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.AllowPromptAsInput", "Indicates whether the prompt character is valid as input."),
		DefaultValue(true)
		]
		public bool AllowPromptAsInput
		{
			get
			{
				return this.MaskedTextBox.AllowPromptAsInput;
			}

			set
			{
				this.MaskedTextBox.AllowPromptAsInput = value;
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether only ASCII characters are accepted as valid input.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.AsciiOnly", "Indicates whether only ASCII characters are accepted as valid input."),
		DefaultValue(false),
		RefreshProperties(RefreshProperties.Repaint)
		]
		public bool AsciiOnly
		{
			get
			{
				return this.MaskedTextBox.AsciiOnly;
			}

			set
			{
				this.MaskedTextBox.AsciiOnly = value;
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the masked text box will beep when an invalid character is typed.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.BeepOnError", "Indicates whether the masked text box will beep when an invalid character is typed."),
		DefaultValue(false)
		]
		public bool BeepOnError
		{
			get
			{
				return this.MaskedTextBox.BeepOnError;
			}

			set
			{
				this.MaskedTextBox.BeepOnError = value;
			}
		}

		/// <summary>
		/// Gets or sets a value that indicates whether the text to be copied to the clipboard 
		/// includes literals and/or prompt characters.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.CutCopyMaskFormat", "Indicates whether the text to be copied to the clipboard includes literals and/or prompt characters."),
		DefaultValue(MaskFormat.IncludeLiterals),
		RefreshProperties(RefreshProperties.Repaint)
		]
		public MaskFormat CutCopyMaskFormat
		{
			get
			{
				return this.MaskedTextBox.CutCopyMaskFormat;
			}

			set
			{
				this.MaskedTextBox.CutCopyMaskFormat = value;
			}
		}
		
		/// <summary>
		/// Gets or sets a value indicating whether the prompt 
		/// characters in the input mask are hidden when the masked text box loses focus.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.HidePromptOnLeave", "Indicates whether the prompt characters in the input mask are hidden when the masked text box loses focus."),
		DefaultValue(false),
		RefreshProperties(RefreshProperties.Repaint)
		]
		public bool HidePromptOnLeave
		{
			get
			{
				return this.MaskedTextBox.HidePromptOnLeave;
			}

			set
			{
				this.MaskedTextBox.HidePromptOnLeave = value;
			}
		}

		/// <summary>
		/// Gets or sets whether the masked text box is in insert or overtype mode.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.InsertKeyMode", "The text insertion mode of the masked text box."),
		DefaultValue(InsertKeyMode.Default)
		]
		public InsertKeyMode InsertKeyMode
		{
			get
			{
				return this.MaskedTextBox.InsertKeyMode;
			}

			set
			{
				this.MaskedTextBox.InsertKeyMode = value;
			}
		}

		/// <summary>
		/// Gets or sets the input mask to use at run time.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.Mask", "The input mask to use at run time."),
		DefaultValue(""),
		Localizable(true),
		Editor(
		"C1.Win.C1InputPanel.Design.InputMaskPropertyEditor, C1.Win.C1InputPanel.4.Design", 
		typeof(UITypeEditor)
		)
		]
		public string Mask
		{
			get
			{
				return this.MaskedTextBox.Mask;
			}

			set
			{
				this.MaskedTextBox.Mask = value;
			}
		}

		/// <summary>
		/// Gets or sets the character used to represent the absence of user input 
		/// in InputMaskedTextBox.
		/// </summary>
		[
		Localizable(true),
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.PromptChar", "The character used to represent the absence of user input in InputMaskedTextBox."),
		DefaultValue('_')
		]
		public char PromptChar
		{
			get
			{
				return this.MaskedTextBox.PromptChar;
			}

			set
			{
				this.MaskedTextBox.PromptChar = value;
			}
		}

		/// <summary>
		/// Gets or sets a value indicating whether the contents of the component can be changed.
		/// </summary>
		[
		LocalizedDescription("InputMaskedTextBox.ReadOnly", "Indicates whether the contents of the component can be changed."),
		LocalizedCategory("Behavior"),
		DefaultValue(false)
		]
		public bool ReadOnly
		{
			// Read-only state is stored on the element, not on the hosted box. UpdateReadOnly
			// copies it to the box.
			get { return this.XInputElement.IsReadOnly; }
			set
			{
				// When the value has not changed, nothing is done, so the box is not updated
				// again.
				if (this.XInputElement.IsReadOnly != value)
				{
					this.XInputElement.IsReadOnly = value;

					this.UpdateReadOnly();
				}
			}
		}

		/// <summary>
		/// Gets or sets a value that determines how a prompt character should be handled 
		/// when it is included in the mask as user input.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.ResetOnPrompt", "Indicates whether the contents of the component can be changed."),
		DefaultValue(true)
		]
		public bool ResetOnPrompt
		{
			get
			{
				return this.MaskedTextBox.ResetOnPrompt;
			}

			set
			{
				this.MaskedTextBox.ResetOnPrompt = value;
			}
		}

		/// <summary>
		/// Gets or sets a value that determines how a space input character should be handled.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.ResetOnSpace", "Gets or sets a value that determines how a space input character should be handled."),
		DefaultValue(true)
		]
		public bool ResetOnSpace
		{
			get
			{
				return this.MaskedTextBox.ResetOnSpace;
			}

			set
			{
				this.MaskedTextBox.ResetOnSpace = value;
			}
		}

		/// <summary>
		/// Gets or sets a value determining whether the user is allowed to reenter literal 
		/// values.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.SkipLiterals", "Indicates whether the user is allowed to reenter literal values."),
		DefaultValue(true)
		]
		public bool SkipLiterals
		{
			get
			{
				return this.MaskedTextBox.SkipLiterals;
			}

			set
			{
				this.MaskedTextBox.SkipLiterals = value;
			}
		}

		/// <summary>
		/// Text.
		/// </summary>
		[
		Editor(
		"C1.Win.C1InputPanel.Design.InputMaskedTextEditor, C1.Win.C1InputPanel.4.Design", 
		typeof(UITypeEditor)
		)
		]
		public override String Text
		{
			get
			{
				return this.MaskedTextBox.Text;
			}

			set
			{
				// A null value is stored as an empty string, so SetText never receives null.
				if (value == null)
				{
					value = String.Empty;
				}

				// The value is passed to the element rather than set on the box directly. The
				// getter reads from the box, so the result follows TextMaskFormat.
				this.XInputMaskedTextBox.SetText(value);
			}
		}

		/// <summary>
		/// Gets or sets a value that indicates whether the string returned from the 
		/// Text property includes literals and/or prompt characters.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.TextMaskFormat", "Indicates whether the string returned from the Text property includes literals and/or prompt characters."),
		DefaultValue(MaskFormat.IncludeLiterals),
		RefreshProperties(RefreshProperties.Repaint)
		]
		public MaskFormat TextMaskFormat
		{
			get
			{
				return this.MaskedTextBox.TextMaskFormat;
			}

			set
			{
				this.MaskedTextBox.TextMaskFormat = value;
			}
		}

		/// <summary>
		/// Gets or sets how text is aligned in the InputMaskedTextBox.
		/// </summary>
		[
		Localizable(true),
		LocalizedCategory("Appearance"),
		LocalizedDescription("InputMaskedTextBox.TextAlign", "Gets or sets how text is aligned in the InputMaskedTextBox."),
		DefaultValue(HorizontalAlignment.Left)
		]
		public HorizontalAlignment TextAlign
		{
			get
			{
				return this.XInputMaskedTextBox.GetTextAlign();
			}

			set
			{
				this.XInputMaskedTextBox.SetTextAlign(value);
			}
		}

		/// <summary>
		/// Content.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public string Content
		{
			get
			{
				// Returns the provider's text with both prompt characters and literals left out,
				// no matter what TextMaskFormat is set to.
				return this.MaskedTextProvider.ToString(false, false);
			}
		}

		/// <summary>
		/// ContextMenu.
		/// </summary>
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ContextMenu ContextMenu
		{
			get
			{
				return this.MaskedTextBox.ContextMenu;
			}

			set
			{
				this.MaskedTextBox.ContextMenu = value;
			}
		}

		/// <summary>
		/// Indicates whether the masked text box is in overwrite mode.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool IsOverwriteMode
		{
			get
			{
				return this.MaskedTextBox.IsOverwriteMode;
			}
		}

		/// <summary>
		/// MaskCompleted.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool MaskCompleted
		{
			get
			{
				return this.MaskedTextBox.MaskCompleted;
			}
		}

		/// <summary>
		/// MaskFull.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool MaskFull
		{
			get
			{
				return this.MaskedTextBox.MaskFull;
			}
		}

		/// <summary>
		/// MaskedTextBox.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public MaskedTextBox MaskedTextBox
		{
			get
			{
				// Every property that forwards to the box goes through this getter, so all of them
				// depend on CreateElement having run.
				return this.XInputMaskedTextBox.GetTextBox();
			}
		}

		/// <summary>
		/// MaskedTextProvider.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public MaskedTextProvider MaskedTextProvider
		{
			get
			{
				return this.MaskedTextBox.MaskedTextProvider;
			}
		}

		/// <summary>
		///ValidatingType.
		/// </summary>
		[
		Browsable(false),
		DefaultValue(null)
		]
		public Type ValidatingType
		{
			get
			{
				return this.MaskedTextBox.ValidatingType;
			}

			set
			{
				this.MaskedTextBox.ValidatingType = value;
			}
		}
#endregion ** properties

#region ** events

		/// <summary>
		/// Occurs when the value of the Mask property changes.
		/// </summary>
		[
		LocalizedCategory("Property Changed"),
		LocalizedDescription("InputMaskedTextBox.MaskChanged", "Fires when the value of the Mask property changes.")
		]
		public event EventHandler MaskChanged;

		/// <summary>
		/// Raises the MaskChanged event.
		/// </summary>
		/// <param name="e">The event data.</param>
		protected virtual void OnMaskChanged(EventArgs e)
		{
			// Handlers are called with this component as the sender, not the hosted box.
			if (this.MaskChanged != null)
			{
				this.MaskChanged(this, e);
			}
		}

		/// <summary>
		/// Called by the hosted element. Once this component is disposed, the event is dropped and
		/// no handler runs. The other Raise methods follow the same rule.
		/// </summary>
		internal void RaiseMaskChanged(EventArgs e)
		{
			if (!this.IsDisposed)
			{
				this.OnMaskChanged(e);
			}
		}

		/// <summary>
		/// Fires after the insert mode has changed.
		/// </summary>
		[
		LocalizedCategory("Property Changed"),
		LocalizedDescription("InputMaskedTextBox.IsOverwriteModeChanged", "Fires after the insert mode has changed.")
		]
		public event EventHandler IsOverwriteModeChanged;

		/// <summary>
		/// Raises the IsOverwriteModeChanged event.
		/// </summary>
		/// <param name="e">The event data.</param>
		protected virtual void OnIsOverwriteModeChanged(EventArgs e)
		{
			if (this.IsOverwriteModeChanged != null)
			{
				this.IsOverwriteModeChanged(this, e);
			}
		}

		internal void RaiseIsOverwriteModeChanged(EventArgs e)
		{
			if (!this.IsDisposed)
			{
				this.OnIsOverwriteModeChanged(e);
			}
		}

		/// <summary>
		/// Occurs when the input character or text does not comply with the mask specification.
		/// </summary>
		[
		LocalizedCategory("Behavior"),
		LocalizedDescription("InputMaskedTextBox.MaskInputRejected", "Occurs when the input character or text does not comply with the mask specification.")
		]
		public event MaskInputRejectedEventHandler MaskInputRejected;

		/// <summary>
		/// Raises the MaskInputRejected event.
		/// </summary>
		/// <param name="e">The event data.</param>
		protected virtual void OnMaskInputRejected(MaskInputRejectedEventArgs e)
		{
			if (this.MaskInputRejected != null)
			{
				this.MaskInputRejected(this, e);
			}
		}

		internal void RaiseMaskInputRejected(MaskInputRejectedEventArgs e)
		{
			if (!this.IsDisposed)
			{
				this.OnMaskInputRejected(e);
			}
		}

		/// <summary>
		/// Fires when InputMaskedTextBox has finished parsing the current value using 
		/// the ValidatingType property.
		/// </summary>
		[
		LocalizedCategory("Focus"),
		LocalizedDescription("InputMaskedTextBox.TypeValidationCompleted", "Fires when InputMaskedTextBox has finished parsing the current value using the ValidatingType property.")
		]
		public event TypeValidationEventHandler TypeValidationCompleted;

		/// <summary>
		/// Raises the TypeValidationCompleted event.
		/// </summary>
		/// <param name="e">The event data.</param>
		protected virtual void OnTypeValidationCompleted(TypeValidationEventArgs e)
		{
			if (this.TypeValidationCompleted != null)
			{
				this.TypeValidationCompleted(this, e);
			}
		}

		internal void RaiseTypeValidationCompleted(TypeValidationEventArgs e)
		{
			if (!this.IsDisposed)
			{
				this.OnTypeValidationCompleted(e);
			}
		}
#endregion ** events

#region ** methods

		/// <summary>
		/// ValidateText.
		/// </summary>
		public object ValidateText()
		{
			// Parses the current text with ValidatingType. The result comes from the box; when
			// ValidatingType is null, the box decides what is returned.
			return this.MaskedTextBox.ValidateText();
		}
#endregion ** methods

#region ** identities

        /// <summary>
        /// Gets default value of <see cref="P:InputElement.Width"/> property.
        /// </summary>
        protected override int DefaultElementWidth
        {
            get
            {
                // Must match the width set in CreateElement.
                return 100;
            }
        }
#endregion ** fields

#region * Overwrite virtual properties *

        /// <summary>
        /// Gets the default width value of the element.
        /// </summary>
        protected override int DefaultWidth
        {
            get
            {
                // Must match the width set in CreateElement.
                return 100;
            }
        }
#endregion * Overwrite virtual properties *

#region * Override properties *

        /// <summary>
        /// Gets the default value of the <see cref="P:VerticalAlign"/> property.
        /// </summary>
        protected override InputContentAlignment NotSetVerticalAlign
        {
            get
            {
                return InputContentAlignment.Near;
            }
        }
#endregion * Override properties *

#region * Abstract members *

#pragma warning disable 1591

        internal override Control ContainedControl
        {
            get
            {
                return this.MaskedTextBox;
            }
        }

        /// <summary>
        /// Copies the component's read-only state to the hosted box. Called from the ReadOnly
        /// setter after the element's value changes.
        /// </summary>
        internal override void UpdateReadOnly()
        {
            this.MaskedTextBox.ReadOnly = this.IsReadOnly;
        }
#endregion * Abstract members *
#pragma warning restore 1591

#region * others *

        private MaskedTextElement XInputMaskedTextBox
        {
            get
            {
                // Throws InvalidCastException if XInputElement is not a MaskedTextElement.
                // CreateElement always assigns one.
                return (MaskedTextElement)XInputElement;
            }
        }
#endregion * others *
	}
}
