/*
 * Adds a preview-data row to the base metadata-browser grid data source. It adds one section to
 * the base count and treats section index 2 as a single row. That row is also the only section
 * with a header. All other sections, rows and cells come from the base, and the description cell
 * gets CSV setup and selection texts. When the grid asks for the section 2 cell, a new button cell
 * is built. Its icon comes from the item's tabular spec, and clicking it runs the preview callback
 * passed to the constructor.
 */
using Core.cp;
using Core.cpn;
using Core.gv;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.UI.CPN;
using Infragistics.ReportPlus.DataLayer.UI.Themes;

namespace Infragistics.ReportPlus.DataLayer.UI
{

    public class CsvMetadataBrowserDSH : MetadataBrowserBaseDSH
    {
        /// <summary>
        /// Callback from the owning controller, run with no arguments on each click of the preview
        /// button.
        /// </summary>
        private ExecutionBlock _previewDataClicked;
        /// <summary>
        /// Rebuilt on every request for the section 2 cell, so it holds only the most recently
        /// built button.
        /// </summary>
        private RPMetadataItemCell _previewDataButton;

        public CsvMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, 
            BaseDataSource resourceSource, ExecutionBlock changeDataSourceClicked, ExecutionBlock previewDataClicked, ObjectBlock searchChanged) 
            : base(columnDefinition, metadataItem, resourceSource, null, changeDataSourceClicked, searchChanged)
        {
            _previewDataClicked = previewDataClicked;
        }
        /// <summary>
        /// Only section 2, the preview row, gets a header; all base sections render without one.
        /// </summary>
        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            return section == 2;
        }
        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            return new MetadataBrowserCellBase(this.ContextId, "descriptionCell",
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupCSV),
                NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectDataForVis),
                _metadataItem.DisplayName,
                RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, _resourceSource), _metadataItem.DataSource.Provider,
                _resourceSource.Provider, null, _metadataItem, _resourceSource, null);
        }
        public override int GetNumberOfSectionsInGrid()
        {
            // Section index 2 can only be reached when the base reports at least two sections,
            // making the total at least three.
            return 1 + base.GetNumberOfSectionsInGrid(); //one for preview data
        }
        public override int GetNumberOfRowsInSection(int section)
        {
            if (section == 2)
            {
                return 1; // preview data
            }
            return base.GetNumberOfRowsInSection(section);
        }
        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
            // The cast expects the base to return an RPMetadataViewSectionHeaderCell; any other
            // type throws InvalidCastException.
            RPMetadataViewSectionHeaderCell cell = (RPMetadataViewSectionHeaderCell)base.GetSectionHeaderCell(gridView, section);
            // Every header drawn here gets the theme background and no required marker, including
            // the preview one.
            cell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
            cell.SetIsRequired(false);
            return cell;
        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
        {
            if (path.SectionIndex == 2)
            {
                _previewDataButton = new RPMetadataItemCell(ContextId, "previewData", null);
                // For any other metadata type no icon is set here, and the button gets only its
                // text label.
                if (_metadataItem is DataSourceItemMetadata)
                {
                    // A DataSpec of another non-null type makes this cast throw; a null spec falls
                    // to the plain table icon.
                    TabularDataSpec spec = (TabularDataSpec)((DataSourceItemMetadata)(_metadataItem)).DataSpec;
                    if (spec != null && spec.IsTransposed)
                    {
                        _previewDataButton.SetIcon(EMIcons.Icons().GetDataTransposedIcon());
                    }
                    else
                    {
                        _previewDataButton.SetIcon(EMContentIcons.Icons().GetDataTableIcon());
                    }
                }
                _previewDataButton.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CsvPreview));
                // The click coordinates are ignored; every click simply runs the stored preview
                // callback.
                _previewDataButton.AddClickHandler((double x, double y) =>
                {
                    _previewDataClicked();
                });
                return _previewDataButton;
            }
            return base.GetCell(gridView, path);
        }
    }
}
