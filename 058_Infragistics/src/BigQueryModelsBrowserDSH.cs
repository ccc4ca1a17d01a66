/*
 * Grid data helper for browsing BigQuery models, built on the metadata browser. It titles the
 * browser cell with the data source's display name, falling back to its dataset id, and sets the
 * section header text to the localized models label.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public class BigQueryModelsBrowserDSH : MetadataBrowserBaseDSH
	{
        private BaseDataSource _ds;

        /// <summary>
        /// The base constructor takes the change-data-source callback before the search callback,
        /// the opposite of this constructor's parameter order.
        /// </summary>
        public BigQueryModelsBrowserDSH (BaseDataSource ds, CPGridViewColumnDefinition columnDefinition, 
			MetadataItem metadataItem, BaseDataSource resourceSource, CPObjectDelegate notificationDelegate, 
			ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked) : 
        base(columnDefinition, metadataItem, resourceSource, notificationDelegate, changeDataSourceClicked, searchChanged)
        {
            _ds = ds;
        }

		public override MetadataBrowserCellBase GetMetadataBrowserCell()
		{
            // A null display name falls back to the datasetId property.
            string dsName = (string)_ds.Properties.GetObjectValue("DisplayName");
            if (dsName == null)
            {
                dsName = (string)_ds.Properties.GetObjectValue("datasetId");
            }

            MetadataBrowserCellBase cell = new MetadataBrowserCellBase(ContextId, "descriptionCell",
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningSelectBigQueryModel),
				NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MachineLearningSelectBigQueryModel),
				dsName, RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _ds), _ds.Provider, _ds.Provider, null, _metadataItem,
                null, null);
			// The refresh cell is hidden, and the provider icon is the Google ML icon.
			cell.HideRefreshCell();
			cell.SetProviderIcon(EMDataSourceIcons.Icons().GetGoogleMLIcon());
			return cell; 
		}

		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
            RPMetadataViewSectionHeaderCell cell = (RPMetadataViewSectionHeaderCell) base.GetSectionHeaderCell(gridView, section);
			cell.SetSectionText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.BigQueryModels));
			return cell;
		}
	}
}
