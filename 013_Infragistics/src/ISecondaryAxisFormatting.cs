namespace Infragistics
{
    /// <summary>
    /// Defines properties that the AxisDataInfo class must implement.
    /// </summary>
    public interface ISecondaryAxisFormatting
    {
        /// <summary>
        /// Gets or sets set to a value indicating whether to use secondary formatting for the SecondaryAxis.
        /// </summary>
        bool UseSecondaryFormatForSecondaryAxis { get; set; }

        /// <summary>
        /// Returns or sets the number format type.
        /// </summary>
        FormatSettingsNumberType SecondaryAxisValueFormatType { get; set; }

        /// <summary>
        /// Returns or sets the number of fraction digits.
        /// </summary>
        int SecondaryAxisValueFormatFractionDigits { get; set; }

        /// <summary>
        /// Returns or sets the value indicating if and how negative numbers should be presented.
        /// </summary>
        FormatSettingsNegativeNumberMode SecondaryAxisValueFormatNegativeMode { get; set; }

        /// <summary>
        /// Returns or sets an instance of the CPMKFormattingType enumeration.
        /// </summary>
        CPMKFormattingType SecondaryAxisValueFormatMKFormatting { get; set; }

        /// <summary>
        /// Returns or sets the currency symbol
        /// </summary>
        string SecondaryAxisValueFormatCurrencySymbol { get; set; }

        /// <summary>
        /// Returns or sets the value indicating if to show grouping separator.
        /// </summary>
        bool SecondaryAxisValueFormatShowGroupingSeparator { get; set; }

        /// <summary>
        /// Gets or sets the locale identifier.
        /// </summary>
        string SecondaryAxisValueFormatLocale { get; set; }
    }
}
