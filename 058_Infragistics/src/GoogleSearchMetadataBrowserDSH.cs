using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{

    /// <summary>
    /// Metadata browser data source helper
    /// </summary>
    public class GoogleSearchMetadataBrowserDSH : MetadataBrowserBaseDSH
    {

        /// <summary>
        /// Initializes the <see cref="GoogleSearchMetadataBrowserDSH"/>
        /// </summary>
        /// <param name="columnDefinition"></param>
        /// <param name="metadataItem"></param>
        /// <param name="resourceSource"></param>
        /// <param name="notificationDelegate"></param>
        /// <param name="changeDataSourceClicked"></param>
        /// <param name="searchChanged"></param>
        public GoogleSearchMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem,
            BaseDataSource resourceSource, CPObjectDelegate notificationDelegate,
            ExecutionBlock changeDataSourceClicked, ObjectBlock searchChanged) : 
            base(columnDefinition, metadataItem, resourceSource, notificationDelegate, changeDataSourceClicked, searchChanged)
        {
            
        }

        /// <summary>
        /// Gets the metadata cell that describes the current data source
        /// </summary>
        /// <returns></returns>
        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            // Passes literal text, not a localization key, and uses the data source's Description
            // as the connection label.
            return new MetadataBrowserCellBase(ContextId, "descriptionCell", "GS", null, _metadataItem.DataSource.Description, RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource), _metadataItem.DataSource.Provider, _resourceSource.Provider, null, _metadataItem, _resourceSource, null);
        }
    }

}
