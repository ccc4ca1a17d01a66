/*
 * Shows the setup screen for a single image or document item. The grid holds only a description
 * cell from ImageMetadataBrowserDSH and offers nothing to pick, so the cell delegate methods do
 * nothing. The image-or-document test on the metadata item sets the screen title and, when not
 * editing, the Done label; editing always shows Apply. Done is enabled every time the view
 * appears. The item returned is SelectedMetadataItem when it is set, otherwise the item the screen
 * was opened with.
 */
namespace Infragistics
{
    using Infragistics.ReportPlus.DashboardModel;
    using Infragistics.ReportPlus.DataLayer.Api;
    using Infragistics.ReportPlus.DataLayer.Engine.Util;

    public class RPVisualizerMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        protected MetadataItem _selectedMetadataItem;
        public MetadataItem SelectedMetadataItem
        {
            get { return _selectedMetadataItem; }
            set
            {
                _selectedMetadataItem = value;
            }
        }

        public override string PreviewTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData); }
        }

        public override PathIcon PreviewTitleIcon
        {
            get { return EMContentIcons.Icons().GetDataTableIcon(); }
        }

        #region init

        public RPVisualizerMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
            : base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
        }

        #endregion

        #region CPGridViewCellSetupDelegate Members

        public void CellClicked(CPGridViewCellBase cell)
        {
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        public void CellDataSet(CPGridViewCellBase cell)
        {
        }
        #endregion

        #region Protected methods/properties

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // The column definition gets null where the object-list browser passes a cell factory.
            return new ImageMetadataBrowserDSH(new CPGridViewColumnDefinition(ContextId, this, null), MetadataItem, ResourceSource, _changeDataSourceClicked);
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            return new RPGridViewRadioButtonCell(ContextId, identifier);
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            _navigationHeader.SubTextLabel.SetText("");

            // For example, a new item whose IsImage property is true gets Load Image, and one
            // without the property gets Load Document. Any item being edited gets Apply.
            if (_isEditing)
            {
                _doneButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Apply));
            }
            else
            {
                if (IsImage())
                {
                    _doneButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadImage));
                }
                else
                {
                    _doneButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadDocument));
                }
            }

            EnableDone();
        }

        private bool IsImage()
        {
            // All three conditions must hold for an image. An item with no data source item, or
            // without the IsImage key, is treated as a document instead of throwing.
            return MetadataItem.DataSourceItem != null &&
                   MetadataItem.DataSourceItem.Properties.ContainsKey(EngineConstants.IsImagePropertyName) &&
                   MetadataItem.DataSourceItem.Properties.GetBoolValue(EngineConstants.IsImagePropertyName);
        }

        /// <summary>
        /// Uses the same image test that the description cell uses to pick its label, so the title
        /// and the cell always agree.
        /// </summary>
        public override string ScreenTitle
        {
            get
            {
                if (!IsImage())
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupDocument);
                }

                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupImage);
            }
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Falls back to the item the screen was opened with, so Done works without a selection
            // being made here.
            var metadataItemToUse = SelectedMetadataItem ?? MetadataItem;
            return metadataItemToUse.DataSourceItem;
        }

        protected override TabularDataSpec GetDataSpec()
        {
            return null;
        }
        #endregion
    }
}
