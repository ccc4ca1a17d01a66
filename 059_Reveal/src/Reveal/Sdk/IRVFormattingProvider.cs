namespace Reveal.Sdk
{
    /// <summary>
    /// Provides the formatting service used to pass custom formatting settings 
    /// </summary>
    public interface IRVFormattingProvider
    {
        /// <summary>
        /// Gets the formatting service of the provider
        /// </summary>
        RVBaseFormattingService GetFormattingService();
    }
}
