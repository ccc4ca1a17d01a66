namespace Reveal.Sdk
{
    /// <summary>
    /// Defaults the field editor applies to new field formatting.
    /// </summary>
    public class RVFieldEditorDefaultSettings
    {
        /// <summary>
        /// Default decimal places setting for the field editor.
        /// </summary>
        public int DefaultDecimalPlaces { get; set; }
        /// <summary>
        /// Show the thousands separator.
        /// </summary>
        public bool ThousandsSeparator { get; set; }
        /// <summary>
        /// Default currency symbol for the field editor.
        /// </summary>
        public string DefaultCurrencySymbol { get; set; }
        /// <summary>
        /// Use the large numbers format for data.
        /// </summary>
        public bool DefaultLargeNumbersFormat { get; set; }
        /// <summary>
        /// Default date format setting for the field editor.
        /// </summary>
        public string DefaultDateFormat { get; set; }
        /// <summary>
        /// Default date and time format setting for the field editor.
        /// </summary>
        public string DefaultDateTimeFormat { get; set; }
        /// <summary>
        /// Default time format for the field editor.
        /// </summary>
        public string DefaultTimeFormat { get; set; }
    }
}
