/*
 * Keeps the items source and metadata it is given and passes both to a new FlatDataProvider on
 * every CreateDataProvider call, so each provider it makes works on the same source objects.
 */
namespace Infragistics.Olap.FlatData
{
using System.Collections;
using Infragistics.Olap.Core;

internal class DefaultFlatDataProviderFactory : IFlatDataProviderFactory
{
    #region Constructors

    public DefaultFlatDataProviderFactory(IEnumerable itemsSource, DataSourceMetadata sourceMetadata)
    {
        this._itemsSource = itemsSource;
        this._sourceMetadata = sourceMetadata;
    }

    #endregion Constructors

    #region Properties
    #region Private
    private IEnumerable _itemsSource;
    private DataSourceMetadata _sourceMetadata;
    #endregion Private
    #endregion Properties

    #region Methods

    #region Public

    public IOlapDiscoverDataProvider CreateDataProvider()
    {
        // A fresh provider on each call; the factory caches none.
        return new FlatDataProvider(this._itemsSource, this._sourceMetadata);
    }

    #endregion Public
    #endregion Methods
}
}
