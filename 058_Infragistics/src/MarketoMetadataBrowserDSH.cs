/*
 * Configures the metadata grid for the Marketo entity browser. Section headers show a localized
 * Objects title without the required marker, and section 0 gets no header. The top description
 * cell shows the select-data prompt with the item's display name and the data source's subtitle
 * and provider.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    public class MarketoMetadataBrowserDSH : MetadataBrowserBaseDSH
    {
        /// <summary>
        /// Passes null as the fourth base argument, and hands searchChanged to the base in last
        /// position, after changeDataSourceClicked.
        /// </summary>
        public MarketoMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked) : base (columnDefinition, metadataItem, resourceSource, null, changeDataSourceClicked, searchChanged) 
        {
        }

        public override CPGridViewCellBase GetSectionHeaderCell (CPGridView gridView, int section)
        {
            RPMetadataViewSectionHeaderCell cell = (RPMetadataViewSectionHeaderCell) base.GetSectionHeaderCell (gridView, section);
            cell.SetSectionText (NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Objects));
            cell.SetIsRequired (false);
            return cell;
        }

        /// <summary>
        /// Section 0 gets no header, so only later sections show the Objects title.
        /// </summary>
        public override bool DisplayHeaderForSection(CPGridView gridView, int section) {
            return section != 0;
        }

        public override MetadataBrowserCellBase GetMetadataBrowserCell() {
            return new MetadataBrowserCellBase(this.ContextId, "descriptionCell", null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForVis),
                this._metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, this._resourceSource), this._resourceSource.Provider,
                this._resourceSource.Provider, null, this._metadataItem, this._resourceSource, null);
        }
    }
}
