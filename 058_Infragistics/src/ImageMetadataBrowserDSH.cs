/*
 * Supplies the grid cells for a screen that shows a single image or document item rather than a
 * list of choices. GetMetadataBrowserCell builds the one description cell and picks the image or
 * the document setup label from the item's properties. GetSectionHeaderCell returns a plain header
 * painted in the theme's background colour. Both read the metadata item, resource source and
 * change-data-source block that the base class keeps from the constructor.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class ImageMetadataBrowserDSH : MetadataBrowserBaseDSH
    {
        public ImageMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, ExecutionBlock changeDataSourceClicked) 
            : base(columnDefinition, metadataItem, resourceSource, null, changeDataSourceClicked, null)
        {            
        }

        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            // The file type is read only when a data source item exists, and is then passed twice
            // to the cell; otherwise it stays null.
            var fileType = _metadataItem.DataSourceItem != null
                ? (string)_metadataItem.DataSourceItem.Properties.GetObjectValue(EngineConstants.FileTypePropertyName)
                : null;

            // The image label is used only when the IsImage property is present and true. A
            // missing key, a false value or no data source item at all falls through to the
            // document label below.
            if (_metadataItem.DataSourceItem != null && _metadataItem.DataSourceItem.Properties.ContainsKey(EngineConstants.IsImagePropertyName)
                                                  && _metadataItem.DataSourceItem.Properties.GetBoolValue(EngineConstants.IsImagePropertyName))
            {
                return new MetadataBrowserCellBase(ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupImage), null,
                                                   _metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource),
                                                   _metadataItem.DataSource.Provider, _metadataItem.DataSource.Provider,
                                                   fileType, fileType, _metadataItem, _resourceSource, _changeDataSourceClicked);
            }

            return new MetadataBrowserCellBase(ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupDocument), null,
                                              _metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource),
                                              _metadataItem.DataSource.Provider, _metadataItem.DataSource.Provider,
                                              fileType, fileType, _metadataItem, _resourceSource, _changeDataSourceClicked);

        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            // Reuses a queued header cell when the grid has one, and creates a new cell only when
            // none is available.
            var cell = gridView.DequeueReusableCellWithIdentifier("sectionHeader") ??
                       new CPGridViewCellBase(ContextId, "sectionHeader");

            cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            return cell;
        }
    }
}
