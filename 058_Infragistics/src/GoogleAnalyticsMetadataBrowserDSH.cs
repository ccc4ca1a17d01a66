/*
 * Supplies the Google Analytics header cell for the shared metadata browser base class. The cell
 * shows the metadata item's display name as its title and a data source subtitle, and it carries
 * the provider of both the item's data source and the resource source.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class GoogleAnalyticsMetadataBrowserDSH : MetadataBrowserBaseDSH
    {
	    public GoogleAnalyticsMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition,
            MetadataItem metadataItem, BaseDataSource resourceSource, CPObjectDelegate notificationDelegate,
            ExecutionBlock changeDataSourceClicked, ObjectBlock searchChanged)
        : base(columnDefinition, metadataItem, resourceSource, notificationDelegate, changeDataSourceClicked, searchChanged)
        {
        }

        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
		    // The cell uses the "descriptionCell" identifier and a fixed "GA" tag. The subtitle
		    // comes from the resource source through RPDatasourceHelper, while the title comes
		    // from the metadata item.
		    return new MetadataBrowserCellBase(ContextId, "descriptionCell", "GA", null, _metadataItem.DisplayName,
                RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource), _metadataItem.DataSource.Provider, _resourceSource.Provider, null, _metadataItem, _resourceSource, null);
	    }
    }
}
