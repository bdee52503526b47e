/*
 * Builds one theme object per visual style for an input panel and caches each in a static array so
 * that it is built only once. The static constructor creates pens, brushes, colours and padding
 * that every style shares. The instance constructor picks a resource prefix, cuts state images
 * from embedded PNG sheets and configures ScrollBarElement objects for eight control categories.
 * It stores each one in a typed array, then names it and adds it to the base collection. WriteXml
 * saves the images. ReadXml reloads them and swaps elements in from the collection by the same
 * keys, and the getters return whatever the fields hold at that moment.
 */
using System;
using System.Drawing;
using System.Drawing.Text;
using C1.Framework;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

namespace C1.Win.C1InputPanel
{
	#region Internal Colors and visual style helper

    /// <summary>
    /// One theme per visual style. It holds pens, brushes and colours shared by every style, plus
    /// this style's element arrays and images. The constructor builds each instance and GetTheme
    /// caches it.
    /// </summary>
    [System.Reflection.DefaultMember("Item")]
    internal class Defaults : ThemeBase
    {
        /// <summary>
        /// Builds the theme for a style on first request, then keeps it in the static cache for the
        /// life of the process. The integer value of style indexes an array sized by the number of
        /// VisualStyle names, so those values must run 0..n-1 without gaps.
        /// </summary>
        public static Defaults GetTheme(VisualStyle style)
		{
			// The enum value is used directly as the array index. A value outside 0..n-1, for
			// example one cast from an arbitrary integer, throws IndexOutOfRangeException before
			// any theme is built.
			int index = (int)style;
            // themes is created by the explicit static constructor, which the runtime runs before
            // this first static access, so the array itself is not null here.
            Defaults theme = Defaults.themes[index];
			// A null slot means no theme has been built for this style yet. The expensive
			// constructor runs only on this path, so every later call costs just one array read.
			if (theme == null)
			{
                // Construction loads every image resource for the style and builds all element
                // arrays. If it throws, for example on a missing resource, the next line is never
                // reached. The slot stays null and the next call tries again.
                theme = new Defaults(style);
                // The store happens only after the constructor has finished, so this cache holds
                // only fully built themes.
                Defaults.themes[index] = theme;
			}
			// Callers asking for the same style share one instance. Changes made to it later, for
			// example by ReadXml, are therefore seen by every later caller of that style.
			return theme;
		}

        /// <summary>
        /// Runs once for all instances. These pens, brushes and colours are shared by every theme,
        /// so disposing any of them would affect all styles.
        /// </summary>
        static Defaults()
        {
			// The pens use fixed ARGB values, so they look the same under any system colour
			// scheme. Only the system style's text brushes and its pane grid colour read
			// SystemColors.
			HighlightPen   = new Pen( System.Drawing.Color.FromArgb(245, 245, 245) );
			ShadowPen   = new Pen( System.Drawing.Color.FromArgb(173, 173, 173) );
			DarkShadowPen   = new Pen( System.Drawing.Color.FromArgb(134, 134, 134) );
			// MidGrayColor and ErrorColor are Color structs rather than GDI objects. Readers get
			// copies, and nothing needs disposing.
			MidGrayColor = Color.FromArgb(139, 139, 139);
			ErrorColor = Color.Red;

			// The constructor's InputSeparator switch picks one of these four separator brushes by
			// style. Its default branch gives the system brush to every style that is not one of
			// the three office ones.
			blackSeparatorBrush = new SolidBrush( System.Drawing.Color.FromArgb(197, 197, 197) );
			blueSeparatorBrush = new SolidBrush( System.Drawing.Color.FromArgb(119, 147, 185) );
			silverSeparatorBrush = new SolidBrush( System.Drawing.Color.FromArgb(235, 235, 235) );
			systemSeparatorBrush = new SolidBrush( System.Drawing.Color.FromArgb(160, 160, 180) );
			// The four text-box switches in the constructor (TextBoxElement, UpDownTextBoxElement,
			// UpDownTextBox and the combo TextArea) choose one of these brushes by style.
			// whiteBrush is the system-style choice, and it is also given to the sub-element made
			// in each of those four blocks.
			blackTextBoxBrush    = new SolidBrush( System.Drawing.Color.FromArgb(232, 232, 232) );

			blueTextBoxBrush  = new SolidBrush( System.Drawing.Color.FromArgb(234, 242, 251) );
			silverTextBoxBrush  = new SolidBrush( System.Drawing.Color.FromArgb(232, 234, 236) );
			whiteBrush   = new SolidBrush( System.Drawing.Color.FromArgb(255, 255, 255) );
			disabledTextBoxBrush  = new SolidBrush( System.Drawing.Color.FromArgb(239, 239, 239) );

			// dayHotBrush goes to Day and DayToday and trailDayHotBrush goes to DayTrail. Both are
			// passed through av() of those calendar elements.
			dayHotBrush = new SolidBrush( System.Drawing.Color.FromArgb(0, 102, 204) );
			trailDayHotBrush = new SolidBrush( System.Drawing.Color.FromArgb(177, 197, 252) );
			// dimmedBrush is each style's starting dimBrush, and only the system style replaces
			// it. Every navigator entry also takes it directly.
			dimmedBrush = new SolidBrush( System.Drawing.Color.FromArgb(167, 167, 167) );

			// Two units on every side; InputPanel receives it converted through
			// PaddingToThickness.
			InputPadding = new System.Windows.Forms.Padding(2);

            // The names are fetched only for their count; no name string is stored.
            string[] styleNames = Enum.GetNames( typeof(VisualStyle) );
            // Every slot stays null until GetTheme builds that style.
            Defaults.themes = new Defaults[styleNames.Length];
		}


		/// <summary>
		/// Builds every element and image for one visual style. The base receives style.ToString()
		/// as its name. The three office styles each load resources from their own prefix and set
		/// isOfficeTheme; every other VisualStyle value gets the system look.
		/// </summary>
		public Defaults(VisualStyle style) : base( style.ToString())
		{
			// The three office cases below set this field to true. Later branches test it to
			// choose the disabled text-box brush, the extra calendar header padding and the pane
			// grid colour.
			this.isOfficeTheme = false;
			// This switch only selects the resource prefix. The brush, colour and separator
			// switches further down test the style again on their own.
			switch (style)
			{
				case VisualStyle.Office2007Black:
					{
						this.isOfficeTheme = true;
						// The prefix ends with a dot, so LoadImage only appends the resource name
						// and ".png".
						this.resourcePrefix = "OfficeBlackTheme.";
						break;
					}
				case VisualStyle.Office2007Blue:
					{
						this.isOfficeTheme = true;
						this.resourcePrefix = "OfficeBlueTheme.";
						break;
					}
				case VisualStyle.Office2007Silver:
					{
						this.isOfficeTheme = true;
						this.resourcePrefix = "OfficeSilverTheme.";
						break;
					}
				// Any VisualStyle other than the three office ones lands here, including values
				// added to the enum later.
				default:
					{
						this.resourcePrefix = "SystemTheme.";
						break;
					}
			}
            
            // Each element array has one slot per enum name. The Get/Set methods index it by the
            // enum's integer value, so every one of these enums must be numbered 0..n-1.
            string[] coreNames = Enum.GetNames(typeof(CoreStyles));
            // Each theme instance owns its own arrays, but the elements in them share the static
            // brushes with every other theme.
            this.coreElements = new C1.Framework.ScrollBarElement[coreNames.Length];
            string[] comboBoxNames = Enum.GetNames(typeof(ComboBoxStyles));
            this.comboBoxElements = new C1.Framework.ScrollBarElement[comboBoxNames.Length];
            string[] groupNames = Enum.GetNames(typeof(GroupStyles));
            this.groupElements = new C1.Framework.ScrollBarElement[groupNames.Length];
            string[] menuNames = Enum.GetNames(typeof(MenuStyles));
            this.menuElements = new C1.Framework.ScrollBarElement[menuNames.Length];
            string[] navigatorNames = Enum.GetNames(typeof(NavigatorStyles));
            this.navigatorElements = new C1.Framework.ScrollBarElement[navigatorNames.Length];
            string[] scrollBarNames = Enum.GetNames(typeof(ScrollBarStyles));
            this.scrollBarElements = new C1.Framework.ScrollBarElement[scrollBarNames.Length];
            string[] calendarNames = Enum.GetNames(typeof(CalendarStyles));
            this.calendarElements = new C1.Framework.ScrollBarElement[calendarNames.Length];
            string[] trackBarNames = Enum.GetNames(typeof(TrackBarStyles));
            this.trackBarElements = new C1.Framework.ScrollBarElement[trackBarNames.Length];

			// Indices 0..11 follow CheckBoxState order minus one (see GetCheckBoxImage) and match
			// the names WriteXml and ReadXml use. The count of 12 passed to ExtractImageV must
			// equal the number of frames in the CheckBoxImages sheet.
			this.checkBoxImages = new Image[12];
			// One local, sheet, is reused for every sheet in this constructor. Each extract call
			// cuts from whichever sheet was loaded last, so a LoadImage must come before the cuts
			// that belong to it.
			Image sheet = this.LoadImage("CheckBoxImages");
			checkBoxImages[0] = InputUtil.ExtractImageV(sheet, 0, 12);
			checkBoxImages[1] = InputUtil.ExtractImageV(sheet, 1, 12);
			checkBoxImages[2] = InputUtil.ExtractImageV(sheet, 2, 12);
			checkBoxImages[3] = InputUtil.ExtractImageV(sheet, 3, 12);
			checkBoxImages[4] = InputUtil.ExtractImageV(sheet, 4, 12);
			checkBoxImages[5] = InputUtil.ExtractImageV(sheet, 5, 12);
			checkBoxImages[6] = InputUtil.ExtractImageV(sheet, 6, 12);
			checkBoxImages[7] = InputUtil.ExtractImageV(sheet, 7, 12);
			checkBoxImages[8] = InputUtil.ExtractImageV(sheet, 8, 12);
			checkBoxImages[9] = InputUtil.ExtractImageV(sheet, 9, 12);
			checkBoxImages[10] = InputUtil.ExtractImageV(sheet, 10, 12);
			checkBoxImages[11] = InputUtil.ExtractImageV(sheet, 11, 12);

			// Frames 0..7 follow RadioButtonState order minus one, as GetRadioButtonImage expects,
			// and match the XML entry names.
			this.radioButtonImages = new Image[8];
			// The eight radio frames follow the same Unchecked then Checked order as the first
			// eight check-box frames. There are no Mixed entries.
			sheet = this.LoadImage("RadioButtonImages");
			radioButtonImages[0] = InputUtil.ExtractImageV(sheet, 0, 8);
			radioButtonImages[1] = InputUtil.ExtractImageV(sheet, 1, 8);
			radioButtonImages[2] = InputUtil.ExtractImageV(sheet, 2, 8);
			radioButtonImages[3] = InputUtil.ExtractImageV(sheet, 3, 8);
			radioButtonImages[4] = InputUtil.ExtractImageV(sheet, 4, 8);
			radioButtonImages[5] = InputUtil.ExtractImageV(sheet, 5, 8);
			radioButtonImages[6] = InputUtil.ExtractImageV(sheet, 6, 8);
			radioButtonImages[7] = InputUtil.ExtractImageV(sheet, 7, 8);

			// The four PushButton fields are also handed to ButtonInner and its sub-elements
			// further down. A changed frame order here therefore changes that element as well as
			// what the getters return.
			sheet = this.LoadImage("PushButton");
			this.buttonNormalImage   = InputUtil.ExtractImageV(sheet, 0, 4);
			this.buttonDisabledImage    = InputUtil.ExtractImageV(sheet, 1, 4);
			this.buttonHotImage     = InputUtil.ExtractImageV(sheet, 2, 4);
			this.buttonPressedImage    = InputUtil.ExtractImageV(sheet, 3, 4);
			// Frame 0 is the collapsed image and frame 1 the expanded one. These two images, like
			// the image-cell ones below, are not attached to any element here and reach callers
			// only through getters and the XML group.
			sheet     = this.LoadImage("GroupCollapsed");
			this.groupCollapsedImage  = InputUtil.ExtractImageV(sheet, 0, 2);
			this.groupExpandedImage    = InputUtil.ExtractImageV(sheet, 1, 2);
			sheet     = this.LoadImage("ImageCellPressed");
			this.imageCellPressedImage      = InputUtil.ExtractImageV(sheet, 0, 2);
			this.noImageCellPressedImage    = InputUtil.ExtractImageV(sheet, 1, 2);
			// The disabled image-cell images are computed from the pressed ones rather than read
			// from a sheet. ReadXml reads them as separate entries, so loading a new pressed image
			// does not regenerate the disabled one.
			this.imageCellDisabledImage    = InputUtil.GetDisabledImage(this.imageCellPressedImage);
			this.noImageCellDisabledImage   = InputUtil.GetDisabledImage(this.noImageCellPressedImage);

			// Both tick images are whole resources, not frames cut from a sheet. Like the images
			// above, they reach callers only through their getters and MiscImages.
			this.sliderHorizontalTickImage   = this.LoadImage("SliderTickHorz");
			this.sliderVerticalTickImage    = this.LoadImage("SliderTickVert");

			// Frames 0 to 4 are the up states and 5 to 9 the down states, in the same order:
			// normal, disabled, hot, light hot, pressed. For example spinDownHotImage is frame 2 +
			// 5 = 7.
			sheet    = this.LoadImage("SpinUpDown");
			this.spinUpImage     = InputUtil.ExtractImageV(sheet, 0, 10);
			this.spinUpDisabledImage    = InputUtil.ExtractImageV(sheet, 1, 10);
			this.spinUpHotImage      = InputUtil.ExtractImageV(sheet, 2, 10);
			this.spinUpLightHotImage   = InputUtil.ExtractImageV(sheet, 3, 10);
			this.spinUpPressedImage     = InputUtil.ExtractImageV(sheet, 4, 10);
			this.spinDownImage   = InputUtil.ExtractImageV(sheet, 5, 10);
			this.spinDownDisabledImage    = InputUtil.ExtractImageV(sheet, 6, 10);
			this.spinDownHotImage  = InputUtil.ExtractImageV(sheet, 7, 10);
			this.spinDownLightHotImage     = InputUtil.ExtractImageV(sheet, 8, 10);
			this.spinDownPressedImage   = InputUtil.ExtractImageV(sheet, 9, 10);

			sheet = this.LoadImage("ComboBoxDropDown");
			// This sheet is cut with ExtractImageH, while the spin and combo area sheets use
			// ExtractImageV. Each call must use the split that matches its own resource's layout.
			this.dropDownImage = InputUtil.ExtractImageH(sheet, 0, 5);
			this.dropDownDisabledImage   = InputUtil.ExtractImageH(sheet, 1, 5);
			this.dropDownHotImage    = InputUtil.ExtractImageH(sheet, 2, 5);
			this.dropDownLightHotImage  = InputUtil.ExtractImageH(sheet, 3, 5);
			this.dropDownPressedImage      = InputUtil.ExtractImageH(sheet, 4, 5);
			// These three frames are normal, disabled and hot. Unlike the TextBoxArea frames
			// further down, they are not attached to any element and reach callers only through
			// getters and XML.
			sheet    = this.LoadImage("ComboBoxArea");
			this.comboBoxTextAreaImage = InputUtil.ExtractImageV(sheet, 0, 3);
			this.comboBoxTextAreaDisabledImage   = InputUtil.ExtractImageV(sheet, 1, 3);
			this.comboBoxTextAreaHotImage    = InputUtil.ExtractImageV(sheet, 2, 3);

			// Both arrow sheets hold ten frames: five for the first direction, then five for the
			// second. Each set runs normal, bright, disabled, hot, pressed. For example
			// scrollBarRightHotImage is frame 3 + 5 = 8, and lineDownPressedImage is frame 4 + 5 =
			// 9.
			sheet   = this.LoadImage("ScrollBarLeftRight");
			this.scrollBarLeftImage    = InputUtil.ExtractImageV(sheet, 0, 10);
			this.scrollBarLeftBrightImage  = InputUtil.ExtractImageV(sheet, 1, 10);
			this.scrollBarLeftDisabledImage     = InputUtil.ExtractImageV(sheet, 2, 10);
			this.scrollBarLeftHotImage = InputUtil.ExtractImageV(sheet, 3, 10);
			this.scrollBarLeftPressedImage    = InputUtil.ExtractImageV(sheet, 4, 10);
			this.scrollBarRightImage   = InputUtil.ExtractImageV(sheet, 5, 10);
			this.scrollBarRightBrightImage = InputUtil.ExtractImageV(sheet, 6, 10);
			this.scrollBarRightDisabledImage   = InputUtil.ExtractImageV(sheet, 7, 10);
			this.scrollBarRightHotImage    = InputUtil.ExtractImageV(sheet, 8, 10);
			this.scrollBarRightPressedImage  = InputUtil.ExtractImageV(sheet, 9, 10);

			sheet     = this.LoadImage("ScrollBarUpDown");
			this.lineUpImage  = InputUtil.ExtractImageV(sheet, 0, 10);
			this.lineUpBrightImage    = InputUtil.ExtractImageV(sheet, 1, 10);
			this.lineUpDisabledImage      = InputUtil.ExtractImageV(sheet, 2, 10);
			this.lineUpHotImage = InputUtil.ExtractImageV(sheet, 3, 10);
			this.lineUpPressedImage    = InputUtil.ExtractImageV(sheet, 4, 10);
			this.lineDownImage   = InputUtil.ExtractImageV(sheet, 5, 10);
			this.lineDownBrightImage = InputUtil.ExtractImageV(sheet, 6, 10);
			this.lineDownDisabledImage   = InputUtil.ExtractImageV(sheet, 7, 10);
			this.lineDownHotImage    = InputUtil.ExtractImageV(sheet, 8, 10);
			this.lineDownPressedImage  = InputUtil.ExtractImageV(sheet, 9, 10);

			// The page and thumb-element sheets hold one frame per orientation, and the two thumb
			// sheets hold one frame per state. None of these scroll bar images is attached to an
			// element in this constructor.
			sheet     = this.LoadImage("ScrollBarPage");
			this.pageHorizontalImage = InputUtil.ExtractImageV(sheet, 0, 2);
			this.pageVerticalImage   = InputUtil.ExtractImageV(sheet, 1, 2);

			sheet = this.LoadImage("ScrollBarThumbElement");
			this.thumbHorizontalElementImage   = InputUtil.ExtractImageV(sheet, 0, 2);
			this.thumbVerticalElementImage    = InputUtil.ExtractImageV(sheet, 1, 2);

			sheet = this.LoadImage("ScrollBarThumbHorizontal");
			this.thumbHorizontalImage  = InputUtil.ExtractImageV(sheet, 0, 3);
			this.thumbHorizontalHotImage    = InputUtil.ExtractImageV(sheet, 1, 3);
			this.thumbHorizontalPressedImage     = InputUtil.ExtractImageV(sheet, 2, 3);

			// This sheet is cut with ExtractImageH, while the horizontal thumb sheet above uses
			// ExtractImageV. Each follows its own resource's layout.
			sheet = this.LoadImage("ScrollBarThumbVertical");
			this.thumbVerticalImage    = InputUtil.ExtractImageH(sheet, 0, 3);
			this.thumbVerticalHotImage      = InputUtil.ExtractImageH(sheet, 1, 3);
			this.thumbVerticalPressedImage     = InputUtil.ExtractImageH(sheet, 2, 3);



			// brush serves inner text: InnerText, the text boxes, the combo text area, option and
			// menu text, and focused or selected day cells. brush2 serves OuterText and, when
			// useDefaultColors is false, option text. Among the office styles only black gives
			// them different values, with white outer text.
			Brush brush = null;
			Brush brush2 = null;
			// Starts as the shared dimmedBrush; only the system style replaces it, with a GrayText
			// snapshot.
			Brush dimBrush = dimmedBrush;
			// Assigned in every branch below; it is false only in the system style with a
			// non-white window colour.
			bool useDefaultColors;

			// This second switch on style picks the text brushes and, for the system look, may set
			// PanelColor. useDefaultColors is assigned in every branch, because C# definite
			// assignment requires that before it is read later.
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					// A new brush is made for each theme instance. With themes coming from
					// GetTheme, each office style therefore creates its text brush once per
					// process.
					brush = new SolidBrush(Color.FromArgb(70, 70, 70) );
					// Brushes.White is a shared library brush, not one owned by this theme, so the
					// black style's outer text uses a brush that is used elsewhere too.
					brush2 = System.Drawing.Brushes.White;
					useDefaultColors = true;
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					brush = new SolidBrush(Color.FromArgb(0, 21, 110) );
					// Blue and silver pass one brush object to both inner and outer text elements.
					brush2 = brush;
					useDefaultColors = true;
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					brush = new SolidBrush(Color.FromArgb(76, 83, 92) );
					brush2 = brush;
					useDefaultColors = true;
					break;
				}
				default:
				{
					// The SystemColors values are copied into plain ARGB colours. These brushes
					// therefore keep the colours in effect when the theme is first built and do
					// not follow later system colour changes. Because GetTheme caches the
					// instance, that snapshot lasts for the whole process.
					brush2 = new SolidBrush( Color.FromArgb(System.Drawing.SystemColors.ControlText.ToArgb()));
					// After this line dimBrush and dimmedBrush differ only in the system style.
					// There, every disabled element built with dimBrush dims with the GrayText
					// snapshot.
					dimBrush = new SolidBrush( Color.FromArgb(System.Drawing.SystemColors.GrayText.ToArgb()));

					// Comparing ToArgb values avoids Color equality, which also compares names and
					// known-colour state. That would treat SystemColors.Window and an equal plain
					// colour as different.
					int windowArgb = System.Drawing.SystemColors.Window.ToArgb();
					// -1 is ARGB 0xFFFFFFFF, opaque white. With a pure white window colour, the
					// system look keeps its standard panel colours and inner text uses
					// ControlText. With any other window colour, the panel takes that colour
					// through PanelColor and inner text is drawn black. useDefaultColors then
					// becomes false, which changes the InputPanel back colour and the
					// OptionElement text further down.
					if (windowArgb == -1)
					{
						// brush and brush2 are the same object here, so InnerText and OuterText
						// both draw with the ControlText snapshot.
						brush = brush2;
						useDefaultColors = true;
					}
					else
					{
						// Inner text becomes a fixed black while outer text keeps the ControlText
						// snapshot. OptionElement later switches its own text back to brush2.
						brush = System.Drawing.Brushes.Black;
						// This is the only assignment of PanelColor. The InputPanel switch below
						// reads it back in the same branch condition.
						this.PanelColor = Color.FromArgb(windowArgb);
						useDefaultColors = false;
					}
					break;
				}
			}

            // textStyle is never registered itself; it is only the object that e() is called on
            // for the text-bearing elements below.
            ScrollBarElement textStyle = new ScrollBarElement();
			// textStyle receives only this call and the next one. Every textStyle.e() further down
			// is therefore made on the same unchanged object.
			textStyle.a(HotkeyPrefix.Show);
			textStyle.d(false);
            // arAsu is reused for each element below. Each value is stored by a Set call first,
            // and the calls made after that act on the same object the array slot refers to.
            ScrollBarElement arAsu;

            arAsu = new ScrollBarElement();
			// ButtonImageCell is a bare new ScrollBarElement with no further calls, not one taken
			// from textStyle.
			this.SetCoreElement(CoreStyles.ButtonImageCell, arAsu);
			arAsu = textStyle.e();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(4, 4) );
			arAsu.a(new Size(4, 4));
			this.SetCoreElement(CoreStyles.ButtonInner, arAsu);
            // arSub and arSubSub are taken from arAsu.e() after the dock, padding and size calls
            // but before any image call. They are then given the hot and pressed button images on
            // their own, and passed back through e() and f().
            ScrollBarElement arSub = arAsu.e();
            ScrollBarElement arSubSub = arAsu.e();
			// In most blocks below, c() with a result of the element's own e() is called before
			// the first s() on that element. Where s() is used on an element built that way, the
			// c() call comes first.
			arAsu.c( arAsu.e() );
			arAsu.b(this.buttonNormalImage);
            // This is dimBrush, not dimmedBrush, so in the system style the disabled button text
            // uses the GrayText snapshot.
            arAsu.s().d(dimBrush);
            arAsu.s().b(this.buttonDisabledImage);
            arSub.b(this.buttonHotImage);
            arSubSub.b(this.buttonPressedImage);
			// ButtonInner passes two different objects to e() and f(). DropDownDateArrow and the
			// two DropDownArrow entries later pass one object to both.
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			arAsu = new ScrollBarElement();
			arAsu.b( new ElementPadding(0, 0, 0, 1) );
			this.SetCoreElement(CoreStyles.ButtonTextCell, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			arAsu.b( new ElementPadding(2, 2, 2, 2) );
			this.SetCoreElement(CoreStyles.CheckRadio, arAsu);

			// The three CheckRadio variants differ only in the values passed to a() and b() and in
			// their padding. Left and Right put 4 units on opposite sides, and Top puts 2 units on
			// the second side.
			arAsu = textStyle.e();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(4, 0, 0, 0) );
			this.SetCoreElement(CoreStyles.CheckRadioLeft, arAsu);

			arAsu = textStyle.e();
			arAsu.a((ElementDock)2);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(0, 0, 4, 0) );
			this.SetCoreElement(CoreStyles.CheckRadioRight, arAsu);

			arAsu = textStyle.e();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)1);
			arAsu.b( new ElementPadding(0, 2, 0, 0) );
			this.SetCoreElement(CoreStyles.CheckRadioTop, arAsu);

			// The element is registered before its images are set. Because the array holds the
			// object reference, the images set afterwards still appear on the stored element.
			arAsu = new ScrollBarElement();
			this.SetCoreElement(CoreStyles.DropDownDateArrow, arAsu);
            ScrollBarElement arSub1 = arAsu.e();
			arAsu.c( arAsu.e() );
			// Frame 0 goes to the element, frame 1 through s() and frame 2 to arSub1. arSub1 is
			// then passed to both e() and f(), so one object fills both places.
			sheet = this.LoadImage("DropDownDateArrow");
			arAsu.s().b( InputUtil.ExtractImageV(sheet, 1, 3) );
			arAsu.b( InputUtil.ExtractImageV(sheet, 0, 3) );
			arSub1.b( InputUtil.ExtractImageV(sheet, 2, 3) );
			arAsu.e(arSub1);
			arAsu.f(arSub1);

			// Its two sub-elements receive no image or brush in this constructor; they are only
			// created and passed back through e() and f().
			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)3);
			arAsu.a(new Size(0, 0));
			this.SetCoreElement(CoreStyles.DropDownDateElement, arAsu);
            ScrollBarElement arSub2 = arAsu.e();
            ScrollBarElement arSubSub3 = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.e(arSub2);
			arAsu.f(arSubSub3);

			// ErrorFrame receives only a ComboBoxWrapper value cast from 5, and no image, brush or
			// padding.
			arAsu = new ScrollBarElement();
			arAsu.a((ComboBoxWrapper)5);
			this.SetCoreElement(CoreStyles.ErrorFrame, arAsu);

			arAsu = new ScrollBarElement();
			this.SetCoreElement(CoreStyles.ImageElement, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)3);
			this.SetCoreElement(CoreStyles.ImageCell, arAsu);

			// brush is the inner-text brush chosen above. In the system style with a non-white
			// window colour it is Brushes.Black.
			arAsu = textStyle.e();
			arAsu.d(brush);
			this.SetCoreElement(CoreStyles.InnerText, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = textStyle.e();
			arAsu.a( new Size( 4, 2 ) );
			this.SetCoreElement(CoreStyles.InnerPanel, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			arAsu.b( new ElementPadding(2, 2, 2, 2) );
			this.SetCoreElement(CoreStyles.InputImage, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = textStyle.e();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			this.SetCoreElement(CoreStyles.InputLabel, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			arAsu.b(InputUtil.PaddingToThickness(InputPadding));
			// This third switch on style picks the panel colour. The office values are fixed, and
			// the system value depends on useDefaultColors and so on the window colour read
			// earlier.
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.d(System.Drawing.Color.FromArgb(255, 70, 70, 70));
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.d(System.Drawing.Color.FromArgb(255, 164, 195, 235));
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.d(System.Drawing.Color.FromArgb(255, 170, 174, 181));
					break;
				}
				default:
				{
					// useDefaultColors is false only when the window colour is not pure white. The
					// panel then matches that window colour instead of the fixed 240,240,240 grey.
					if (useDefaultColors)
					{
						arAsu.d(System.Drawing.Color.FromArgb(255, 240, 240, 240));
					}
					else
					{
						arAsu.d(this.PanelColor);
					}
					break;
				}
			}
			this.SetCoreElement(CoreStyles.InputPanel, arAsu);

			// The separator brushes are static, so every theme of a given style, and every element
			// that uses them, draws with the same brush object.
			arAsu = new ScrollBarElement();
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.b(blackSeparatorBrush);
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.b(blueSeparatorBrush);
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.b(silverSeparatorBrush);
					break;
				}
				default:
				{
					arAsu.b(systemSeparatorBrush);
					break;
				}
			}
			this.SetCoreElement(CoreStyles.InputSeparator, arAsu);

			// OuterElement, TopAlignedElement and CenterAlignedElement all pass 4 to a(). They
			// differ only in the value passed to b(): 4, 1 and 3.
			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			this.SetCoreElement(CoreStyles.OuterElement, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)1);
			this.SetCoreElement(CoreStyles.TopAlignedElement, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)3);
			this.SetCoreElement(CoreStyles.CenterAlignedElement, arAsu);

			// brush2 is white only in the black office style. In blue and silver it is the
			// inner-text brush, and in the system style the ControlText snapshot.
			arAsu = textStyle.e();
			arAsu.d(brush2);
			this.SetCoreElement(CoreStyles.OuterText, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(2) );
			this.SetCoreElement(CoreStyles.ProgressBar, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			// The ProgressBar image is a whole resource attached straight to the element, unlike
			// the two-frame ProgressBarProgress sheet below.
			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("ProgressBar") );
			arAsu.b( new ElementPadding(2) );
			this.SetCoreElement(CoreStyles.ProgressBarElement, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			// ElementFit value 4 is also used by the text-box, combo text area, group header, menu
			// group header and menu pane elements.
			arAsu = new ScrollBarElement();
			arAsu.b( (ElementFit)4 );
			this.SetCoreElement(CoreStyles.ProgressBarProgress, arAsu);
			arAsu.c( arAsu.e() );
			sheet = this.LoadImage("ProgressBarProgress");
			arAsu.s().b( InputUtil.ExtractImageV(sheet, 1, 2) );
			arAsu.s().d(dimBrush);
			arAsu.b( InputUtil.ExtractImageV(sheet, 0, 2) );

			// One sheet serves both arrows: frames 0 and 1 go to the up arrow, 2 and 3 to the down
			// arrow. It is loaded before the first arrow and reused for the second, so no other
			// LoadImage may be placed between them.
			sheet = this.LoadImage("SpinUpDownArrow");
			arAsu = new ScrollBarElement();
			this.SetCoreElement(CoreStyles.SpinUpArrow, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageV(sheet, 0, 4) );
			arAsu.s().b( InputUtil.ExtractImageV(sheet, 1, 4) );

			arAsu = new ScrollBarElement();
			this.SetCoreElement(CoreStyles.SpinDownArrow, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageV(sheet, 2, 4) );
			arAsu.s().b( InputUtil.ExtractImageV(sheet, 3, 4) );

			// Both spin buttons are built the same way, and neither they nor their sub-elements
			// receive an image or brush in this constructor.
			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)3);
			this.SetCoreElement(CoreStyles.SpinUpButton, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)3);
			this.SetCoreElement(CoreStyles.SpinDownButton, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			// The three TextBoxArea frames are shared by TextBoxElement and UpDownTextBox;
			// UpDownTextBoxElement gets no image from this sheet.
			sheet = this.LoadImage("TextBoxArea");
			// Frame 0 (image7) goes to the element, frame 1 (image8) through s(), and frame 2
			// (image9) to the sub-element, in both TextBoxElement and UpDownTextBox.
			Image image7 = InputUtil.ExtractImageV(sheet, 0, 3);
			Image image8 = InputUtil.ExtractImageV(sheet, 1, 3);
			Image image9 = InputUtil.ExtractImageV(sheet, 2, 3);

			// The text brush goes in through d() and the style's background brush through b() on
			// the same element. The background is chosen by the switch that follows.
			arAsu = textStyle.e();
			arAsu.b( new ElementPadding(4, 4, 3, 5) );
			arAsu.b((ElementFit)4);
			arAsu.b(image7);
			arAsu.d(brush);
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.b(blackTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.b(blueTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.b(silverTextBoxBrush);
					break;
				}
				default:
				{
					arAsu.b(whiteBrush);
					break;
				}
			}
			this.SetCoreElement(CoreStyles.TextBoxElement, arAsu);
			// arSub is taken after the element's image and brushes are set, then given image9 and
			// whiteBrush.
			arSub = arAsu.e();
			arSub.b(image9);
			arSub.b(whiteBrush);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			arAsu.s().b(image8);
			// disabledTextBoxBrush is applied only for office styles. The same rule is repeated
			// for UpDownTextBoxElement, UpDownTextBox and the combo TextArea, so these four places
			// must change together.
			if (this.isOfficeTheme)
			{
				arAsu.s().b(disabledTextBoxBrush);
			}
			// Only e() receives arSub here. Unlike the button elements, no f() call is made.
			arAsu.e(arSub);
			// Built like TextBoxElement, but with padding (2, 2, 1, 2) and without the ElementFit
			// call.
			arAsu = textStyle.e();
			arAsu.d(brush);
			arAsu.b( new ElementPadding(2, 2, 1, 2) );
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.b(blackTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.b(blueTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.b(silverTextBoxBrush);
					break;
				}
				default:
				{
					arAsu.b(whiteBrush);
					break;
				}
			}
			this.SetCoreElement(CoreStyles.UpDownTextBoxElement, arAsu);
			arSub = arAsu.e();
			arSub.b(whiteBrush);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			if (this.isOfficeTheme)
			{
				arAsu.s().b(disabledTextBoxBrush);
			}
			arAsu.e(arSub);

			// NoUpDown is taken through e() from UpDownTextBoxElement once that element is fully
			// set up. It is registered first and then given its own padding, which differs only in
			// the last value (3 instead of 2). Its av() and s() both receive the value of its own
			// g().
			arAsu = arAsu.e();
			this.SetCoreElement(CoreStyles.UpDownTextBoxElementNoUpDown, arAsu);
			arAsu.b( new ElementPadding(2, 2, 1, 3) );
			arAsu.av().b(arAsu.g());
			arAsu.s().b( arAsu.g() );

			// Unlike UpDownTextBoxElement, this one receives all three TextBoxArea frames and
			// passes 4 to both dock calls. It is given no text brush of its own.
			arAsu = textStyle.e();
			arAsu.b( new ElementPadding(2) );
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			arAsu.b((ElementFit)4);
			arAsu.b(image7);
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.b(blackTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.b(blueTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.b(silverTextBoxBrush);
					break;
				}
				default:
				{
					arAsu.b(whiteBrush);
					break;
				}
			}
			this.SetCoreElement(CoreStyles.UpDownTextBox, arAsu);
			arSub = arAsu.e();
			arSub.b(image9);
			arSub.b(whiteBrush);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			arAsu.s().b(image8);
			if (this.isOfficeTheme)
			{
				arAsu.s().b(disabledTextBoxBrush);
			}
			arAsu.e(arSub);

			// These three frames are used by both the combo box and the menu DropDownArrow
			// elements.
			sheet = this.LoadImage("DropDownArrow");
			// image10 goes to the element, image11 through s() and image12 to the single
			// sub-element, in both the combo and the menu DropDownArrow.
			Image image10 = InputUtil.ExtractImageV(sheet, 0, 3);
			Image image11 = InputUtil.ExtractImageV(sheet, 1, 3);
			Image image12 = InputUtil.ExtractImageV(sheet, 2, 3);

			// The combo text area gets the text brush and a style background but no image. The
			// comboBoxTextArea image fields are separate and are not attached here.
			arAsu = textStyle.e();
			arAsu.b( new ElementPadding(4, 4, 2, 5) );
			arAsu.b((ElementFit)4);
			arAsu.d(brush);
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.b(blackTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.b(blueTextBoxBrush);
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.b(silverTextBoxBrush);
					break;
				}
				default:
				{
					arAsu.b(whiteBrush);
					break;
				}
			}
			this.SetComboBoxElement(ComboBoxStyles.TextArea, arAsu);
			arSub = arAsu.e();
			arSub.b(whiteBrush);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			if (this.isOfficeTheme)
			{
				arAsu.s().b(disabledTextBoxBrush);
			}
			arAsu.e(arSub);

			arAsu = textStyle.e();
			arAsu.b((ElementDock)3);
			arAsu.a((ElementDock)4);
			arAsu.b( new ElementPadding(4, 0, 1, 0) );
			this.SetComboBoxElement(ComboBoxStyles.TextCell, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			// Same settings as the menu DockPanel further down: b() with dock 4, padding (1, 4, 0,
			// 4) and Size(0, 0).
			arAsu = new ScrollBarElement();
			arAsu.b((ElementDock)4);
			arAsu.b( new ElementPadding(1, 4, 0, 4) );
			arAsu.a(new Size(0, 0));
			this.SetComboBoxElement(ComboBoxStyles.DockPanel, arAsu);

			// The combo DropDownArrow and the menu DropDownArrow are built identically, and each
			// passes one sub-element to both e() and f().
			arAsu = new ScrollBarElement();
			this.SetComboBoxElement(ComboBoxStyles.DropDownArrow, arAsu);
			arSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.s().b(image11);
			arAsu.b(image10);
			arSub.b(image12);
			arAsu.e(arSub);
			arAsu.f(arSub);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(4, 0, 0, 0) );
			this.SetComboBoxElement(ComboBoxStyles.DropDownCell, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			arAsu.a(new Size(0, 0));
			this.SetComboBoxElement(ComboBoxStyles.DropDownElement, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			// The sub-element below is given the buttonHotImage object loaded by the constructor.
			// If ReadXml later replaces the field, this sub-element still holds the old object
			// unless the element itself is replaced.
			arAsu = textStyle.e();
			arAsu.d(brush);
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			arAsu.b( new ElementPadding(0, 0, 2, 0) );
			this.SetComboBoxElement(ComboBoxStyles.OptionElement, arAsu);
			arSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			arSub.b(buttonHotImage);
			arAsu.e(arSub);
			arAsu.f(arSub);
			// Reached only in the system style with a non-white window colour; option text then
			// uses the ControlText snapshot instead of black.
			if (!useDefaultColors)
			{
				arAsu.d(brush2);
			}

			arAsu = textStyle.e();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)1);
			arAsu.b( new ElementPadding(5, 3, 4, 4) );
			this.SetComboBoxElement(ComboBoxStyles.OptionTextCell, arAsu);

			// Built from a new element rather than textStyle. It receives only d(false), one of
			// the two calls textStyle got, without the HotkeyPrefix call.
			arAsu = new ScrollBarElement();
			arAsu.d(false);
			this.SetComboBoxElement(ComboBoxStyles.OptionText, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			this.SetComboBoxElement(ComboBoxStyles.OptionOuter, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("ComboGripHandle") );
			this.SetComboBoxElement(ComboBoxStyles.GripHandle, arAsu);

			// Frame 0 goes to GripPanel and frame 1 to GripTopPanel. Both set Cursors.SizeNS
			// through a() and differ only in padding on the second side: 4 against 2.
			sheet = this.LoadImage("ComboGripPanel");
			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)1);
			arAsu.b( new ElementPadding(0, 4, 0, 0) );
			arAsu.b( InputUtil.ExtractImageV(sheet, 0, 2) );
			arAsu.a(Cursors.SizeNS);
			this.SetComboBoxElement(ComboBoxStyles.GripPanel, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)1);
			arAsu.b( new ElementPadding(0, 2, 0, 0) );
			arAsu.b( InputUtil.ExtractImageV(sheet, 1, 2) );
			arAsu.a(Cursors.SizeNS);
			this.SetComboBoxElement(ComboBoxStyles.GripTopPanel, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			this.SetComboBoxElement(ComboBoxStyles.Pane, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b((ElementDock)3);
			this.SetGroupElement(GroupStyles.CollapseCell, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			// Black and silver use the same header colour, while blue and the system style each
			// get their own.
			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("GroupHeader") );
			arAsu.b((ElementFit)4);
			arAsu.b( new ElementPadding(5, 0, 5, 0));
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.d(Color.FromArgb(235, 235, 235));
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.d(Color.FromArgb(221, 231, 238));
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.d(Color.FromArgb(235, 235, 235));
					break;
				}
				default:
				{
					arAsu.d(Color.FromArgb(215, 227, 240));
					break;
				}
			}
			this.SetGroupElement(GroupStyles.GroupHeader, arAsu);

			arAsu = new ScrollBarElement();
			this.SetGroupElement(GroupStyles.ImageCell, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = new ScrollBarElement();
			arAsu.b( new ElementPadding(5, 0, 0, 0) );
			this.SetGroupElement(GroupStyles.ImageCellCollapsible, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			// MenuGroupHeader repeats the GroupHeader layout with 4 instead of 5 units of side
			// padding. Again black and silver share one colour.
			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("MenuGroupHeader") );
			arAsu.b((ElementFit)4);
			arAsu.b( new ElementPadding(4, 0, 4, 0) );
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			switch (style)
			{
				case VisualStyle.Office2007Black:
				{
					arAsu.d(Color.FromArgb(239, 239, 239));
					break;
				}
				case VisualStyle.Office2007Blue:
				{
					arAsu.d(Color.FromArgb(233, 238, 238));
					break;
				}
				case VisualStyle.Office2007Silver:
				{
					arAsu.d(Color.FromArgb(239, 239, 239));
					break;
				}
				default:
				{
					arAsu.d(Color.FromArgb(238, 240, 246));
					break;
				}
			}
			this.SetGroupElement(GroupStyles.MenuGroupHeader, arAsu);

			arAsu = textStyle.e();
			arAsu.b((ElementDock)3);
			arAsu.a((ElementDock)1);
			arAsu.b( new ElementPadding(5, 0, 5, 1) );
			this.SetGroupElement(GroupStyles.TextCell, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = new ScrollBarElement();
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(3, 0, 1, 0) );
			this.SetMenuElement(MenuStyles.ImageCell, arAsu);

			// Built from a new element rather than textStyle. It takes brush directly and gets
			// HotkeyPrefix.None where textStyle got Show.
			arAsu = new ScrollBarElement();
			arAsu.d(brush);
			arAsu.a(HotkeyPrefix.None);
			arAsu.d(false);
			this.SetMenuElement(MenuStyles.TextElement, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = textStyle.e();
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(3, 0, 1, 1) );
			this.SetMenuElement(MenuStyles.TextCell, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = new ScrollBarElement();
			this.SetMenuElement(MenuStyles.DropDownArrow, arAsu);
			arSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.s().b(image11);
			arAsu.b(image10);
			arSub.b(image12);
			arAsu.e(arSub);
			arAsu.f(arSub);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			this.SetMenuElement(MenuStyles.DropDownElement, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			arAsu = new ScrollBarElement();
			arAsu.b((ElementDock)4);
			arAsu.b( new ElementPadding(1, 4, 0, 4));
			arAsu.a(new Size(0, 0));
			this.SetMenuElement(MenuStyles.DockPanel, arAsu);

			// Like OptionElement, its sub-element gets the buttonHotImage object loaded by the
			// constructor, not any image ReadXml assigns later.
			arAsu = textStyle.e();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)4);
			this.SetMenuElement(MenuStyles.ItemInner, arAsu);
			arSub = arAsu.e();
			arSub.b(buttonHotImage);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			arAsu.e(arSub);

			// This is one of two places that pass an ElementPadding to a(); the other is the
			// calendar Header in the system look.
			arAsu = new ScrollBarElement();
			arAsu.a( new ElementPadding(0, 0, 1, 0) );
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)3);
			arAsu.a((ElementAlign)4);
			arAsu.b((ElementFit)0);
			this.SetMenuElement(MenuStyles.ItemImageCell, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = new ScrollBarElement();
			arAsu.b((ElementAlign)4);
			this.SetMenuElement(MenuStyles.ItemImage, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			// Built from a new element, yet given HotkeyPrefix.Show and d(false) itself, the same
			// two calls textStyle received.
			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(8, 0, 8, 0) );
			arAsu.a(HotkeyPrefix.Show);
			arAsu.d(false);
			this.SetMenuElement(MenuStyles.ItemTextCell, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(4, 0, 8, 0) );
			this.SetMenuElement(MenuStyles.ItemArrowCell, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("MenuItemArrow") );
			this.SetMenuElement(MenuStyles.ArrowElement, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("MenuSeparator") );
			this.SetMenuElement(MenuStyles.ItemSeparator, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b((ElementDock)4);
			arAsu.a(new Size(0, 0));
			this.SetMenuElement(MenuStyles.SplitDockPanel, arAsu);

			arAsu = textStyle.e();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)4);
			arAsu.b( new ElementPadding(1, 4, 2, 4));
			this.SetMenuElement(MenuStyles.SplitButton, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			// Frames 0, 1, 2 and 4 of this five-frame sheet go into the element. Frame 3 is kept
			// only in splitButtonLightHotImage, and frame 2 (image13) is reused by
			// ItemSplitButton.
			sheet = this.LoadImage("SplitButton");
			// Frame 0 goes to the element, frame 1 through s(), frame 2 to arSub and frame 4 to
			// arSubSub.
			arAsu.b( InputUtil.ExtractImageH(sheet, 0, 5) );
			arAsu.s().d(dimBrush);
			arAsu.s().b( InputUtil.ExtractImageH(sheet, 1, 5) );
			// image13 is kept in a local so that ItemSplitButton can reuse the same image object
			// instead of cutting the frame again.
			Image image13 = InputUtil.ExtractImageH(sheet, 2, 5);
			arSub.b(image13);
			// The light-hot frame reaches callers only through SplitButtonLightHotImage() and the
			// MiscImages XML group.
			this.splitButtonLightHotImage = InputUtil.ExtractImageH(sheet, 3, 5);
			arSubSub.b( InputUtil.ExtractImageH(sheet, 4, 5) );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(3, 4, 5, 4) );
			this.SetMenuElement(MenuStyles.SplitDropDown, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			// Same layout as SplitButton: frame 3 is kept only in splitDropDownLightHotImage, and
			// frame 2 (image15) is reused by ItemSplitDropDown.
			sheet = this.LoadImage("SplitDropDown");
			arAsu.b( InputUtil.ExtractImageH(sheet, 0, 5) );
			arAsu.s().d(dimBrush);
			arAsu.s().b( InputUtil.ExtractImageH(sheet, 1, 5) );
			Image image15 = InputUtil.ExtractImageH(sheet, 2, 5);
			arSub.b(image15);
			this.splitDropDownLightHotImage = InputUtil.ExtractImageH(sheet, 3, 5);
			arSubSub.b( InputUtil.ExtractImageH(sheet, 4, 5) );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			// Only its sub-element gets an image (image13). The element itself gets none, and f()
			// is not called.
			arAsu = textStyle.e();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)4);
			this.SetMenuElement(MenuStyles.ItemSplitButton, arAsu);
			arSub = arAsu.e();
			arSub.b(image13);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			arAsu.e(arSub);

			arAsu = textStyle.e();
			arAsu.a((ElementDock)1);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(6, 0, 8, 0) );
			this.SetMenuElement(MenuStyles.ItemSplitDropDown, arAsu);
			arSub = arAsu.e();
			arSub.b(image15);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimBrush);
			arAsu.e(arSub);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b( this.LoadImage("MenuBackground") );
			arAsu.b((ElementFit)4);
			this.SetMenuElement(MenuStyles.Pane, arAsu);

			// The navigator sheet holds 12 frames in four groups of three. Frame 3k is the plain
			// image of group k: 0 for Item and Button, 1 for Center, 2 for Left, 3 for Right.
			// Frames 3k+1 and 3k+2 are the two extra button images. For example ButtonLeft uses
			// frames 6, 7 and 8, and ButtonRight uses 9, 10 and 11.
			sheet = this.LoadImage("NavigatorButton");
			// image16 to image19 are frames 0, 3, 6 and 9, the first frame of each group. The
			// other frames of each group are cut only where a button needs them.
			Image image16 = InputUtil.ExtractImageH(sheet, 0, 12);
			Image image17 = InputUtil.ExtractImageH(sheet, 3, 12);
			Image image18 = InputUtil.ExtractImageH(sheet, 6, 12);
			Image image19 = InputUtil.ExtractImageH(sheet, 9, 12);

			arAsu = new ScrollBarElement();
			arAsu.b( new ElementPadding(4 , 4));
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)3);
			// ar16 is taken from the Item element before its image is set. All the other Item and
			// the first Button entry are made from ar16.e() and then receive their own image.
			ScrollBarElement ar16 = arAsu.e();
			arAsu.b(image16);
			this.SetNavigatorElement(NavigatorStyles.Item, arAsu);
			arAsu.c( arAsu.e() );
			// Navigator entries take the shared dimmedBrush in every style, not the GrayText-based
			// dimBrush that the system style uses for other elements.
			arAsu.s().d(dimmedBrush);

			arAsu = ar16.e();
			arAsu.b(image17);
			this.SetNavigatorElement(NavigatorStyles.ItemCenter, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimmedBrush);

			arAsu = ar16.e();
			arAsu.b(image18);
			this.SetNavigatorElement(NavigatorStyles.ItemLeft, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimmedBrush);

			arAsu = ar16.e();
			arAsu.b(image19);
			this.SetNavigatorElement(NavigatorStyles.ItemRight, arAsu);
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimmedBrush);

			// Button uses frames 0, 1 and 2: the plain image, then one frame for each of its two
			// sub-elements.
			arAsu = ar16.e();
			arAsu.b(image16);
			this.SetNavigatorElement(NavigatorStyles.Button, arAsu);
			arSub = arAsu.e();
			arSub.b( InputUtil.ExtractImageH(sheet, 1, 12) );
			arSubSub = arAsu.e();
			arSubSub.b( InputUtil.ExtractImageH(sheet, 2, 12) );
			arAsu.c( arAsu.e() );
			arAsu.s().d(dimmedBrush);
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			// Each of the three directional buttons is taken through e() from the previous button
			// after it is fully configured: Center from Button, Left from Center, Right from Left.
			// Each one's s() receives the value of its own f().
			arAsu = arAsu.e();
			arAsu.b(image17);
			arAsu.s().b( arAsu.f() );
			arAsu.av().b( InputUtil.ExtractImageH(sheet, 4, 12) );
			arAsu.y().b( InputUtil.ExtractImageH(sheet, 5, 12) );
			this.SetNavigatorElement(NavigatorStyles.ButtonCenter, arAsu);

			arAsu = arAsu.e();
			arAsu.b(image18);
			arAsu.s().b( arAsu.f() );
			arAsu.av().b( InputUtil.ExtractImageH(sheet, 7, 12) );
			arAsu.y().b( InputUtil.ExtractImageH(sheet, 8, 12) );
			this.SetNavigatorElement(NavigatorStyles.ButtonLeft, arAsu);

			arAsu = arAsu.e();
			arAsu.b(image19);
			arAsu.s().b( arAsu.f() );
			arAsu.av().b( InputUtil.ExtractImageH(sheet, 10, 12) );
			arAsu.y().b( InputUtil.ExtractImageH(sheet, 11, 12) );
			this.SetNavigatorElement(NavigatorStyles.ButtonRight, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)1);
			this.SetNavigatorElement(NavigatorStyles.Navigator, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)3);
			this.SetNavigatorElement(NavigatorStyles.CenterPanel, arAsu);

			// These three sub-elements are fresh ScrollBarElement objects rather than e() results,
			// and none gets an image or brush. The scroll bar images live only in the image
			// fields.
			arAsu = new ScrollBarElement();
			this.SetScrollBarElement(ScrollBarStyles.Arrow, arAsu);
			arAsu.e( new ScrollBarElement() );
			arAsu.f( new ScrollBarElement() );
			arAsu.c( new ScrollBarElement() );

			arAsu = new ScrollBarElement();
			this.SetScrollBarElement(ScrollBarStyles.Page, arAsu);

			// arSub is taken before f() gets a second e() result, so e() and f() receive different
			// objects.
			arAsu = new ScrollBarElement();
			arAsu.b((ElementAlign)4);
			this.SetScrollBarElement(ScrollBarStyles.Thumb, arAsu);
			arSub = arAsu.e();
			arAsu.f( arAsu.e() );
			arAsu.e(arSub);

			// ar22 and ar23 are never registered; they are only the objects that e() is called on
			// for the day text and day cell elements.
			ScrollBarElement ar22 = new ScrollBarElement();
			ar22.b( new ElementPadding(0, 2, 4, 2) );
			ar22.a((ElementDock)2);
			ar22.b((ElementDock)3);
			ar22.d(false);
			ScrollBarElement ar23 = new ScrollBarElement();
			ar23.a((ElementDock)4);
			ar23.b((ElementDock)4);

			// Of the five DayCell frames, 0 is the DayCellFocused image, 3 the DayCellSelected
			// image and 4 the DayToday image. Frames 1 and 2 are set through av() of DayCell and
			// of the focused and selected cells.
			sheet = this.LoadImage("DayCell");
			Image image22 = InputUtil.ExtractImageV(sheet, 0, 5);
			Image image23 = InputUtil.ExtractImageV(sheet, 1, 5);
			Image image24 = InputUtil.ExtractImageV(sheet, 2, 5);
			Image image25 = InputUtil.ExtractImageV(sheet, 3, 5);
			Image image26 = InputUtil.ExtractImageV(sheet, 4, 5);

			// Day, DayTrail and DayToday are all taken from ar22, and only DayTrail also sets
			// dimBrush on the element itself.
			arAsu = ar22.e();
			this.SetCalendarElement(CalendarStyles.Day, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.av().d(dayHotBrush);

			arAsu = ar22.e();
			this.SetCalendarElement(CalendarStyles.DayTrail, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.av().d(trailDayHotBrush);
			arAsu.d(dimBrush);

			arAsu = ar22.e();
			arAsu.b(image26);
			this.SetCalendarElement(CalendarStyles.DayToday, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.av().d(dayHotBrush);

			// DayCell, DayCellFocused and DayCellSelected come from ar23. The focused and selected
			// cells share frame 2 (image24) through av() and both take brush for their text.
			arAsu = ar23.e();
			this.SetCalendarElement(CalendarStyles.DayCell, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.av().b(image23);

			arAsu = ar23.e();
			this.SetCalendarElement(CalendarStyles.DayCellFocused, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.av().b(image24);
			arAsu.b(image22);
			arAsu.d(brush);

			arAsu = ar23.e();
			this.SetCalendarElement(CalendarStyles.DayCellSelected, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.av().b(image24);
			arAsu.b(image25);
			arAsu.d(brush);

			arAsu = new ScrollBarElement();
			// Only the system look gets this extra ElementPadding set through a().
			if (!this.isOfficeTheme)
			{
				arAsu.a( new ElementPadding(0, 0, 0, 3) );
			}
			arAsu.b( new ElementPadding(0, 3, 0, 3) );
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)2);
			arAsu.b( this.LoadImage("CalendarHeader") );
			arAsu.b((ElementFit)4);
			arAsu.a( new Size(6, 0) );
			this.SetCalendarElement(CalendarStyles.Header, arAsu);

			// DayHeader and BottomCell both call c() with a one-unit padding and
			// Brushes.LightGray. DayHeader puts it on the fourth side and BottomCell on the
			// second.
			arAsu = new ScrollBarElement();
			arAsu.b( new ElementPadding(4, 1, 4, 1) );
			arAsu.a((ElementDock)2);
			arAsu.b((ElementDock)3);
			arAsu.c( new ElementPadding(0, 0, 0, 1) );
			arAsu.c(System.Drawing.Brushes.LightGray);
			this.SetCalendarElement(CalendarStyles.DayHeader, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			this.SetCalendarElement(CalendarStyles.MonthCaption, arAsu);

			// Frames 0 and 1 go to PrevMonth and frames 2 and 3 to NextMonth; the YearButton sheet
			// follows the same layout.
			sheet = this.LoadImage("MonthButton");

			// Registered first, then configured. e() receives a result of the element's own e(),
			// and av() receives the second frame of each pair.
			arAsu = new ScrollBarElement();
			this.SetCalendarElement(CalendarStyles.PrevMonth, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageH(sheet, 0, 4) );
			arAsu.av().b( InputUtil.ExtractImageH(sheet, 1, 4) );

			arAsu = new ScrollBarElement();
			this.SetCalendarElement(CalendarStyles.NextMonth, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageH(sheet, 2, 4) );
			arAsu.av().b( InputUtil.ExtractImageH(sheet, 3, 4) );

			// sheet now holds YearButton. Its frames 0 to 3 map to PrevYear and NextYear exactly
			// as MonthButton's did to the month buttons.
			sheet = this.LoadImage("YearButton");

			arAsu = new ScrollBarElement();
			this.SetCalendarElement(CalendarStyles.PrevYear, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageH(sheet, 0, 4) );
			arAsu.av().b( InputUtil.ExtractImageH(sheet, 1, 4) );

			arAsu = new ScrollBarElement();
			this.SetCalendarElement(CalendarStyles.NextYear, arAsu);
			arAsu.e( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageH(sheet, 2, 4) );
			arAsu.av().b( InputUtil.ExtractImageH(sheet, 3, 4) );

			arAsu = new ScrollBarElement();
			arAsu.c( new ElementPadding(0, 1, 0, 0) );
			arAsu.c(System.Drawing.Brushes.LightGray);
			arAsu.b( new ElementPadding(0, 3, 0, 0) );
			arAsu.a((ElementDock)3);
			this.SetCalendarElement(CalendarStyles.BottomCell, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b((ElementDock)3);
			arAsu.a( new Size(6, 0) );
			this.SetCalendarElement(CalendarStyles.TodayDemo, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b( new ElementPadding(2) );
			// Office styles draw the pane grid in fixed black; the system style uses a WindowText
			// snapshot taken when the theme is built.
			if (this.isOfficeTheme)
			{
				arAsu.b(System.Drawing.Color.Black);
			}
			else
			{
				arAsu.b(Color.FromArgb(System.Drawing.SystemColors.WindowText.ToArgb()));
			}
			this.SetCalendarElement(CalendarStyles.PaneGrid, arAsu);
			// SliderPlusMinus has 8 frames. Frames 0 to 3 belong to the minus button and 4 to 7 to
			// the plus button, in the same order within each button.
			sheet = this.LoadImage("SliderPlusMinus");
			
			// Each button takes four frames in order: the element, s(), arSub and arSubSub. The
			// plus button's frames are offset by 4, so its arSub gets frame 2 + 4 = 6.
			arAsu = new ScrollBarElement();
			this.SetTrackBarElement(TrackBarStyles.MinusButton, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageH(sheet, 0, 8) );
			arAsu.s().b( InputUtil.ExtractImageH(sheet, 1, 8) );
			arSub.b( InputUtil.ExtractImageH(sheet, 2, 8) );
			arSubSub.b( InputUtil.ExtractImageH(sheet, 3, 8) );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			arAsu = new ScrollBarElement();
			this.SetTrackBarElement(TrackBarStyles.PlusButton, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			arAsu.b( InputUtil.ExtractImageH(sheet, 4, 8) );
			arAsu.s().b( InputUtil.ExtractImageH(sheet, 5, 8) );
			arSub.b( InputUtil.ExtractImageH(sheet, 6, 8) );
			arSubSub.b( InputUtil.ExtractImageH(sheet, 7, 8) );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			// HorizontalBar and VerticalBar swap the two dock values (4 and 3 against 3 and 4) and
			// share a 2-unit padding. The dock panels and sliders below mirror each other the same
			// way.
			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			arAsu.b((ElementDock)3);
			arAsu.b( new ElementPadding(2, 2, 2, 2) );
			this.SetTrackBarElement(TrackBarStyles.HorizontalBar, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b((ElementDock)4);
			this.SetTrackBarElement(TrackBarStyles.HorizontalDockPanel, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("SliderLineHorz") );
			arAsu.b((ElementFit)5);
			arAsu.b((ElementDock)4);
			this.SetTrackBarElement(TrackBarStyles.HorizontalSlider, arAsu);

			// The horizontal thumb sheet is cut with ExtractImageH and the vertical one with
			// ExtractImageV. Both use the same four-frame mapping as the plus and minus buttons.
			arAsu = new ScrollBarElement();
			this.SetTrackBarElement(TrackBarStyles.HorizontalThumb, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			sheet = this.LoadImage("SliderThumbHorz");
			arAsu.b( InputUtil.ExtractImageH(sheet, 0, 4) );
			arAsu.s().b( InputUtil.ExtractImageH(sheet, 1, 4) );
			arSub.b( InputUtil.ExtractImageH(sheet, 2, 4) );
			arSubSub.b( InputUtil.ExtractImageH(sheet, 3, 4) );
			arAsu.e(arSub);
			arAsu.f(arSubSub);
			
			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)3);
			arAsu.b((ElementDock)4);
			arAsu.b( new ElementPadding(2, 2, 2, 2) );
			this.SetTrackBarElement(TrackBarStyles.VerticalBar, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.a((ElementDock)4);
			this.SetTrackBarElement(TrackBarStyles.VerticalDockPanel, arAsu);

			arAsu = new ScrollBarElement();
			arAsu.b( this.LoadImage("SliderLineVert") );
			arAsu.b((ElementFit)6);
			arAsu.a((ElementDock)4);
			this.SetTrackBarElement(TrackBarStyles.VerticalSlider, arAsu);

			arAsu = new ScrollBarElement();
			this.SetTrackBarElement(TrackBarStyles.VerticalThumb, arAsu);
			arSub = arAsu.e();
			arSubSub = arAsu.e();
			arAsu.c( arAsu.e() );
			sheet = this.LoadImage("SliderThumbVert");
			arAsu.b( InputUtil.ExtractImageV(sheet, 0, 4) );
			arAsu.s().b( InputUtil.ExtractImageV(sheet, 1, 4) );
			arSub.b( InputUtil.ExtractImageV(sheet, 2, 4) );
			arSubSub.b( InputUtil.ExtractImageV(sheet, 3, 4) );
			arAsu.e(arSub);
			arAsu.f(arSubSub);

			// Every slot of every element array must have been filled by a Set* call above,
			// because a null slot makes the naming call in these loops throw. Enum.GetNames lists
			// names in value order, so names[i] matches value i only while the values run 0..n-1.
			// The key is prefix plus enum name, for example "Core_ButtonInner" for
			// CoreStyles.ButtonInner. ReadXml looks elements up by the same keys, so a prefix or
			// enum member renamed here must also change there.
			for (int coreIndex = 0; coreIndex < this.coreElements.Length; coreIndex++)
			{
				arAsu = this.coreElements[coreIndex];
				arAsu.a("Core_" + coreNames[coreIndex]);
				// Add receives the same object the array slot holds, so an element and its slot
				// refer to one object until ReadXml replaces the slot.
				this.Add(arAsu);
			}
			// The remaining loops repeat the core pattern with their own prefix, array and names.
			// The prefixes must stay distinct, because the keys of all categories share one
			// collection.
			for (int comboBoxIndex = 0; comboBoxIndex < this.comboBoxElements.Length; comboBoxIndex++)
			{
				arAsu = this.comboBoxElements[comboBoxIndex];
				arAsu.a("ComboBox_" + comboBoxNames[comboBoxIndex]);
				this.Add(arAsu);
			}
			for (int groupIndex = 0; groupIndex < this.groupElements.Length; groupIndex++)
			{
				arAsu = this.groupElements[groupIndex];
				arAsu.a("Group_" + groupNames[groupIndex]);
				this.Add(arAsu);
			}
			for (int menuIndex = 0; menuIndex < this.menuElements.Length; menuIndex++)
			{
				arAsu = this.menuElements[menuIndex];
				arAsu.a("Menu_" + menuNames[menuIndex]);
				this.Add(arAsu);
			}
			for (int navigatorIndex = 0; navigatorIndex < this.navigatorElements.Length; navigatorIndex++)
			{
				arAsu = this.navigatorElements[navigatorIndex];
				arAsu.a("Navigator_" + navigatorNames[navigatorIndex]);
				this.Add(arAsu);
			}
			for (int scrollBarIndex = 0; scrollBarIndex < this.scrollBarElements.Length; scrollBarIndex++)
			{
				arAsu = this.scrollBarElements[scrollBarIndex];
				arAsu.a("ScrollBar_" + scrollBarNames[scrollBarIndex]);
				this.Add(arAsu);
			}
			for (int calendarIndex = 0; calendarIndex < this.calendarElements.Length; calendarIndex++)
			{
				arAsu = this.calendarElements[calendarIndex];
				arAsu.a("Calendar_" + calendarNames[calendarIndex]);
				this.Add(arAsu);
			}
			for (int trackBarIndex = 0; trackBarIndex < this.trackBarElements.Length; trackBarIndex++)
			{
				arAsu = this.trackBarElements[trackBarIndex];
				arAsu.a("TrackBar_" + trackBarNames[trackBarIndex]);
				this.Add(arAsu);
			}
		}

        /// <summary>
        /// Each Get/Set pair below indexes its array by the enum's integer value; a value outside
        /// 0..n-1 throws IndexOutOfRangeException.
        /// </summary>
        internal ScrollBarElement GetCoreElement(CoreStyles style)
		{
			return this.coreElements[(int)style];
		}

        internal void SetCoreElement(CoreStyles style, ScrollBarElement element)
		{
			// A second Set for the same value replaces the first. Only the last element stored is
			// named and added by the constructor's loops.
			this.coreElements[(int)style] = element;
		}

        internal ScrollBarElement GetComboBoxElement(ComboBoxStyles style)
		{
			return this.comboBoxElements[(int)style];
		}

        internal void SetComboBoxElement(ComboBoxStyles style, ScrollBarElement element)
		{
			this.comboBoxElements[(int)style] = element;
		}

        internal ScrollBarElement GetGroupElement(GroupStyles style)
		{
			return this.groupElements[(int)style];
		}

        internal void SetGroupElement(GroupStyles style, ScrollBarElement element)
		{
			this.groupElements[(int)style] = element;
		}

        internal ScrollBarElement GetMenuElement(MenuStyles style)
		{
			return this.menuElements[(int)style];
		}

        internal void SetMenuElement(MenuStyles style, ScrollBarElement element)
		{
			this.menuElements[(int)style] = element;
		}

        internal ScrollBarElement GetNavigatorElement(NavigatorStyles style)
		{
			return this.navigatorElements[(int)style];
		}

        internal void SetNavigatorElement(NavigatorStyles style, ScrollBarElement element)
		{
			this.navigatorElements[(int)style] = element;
		}

        internal ScrollBarElement GetScrollBarElement(ScrollBarStyles style)
		{
			return this.scrollBarElements[(int)style];
		}

        internal void SetScrollBarElement(ScrollBarStyles style, ScrollBarElement element)
		{
			this.scrollBarElements[(int)style] = element;
		}

        internal ScrollBarElement GetCalendarElement(CalendarStyles style)
		{
			return this.calendarElements[(int)style];
		}

        internal void SetCalendarElement(CalendarStyles style, ScrollBarElement element)
		{
			this.calendarElements[(int)style] = element;
		}

        internal ScrollBarElement GetTrackBarElement(TrackBarStyles style)
		{
			return this.trackBarElements[(int)style];
		}

        internal void SetTrackBarElement(TrackBarStyles style, ScrollBarElement element)
		{
			this.trackBarElements[(int)style] = element;
		}

        internal Image GetCheckBoxImage(CheckBoxState state)
		{
			// CheckBoxState starts at 1 (UncheckedNormal) and ends at 12 (MixedDisabled), hence
			// the minus one. For example CheckedHot is 6 and reads index 5, the slot WriteXml
			// saves as "CheckedHot". A value outside 1..12 falls outside the array and throws.
			return this.checkBoxImages[((int)state) - 1];
		}

        internal Image GetRadioButtonImage(RadioButtonState state)
		{
			// RadioButtonState runs from 1 to 8 the same way; for example CheckedPressed is 7 and
			// reads index 6.
			return this.radioButtonImages[((int)state) - 1];
		}

        /// <summary>
        /// Mirrors the three office cases of the constructor; nothing else in this class assigns
        /// the field.
        /// </summary>
        internal bool IsOfficeTheme()
		{
            return this.isOfficeTheme;
		}

        /// <summary>
        /// These getters return the current field value, which ReadXml may have replaced since
        /// construction.
        /// </summary>
        internal Image ButtonNormalImage()
		{
            return this.buttonNormalImage;
		}

        internal Image ButtonDisabledImage()
		{
            return this.buttonDisabledImage;
		}

        internal Image ButtonHotImage()
		{
            // This is the same field whose original object was given to ButtonInner, OptionElement
            // and ItemInner sub-elements. After ReadXml it may differ from what those elements
            // hold.
            return this.buttonHotImage;
		}

        internal Image ButtonPressedImage()
		{
            return this.buttonPressedImage;
		}

        internal Image GroupCollapsedImage()
		{
            return this.groupCollapsedImage;
		}

        internal Image GroupExpandedImage()
		{
            return this.groupExpandedImage;
		}

        internal Image ImageCellPressedImage()
		{
            return this.imageCellPressedImage;
		}

        internal Image NoImageCellPressedImage()
		{
            return this.noImageCellPressedImage;
		}

        internal Image ImageCellDisabledImage()
		{
            // Returns the image derived by GetDisabledImage at construction or, after ReadXml, the
            // one read from the ImageCellDisabled entry.
            return this.imageCellDisabledImage;
		}

        internal Image NoImageCellDisabledImage()
		{
            return this.noImageCellDisabledImage;
		}

        internal Image SplitButtonLightHotImage()
		{
            // This is frame 3 of the SplitButton sheet unless the SplitButtonLightHot XML entry
            // replaced it.
            return this.splitButtonLightHotImage;
		}

        internal Image SplitDropDownLightHotImage()
		{
            return this.splitDropDownLightHotImage;
		}

        internal Image SliderHorizontalTickImage()
		{
            return this.sliderHorizontalTickImage;
		}

        internal Image SliderVerticalTickImage()
		{
            return this.sliderVerticalTickImage;
		}

        internal Image SpinUpImage()
		{
            // The spin images reach callers only through these getters; no spin element in the
            // constructor uses them.
            return this.spinUpImage;
		}

        internal Image SpinUpDisabledImage()
		{
            return this.spinUpDisabledImage;
		}

        internal Image SpinUpHotImage()
		{
            return this.spinUpHotImage;
		}

        internal Image SpinUpLightHotImage()
		{
            return this.spinUpLightHotImage;
		}

        internal Image SpinUpPressedImage()
		{
            return this.spinUpPressedImage;
		}

        internal Image SpinDownImage()
		{
            return this.spinDownImage;
		}

        internal Image SpinDownDisabledImage()
		{
            return this.spinDownDisabledImage;
		}

        internal Image SpinDownHotImage()
		{
            return this.spinDownHotImage;
		}

        internal Image SpinDownLightHotImage()
		{
            return this.spinDownLightHotImage;
		}

        internal Image SpinDownPressedImage()
		{
            return this.spinDownPressedImage;
		}

        internal Image DropDownImage()
		{
            return this.dropDownImage;
		}

        internal Image DropDownDisabledImage()
		{
            return this.dropDownDisabledImage;
		}

        internal Image DropDownHotImage()
		{
            return this.dropDownHotImage;
		}

        internal Image DropDownLightHotImage()
		{
            return this.dropDownLightHotImage;
		}

        internal Image DropDownPressedImage()
		{
            return this.dropDownPressedImage;
		}

        internal Image ComboBoxTextAreaImage()
		{
            return this.comboBoxTextAreaImage;
		}

        internal Image ComboBoxTextAreaDisabledImage()
		{
            return this.comboBoxTextAreaDisabledImage;
		}

        internal Image ComboBoxTextAreaHotImage()
		{
            return this.comboBoxTextAreaHotImage;
		}

        internal Image ScrollBarLeftImage()
		{
            // The scroll bar images are read only through these getters and the XML groups.
            return this.scrollBarLeftImage;
		}

        internal Image ScrollBarLeftBrightImage()
		{
            return this.scrollBarLeftBrightImage;
		}

        internal Image ScrollBarLeftDisabledImage()
		{
            return this.scrollBarLeftDisabledImage;
		}

        internal Image ScrollBarLeftHotImage()
		{
            return this.scrollBarLeftHotImage;
		}

        internal Image ScrollBarLeftPressedImage()
		{
            return this.scrollBarLeftPressedImage;
		}

        internal Image ScrollBarRightImage()
		{
            return this.scrollBarRightImage;
		}

        internal Image ScrollBarRightBrightImage()
		{
            return this.scrollBarRightBrightImage;
		}

        internal Image ScrollBarRightDisabledImage()
		{
            return this.scrollBarRightDisabledImage;
		}

        internal Image ScrollBarRightHotImage()
		{
            return this.scrollBarRightHotImage;
		}

        internal Image ScrollBarRightPressedImage()
		{
            return this.scrollBarRightPressedImage;
		}

        internal Image LineUpImage()
		{
            return this.lineUpImage;
		}

        internal Image LineUpBrightImage()
		{
            return this.lineUpBrightImage;
		}

        internal Image LineUpDisabledImage()
		{
            return this.lineUpDisabledImage;
		}

        internal Image LineUpHotImage()
		{
            return this.lineUpHotImage;
		}

        internal Image LineUpPressedImage()
		{
            return this.lineUpPressedImage;
		}

        internal Image LineDownImage()
		{
            return this.lineDownImage;
		}

        internal Image LineDownBrightImage()
		{
            return this.lineDownBrightImage;
		}

        internal Image LineDownDisabledImage()
		{
            return this.lineDownDisabledImage;
		}

        internal Image LineDownHotImage()
		{
            return this.lineDownHotImage;
		}

        internal Image LineDownPressedImage()
		{
            return this.lineDownPressedImage;
		}

        internal Image PageHorizontalImage()
		{
            return this.pageHorizontalImage;
		}

        internal Image PageVerticalImage()
		{
            return this.pageVerticalImage;
		}

        internal Image ThumbHorizontalElementImage()
		{
            return this.thumbHorizontalElementImage;
		}

        internal Image ThumbVerticalElementImage()
		{
            return this.thumbVerticalElementImage;
		}

        internal Image ThumbHorizontalImage()
		{
            return this.thumbHorizontalImage;
		}

        internal Image ThumbHorizontalHotImage()
		{
            return this.thumbHorizontalHotImage;
		}

        internal Image ThumbHorizontalPressedImage()
		{
            return this.thumbHorizontalPressedImage;
		}

        internal Image ThumbVerticalImage()
		{
            return this.thumbVerticalImage;
		}

        internal Image ThumbVerticalHotImage()
		{
            return this.thumbVerticalHotImage;
		}

        internal Image ThumbVerticalPressedImage()
		{
            return this.thumbVerticalPressedImage;
		}

        /// <summary>
        /// Returns the same name for every visual style; the per-style name is the one passed to
        /// the base constructor.
        /// </summary>
        protected override string GetThemeName()
		{
            return "C1InputPanel";
        }

        /// <summary>
        /// Group and entry names here must match ReadXml exactly. The check-box and radio entries
        /// follow the CheckBoxState and RadioButtonState order that GetCheckBoxImage and
        /// GetRadioButtonImage rely on. Only images are written by this method; no ScrollBarElement
        /// is written here.
        /// </summary>
        protected override void WriteXml( System.Xml.XmlWriter writer )
		{
			// Each entry passes the writer, an entry name and one image to a(). The names match
			// the ReadImage calls in ReadXml one for one.
			writer.WriteStartElement("CheckBoxImages");
			// checkBoxImages[0] is CheckBoxState value 1, UncheckedNormal, and the entries are
			// written in array order.
			this.a(writer, "UncheckedNormal", this.checkBoxImages[0]);
			this.a(writer, "UncheckedHot", this.checkBoxImages[1]);
			this.a(writer, "UncheckedPressed", this.checkBoxImages[2]);
			this.a(writer, "UncheckedDisabled", this.checkBoxImages[3]);
			this.a(writer, "CheckedNormal", this.checkBoxImages[4]);
			this.a(writer, "CheckedHot", this.checkBoxImages[5]);
			this.a(writer, "CheckedPressed", this.checkBoxImages[6]);
			this.a(writer, "CheckedDisabled", this.checkBoxImages[7]);
			this.a(writer, "MixedNormal", this.checkBoxImages[8]);
			this.a(writer, "MixedHot", this.checkBoxImages[9]);
			this.a(writer, "MixedPressed", this.checkBoxImages[10]);
			this.a(writer, "MixedDisabled", this.checkBoxImages[11]);
			writer.WriteEndElement();
			writer.WriteStartElement("RadioButtonImages");
			this.a(writer, "UncheckedNormal", this.radioButtonImages[0]);
			this.a(writer, "UncheckedHot", this.radioButtonImages[1]);
			this.a(writer, "UncheckedPressed", this.radioButtonImages[2]);
			this.a(writer, "UncheckedDisabled", this.radioButtonImages[3]);
			this.a(writer, "CheckedNormal", this.radioButtonImages[4]);
			this.a(writer, "CheckedHot", this.radioButtonImages[5]);
			this.a(writer, "CheckedPressed", this.radioButtonImages[6]);
			this.a(writer, "CheckedDisabled", this.radioButtonImages[7]);
			writer.WriteEndElement();
			// The image-cell disabled images are written even though the constructor derives them,
			// so reading the file restores them as separate entries.
			writer.WriteStartElement("MiscImages");
			this.a(writer, "ButtonNormal", this.buttonNormalImage);
			this.a(writer, "ButtonDisabled", this.buttonDisabledImage);
			this.a(writer, "ButtonHot", this.buttonHotImage);
			this.a(writer, "ButtonPressed", this.buttonPressedImage);
			this.a(writer, "GroupCollapsed", this.groupCollapsedImage);
			this.a(writer, "GroupExpanded", this.groupExpandedImage);
			this.a(writer, "ImageCellPressed", this.imageCellPressedImage);
			this.a(writer, "NoImageCellPressed", this.noImageCellPressedImage);
			this.a(writer, "ImageCellDisabled", this.imageCellDisabledImage);
			this.a(writer, "NoImageCellDisabled", this.noImageCellDisabledImage);
			this.a(writer, "SplitButtonLightHot", this.splitButtonLightHotImage);
			this.a(writer, "SplitDropDownLightHot", this.splitDropDownLightHotImage);
			this.a(writer, "SliderHorizontalTick", this.sliderHorizontalTickImage);
			this.a(writer, "SliderVerticalTick", this.sliderVerticalTickImage);
			this.a(writer, "SpinUp", this.spinUpImage);
			this.a(writer, "SpinUpDisabled", this.spinUpDisabledImage);
			this.a(writer, "SpinUpHot", this.spinUpHotImage);
			this.a(writer, "SpinUpLightHot", this.spinUpLightHotImage);
			this.a(writer, "SpinUpPressed", this.spinUpPressedImage);
			this.a(writer, "SpinDown", this.spinDownImage);
			this.a(writer, "SpinDownDisabled", this.spinDownDisabledImage);
			this.a(writer, "SpinDownHot", this.spinDownHotImage);
			this.a(writer, "SpinDownLightHot", this.spinDownLightHotImage);
			this.a(writer, "SpinDownPressed", this.spinDownPressedImage);
			writer.WriteEndElement();
			writer.WriteStartElement("ComboBoxImages");
			this.a(writer, "DropDown", this.dropDownImage);
			this.a(writer, "DropDownDisabled", this.dropDownDisabledImage);
			this.a(writer, "DropDownHot", this.dropDownHotImage);
			this.a(writer, "DropDownLightHot", this.dropDownLightHotImage);
			this.a(writer, "DropDownPressed", this.dropDownPressedImage);
			this.a(writer, "ComboBoxTextArea", this.comboBoxTextAreaImage);
			this.a(writer, "ComboBoxTextAreaDisabled", this.comboBoxTextAreaDisabledImage);
			this.a(writer, "ComboBoxTextAreaHot", this.comboBoxTextAreaHotImage);
			writer.WriteEndElement();
			// This group holds all 30 scroll bar images: 5 each for left, right, line up and line
			// down, 2 page, 2 thumb-element and 3 for each thumb orientation.
			writer.WriteStartElement("ScrollBarImages");
			this.a(writer, "Left", this.scrollBarLeftImage);
			this.a(writer, "LeftBright", this.scrollBarLeftBrightImage);
			this.a(writer, "LeftDisabled", this.scrollBarLeftDisabledImage);
			this.a(writer, "LeftHot", this.scrollBarLeftHotImage);
			this.a(writer, "LeftPressed", this.scrollBarLeftPressedImage);
			this.a(writer, "Right", this.scrollBarRightImage);
			this.a(writer, "RightBright", this.scrollBarRightBrightImage);
			this.a(writer, "RightDisabled", this.scrollBarRightDisabledImage);
			this.a(writer, "RightHot", this.scrollBarRightHotImage);
			this.a(writer, "RightPressed", this.scrollBarRightPressedImage);
			this.a(writer, "LineUp", this.lineUpImage);
			this.a(writer, "LineUpBright", this.lineUpBrightImage);
			this.a(writer, "LineUpDisabled", this.lineUpDisabledImage);
			this.a(writer, "LineUpHot", this.lineUpHotImage);
			this.a(writer, "LineUpPressed", this.lineUpPressedImage);
			this.a(writer, "LineDown", this.lineDownImage);
			this.a(writer, "LineDownBright", this.lineDownBrightImage);
			this.a(writer, "LineDownDisabled", this.lineDownDisabledImage);
			this.a(writer, "LineDownHot", this.lineDownHotImage);
			this.a(writer, "LineDownPressed", this.lineDownPressedImage);
			this.a(writer, "PageHorizontal", this.pageHorizontalImage);
			this.a(writer, "PageVertical", this.pageVerticalImage);
			this.a(writer, "ThumbHorizontalElement", this.thumbHorizontalElementImage);
			this.a(writer, "ThumbVerticalElement", this.thumbVerticalElementImage);
			this.a(writer, "ThumbHorizontal", this.thumbHorizontalImage);
			this.a(writer, "ThumbHorizontalHot", this.thumbHorizontalHotImage);
			this.a(writer, "ThumbHorizontalPressed", this.thumbHorizontalPressedImage);
			this.a(writer, "ThumbVertical", this.thumbVerticalImage);
			this.a(writer, "ThumbVerticalHot", this.thumbVerticalHotImage);
			this.a(writer, "ThumbVerticalPressed", this.thumbVerticalPressedImage);
			writer.WriteEndElement();
        }

        /// <summary>
        /// Every group is optional, and so is every entry inside a group; anything missing keeps
        /// the image the constructor loaded. Element lookups follow the image groups.
        /// </summary>
        protected override void ReadXml( System.Xml.XmlNode node )
		{
			// SelectSingleNode with a bare name matches a direct child element of node. A missing
			// group returns null and the whole group is skipped.
			System.Xml.XmlNode checkBoxNode = node.SelectSingleNode( "CheckBoxImages");
			if (checkBoxNode != null)
			{
				// Passing a ref to the array element lets ReadImage assign the replacement
				// straight into that slot.
				this.ReadImage(checkBoxNode, "UncheckedNormal", ref this.checkBoxImages[0]);
				this.ReadImage(checkBoxNode, "UncheckedHot", ref this.checkBoxImages[1]);
				this.ReadImage(checkBoxNode, "UncheckedPressed", ref this.checkBoxImages[2]);
				this.ReadImage(checkBoxNode, "UncheckedDisabled", ref this.checkBoxImages[3]);
				this.ReadImage(checkBoxNode, "CheckedNormal", ref this.checkBoxImages[4]);
				this.ReadImage(checkBoxNode, "CheckedHot", ref this.checkBoxImages[5]);
				this.ReadImage(checkBoxNode, "CheckedPressed", ref this.checkBoxImages[6]);
				this.ReadImage(checkBoxNode, "CheckedDisabled", ref this.checkBoxImages[7]);
				this.ReadImage(checkBoxNode, "MixedNormal", ref this.checkBoxImages[8]);
				this.ReadImage(checkBoxNode, "MixedHot", ref this.checkBoxImages[9]);
				this.ReadImage(checkBoxNode, "MixedPressed", ref this.checkBoxImages[10]);
				this.ReadImage(checkBoxNode, "MixedDisabled", ref this.checkBoxImages[11]);
			}
			System.Xml.XmlNode radioButtonNode = node.SelectSingleNode( "RadioButtonImages");
			if (radioButtonNode != null)
			{
				this.ReadImage(radioButtonNode, "UncheckedNormal", ref this.radioButtonImages[0]);
				this.ReadImage(radioButtonNode, "UncheckedHot", ref this.radioButtonImages[1]);
				this.ReadImage(radioButtonNode, "UncheckedPressed", ref this.radioButtonImages[2]);
				this.ReadImage(radioButtonNode, "UncheckedDisabled", ref this.radioButtonImages[3]);
				this.ReadImage(radioButtonNode, "CheckedNormal", ref this.radioButtonImages[4]);
				this.ReadImage(radioButtonNode, "CheckedHot", ref this.radioButtonImages[5]);
				this.ReadImage(radioButtonNode, "CheckedPressed", ref this.radioButtonImages[6]);
				this.ReadImage(radioButtonNode, "CheckedDisabled", ref this.radioButtonImages[7]);
			}
			System.Xml.XmlNode miscNode = node.SelectSingleNode( "MiscImages");
			if (miscNode != null)
			{
				// Replacing buttonHotImage here changes what ButtonHotImage() returns. The
				// constructor's sub-elements of ButtonInner, OptionElement and ItemInner keep the
				// old object unless those elements are themselves replaced below.
				this.ReadImage(miscNode, "ButtonNormal", ref this.buttonNormalImage);
				this.ReadImage(miscNode, "ButtonDisabled", ref this.buttonDisabledImage);
				this.ReadImage(miscNode, "ButtonHot", ref this.buttonHotImage);
				this.ReadImage(miscNode, "ButtonPressed", ref this.buttonPressedImage);
				this.ReadImage(miscNode, "GroupCollapsed", ref this.groupCollapsedImage);
				this.ReadImage(miscNode, "GroupExpanded", ref this.groupExpandedImage);
				this.ReadImage(miscNode, "ImageCellPressed", ref this.imageCellPressedImage);
				this.ReadImage(miscNode, "NoImageCellPressed", ref this.noImageCellPressedImage);
				this.ReadImage(miscNode, "ImageCellDisabled", ref this.imageCellDisabledImage);
				this.ReadImage(miscNode, "NoImageCellDisabled", ref this.noImageCellDisabledImage);
				this.ReadImage(miscNode, "SplitButtonLightHot", ref this.splitButtonLightHotImage);
				this.ReadImage(miscNode, "SplitDropDownLightHot", ref this.splitDropDownLightHotImage);
				this.ReadImage(miscNode, "SliderHorizontalTick", ref this.sliderHorizontalTickImage);
				this.ReadImage(miscNode, "SliderVerticalTick", ref this.sliderVerticalTickImage);
				this.ReadImage(miscNode, "SpinUp", ref this.spinUpImage);
				this.ReadImage(miscNode, "SpinUpDisabled", ref this.spinUpDisabledImage);
				this.ReadImage(miscNode, "SpinUpHot", ref this.spinUpHotImage);
				this.ReadImage(miscNode, "SpinUpLightHot", ref this.spinUpLightHotImage);
				this.ReadImage(miscNode, "SpinUpPressed", ref this.spinUpPressedImage);
				this.ReadImage(miscNode, "SpinDown", ref this.spinDownImage);
				this.ReadImage(miscNode, "SpinDownDisabled", ref this.spinDownDisabledImage);
				this.ReadImage(miscNode, "SpinDownHot", ref this.spinDownHotImage);
				this.ReadImage(miscNode, "SpinDownLightHot", ref this.spinDownLightHotImage);
				this.ReadImage(miscNode, "SpinDownPressed", ref this.spinDownPressedImage);
			}
			System.Xml.XmlNode comboBoxNode = node.SelectSingleNode( "ComboBoxImages");
			if (comboBoxNode != null)
			{
				this.ReadImage(comboBoxNode, "DropDown", ref this.dropDownImage);
				this.ReadImage(comboBoxNode, "DropDownDisabled", ref this.dropDownDisabledImage);
				this.ReadImage(comboBoxNode, "DropDownHot", ref this.dropDownHotImage);
				this.ReadImage(comboBoxNode, "DropDownLightHot", ref this.dropDownLightHotImage);
				this.ReadImage(comboBoxNode, "DropDownPressed", ref this.dropDownPressedImage);
				this.ReadImage(comboBoxNode, "ComboBoxTextArea", ref this.comboBoxTextAreaImage);
				this.ReadImage(comboBoxNode, "ComboBoxTextAreaDisabled", ref this.comboBoxTextAreaDisabledImage);
				this.ReadImage(comboBoxNode, "ComboBoxTextAreaHot", ref this.comboBoxTextAreaHotImage);
			}
			System.Xml.XmlNode scrollBarNode = node.SelectSingleNode( "ScrollBarImages");
			if (scrollBarNode != null)
			{
				this.ReadImage(scrollBarNode, "Left", ref this.scrollBarLeftImage);
				this.ReadImage(scrollBarNode, "LeftBright", ref this.scrollBarLeftBrightImage);
				this.ReadImage(scrollBarNode, "LeftDisabled", ref this.scrollBarLeftDisabledImage);
				this.ReadImage(scrollBarNode, "LeftHot", ref this.scrollBarLeftHotImage);
				this.ReadImage(scrollBarNode, "LeftPressed", ref this.scrollBarLeftPressedImage);
				this.ReadImage(scrollBarNode, "Right", ref this.scrollBarRightImage);
				this.ReadImage(scrollBarNode, "RightBright", ref this.scrollBarRightBrightImage);
				this.ReadImage(scrollBarNode, "RightDisabled", ref this.scrollBarRightDisabledImage);
				this.ReadImage(scrollBarNode, "RightHot", ref this.scrollBarRightHotImage);
				this.ReadImage(scrollBarNode, "RightPressed", ref this.scrollBarRightPressedImage);
				this.ReadImage(scrollBarNode, "LineUp", ref this.lineUpImage);
				this.ReadImage(scrollBarNode, "LineUpBright", ref this.lineUpBrightImage);
				this.ReadImage(scrollBarNode, "LineUpDisabled", ref this.lineUpDisabledImage);
				this.ReadImage(scrollBarNode, "LineUpHot", ref this.lineUpHotImage);
				this.ReadImage(scrollBarNode, "LineUpPressed", ref this.lineUpPressedImage);
				this.ReadImage(scrollBarNode, "LineDown", ref this.lineDownImage);
				this.ReadImage(scrollBarNode, "LineDownBright", ref this.lineDownBrightImage);
				this.ReadImage(scrollBarNode, "LineDownDisabled", ref this.lineDownDisabledImage);
				this.ReadImage(scrollBarNode, "LineDownHot", ref this.lineDownHotImage);
				this.ReadImage(scrollBarNode, "LineDownPressed", ref this.lineDownPressedImage);
				this.ReadImage(scrollBarNode, "PageHorizontal", ref this.pageHorizontalImage);
				this.ReadImage(scrollBarNode, "PageVertical", ref this.pageVerticalImage);
				this.ReadImage(scrollBarNode, "ThumbHorizontalElement", ref this.thumbHorizontalElementImage);
				this.ReadImage(scrollBarNode, "ThumbVerticalElement", ref this.thumbVerticalElementImage);
				this.ReadImage(scrollBarNode, "ThumbHorizontal", ref this.thumbHorizontalImage);
				this.ReadImage(scrollBarNode, "ThumbHorizontalHot", ref this.thumbHorizontalHotImage);
				this.ReadImage(scrollBarNode, "ThumbHorizontalPressed", ref this.thumbHorizontalPressedImage);
				this.ReadImage(scrollBarNode, "ThumbVertical", ref this.thumbVerticalImage);
				this.ReadImage(scrollBarNode, "ThumbVerticalHot", ref this.thumbVerticalHotImage);
				this.ReadImage(scrollBarNode, "ThumbVerticalPressed", ref this.thumbVerticalPressedImage);
			}
            // Elements stored in the theme collection under the same "Prefix_EnumName" keys the
            // constructor registered replace the built-in ones in the typed arrays. An absent key
            // leaves the constructor's element in place, so a partial theme file still works.
            string[] names = Enum.GetNames(typeof(CoreStyles));
			// names[coreIndex] must match enum value coreIndex, the same rule the constructor's
			// naming loops rely on.
			for (int coreIndex = 0; coreIndex < names.Length; coreIndex++)
			{
				string coreKey = "Core_" + names[coreIndex];
				if (this.Contains(coreKey))
				{
					// The indexer value stored under the key replaces the slot, so GetCoreElement
					// returns it from now on. For example an entry keyed "Core_InputPanel"
					// replaces the CoreStyles.InputPanel slot.
					this.coreElements[coreIndex] = base[coreKey];
				}
			}
            // names is reused for each category, and each loop must read the enum that matches its
            // own prefix and array.
            names = Enum.GetNames(typeof(ComboBoxStyles));
			for (int comboBoxIndex = 0; comboBoxIndex < names.Length; comboBoxIndex++)
			{
				string comboBoxKey = "ComboBox_" + names[comboBoxIndex];
				if (this.Contains(comboBoxKey))
				{
					this.comboBoxElements[comboBoxIndex] = base[comboBoxKey];
				}
			}
            names = Enum.GetNames(typeof(GroupStyles));
			for (int groupIndex = 0; groupIndex < names.Length; groupIndex++)
			{
				string groupKey = "Group_" + names[groupIndex];
				if (this.Contains(groupKey))
				{
					this.groupElements[groupIndex] = base[groupKey];
				}
			}
            names = Enum.GetNames(typeof(MenuStyles));
			for (int menuIndex = 0; menuIndex < names.Length; menuIndex++)
			{
				string menuKey = "Menu_" + names[menuIndex];
				if (this.Contains(menuKey))
				{
					this.menuElements[menuIndex] = base[menuKey];
				}
			}
            names = Enum.GetNames(typeof(NavigatorStyles));
			for (int navigatorIndex = 0; navigatorIndex < names.Length; navigatorIndex++)
			{
				string navigatorKey = "Navigator_" + names[navigatorIndex];
				if (this.Contains(navigatorKey))
				{
					this.navigatorElements[navigatorIndex] = base[navigatorKey];
				}
			}
            names = Enum.GetNames(typeof(ScrollBarStyles));
			for (int scrollBarIndex = 0; scrollBarIndex < names.Length; scrollBarIndex++)
			{
				string scrollBarKey = "ScrollBar_" + names[scrollBarIndex];
				if (this.Contains(scrollBarKey))
				{
					this.scrollBarElements[scrollBarIndex] = base[scrollBarKey];
				}
			}
            names = Enum.GetNames(typeof(CalendarStyles));
			for (int calendarIndex = 0; calendarIndex < names.Length; calendarIndex++)
			{
				string calendarKey = "Calendar_" + names[calendarIndex];
				if (this.Contains(calendarKey))
				{
					this.calendarElements[calendarIndex] = base[calendarKey];
				}
			}
            names = Enum.GetNames(typeof(TrackBarStyles));
			for (int trackBarIndex = 0; trackBarIndex < names.Length; trackBarIndex++)
			{
				string trackBarKey = "TrackBar_" + names[trackBarIndex];
				if (this.Contains(trackBarKey))
				{
					this.trackBarElements[trackBarIndex] = base[trackBarKey];
				}
			}
		}


		#region Private Implementation

		/// <summary>
		/// Stays white unless the system style finds a non-white window colour, which is the only
		/// assignment in this class.
		/// </summary>
		internal Color PanelColor = Color.White;

		private Image LoadImage( string name)
		{
			// The resource name is prefix plus name plus ".png", for example
			// "OfficeBlueTheme.PushButton.png" for the blue style. The constructor requests every
			// name under whichever prefix the style selected, so each name is needed once per
			// prefix.
			return InputUtil.GetImageFromResource(this.resourcePrefix + name + ".png" );
		}

        /// <summary>
        /// Replaces image only when the named child exists; otherwise the value passed in stays as
        /// it was.
        /// </summary>
        private void ReadImage( System.Xml.XmlNode node, string name, ref Image image)
        {
            // The parameter is reassigned to the child node; the caller's variable is untouched
            // because the reference is passed by value.
            node = node.SelectSingleNode( name);
            if (node != null)
            {
                // The result of d(node) replaces the caller's field or array slot through the ref
                // parameter.
                image = d( node);
            }
        }
		#endregion

		#region Private Fields

		/// <summary>
		/// One slot per VisualStyle name. The static constructor creates the array and GetTheme
		/// fills each slot on first request.
		/// </summary>
		private static Defaults[] themes;

		/// <summary>
		/// readonly fixes only the reference; the same Pen objects are shared by every theme.
		/// </summary>
		internal static readonly Pen HighlightPen;

		internal static readonly Pen ShadowPen;

		internal static readonly Pen DarkShadowPen;

		internal static readonly Color MidGrayColor;

		internal static readonly Color ErrorColor;

		/// <summary>
		/// These private brushes are assigned only in the static constructor and are shared by
		/// every theme instance.
		/// </summary>
		private static Brush blackSeparatorBrush;

		private static Brush blueSeparatorBrush;

		private static Brush silverSeparatorBrush;

		private static Brush systemSeparatorBrush;

		private static Brush blackTextBoxBrush;

		private static Brush blueTextBoxBrush;

		private static Brush silverTextBoxBrush;

		private static Brush whiteBrush;

		private static Brush disabledTextBoxBrush;

		private static Brush dayHotBrush;

		private static Brush trailDayHotBrush;

		private static Brush dimmedBrush;

		/// <summary>
		/// Padding is a struct, so readers receive a copy. The field is assigned once in the static
		/// constructor.
		/// </summary>
		internal static readonly Padding InputPadding;

        internal Color DefaultBackColor = Color.Transparent;

		/// <summary>
		/// Set once in the constructor's first switch and read by LoadImage for every resource
		/// name.
		/// </summary>
		private string resourcePrefix;

		/// <summary>
		/// Indexed by the CoreStyles value. It is filled during construction, and ReadXml may
		/// replace its slots.
		/// </summary>
		private C1.Framework.ScrollBarElement[] coreElements;

		private C1.Framework.ScrollBarElement[] comboBoxElements;

		private C1.Framework.ScrollBarElement[] groupElements;

		private C1.Framework.ScrollBarElement[] menuElements;

		private C1.Framework.ScrollBarElement[] navigatorElements;

		private C1.Framework.ScrollBarElement[] scrollBarElements;

		private C1.Framework.ScrollBarElement[] calendarElements;

		private C1.Framework.ScrollBarElement[] trackBarElements;

		/// <summary>
		/// Twelve images in CheckBoxState order minus one. GetCheckBoxImage, WriteXml and ReadXml
		/// all index it the same way.
		/// </summary>
		private Image[] checkBoxImages;

		/// <summary>
		/// Eight images in RadioButtonState order minus one, indexed the same way by
		/// GetRadioButtonImage and the XML methods.
		/// </summary>
		private Image[] radioButtonImages;

		/// <summary>
		/// The normal, disabled and pressed button fields were also given to ButtonInner when the
		/// theme was built.
		/// </summary>
		private Image buttonNormalImage;

		private Image buttonDisabledImage;

		private Image buttonHotImage;

		private Image buttonPressedImage;

		private Image groupCollapsedImage;

		private Image groupExpandedImage;

		private Image imageCellPressedImage;

		private Image noImageCellPressedImage;

		private Image imageCellDisabledImage;

		private Image noImageCellDisabledImage;

		private Image splitButtonLightHotImage;

		private Image splitDropDownLightHotImage;

		private Image sliderHorizontalTickImage;

		private Image sliderVerticalTickImage;

		private Image spinUpImage;

		private Image spinUpDisabledImage;

		private Image spinUpHotImage;

		private Image spinUpLightHotImage;

		private Image spinUpPressedImage;

		private Image spinDownImage;

		private Image spinDownDisabledImage;

		private Image spinDownHotImage;

		private Image spinDownLightHotImage;

		private Image spinDownPressedImage;

		private Image dropDownImage;

		private Image dropDownDisabledImage;

		private Image dropDownHotImage;

		private Image dropDownLightHotImage;

		private Image dropDownPressedImage;

		private Image comboBoxTextAreaImage;

		private Image comboBoxTextAreaDisabledImage;

		private Image comboBoxTextAreaHotImage;

		private Image scrollBarLeftImage;

		private Image scrollBarLeftBrightImage;

		private Image scrollBarLeftDisabledImage;

		private Image scrollBarLeftHotImage;

		private Image scrollBarLeftPressedImage;

		private Image scrollBarRightImage;

		private Image scrollBarRightBrightImage;

		private Image scrollBarRightDisabledImage;

		private Image scrollBarRightHotImage;

		private Image scrollBarRightPressedImage;

		private Image lineUpImage;

		private Image lineUpBrightImage;

		private Image lineUpDisabledImage;

		private Image lineUpHotImage;

		private Image lineUpPressedImage;

		private Image lineDownImage;

		private Image lineDownBrightImage;

		private Image lineDownDisabledImage;

		private Image lineDownHotImage;

		private Image lineDownPressedImage;

		private Image pageHorizontalImage;

		private Image pageVerticalImage;

		private Image thumbHorizontalElementImage;

		private Image thumbVerticalElementImage;

		private Image thumbHorizontalImage;

		private Image thumbHorizontalHotImage;

		private Image thumbHorizontalPressedImage;

		private Image thumbVerticalImage;

		private Image thumbVerticalHotImage;

		private Image thumbVerticalPressedImage;

		/// <summary>
		/// True only for the three office styles, as set in the constructor's first switch.
		/// </summary>
		private bool isOfficeTheme;
  
		#endregion
	}
	#endregion
}
