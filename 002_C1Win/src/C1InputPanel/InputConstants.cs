/*
 * Shared compile-time numbers and localized message texts for the input panel. The int, decimal
 * and long values are const, so they are copied into each place that uses them when that code is
 * compiled. The strings are static readonly, so each is computed once, when the type is first
 * initialized.
 */
namespace C1.Win.C1InputPanel
{
  internal static class InputConstants 
  {
    #region ** constants

    #region ** delivered code
    internal const int ValuePadding = 8;
    internal const int LargePadding = 16;
    internal const int MinPopupWidth = 40;
    internal const int DefaultWidth = 100;

    internal const int ButtonSize = 30;
    internal const int SpecialCommandId = 9998;
    internal const int GridLineWidth = 2;
    internal const int BorderWidth = 2;

    internal const int IconSize = 8;
    internal const int RowHeight = 22;
    internal const int ButtonHeight = 24;
    internal const int ItemHeight = 25;
    internal const int DefaultMaxLength = 100;
    internal const int MinInputWidth = 50;
    internal const int MaxDropDownHeight = 500;
    internal const int DropDownWidth = 150;
    internal const int DefaultSpacing = 100;
    internal const int TextOffset = 29;
    internal const int MinTextHeight = 70;
    internal const int DefaultCapacity = 100;
    internal const int CaretWidth = 17;
    internal const int CaretHeight = 21;
    internal const int DefaultLimit = 100;
    /// <summary>
    /// ZeroOffset, NoOffset, NoValue and ZeroMargin are all 0, but they are separate constants, so
    /// changing one does not change the others.
    /// </summary>
    internal const int ZeroOffset = 0;
    internal const int SmallOffset = 10;
    internal const int NoOffset = 0;

    internal const int MaxIndexValue = 102;
    internal const int MinIndex = 1;
    internal const int SeparatorWidth = 7;

    internal const int MaxWidth = 300;
    internal const int MaxHeight = 80;
    internal const int LargeMaxHeight = 500;
    internal const int MediumWidth = 150;

    internal const int LargeWidth = 250;
    internal const int ButtonDefaultWidth = 100;
    internal const int PopupWidth = 120;
    internal const int SmallSpacing = 10;

    internal const int NoValue = 0;

    internal const int MaxLimit = 500;
    internal const int MediumLimit = 150;
    internal const int MinValue = 1;
    internal const int ShadowOffset = 5;

    internal const int ZeroMargin = 0;
    /// <summary>
    /// Has the same value as RowHeight (22) but is set on its own. Editing one leaves the other as
    /// it is.
    /// </summary>
    internal const int ContentHeight = 22;
    internal const int ContentWidth = 14;
    internal const int DefaultSeparator = 20;
    #endregion
    #endregion

    #region ** static vars
    internal static readonly string DefaultOptionText = C1.Util.Localization.Localizer.a("(default)");
    /// <summary>
    /// A composite format string with one placeholder. If it is passed to string.Format without an
    /// argument, a FormatException is thrown.
    /// </summary>
    internal static readonly string NoMatchingOptionMessage = C1.Util.Localization.Localizer.a("The value '{0}' doesn't match any of the available options");
    internal static readonly string InvalidPositionMessage = C1.Util.Localization.Localizer.a("'{0}' is incorrect position number");
    /// <summary>
    /// Takes three arguments: the value, then the lower and upper bound. For example, formatting
    /// with 120, 1 and 100 fills {0}, {1} and {2} in that order.
    /// </summary>
    internal static readonly string OutOfBoundsMessage = C1.Util.Localization.Localizer.a("'{0}' is outside the allowable bounds: [{1}, {2}]");
    #endregion

    #region ** static various const
    /// <summary>
    /// Decimal constants need the m suffix. Without it, 1 would be an int literal.
    /// </summary>
    internal const decimal MinimumFactor = 1m;
    internal const decimal MaximumFactor = 100m;
    internal const decimal ZeroFactor = 0m;
    /// <summary>
    /// The L suffix makes these literals long, which is the declared type.
    /// </summary>
    internal const long SmallLimit = 1000000L;
    internal const long MediumLimit2 = 3200000L;
    internal const long LargeLimit = 1500000L;
    #endregion
  }
}
