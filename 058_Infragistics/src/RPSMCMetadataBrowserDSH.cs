/*
 * Supplies the cells for the Salesforce Marketing Cloud object list. The section header is titled
 * Objects and marked not required. The description cell is built from the item's display name and
 * the resource source's provider and subtitle. The search block from the constructor is handed to
 * the base class.
 */
namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;

    public class RPSMCMetadataBrowserDSH : MetadataBrowserBaseDSH
    {
        public RPSMCMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked) : base(columnDefinition, metadataItem, resourceSource, null, changeDataSourceClicked, searchChanged)
        {
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            // The cast requires the base class to return an RPMetadataViewSectionHeaderCell; any
            // other cell type throws here.
            var cell = (RPMetadataViewSectionHeaderCell)base.GetSectionHeaderCell(gridView, section);
            cell.SetSectionText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Objects));
            cell.SetIsRequired(false);

            return cell;
        }

        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            return new MetadataBrowserCellBase(ContextId, "descriptionCell", null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForVis),
                _metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource),
                _resourceSource.Provider, _resourceSource.Provider, null,
                _metadataItem, _resourceSource, null);
        }
    }
}
