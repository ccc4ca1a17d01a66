namespace Reveal.Sdk
{
    /// <summary>
    /// Represents the service which handles localization strings (made for reports and for the browser as well as the settings panel) '
    /// and formatting for reports.
    /// </summary>
    public interface IRVLocalizationService
    {
        /// <summary>
        /// Gets the localized string which will be displayed according to the current element type.
        /// </summary>
        /// <param name="originalValue">The original string for the element.</param>
        /// <param name="elementType">The element type in which localized text is provided. 
        /// <remarks>Examples for element types are: Settings Panel, Dashboard Browser, Security Messages or Data Source Messages.</remarks>
        /// </param>
        /// <returns>The localized string for the element.</returns>
        string GetLocalizedString(string originalValue, RVLocalizationElementType elementType);

        /// <summary>
        /// Gets the settings for formatting that should be applied to the field.
        /// </summary>
        /// <param name="fieldName">The field name.</param>
        /// <param name="dataType">The current field data type.</param>
        /// <param name="currentSettings">The current formatting settings for the field.</param>
        /// <param name="isAggregated">True if the field is an aggregated field</param>
        /// <remarks>The current data type and formatting settings are used to determine whether to return the current settings or modified settings to the caller.</remarks>
        RVFormattingSpec GetFormattingSettingsForField(string fieldName, RVDashboardDataType dataType, RVFormattingSpec currentSettings, bool isAggregated);
    }
}
