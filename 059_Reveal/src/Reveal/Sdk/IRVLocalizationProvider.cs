namespace Reveal.Sdk
{
    /// <summary>
    /// Indicates that the implementing class can provide strings with localized text.
    /// </summary>
    public interface IRVLocalizationProvider
    {
        /// <summary>
        /// Gets the service which is responsible for localization strings and formatting settings.
        /// </summary>
        IRVLocalizationService GetLocalizationService();
    }
}
