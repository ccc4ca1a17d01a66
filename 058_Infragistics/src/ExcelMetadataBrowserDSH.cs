/*
 * Supplies the spreadsheet setup grid with its section headers and its description cell. The first
 * section shows no header, and every other section shows the localized sheets text on the base
 * class's header cell. The description cell gets the first-row-has-titles flag from the item's
 * parameters, or true when the key is absent, so its check box opens in the state already stored
 * on the item.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Excel metadata data source helper. Responsible of managing the excel files exposed internally as sources
    /// </summary>
    public class ExcelMetadataBrowserDSH : MetadataBrowserBaseDSH
    {
        #region Initialization

        public ExcelMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem,
                                                  BaseDataSource resourceSource, CPObjectDelegate notificationDelegate,
           ExecutionBlock changeDataSourceClicked, ObjectBlock searchChanged) :
                                       base(columnDefinition, metadataItem, resourceSource, notificationDelegate,
        changeDataSourceClicked, searchChanged)
        {
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            // The cast expects the base class to return an RPMetadataViewSectionHeaderCell; only
            // its text is replaced here.
            RPMetadataViewSectionHeaderCell headerCell = (RPMetadataViewSectionHeaderCell)base.GetSectionHeaderCell(gridView, section);
            headerCell.SetSectionText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExcelSheets));

            return headerCell;
        }

        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            // Section 0 returns false and has no header; every later section returns true.
            return section != 0; // Just hide the first section
        }
        #endregion

        #region Description cell

        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            // True is the default when the item has no stored flag, the same default the view
            // controller uses.
            bool firtRowHasTitles = true;
            if (_metadataItem.DataSourceItem.Parameters.ContainsKey(RPExcelMetadataBrowserViewController.FirstRowHasTitlesParameter))
                firtRowHasTitles = _metadataItem.DataSourceItem.Parameters.GetBoolValue(RPExcelMetadataBrowserViewController.FirstRowHasTitlesParameter);

            return new ExcelMetadataBrowserCell(ContextId, "descriptionCell",
                                                                  NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupSpreadsheet),
                                                                  _metadataItem.DataSourceItem.ResourceItem.Title,
                                                                  RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource),
                                                                  _metadataItem.DataSource.Provider, _resourceSource.Provider, firtRowHasTitles,
                                                                  _metadataItem, _resourceSource, _changeDataSourceClicked);
        }
        #endregion
    }
}
