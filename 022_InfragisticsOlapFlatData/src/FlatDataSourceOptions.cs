/*
 * Adds three settings to the base data source options: the items to read, the source metadata and
 * the factory for data providers. CubeGenerator fills ItemsSource and Cube here.
 */
namespace Infragistics.Olap.FlatData
{
using System.Collections;

internal class FlatDataSourceOptions : Infragistics.Olap.Core.DataSourceBaseOptions
{
    #region Properties

    #region Public

    public IEnumerable ItemsSource { get; set; }

    public Infragistics.Olap.Core.DataSourceMetadata DataSourceMetadata { get; set; }

    public IFlatDataProviderFactory DataProviderFactory { get; set; }

    #endregion Public
    
    #endregion Properties
}
}
