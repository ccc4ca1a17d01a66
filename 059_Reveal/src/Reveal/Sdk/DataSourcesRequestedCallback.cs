using Reveal.Sdk.Data;

namespace Reveal.Sdk
{
    /// <summary>
    /// Defines the delegate for the <see cref="RevealView.DataSourcesRequested"/> event.
    /// </summary>
    /// <param name="dataSources">The default data sources and data source items for the new <see cref="RevealView.DataSourcesRequested"/> event.</param>
    public delegate void DataSourcesRequestedCallback(RevealDataSources dataSources);
}
