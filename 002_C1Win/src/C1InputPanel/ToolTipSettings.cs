/*
 * Exposes a set of tooltip display and timing options as designer-visible properties, each read
 * from and written straight through to a ToolTipState object, so this class holds almost no state
 * of its own. ReadXml and WriteXml persist those options as attributes of a single toolTipSettings
 * element, with a nested images element. Attributes are written only for values that differ from
 * their defaults. Three delays have no fixed default: their defaults are computed from
 * AutomaticDelay, so AutomaticDelay must be set before they are read or reset. The
 * ShouldSerializeX/ResetX method pairs follow the naming pattern the property grid and designer
 * serializer use for values whose default cannot be a constant attribute.
 */
using System.Xml;

namespace C1.Win.C1InputPanel
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;
    using C1.Util.Localization;
    using C1.Framework;

    [TypeConverter(typeof (C1.Win.C1InputPanel.Design.GenericExpandableConverter))]
    public class ToolTipSettings
    {
        /// <summary>
        /// Backing state that every public property reads and writes; this class keeps no copy of
        /// those values.
        /// </summary>
        private ToolTipState toolTip;
        /// <summary>
        /// Font that Font falls back to on reset, and the value that decides whether Font counts as
        /// customized and needs serializing.
        /// </summary>
        private Font defaultFont;

        /// <summary>
        /// The state object is supplied by the caller and kept, not copied, so changes made here
        /// show up wherever that same state object is used.
        /// </summary>
        internal ToolTipSettings(ToolTipState state, Font font)
        {
            this.toolTip = state;
            this.defaultFont = font;
            this.toolTip.b(ToolTipTheme.a);
            this.toolTip.a(font);
        }

        /// <summary>
        /// Reading order matters: AutomaticDelay is read first because the resets for AutoPopDelay,
        /// InitialDelay and ReshowDelay compute from it. With automaticDelay missing (500) and the
        /// three delay attributes missing, they become 5000, 500 and 100. A malformed number throws
        /// FormatException from int.Parse, and an unknown layout name throws from Enum.Parse,
        /// leaving earlier properties already applied.
        /// </summary>
        internal void ReadXml(XmlNode node)
        {
          this.AutomaticDelay = InputUtil.Read(node, "automaticDelay", 500);
          string str1 = InputUtil.Read(node, "autoPopDelay", string.Empty);
          if (str1.Length > 0)
            this.AutoPopDelay = int.Parse(str1);
          else
            this.ResetAutoPopDelay();
          this.ShowAlways = InputUtil.Read(node, "showAlways", false);
          string str2 = InputUtil.Read(node, "initialDelay", string.Empty);
          if (str2.Length > 0)
            this.InitialDelay = int.Parse(str2);
          else
            this.ResetInitialDelay();
          string str3 = InputUtil.Read(node, "reshowDelay", string.Empty);
          if (str3.Length > 0)
            this.ReshowDelay = int.Parse(str3);
          else
            this.ResetReshowDelay();
          // The hex form written by WriteXml takes precedence; a decimal backColor attribute is
          // read only when the hex one is absent. For example, "FF000000" parsed with
          // AllowHexSpecifier gives -16777216, which FromArgb turns into opaque black.
          string backColorHex = InputUtil.Read(node, "backColor0x", string.Empty);
          if (backColorHex.Length > 0)
          {
            this.BackColor = Color.FromArgb(int.Parse(backColorHex, System.Globalization.NumberStyles.AllowHexSpecifier));
          }
          else
          {
            string backColorText = InputUtil.Read(node, "backColor", string.Empty);
            if (backColorText.Length > 0)
              this.BackColor = Color.FromArgb(int.Parse(backColorText));
            else
              this.ResetBackColor();
          }
          string foreColorHex = InputUtil.Read(node, "foreColor0x", string.Empty);
          if (foreColorHex.Length > 0)
          {
            this.ForeColor = Color.FromArgb(int.Parse(foreColorHex, System.Globalization.NumberStyles.AllowHexSpecifier));
          }
          else
          {
            string foreColorText = InputUtil.Read(node, "foreColor", string.Empty);
            if (foreColorText.Length > 0)
              this.ForeColor = Color.FromArgb(int.Parse(foreColorText));
            else
              this.ResetForeColor();
          }
          // The font is parsed with the invariant culture, matching WriteXml, so a saved font
          // string reads back the same whatever the current culture's number and list separators
          // are.
          string s = InputUtil.Read(node, "font", string.Empty);
          if (s.Length > 0)
          {
            TypeConverter converter = TypeDescriptor.GetConverter(typeof (Font));
            this.Font = (Font) converter.ConvertFromString((ITypeDescriptorContext) null, System.Globalization.CultureInfo.InvariantCulture, s);
          }
          else
            this.ResetFont();
          this.Shadow = InputUtil.Read(node, "shadow", true);
          this.Border = InputUtil.Read(node, "border", true);
          string borderColorHex = InputUtil.Read(node, "borderColor0x", string.Empty);
          if (borderColorHex.Length > 0)
          {
            this.BorderColor = Color.FromArgb(int.Parse(borderColorHex, System.Globalization.NumberStyles.AllowHexSpecifier));
          }
          else
          {
            string borderColorText = InputUtil.Read(node, "borderColor", string.Empty);
            if (borderColorText.Length > 0)
              this.BorderColor = Color.FromArgb(int.Parse(borderColorText));
            else
              this.ResetBorderColor();
          }
          // The background image and its layout are independent; the layout defaults to
          // TileStretch when its attribute is missing or empty.
          this.BackgroundImage = InputUtil.ReadImage(node, "backgroundImage");
          string layoutText = InputUtil.Read(node, "backgroundImageLayout", string.Empty);
          this.BackgroundImageLayout = layoutText.Length > 0 
              ? (InputImageLayout) Enum.Parse(typeof (InputImageLayout), layoutText)
              : InputImageLayout.TileStretch;
          this.IsBalloon = InputUtil.Read(node, "isBalloon", false);
          this.RoundedCorners = InputUtil.Read(node, "roundedCorners", true);
          this.StripAmpersands = InputUtil.Read(node, "stripAmpersands", false);
          this.UseFading = InputUtil.Read(node, "useFading", true);
          this.Opacity = InputUtil.Read(node, "opacity", 1.0);
          this.MaximumWidth = InputUtil.Read(node, "maximumWidth", 0);
          // The collection is cleared before the images node is looked up, so a node without an
          // images child leaves Images empty rather than keeping earlier entries.
          this.Images.Clear();
          XmlNode imagesNode = node.SelectSingleNode("images");
          if (imagesNode == null)
            return;
          // Non-element children such as comments and whitespace are skipped, and an entry without
          // a non-empty key and a loaded image is dropped silently.
          foreach (XmlNode child in imagesNode.ChildNodes)
          {
            if (child.NodeType == XmlNodeType.Element)
            {
              ImageEntry imageEntry = new ImageEntry();
              imageEntry.Key = InputUtil.Read(child, "key", string.Empty);
              imageEntry.Image = InputUtil.ReadImage(child, "image");
              if (imageEntry.Key.Length > 0 && imageEntry.Image != null)
                this.Images.Add(imageEntry);
            }
          }
        }

        /// <summary>
        /// Writes one toolTipSettings element. All attributes must come before the images child
        /// element, because XmlWriter does not accept attributes after a child element has started;
        /// that is why images are written last. Each InputUtil.Write call is given the same default
        /// that ReadXml uses for that attribute.
        /// </summary>
        internal void WriteXml(XmlWriter writer)
        {
          writer.WriteStartElement("toolTipSettings");
          InputUtil.Write(writer, "automaticDelay", this.AutomaticDelay, 500);
          // The derived delays are written only when they differ from the value computed from
          // AutomaticDelay. With AutomaticDelay 1000 and AutoPopDelay 10000, nothing is written,
          // and ReadXml recomputes 10000 after reading automaticDelay.
          if (this.ShouldSerializeAutoPopDelay())
            writer.WriteAttributeString("autoPopDelay", this.AutoPopDelay.ToString());
          InputUtil.Write(writer, "showAlways", this.ShowAlways, false);
          if (this.ShouldSerializeInitialDelay())
            writer.WriteAttributeString("initialDelay", this.InitialDelay.ToString());
          if (this.ShouldSerializeReshowDelay())
            writer.WriteAttributeString("reshowDelay", this.ReshowDelay.ToString());
          // Colors are always written in the eight-digit hex ARGB form, so alpha is kept. For
          // example, opaque red becomes "FFFF0000".
          if (this.ShouldSerializeBackColor())
            writer.WriteAttributeString("backColor0x", this.BackColor.ToArgb().ToString("X8"));
          if (this.ShouldSerializeForeColor())
            writer.WriteAttributeString("foreColor0x", this.ForeColor.ToArgb().ToString("X8"));
          if (this.ShouldSerializeFont())
          {
            TypeConverter converter = TypeDescriptor.GetConverter(typeof (Font));
            string str = converter.ConvertToString((ITypeDescriptorContext) null, System.Globalization.CultureInfo.InvariantCulture, (object) this.Font);
            writer.WriteAttributeString("font", str);
          }
          InputUtil.Write(writer, "shadow", this.Shadow, true);
          InputUtil.Write(writer, "border", this.Border, true);
          if (this.ShouldSerializeBorderColor())
            writer.WriteAttributeString("borderColor0x", this.BorderColor.ToArgb().ToString("X8"));
          if (this.BackgroundImage != null)
            InputUtil.WriteImage(writer, "backgroundImage", this.BackgroundImage);
          if (this.BackgroundImageLayout != InputImageLayout.TileStretch)
            writer.WriteAttributeString("backgroundImageLayout", this.BackgroundImageLayout.ToString());
          InputUtil.Write(writer, "isBalloon", this.IsBalloon, false);
          InputUtil.Write(writer, "roundedCorners", this.RoundedCorners, true);
          InputUtil.Write(writer, "stripAmpersands", this.StripAmpersands, false);
          InputUtil.Write(writer, "useFading", this.UseFading, true);
          InputUtil.Write(writer, "opacity", this.Opacity, 1.0);
          InputUtil.Write(writer, "maximumWidth", this.MaximumWidth, 0);
          // The images element is written whenever the collection is non-empty, but entries with
          // an empty key or null image are left out, mirroring the filter in ReadXml.
          if (this.Images.Count > 0)
          {
            writer.WriteStartElement("images");
            foreach (ImageEntry imageEntry in this.Images)
            {
              if (!string.IsNullOrEmpty(imageEntry.Key) && imageEntry.Image != null)
              {
                writer.WriteStartElement("imageEntry");
                writer.WriteAttributeString("key", imageEntry.Key);
                InputUtil.WriteImage(writer, "image", imageEntry.Image);
                writer.WriteEndElement();
              }
            }
            writer.WriteEndElement();
          }
          writer.WriteEndElement();
        }

        /// <summary>
        /// The check runs before the default is replaced: if Font still equals the old default, it
        /// follows the new one; a customized Font stays as it is. Swapping the two statements would
        /// compare against the new default instead and lose that distinction.
        /// </summary>
        internal Font DefaultFont
        {
            get { return this.defaultFont; }
            set
            {
                if (!this.ShouldSerializeFont())
                    this.Font = value;
                this.defaultFont = value;
            }
        }

        /// <summary>
        /// Hidden from the property grid, IntelliSense and designer serialization, so this flag is
        /// never persisted by WriteXml or by generated designer code.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public bool Active
        {
            get { return this.toolTip.u(); }
            set { this.toolTip.f(value); }
        }

        /// <summary>
        /// Negative input is replaced by 500, the same value used as the XML and designer default,
        /// so a value of -1 becomes 500 rather than being rejected.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.AutomaticDelay", "The automatic delay for the rich tooltip.")]
        [LocalizedCategory("Behavior")]
        [DefaultValue(500)]
        [RefreshProperties(RefreshProperties.Repaint)]
        public int AutomaticDelay
        {
            get { return this.toolTip.z(); }
            set
            {
                if (value < 0)
                    value = 500;
                this.toolTip.e(value);
            }
        }

        /// <summary>
        /// This property has no DefaultValue attribute because its default is ten times
        /// AutomaticDelay. Negative input resets to that computed value instead of throwing.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.AutoPopDelay", "The period of time (in milliseconds) the tooltip remains visible if the mouse pointer is stationary within a control.")]
        [LocalizedCategory("Behavior")]
        public int AutoPopDelay
        {
            get { return this.toolTip.ab(); }
            set
            {
                if (value >= 0)
                    this.toolTip.a(value);
                else
                    this.ResetAutoPopDelay();
            }
        }

        protected bool ShouldSerializeAutoPopDelay()
        {
          return this.AutoPopDelay != 10 * this.AutomaticDelay;
        }

        protected void ResetAutoPopDelay()
        {
          this.AutoPopDelay = 10 * this.AutomaticDelay;
        }

        /// <summary>
        /// Stored only in the state object; ReadXml and WriteXml treat false as the default.
        /// </summary>
        [LocalizedCategory("Behavior")]
        [LocalizedDescription("ToolTipSettings.ShowAlways", "Indicates whether a tooltip window is displayed even when its parent control is not active.")]
        [DefaultValue(false)]
        public bool ShowAlways
        {
            get { return this.toolTip.y(); }
            set { this.toolTip.d(value); }
        }

        /// <summary>
        /// The default equals AutomaticDelay, and negative input resets to it; this is why ReadXml
        /// reads AutomaticDelay first.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.InitialDelay", "The time that passes before the tooltip appears.")]
        [LocalizedCategory("Behavior")]
        public int InitialDelay
        {
            get { return this.toolTip.w(); }
            set
            {
                if (value >= 0)
                    this.toolTip.d(value);
                else
                    this.ResetInitialDelay();
            }
        }

        protected bool ShouldSerializeInitialDelay()
        {
          return this.InitialDelay != this.AutomaticDelay;
        }

        protected void ResetInitialDelay()
        {
          this.InitialDelay = this.AutomaticDelay;
        }

        /// <summary>
        /// The default is AutomaticDelay / 5 using integer division, so an AutomaticDelay of 503
        /// gives 100. Negative input resets to that value.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.ReshowDelay", "The length of time that must transpire before subsequent tooltip windows appear as the mouse pointer moves from one control to another.")]
        [LocalizedCategory("Behavior")]
        public int ReshowDelay
        {
            get { return this.toolTip.aa(); }
            set
            {
                if (value >= 0)
                    this.toolTip.c(value);
                else
                    this.ResetReshowDelay();
            }
        }

        protected bool ShouldSerializeReshowDelay()
        {
          return this.ReshowDelay != this.AutomaticDelay / 5;
        }

        protected void ResetReshowDelay()
        {
          this.ReshowDelay = this.AutomaticDelay / 5;
        }

        /// <summary>
        /// The default is SystemColors.Info. The comparison in ShouldSerializeBackColor uses Color
        /// equality, which also tells a named system color apart from a plain ARGB color with the
        /// same components.
        /// </summary>
        [LocalizedCategory("Appearance")]
        [LocalizedDescription("ToolTipSettings.BackColor", "The background color of the tooltip window.")]
        public Color BackColor
        {
            get { return this.toolTip.j(); }
            set { this.toolTip.b(value); }
        }

        protected bool ShouldSerializeBackColor()
        {
          return this.BackColor != SystemColors.Info;
        }

        protected void ResetBackColor()
        {
          this.BackColor = SystemColors.Info;
        }

        /// <summary>
        /// Defaults to SystemColors.InfoText, the same default BorderColor uses.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.ForeColor", "The foreground color of the tooltip window.")]
        [LocalizedCategory("Appearance")]
        public Color ForeColor
        {
            get { return this.toolTip.ac(); }
            set { this.toolTip.a(value); }
        }

        protected bool ShouldSerializeForeColor()
        {
          return this.ForeColor != SystemColors.InfoText;
        }

        protected void ResetForeColor()
        {
          this.ForeColor = SystemColors.InfoText;
        }

        /// <summary>
        /// Has no constant default; ShouldSerializeFont compares against defaultFont with Equals,
        /// so an equal but separately created Font still counts as the default.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.Font", "The default font used to display the tooltip.")]
        [LocalizedCategory("Appearance")]
        public Font Font
        {
            get { return this.toolTip.m(); }
            set { this.toolTip.a(value); }
        }

        protected bool ShouldSerializeFont()
        {
            return !this.defaultFont.Equals(this.Font);
        }

        protected void ResetFont()
        {
            this.Font = this.defaultFont;
        }

        /// <summary>
        /// Shadow and Border both default to true; ReadXml and WriteXml use the same default so
        /// that an omitted attribute reads back as true.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.Shadow", "Indicates whether the tooltip window should display a shadow.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(true)]
        public bool Shadow
        {
            get { return this.toolTip.q(); }
            set { this.toolTip.g(value); }
        }

        [LocalizedDescription("ToolTipSettings.Border", "Indicates whether the tooltip window should display a solid border.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(true)]
        public bool Border
        {
            get { return this.toolTip.i(); }
            set { this.toolTip.h(value); }
        }

        /// <summary>
        /// Stored separately from ForeColor even though both share SystemColors.InfoText as their
        /// default, and serialized as borderColor0x in the same hex form.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.BorderColor", "The color of the border drawn around the tooltip when the Border property is set to true.")]
        [LocalizedCategory("Appearance")]
        public Color BorderColor
        {
            get { return this.toolTip.p(); }
            set { this.toolTip.c(value); }
        }

        protected bool ShouldSerializeBorderColor()
        {
          return this.BorderColor != SystemColors.InfoText;
        }

        protected void ResetBorderColor()
        {
          this.BorderColor = SystemColors.InfoText;
        }

        /// <summary>
        /// The null default means WriteXml writes nothing for an unset image, and ReadXml receives
        /// whatever InputUtil.ReadImage returns when the attribute is absent.
        /// </summary>
        [LocalizedDescription("ToolTipSettings.BackgroundImage", "The background image displayed in tooltip window.")]
        [DefaultValue((string) null)]
        [LocalizedCategory("Appearance")]
        public System.Drawing.Image BackgroundImage
        {
            get { return this.toolTip.n(); }
            set { this.toolTip.a(value); }
        }

        /// <summary>
        /// The casts between InputImageLayout and ImageLayoutMode map by numeric value, so the two
        /// enums must keep matching member numbers for a layout to round-trip.
        /// </summary>
        [LocalizedCategory("Appearance")]
        [LocalizedDescription("ToolTipSettings.BackgroundImageLayout", "The background image layout as defined in the InputImageLayout enumeration.")]
        [DefaultValue(InputImageLayout.TileStretch)]
        public InputImageLayout BackgroundImageLayout
        {
            get { return (InputImageLayout) this.toolTip.r(); }
            set { this.toolTip.a((ImageLayoutMode) value); }
        }

        /// <summary>
        /// IsBalloon, RoundedCorners, StripAmpersands and UseFading are plain pass-through flags
        /// whose DefaultValue attributes match the defaults used in ReadXml and WriteXml.
        /// </summary>
        [LocalizedCategory("Appearance")]
        [DefaultValue(false)]
        [LocalizedDescription("ToolTipSettings.IsBalloon", "Indicates whether the tooltip is shown in a balloon shape.")]
        public bool IsBalloon
        {
            get { return this.toolTip.x(); }
            set { this.toolTip.b(value); }
        }

        [LocalizedDescription("ToolTipSettings.RoundedCorners", "Indicates whether the tooltip window has rounded corners.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(true)]
        public bool RoundedCorners
        {
            get { return this.toolTip.t(); }
            set { this.toolTip.e(value); }
        }

        [LocalizedDescription("ToolTipSettings.StripAmpersands", "Indicates whether ampersands in the text should be hidden.")]
        [LocalizedCategory("Appearance")]
        [DefaultValue(false)]
        public bool StripAmpersands
        {
            get { return this.toolTip.l(); }
            set { this.toolTip.i(value); }
        }

        [LocalizedCategory("Appearance")]
        [DefaultValue(true)]
        [LocalizedDescription("ToolTipSettings.UseFading", "Indicates whether a fade effect should be used when displaying the tooltip.")]
        public bool UseFading
        {
            get { return this.toolTip.f(); }
            set { this.toolTip.c(value); }
        }

        /// <summary>
        /// OpacityConverter lets the property grid show and edit this double as a percentage. 1.0
        /// is fully opaque and is the value omitted from XML.
        /// </summary>
        [LocalizedCategory("Behavior")]
        [TypeConverter(typeof (OpacityConverter))]
        [DefaultValue(1.0)]
        [LocalizedDescription("ToolTipSettings.Opacity", "Gets or sets the opacity of the tooltips.")]
        public double Opacity
        {
            get { return this.toolTip.h(); }
            set { this.toolTip.a(value); }
        }

        /// <summary>
        /// 0 is the value omitted from XML and the default ReadXml applies when the attribute is
        /// missing.
        /// </summary>
        [LocalizedCategory("Behavior")]
        [DefaultValue(0)]
        [LocalizedDescription("ToolTipSettings.MaximumWidth", "The maximum width of the tooltips.")]
        public int MaximumWidth
        {
            get { return this.toolTip.g(); }
            set { this.toolTip.b(value); }
        }

        /// <summary>
        /// Read-only; Content visibility makes the designer serialize the items into the existing
        /// collection instead of assigning a new one, and ReadXml refills it in place.
        /// </summary>
        [LocalizedCategory("Appearance")]
        [LocalizedDescription("ToolTipSettings.Images", "Collection of images that may be shown in the tooltips.")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ImageCollection Images
        {
            get { return this.toolTip.o(); }
        }

        protected bool ShouldSerializeImages()
        {
            return this.Images.Count > 0;
        }
    }
}
