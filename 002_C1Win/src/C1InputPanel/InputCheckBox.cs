/*
 * A check-box item for the input panel whose state lives in a CheckBoxElement that properties
 * reach through XInputCheckBox. Load and Save map ThreeState, CheckState, AutoEllipsis and
 * CheckAlign to a "checkBox" XML element and omit values that are at their defaults. BoundValue
 * translates the three check states to true, false and DBNull so the item can bind to a boolean
 * field that may be null. RaiseCheckedChanged reports each change and then commits it.
 */
namespace C1.Win.C1InputPanel
{
	using System.Drawing.Design;
	using System.Windows.Forms.Design;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Windows.Forms;
	using C1.Util.Localization;
	using System.Xml;
	using System;
	using System.Globalization;

	[DefaultEvent("CheckedChanged")]
	public class InputCheckBox : InputComponent, IInputPanelItem
	{
		#region Public Constructor

		public InputCheckBox() : base()
		{
		}

		#endregion

		#region Protected Methods

		internal override void CreateElement()
		{
			XInputElement = new CheckBoxElement(this);
		}

		internal override void InitializeNewItem(InputComponentCollection collection)
		{
			Text = "CheckBox";
		}

		#endregion

		#region Load & Save

		internal override void Load(XmlNode node)
		{
			LoadAppearance(node, ElementKind.CheckItem);

			// ThreeState is restored before CheckState, so an Indeterminate value is loaded with
			// three-state mode already set.
			ThreeState = InputUtil.Read(node, "threeState", false);
			string s = InputUtil.Read(node, "checkState", string.Empty);
			if (s.Length > 0)
				CheckState = (CheckState)Enum.Parse(typeof(CheckState), s);
			else
				CheckState = CheckState.Unchecked;
			AutoEllipsis = InputUtil.Read(node, "autoEllipsis", true);
			s = InputUtil.Read(node, "checkAlign", string.Empty);
			if (s.Length > 0)
				CheckAlign = (HorizontalAlignment)Enum.Parse(typeof(HorizontalAlignment), s);
			else
				CheckAlign = HorizontalAlignment.Left;
		}

		internal override void Save(XmlWriter writer)
		{
			writer.WriteStartElement("checkBox");
			SaveAppearance(writer, ElementKind.CheckItem);

			InputUtil.Write(writer, "threeState", ThreeState, false);
			// Unchecked is the default and is not written; "Checked" or "Indeterminate" are stored
			// by name.
			if (CheckState != CheckState.Unchecked)
				writer.WriteAttributeString("checkState", CheckState.ToString());
			InputUtil.Write(writer, "autoEllipsis", AutoEllipsis, true);
			if (CheckAlign != HorizontalAlignment.Left)
				writer.WriteAttributeString("checkAlign", CheckAlign.ToString());
			writer.WriteEndElement();
		}

		#endregion

		#region Public Properties

		[
		DefaultValue(false),
		LocalizedDescription("InputCheckBox.ThreeState", "Indicates whether the InputCheckBox allows three check states rather than two."),
		LocalizedCategory("Behavior")
		]
		public bool ThreeState
		{
			get { return XInputCheckBox.ThreeState; }
			set { XInputCheckBox.ThreeState = value; }
		}

		/// <summary>
		/// Hidden from designer serialization, so the check state is persisted only through
		/// CheckState.
		/// </summary>
		[
		RefreshProperties(RefreshProperties.Repaint),
		DefaultValue(false),
		Bindable(true),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
		LocalizedCategory("Appearance"),
		LocalizedDescription("InputCheckBox.Checked", "Indicates whether the component is in the checked state.")
		]
		public bool Checked
		{
			get { return XInputCheckBox.Checked; }
			set { XInputCheckBox.Checked = value; }
		}

		[
		DefaultValue(CheckState.Unchecked),
		LocalizedDescription("InputCheckBox.CheckState", "Specifies the state of the component."),
		RefreshProperties(RefreshProperties.Repaint),
		LocalizedCategory("Appearance"),
		Bindable(true)
		]
		public CheckState CheckState
		{
			get { return XInputCheckBox.CheckState; }
			set { XInputCheckBox.CheckState = value; }
		}

		[
		DefaultValue(HorizontalAlignment.Left),
		LocalizedDescription("InputCheckBox.CheckAlign", "Specifies where the checkbox should be placed within the component."),
		Localizable(true),
		LocalizedCategory("Appearance")
		]
		public HorizontalAlignment CheckAlign
		{
			get { return XInputCheckBox.CheckAlign; }
			set { XInputCheckBox.CheckAlign = value; }
		}

		[
		Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design", typeof(UITypeEditor))
 		]
		public override string Text
		{
			get { return XInputCheckBox.Text; }
			set
			{
				if (value == null)
					value = string.Empty;

				// Null counts as an empty string, and TextChanged fires only when the text really
				// changes.
				if (Text != value)
				{
					XInputCheckBox.Text = value;
					RaiseTextChanged();
				}
			}
		}

		[
		LocalizedDescription("InputCheckBox.AutoEllipsis", "Enables the automatic handling of text that extends beyond the width of the component."),
		LocalizedCategory("Behavior"),
		DefaultValue(true)
		]
		public bool AutoEllipsis
		{
			get { return XInputCheckBox.AutoEllipsis; }
			set
			{
				// Invalidates the owning panel so the caption is redrawn; without a panel only the
				// element changes.
				if (AutoEllipsis != value)
				{
					XInputCheckBox.AutoEllipsis = value;
					C1InputPanel inputPanel = InputPanel;
					if (inputPanel != null)
						inputPanel.Invalidate();
				}
			}
		}

		#endregion

		#region Bindings

		public override object BoundValue
		{
			get
			{
				// Checked maps to true, Unchecked to false, and any other state (Indeterminate) to
				// DBNull.Value.
				switch (CheckState)
				{
					case CheckState.Checked:
						return true;
					case CheckState.Unchecked:
						return false;
					default:
						return DBNull.Value;
				}
			}
			set
			{
				// Null is treated as DBNull and gives Indeterminate. Equal values are skipped, so
				// no state is written again. IConvertible values are converted: 0 gives unchecked
				// and 5 gives checked, the string "true" gives checked, and "yes" throws
				// FormatException. Values that are not IConvertible give Indeterminate.
				if (value == null)
					value = DBNull.Value;
				if (!Object.Equals(BoundValue, value))
				{
					if (value is bool)
						Checked = (bool)value;
					else if (value is DBNull)
						CheckState = CheckState.Indeterminate;
					else if (value is IConvertible)
						Checked = ((IConvertible)value).ToBoolean(CultureInfo.CurrentCulture);
					else
						CheckState = CheckState.Indeterminate;
				}
			}
		}

		#endregion

		#region Events & Invocation

		[
		LocalizedCategory("Action"),
		LocalizedDescription("InputCheckBox.CheckedChanged", "Fires when the value of the Checked property changes.")
		]
		public event EventHandler CheckedChanged;

		protected virtual void OnCheckedChanged(EventArgs e)
		{
			if (CheckedChanged != null)
				CheckedChanged.Invoke(this, e);
		}

		internal void RaiseCheckedChanged(EventArgs e)
		{
			if (IsDisposed)
				return;
			// Mouse capture is released before the handlers run; then CheckedChanged fires ahead
			// of ChangeCommitted, so handlers already see the new state.
			NativeMethods.ReleaseCapture();
			OnCheckedChanged(e);
			RaiseChangeCommitted(e);
		}

		#endregion

		#region Hidden Events

		[
		EditorBrowsable(EditorBrowsableState.Never),
		Browsable(false)
		]
		public new event EventHandler DoubleClick;
		[
		Browsable(false), EditorBrowsable(EditorBrowsableState.Never)
		]
		public new event EventHandler ChangeCommitted;
		[
		Browsable(false), EditorBrowsable(EditorBrowsableState.Never)
		]
		public new event EventHandler ChangeCanceled;

		#endregion

		#region Protected fields

		/// <summary>
		/// Two pixels on every side.
		/// </summary>
		protected override Padding DefaultPadding
		{
			get { return new Padding(2); }
		}

		#endregion

		#region Internal Fields

		internal override bool SupportDoubleClick
		{
			get { return false; }
		}

		#endregion

		#region Private Fields

		internal CheckBoxElement XInputCheckBox
		{
			get { return (CheckBoxElement)XInputElement; }
		}

		#endregion
	}
}
