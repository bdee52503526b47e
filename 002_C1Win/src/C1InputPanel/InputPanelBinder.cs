/*
 * Builds and maintains a set of input components on a C1InputPanel from a data source and data
 * member. The two setters feed ApplyBinding. ApplyBinding either re-points existing items through
 * UpdateItemDataSources, or clears design items and calls Populate, wrapped in a designer
 * transaction when in design mode. Populate gets a CurrencyManager from the panel's BindingContext
 * and passes the item properties to CreateItems. CreateItems adds a header, a navigator, a
 * separator and one editor per supported property type, each bound by AddBinding and named by
 * SetSiteName. Accelerators and label widths are then adjusted across all panel items, and the
 * dataSource and dataMember fields are the state every step reads.
 */
namespace C1.Win.C1InputPanel
{
	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.ComponentModel.Design;
	using System.Diagnostics.CodeAnalysis;
	using System.Windows.Forms;
	using C1.Util.Localization;

	internal class InputPanelBinder
	{
		// defaults
		private const int TextBoxWidth = 200;
		/// <summary>
		/// Default sizes for generated components; DecimalBoxWidth is also reused for the date
		/// picker.
		/// </summary>
		private const int SeparatorWidth = 333;
		private const int DecimalBoxWidth = 100;
		private const int IntegerBoxWidth = 100;
		private const int ImageWidth = 90;
		private const int ImageHeight = 90;

		/// <summary>
		/// Owner whose Items, BindingContext, Site, DataSource and DataMember the binder reads and
		/// fills.
		/// </summary>
		private readonly C1InputPanel panel;
		private object dataSource; // DataSource to query
		private string dataMember = string.Empty; // DataMember.

		internal InputPanelBinder(C1InputPanel owner)
		{
			panel = owner;
		}

		internal object GetBoundObject() // DataSource
		{ 
			return dataSource; 
		} 

		/// <summary>
		/// Setting the same reference does nothing. Replacing a non-null source resets the member
		/// to empty, but a member stored while no source was set is kept: SetDataMember("Orders")
		/// with no source, then SetBoundObject(ds), binds ds with "Orders".
		/// </summary>
		internal void SetBoundObject(object value)
		{
			if (dataSource != value)
			{
				if (dataSource != null)
				{
					dataMember = string.Empty;
				}

				ApplyBinding(value, dataMember);
			}
		}

		internal string GetDataMember() // DataMember
		{ 
			return dataMember; 
		}

		/// <summary>
		/// Null is normalized to empty. With no source the member is only stored and is applied
		/// later by SetBoundObject.
		/// </summary>
		internal void SetDataMember(string value)
		{
			if (value == null)
			{
				value = string.Empty;
			}

			if (dataMember != value)
			{
				if (dataSource != null)
				{
					ApplyBinding(dataSource, value);
					return;
				}

				dataMember = value;
			}
		}

		/// <summary>
		/// Updates both fields without clearing or populating items; existing items are only
		/// re-pointed, and only when the panel already has items.
		/// </summary>
		internal void SetBinding(object newDataSource, string newDataMember)
		{
			// To intercept changes in bindable properties before items are created.

			// Determine if update is necessary.
			if ((dataSource != newDataSource) || (dataMember != newDataMember))
			{
				// Remember the previous data source.
				object localDataSource = dataSource;

				// Set new values.
				dataSource = newDataSource;
				dataMember = newDataMember;

				// Track when all items are cleared. If not cleared then update items.
				if (panel.Items.Count > 0)
				{
					UpdateItemDataSources(localDataSource);
				}
			}
		}

		/// <summary>
		/// Unconditional, unlike SetBinding: every item is cleared first, so a null source leaves
		/// the panel empty.
		/// </summary>
		internal void ResetBinding(object newDataSource, string newDataMember)
		{
			// Set new values.
			dataSource = newDataSource;
			dataMember = newDataMember;

			// Clear all items.
			panel.Items.Clear(true);

			// Populate if there are new bindings.
			if (dataSource != null)
			{
				Populate(); // populates
			}
		}

		/// <summary>
		/// While panel.Initializing is true only the fields are stored and nothing is built.
		/// </summary>
		internal void ApplyBinding(object newDataSource, string newDataMember)
		{
			// Remember the previous data source.
			object localDataSource = dataSource;

			// Set new values.
			dataSource = newDataSource;
			dataMember = newDataMember;

			if (!panel.Initializing)
			{
				// Track when all items are cleared.
				bool localAreItemsPopulated = panel.Items.Count > 0;

				bool localInDesignMode = panel.InDesignMode;
				// At run time existing items are kept and rebound; in design mode or on an empty
				// panel the layout is regenerated below.
				if (localAreItemsPopulated && ! localInDesignMode)
				{
					UpdateItemDataSources(localDataSource);
					return; // done
				}

				// Prepare to initialize or update.
				DesignerTransaction localDesignTransaction = null;
				if (localInDesignMode)
				{
					// Initialize in a designer transaction.
					if ((localAreItemsPopulated) || (this.dataSource != null))
					{
						ISite localSite = panel.Site;
						if (localSite != null)
						{
							IDesignerHost localDesignerHost = (IDesignerHost)localSite.GetService(typeof(IDesignerHost));
							if (localDesignerHost != null)
							{
								localDesignTransaction = localDesignerHost.CreateTransaction(string.Format(Localizer.GetString("Populate {0} with bound components"), localSite.Name));
							}
						}
					}
				} // <--| init/update in a class-designer transaction.

				// Begin.
				try
				{
					// Initialize/update custom controls.
					bool localHasItems = false;
					if (localAreItemsPopulated)
					{
						// A true result from ClearDesignItems suppresses the automatic Populate
						// below.
						localHasItems = panel.ClearDesignItems(true);
					}

					// If there were no custom controls and the control has a valid data source, automatically prepare the effective layout.
					if ((! localHasItems) && this.dataSource != null)
					{
						Populate();
					}

					// Success? Close the transaction.
					if (localDesignTransaction != null)
					{
						localDesignTransaction.Commit();
						// Nulling after Commit stops the finally block from cancelling a committed
						// transaction; if Populate throws, the reference is still set and the
						// transaction is cancelled.
						localDesignTransaction = null;
					}
				}
				// Failure?
				finally
				{
					// Cancel if transaction is active.
					if (localDesignTransaction != null)
					{
						localDesignTransaction.Cancel();
					}
				}
			}
		}

		private void UpdateItemDataSources(object oldDataSource)
		{
			// Items are re-pointed only when the source changed between two non-null objects;
			// switching to or from null leaves their bindings as they are.
			if ((oldDataSource != this.dataSource) && (oldDataSource != null) && (this.dataSource != null))
			{
				foreach (InputComponent item in panel.Items)
				{
					item.UpdateDataSource(this.dataSource, oldDataSource);
				}
			}
		}

		private void Populate()
		{
			// If the context returns a manager that is not a CurrencyManager (a PropertyManager
			// for a non-list object), nothing is generated.
			CurrencyManager mgr = this.panel.BindingContext[dataSource, dataMember] as CurrencyManager;
			if (mgr != null)
			{
				string listName = null;
				PropertyDescriptorCollection typedReadData;
				ITypedList list = mgr.List as ITypedList;
				if (list != null)
				{
					// An ITypedList supplies both the list name and the properties; otherwise the
					// manager's item properties are used and the name stays null.
					listName = list.GetListName(null);
					typedReadData = list.GetItemProperties(null);
				}
				else
				{
					typedReadData = mgr.GetItemProperties();
				}

				if (string.IsNullOrEmpty(listName))
				{
					// Fallback caption when no list name is known, e.g. "List`1" for a List<T>
					// source.
					listName = dataSource.GetType().Name;
				}

				// Suppress layout.
				panel.BeginUpdate();
				// The finally block ensures EndUpdate runs even if CreateItems throws, so layout
				// is never left suspended.
				try
				{
					CreateItems(listName, typedReadData);
				}
				// Resume layout.
				finally
				{
					panel.EndUpdate();
				}

				// Set unique accelerators.
				this.AssignAccelerators();

				// Prepare widening to longest.
				this.WidenLabels();
			}
		}

		/// <summary>
		/// Items are added in a fixed order: header, navigator, separator, then a label and editor
		/// per supported property.
		/// </summary>
		private void CreateItems(string listName, PropertyDescriptorCollection properties)
		{
			// Create legend with read data set name. 
			InputGroupHeader headerComponent = new InputGroupHeader();
			headerComponent.Text = listName;
			panel.Items.Add(headerComponent);
			this.SetSiteName(headerComponent, "hdr", listName);
 
			// Add navigation bar.
			InputDataNavigator dataNavigator = new InputDataNavigator();
			// The navigator is initialized against the item collection before it is added to it.
			dataNavigator.InitializeNewItem(panel.Items);
			dataNavigator.Padding = new Padding(0, 5, 0, 0);
			panel.Items.Add(dataNavigator);
			this.SetSiteName(dataNavigator, "nav", listName);

			// Bind the navigator after it has been added and named.
			dataNavigator.SetDataBinding(dataSource, dataMember);

			InputSeparator sep = new InputSeparator();
			sep.Width = SeparatorWidth;
			sep.Height = 11;
			panel.Items.Add(sep);
			this.SetSiteName(sep, "sep", "Line");

			// Add bindable controls corresponding to the read data.
			foreach (PropertyDescriptor p in properties)
			{
				string propertyName = p.Name;
				// The split words are for display only; the raw propertyName is used for binding
				// and naming.
				string s = SplitWords(propertyName);
				Type t = p.PropertyType;

				// BY DESIGN: Out-of-box C1.Win controls do not support nulls, use underlyng type to determine which input to use here.
				if (t.IsGenericType && t.GetGenericTypeDefinition() == typeof(Nullable<>))
				{
					// For example, a Nullable<int> property becomes int and so gets an integer
					// numeric box.
					t = Nullable.GetUnderlyingType(t);
				}

				// Enums: list all values.
				if (t.IsEnum)
				{
					// Enum editors list value names from ToString and bind through Text rather
					// than BoundValue.
					InputLabel lbl = new InputLabel();
					lbl.Text = string.Format("{0}:", s);
					panel.Items.Add(lbl);

					InputComboBox cmb = new InputComboBox();
					cmb.DropDownStyle = InputComboBoxStyle.DropDownList;
					foreach (var item in Enum.GetValues(t))
					{
						var option = new InputOption();
						option.Text = item.ToString();
						cmb.Items.Add(option);
					}

					panel.Items.Add(cmb);
					if (p.IsReadOnly)
					{
						cmb.ReadOnly = true;
					}

					this.AddBinding(cmb, "Text", propertyName);

					this.SetSiteName(lbl, "lbl", propertyName);
					this.SetSiteName(cmb, "cmb", propertyName);
				}
					// TypeCodes
				else
				{
					// Type codes with no case here, such as Char, Byte, SByte and Boolean's
					// neighbours not listed, produce no item.
					switch (Type.GetTypeCode(t))
					{
						// Strings: <label>:<editbox>
						case TypeCode.String:
							{
								InputLabel lbl = new InputLabel();
								lbl.Text = string.Format("{0}:", s);
								panel.Items.Add(lbl);

								InputTextBox txt = new InputTextBox();
								txt.Width = TextBoxWidth;
								if (p.IsReadOnly)
								{
									txt.ReadOnly = true;
								}

								panel.Items.Add(txt);

								this.AddBinding(txt, "BoundValue", propertyName);

								this.SetSiteName(lbl, "lbl", propertyName);
								this.SetSiteName(txt, "txt", propertyName);
							}
							break;

						// Booleans: <checkbox>
						case TypeCode.Boolean:
							{
								InputCheckBox chk = new InputCheckBox();
								if (p.IsReadOnly)
								{
									chk.Enabled = false;
								}

								chk.Text = s;
								panel.Items.Add(chk);

								this.AddBinding(chk, "BoundValue", propertyName);

								this.SetSiteName(chk, "chk", propertyName);
							}
							break;

						// Floats, Doubles and Decimals: <label>:<numericupdown>, decimals with two decimal places.
						case TypeCode.Single:
						case TypeCode.Double:
						case TypeCode.Decimal:
							{
								InputLabel lbl = new InputLabel();
								lbl.Text = string.Format("{0}:", s);
								panel.Items.Add(lbl);

								InputNumericBox num = new InputNumericBox();
								// Only Decimal gets the "N2" format; Single and Double keep the
								// box's default format.
								if (Type.GetTypeCode(t) == TypeCode.Decimal)
								{
									num.Format = "N2";
								}

								num.Width = DecimalBoxWidth;
								if (p.IsReadOnly)
								{
									num.ReadOnly = true;
								}

								panel.Items.Add(num);

								this.AddBinding(num, "BoundValue", propertyName);

								this.SetSiteName(lbl, "lbl", propertyName);
								this.SetSiteName(num, "num", propertyName);
							}
							break;

						// Integers: <label>:<numericupdown> with no decimal places.
						case TypeCode.Int16:
						case TypeCode.UInt16:
						case TypeCode.Int32:
						case TypeCode.UInt32:
						case TypeCode.Int64:
						case TypeCode.UInt64:
							{
								InputLabel lbl = new InputLabel();
								lbl.Text = string.Format("{0}:", s);
								panel.Items.Add(lbl);

								InputNumericBox num = new InputNumericBox();
								// Integer boxes show no decimals, and their range matches the CLR
								// type, e.g. UInt16 gives 0 to 65535.
								num.Format = "0";
								num.Width = IntegerBoxWidth;

								if (p.IsReadOnly)
								{
									num.ReadOnly = true;
								}

								switch (Type.GetTypeCode(t))
								{
									case TypeCode.Int16:
										num.Minimum = Convert.ToDecimal(Int16.MinValue);
										num.Maximum = Convert.ToDecimal(Int16.MaxValue);
										break;

									case TypeCode.Int32:
										num.Minimum = Convert.ToDecimal(Int32.MinValue);
										num.Maximum = Convert.ToDecimal(Int32.MaxValue);
										break;

									case TypeCode.Int64:
										num.Minimum = Convert.ToDecimal(Int64.MinValue);
										num.Maximum = Convert.ToDecimal(Int64.MaxValue);
										break;

									case TypeCode.UInt16:
										num.Minimum = Convert.ToDecimal(UInt16.MinValue);
										num.Maximum = Convert.ToDecimal(UInt16.MaxValue);
										break;

									case TypeCode.UInt32:
										num.Minimum = Convert.ToDecimal(UInt32.MinValue);
										num.Maximum = Convert.ToDecimal(UInt32.MaxValue);
										break;

									case TypeCode.UInt64:
										num.Minimum = Convert.ToDecimal(UInt64.MinValue);
										num.Maximum = Convert.ToDecimal(UInt64.MaxValue);
										break;
								}

								panel.Items.Add(num);

								this.AddBinding(num, "BoundValue", propertyName);

								this.SetSiteName(lbl, "lbl", propertyName);
								this.SetSiteName(num, "num", propertyName);
							}
							break;

						case TypeCode.DateTime:
							{
								InputLabel lbl = new InputLabel();
								lbl.Text = string.Format("{0}:", s);
								panel.Items.Add(lbl);

								InputDatePicker dtp = new InputDatePicker();
								// The date picker reuses DecimalBoxWidth, and a read-only property
								// disables it instead of setting ReadOnly.
								dtp.Width = DecimalBoxWidth;
								if (p.IsReadOnly)
								{
									dtp.Enabled = false;
								}

								panel.Items.Add(dtp);

								this.AddBinding(dtp, "BoundValue", propertyName);

								this.SetSiteName(lbl, "lbl", propertyName);
								this.SetSiteName(dtp, "dtp", propertyName);
							}
							break;

						// Reference types: byte arrays and plain objects only, shown as images.
						case TypeCode.Object:
							// Only byte[] and object properties become images; any other reference
							// type is skipped.
							if (t == typeof(byte[]) || t == typeof(object))
							{
								InputLabel lbl = new InputLabel();
								lbl.Text = string.Format("{0}:", s);
								panel.Items.Add(lbl);

								InputImage img = new InputImage();
								img.Width = ImageWidth;
								img.Height = ImageHeight;
								panel.Items.Add(img);

								this.AddBinding(img, "BoundValue", propertyName);

								this.SetSiteName(lbl, "lbl", propertyName);
								this.SetSiteName(img, "img", propertyName);
							}
							break;
					} // <-- switch type codes.
				}
			}
		}

		/// <summary>
		/// Binds against panel.DataSource, not the binder field, with formatting enabled. A panel
		/// DataMember of "Orders" and a property "Total" give the path "Orders.Total".
		/// </summary>
		private void AddBinding(InputComponent component, string propertyName, string dataMemberName)
		{
			// Prefix the panel's data member path, using the '.' syntax.
			string dataMemberPath = panel.DataMember;
			if (! string.IsNullOrEmpty(dataMemberPath))
			{
				dataMemberName = dataMemberPath + "." + dataMemberName;
			}

			component.DataBindings.Add(new Binding(propertyName, panel.DataSource, dataMemberName, true));
		}

		/// <summary>
		/// Inserts a space at each lower-to-upper case change and turns each underscore into a
		/// space. "OrderDate" becomes "Order Date" at i = 4, and "first_name" becomes "first name".
		/// The loop re-reads the lengthened string, so the next index lands on the inserted space.
		/// </summary>
		private static string SplitWords(string text)
		{
			for (int i = 0; i < text.Length -1; i = i + 1)
			{
				if (char.IsLower(text[i]) && char.IsUpper(text[i +1]))
				{
					text = string.Format("{0} {1}", text.Substring(0, i +1), text.Substring(i +1));
				}
				else if (text[i] == '_')
				{
					text = string.Format("{0} {1}", text.Substring(0, i), text.Substring(i +1));
				}
			}

			return text;
		}

		/// <summary>
		/// Only sited components, as in a designer, are renamed; unsited ones keep their names.
		/// </summary>
		private void SetSiteName(InputComponent component, string prefix, string name)
		{
			// Determine site, if any
			ISite localSite = component.Site;
			if (localSite != null)
			{
				// Determine base name, blank spaces become underlines, e.g.: <Data Member Name>.
				name = name.Replace(' ', '_');
				string bn = prefix + name;

				// Rename, e.g.: txtField1.
				if (localSite.Container.Components[bn] == null)
				{
					localSite.Name = bn;
				}
				// Rename, e.g.: txtField11, txtField12.
				else
				{
					// On a clash a counter starting at 1 is appended until a free name is found:
					// "txtTotal" taken gives "txtTotal1", then "txtTotal2".
					int i = 1;
					do
					{
						bn = string.Format("{0}{1}{2}", prefix, name, i);

						if (localSite.Container.Components[bn] == null)
						{
							localSite.Name = bn;
							break;
						}

						i = i + 1;
					} while (true);
				}
			}
		}

		/// <summary>
		/// Starts from the accelerators already used on the form. Each chosen key is recorded so
		/// later items pick different ones. Only IInputPanelItem components are changed, and '\0'
		/// means no accelerator was assigned.
		/// </summary>
		private void AssignAccelerators()
		{
			InputUtil.AcceleratorTable localAccelerators = InputUtil.GetFormAccelerators(panel, false);
			foreach (InputComponent component in panel.Items)
			{
				if (component is IInputPanelItem)
				{
					var isHtmlLabel = component is InputHtmlLabel;

					// Add unique accelerators to the item texts.
					component.Text = InputUtil.AddAccelerator(component.Text, isHtmlLabel, localAccelerators);
					char _accelerator = InputUtil.GetAccelerator(component.Text);
					if (_accelerator != '\0')
					{
						localAccelerators[_accelerator] = component;
					}
				}
			}
		}

		/// <summary>
		/// Measures each label's preferred width plus 5 and sets every label to the maximum.
		/// Preferred widths 60 and 85 make all labels 90 wide. The -1 start means no labels, so
		/// nothing is widened.
		/// </summary>
		private void WidenLabels()
		{
			// Prepare widening to longest
			int maxWidth = -1;

			foreach (InputComponent component in panel.Items)
			{
				if (component is InputLabel)
				{
					InputLabel label = (InputLabel)component;
					label.XInputElement.Measure();
					maxWidth = Math.Max(maxWidth, label.XInputElement.GetPreferredWidth() + 5);
				}
			}

			// Widen labels.
			if (maxWidth > -1)
			{
				foreach (InputComponent component in panel.Items)
				{
					if (component is InputLabel)
					{
						InputLabel label = (InputLabel)component;
						label.Width = maxWidth;
						label.XInputElement.Invalidate(true, false);
					}
				}
			}
		}
	}
}
