using Infragistics;
using Reveal.Sdk.Text;


namespace Reveal.Sdk
{
    /// <summary>
    /// Defines the delegate for the <see cref="RevealView.DataSourceSelected"/>  event.
    /// </summary>
    /// <param name="selection">
    ///     This argument contains the data source selection the user made through the RVDataSourceSelectionUI.
    /// </param>
    public delegate void DataSourceSelectedCallback(RVDataSourceSelection selection);
}
