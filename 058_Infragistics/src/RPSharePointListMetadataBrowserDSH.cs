/*
 * Grid data source helper for the SharePoint list browser that supplies the browser's top cell and
 * section header. GetMetadataBrowserCell reads a saved PageSize parameter, or null when absent,
 * and builds the SharePoint list cell with the item's display name, a data source subtitle and
 * both provider keys. GetSectionHeaderCell reuses the base header cell and only replaces its text
 * with the localized SharePoint view label.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using System;

namespace Infragistics
{
    public class RPSharePointListMetadataBrowserDSH : MetadataBrowserBaseDSH
    {
        public RPSharePointListMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition,
                                                  MetadataItem metadataItem,
                                                  BaseDataSource resourceSource,
                                                  CPObjectDelegate notificationDelegate,
                                                  ExecutionBlock changeDataSourceClicked,
                                                  ObjectBlock searchChanged) : base(columnDefinition, metadataItem, resourceSource, notificationDelegate, changeDataSourceClicked, searchChanged)
        {
        }

        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            Double? pageSize = null;
            if (_metadataItem.DataSourceItem.Parameters.ContainsKey(RPSharePointListMetadataBrowserViewController.PageSizeParameter))
            {
                // The stored integer is widened to a nullable double because the cell's numeric
                // field uses that type.
                pageSize = _metadataItem.DataSourceItem.Parameters.GetIntValue(RPSharePointListMetadataBrowserViewController.PageSizeParameter);
            }

            return new RPSharePointListMetadataBrowserCell(this.ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupSharePointList), _metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, _resourceSource), _metadataItem.DataSource.Provider, _resourceSource.Provider, pageSize, _metadataItem, _changeDataSourceClicked);
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, Int32 section)
        {
            // The cast requires the base class to return an RPMetadataViewSectionHeaderCell; any
            // other cell type throws InvalidCastException.
            var cell = (RPMetadataViewSectionHeaderCell)base.GetSectionHeaderCell(gridView, section);
            cell.SetSectionText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SharePointView));
            return cell;
        }
    }
}
