/*
 * Lets the user pick one sheet or named range of a spreadsheet resource and returns it as the data
 * source item to use. When the view appears, or on refresh, it asks the metadata client for the
 * sheets. It then sends one more request per sheet for that sheet's children and keeps only those
 * grouped as named ranges. Once every sheet has an entry, it builds the list with each sheet
 * followed by its ranges and restores the stored selection. The first-row-titles flag arrives from
 * the description cell through ActionOccurred and is written into the chosen item's parameters
 * when that item is requested.
 */
using System;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using static Infragistics.ReportPlus.DataLayer.ReportPlusErrorCode;
using static Infragistics.ReportPlus.DataLayer.ReportPlusError;


using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Allows to configure an item from a ExcelMetadataProvider. The provider creates a source for every named range or sheet
    /// </summary>
    public class RPExcelMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate, CPObjectDelegate
    {
        #region Vars

        /// <summary>
        /// Keyed by sheet id, each value is that sheet's list of named ranges. A new dictionary is
        /// made on every load, which lets range callbacks from an earlier load see that they are
        /// stale.
        /// </summary>
        CPDictionary _namedRanges;
        CPList _sheets;
        string _previewPopupId;

        DataSourceItemMetadata _selectedDataSourceItemMetadata;

        /// <summary>
        /// Defaults to true; the constructor overwrites it from stored parameters, and
        /// ActionOccurred updates it when the check box changes.
        /// </summary>
        bool _firtRowHasTitles = true;
        /// <summary>
        /// The description cell reports toggles with this key as the sender, and the same key
        /// stores the flag in the item's parameters.
        /// </summary>
        public static string FirstRowHasTitlesParameter = "TITLES_IN_FIRST_ROW";
        public static string SheetProperty = "Sheet";
        public static string NamedRangeProperty = "NamedRange"; // Empty value means that the sheet should be used

        #endregion

        #region Initialization

        public RPExcelMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem,
                                       bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
            : base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            if (MetadataItem.DataSourceItem.Parameters.ContainsKey(FirstRowHasTitlesParameter))
                _firtRowHasTitles = (bool)MetadataItem.DataSourceItem.Parameters.GetBoolValue(FirstRowHasTitlesParameter);
        }

        public DataSourceItemMetadata SelectedDataSourceItemMetadata
        {
            get { return _selectedDataSourceItemMetadata; }
            set { _selectedDataSourceItemMetadata = value; }
        }

        protected override bool IsSpreadSheet()
        {
            return true;
        }

        public override string PreviewTitle
        {
            get
            {
                if (_selectedDataSourceItemMetadata != null)
                {
                    // "Sheets" and "NamedRanges" are the group ids also checked in GetNamedRanges
                    // and CellDataSet; any other group falls through to the generic preview title.
                    if (_selectedDataSourceItemMetadata.GroupId.Equals("Sheets"))
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExcelSheetPreview);
                    else if (_selectedDataSourceItemMetadata.GroupId.Equals("NamedRanges"))
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ExcelNamedRangePreview);
                }

                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData);
            }
        }

        public override PathIcon PreviewTitleIcon
        {

            get
            {
                if (_selectedDataSourceItemMetadata != null)
                {
                    if (_selectedDataSourceItemMetadata.GroupId.Equals("Sheets"))
                        return EMContentIcons.Icons().GetDataTableIcon();
                    else if (_selectedDataSourceItemMetadata.GroupId.Equals("NamedRanges"))
                        return EMContentIcons.Icons().GetDataRangeIcon();
                }

                return EMContentIcons.Icons().GetDataTableIcon();
            }
        }

        #endregion

        #region HandleData

        public override string ScreenTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupSpreadsheet);
            }
        }

        protected override bool HasRefreshButton()
        {
            return true;
        }

        protected override void RefreshData()
        {
            GetExcelData(true);
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
            GetExcelData(false);
        }

        private void GetExcelData(bool forceRefresh)
        {
            // The dictionary is replaced before the request starts, so pending range callbacks
            // from a previous load compare unequal to it and drop their results.
            _namedRanges = new CPDictionary();

            // The query copies the current item but clears its properties and parameters, so the
            // stored sheet or range doesn't narrow the lookup.
            var query = new DataSourceItemMetadata(MetadataItem);
            query.DataSourceItem.Properties = new NativeTypedDictionary();
            query.DataSourceItem.Parameters = new NativeTypedDictionary();

            ShowInitLoadingProgress();

            // Both callbacks check IsRequestCancelled before touching any state.
            _currentDataRequest = MetadataClient.GetChildren(ResourceSource, query, forceRefresh,
                new ObjectBlock(items =>
                {
                    if (!IsRequestCancelled())
                    {
                        CPList list = (CPList)items;
                        _sheets = new CPList();

                        for (int i = 0; i < list.Count; i++)
                        {
                            DataSourceItemMetadata metadataItem = new DataSourceItemMetadata((MetadataItem) list[i]);
                            _sheets.Add(metadataItem);
                            // Each sheet's range request runs on its own; whichever range callback
                            // finishes last is the one that calls LoadData.
                            GetNamedRanges(metadataItem);
                        }

                        // With no sheets there are no range callbacks, so the empty list is built
                        // here instead.
                        if (list.Count == 0)
                            LoadData();
                    }
                }), new ObjectBlock(err =>
                {
                    if (!IsRequestCancelled())
                    {
                        ProgressHelper.HideProgress(View, false);
                        ReportPlusError error = (ReportPlusError)err;

                        string message = error.ErrorMessage;

                        // check if there is a shared cloud file error
                        if (error.ErrorCode == ReportPlusErrorCode.ErrorOpeningCloudFile && error.ContainsAdditionalInfo(ReportPlusError.ADDITIONAL_INFO_CLOUD_FILE_NAME))
                        {
                            string fileName = (string)error.AdditionalInfo[ReportPlusError.ADDITIONAL_INFO_CLOUD_FILE_NAME];
                            // The "%@" placeholder in the localized text is replaced with the file
                            // name from the error.
                            message = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SharedFileAccessFailed), "%@", fileName);
                        }

                        CPPopupManager.AlertRich(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), 
                            message,
                            null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    }
                }));
        }

        private void GetNamedRanges(DataSourceItemMetadata sheet)
        {
            // Captures the dictionary of the load that started this request, so its results are
            // dropped if a newer load has replaced it.
            CPDictionary namedRangesForLoad = _namedRanges;
            MetadataClient.GetChildren(ResourceSource, sheet,
                new ObjectBlock(sheetItems =>
                {
                    if (IsRequestCancelled() || namedRangesForLoad != _namedRanges)
                        return;

                    CPList items = (CPList)sheetItems;
                    CPList selected = new CPList();

                    for (int i = 0; i < items.Count; i++)
                    {
                        DataSourceItemMetadata metadataItem = new DataSourceItemMetadata((MetadataItem) items[i]);
                        if (metadataItem.GroupId == "NamedRanges") {
                            selected.Add(metadataItem);
                        }
                    }

                    _namedRanges[sheet.Id] = selected;

                    // The counts match only once every sheet has an entry, whether from success or
                    // failure. With 3 sheets, for example, LoadData runs when the third callback
                    // stores its list.
                    if (_sheets.Count == _namedRanges.Count)
                        LoadData();
                }), new ObjectBlock(err =>
                {
                    if (IsRequestCancelled() || namedRangesForLoad != _namedRanges)
                        return;

                    // A failed sheet still gets an empty list, so the count can reach the sheet
                    // count and the list is still built.
                    _namedRanges[sheet.Id] = new CPList();

                    if (_sheets.Count == _namedRanges.Count)
                        LoadData();
                }));
        }

        private void LoadData()
        {
            ProgressHelper.HideProgress(View, false);

            string sheetName = null;
            string namedRange = null;

            // A stored named range takes precedence; the sheet name is read only when no range is
            // stored.
            if (MetadataItem.DataSourceItem.Properties.ContainsKey(NamedRangeProperty))
                namedRange = (string)MetadataItem.DataSourceItem.Properties.GetObjectValue(NamedRangeProperty);
            else if (MetadataItem.DataSourceItem.Properties.ContainsKey(SheetProperty))
                sheetName = (string)MetadataItem.DataSourceItem.Properties.GetObjectValue(SheetProperty);

            bool selectionMade = namedRange != null || sheetName != null;

            // Add each sheet followed by its named ranges
            CPList items = new CPList();

            for (int i = 0; i < _sheets.Count; i++)
            {
                DataSourceItemMetadata sheet = (DataSourceItemMetadata)_sheets[i];
                CPList namedRanges = (CPList)_namedRanges[sheet.Id];

                // Select the sheets If the sheet is selected or if there is no selection (no parameters defined in the data source item)
                if ((sheetName != null && sheetName == sheet.DisplayName) | !selectionMade)
                {
                    selectionMade = true;

                    // Select the sheet
                    _selectedDataSourceItemMetadata = sheet;

                    // If this is called from the Resources area, do not set the custom DataSpec since it has to support any number of first row spec
                    if (MetadataItem is DataSourceItemMetadata)
                        _selectedDataSourceItemMetadata.DataSpec = ((DataSourceItemMetadata)MetadataItem).DataSpec;
                }

                items.Add(sheet);

                // Add the named ranges of the sheet
                for (int j = 0; j < namedRanges.Count; j++)
                {
                    // When a range name is stored, sheetName stays null and selectionMade starts
                    // true, so the matching range is the only thing selected.
                    DataSourceItemMetadata rangeItem = (DataSourceItemMetadata)namedRanges[j];

                    // Select the selected named range
                    if (namedRange != null && namedRange == rangeItem.DisplayName)
                    {
                        _selectedDataSourceItemMetadata = rangeItem;

                        // If this is called from the Resources area, do not set the custom DataSpec since it has to support any number of first row spec
                        if (MetadataItem is DataSourceItemMetadata)
                            _selectedDataSourceItemMetadata.DataSpec = ((DataSourceItemMetadata)MetadataItem).DataSpec;
                    }

                    items.Add(rangeItem);
                }
            }

            // DataItems keeps the full list, while the data helper gets the copy that
            // ApplyItemsFilter returns.
            DataItems = items;
            _dsh.Data = ApplyItemsFilter(DataItems);

            _grid.UpdateData(true);

            EnableDone();
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            // The item cell calls this block with the cell and its data. The item is selected
            // provisionally and a modal preview of it opens.
            return new RPMetadataItemCell(ContextId, identifier, new DoubleObjectBlock((c, o) =>
            {
                DataSourceItemMetadata data = (DataSourceItemMetadata)o;
                // Kept so that a preview closed with false puts the earlier selection back.
                DataSourceItemMetadata prevSelection = _selectedDataSourceItemMetadata;
                _selectedDataSourceItemMetadata = data;

                RPPreviewDataViewController dataView = new RPPreviewDataViewController(dataClientFactory, ContextId, data,
                   ResourceSource, PreviewTitle, PreviewTitleIcon, new ObjectBlock(o1 =>
                   {

                       CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId, false);

                       // True keeps the previewed item selected; any other value restores the
                       // previous one.
                       if ((bool)o1)
                           _selectedDataSourceItemMetadata = data;
                       else
                           _selectedDataSourceItemMetadata = prevSelection;

                       // Redraws the grid so the selection highlight matches the outcome.
                       _grid.UpdateData(true);
                   }), null);

                // The popup id is stored so the preview's callback can close this dialog.
                _previewPopupId = CPPopupManager.ShowModalDialog(View, dataView, false);
            }));
        }

        /// <summary>
        /// Selects the sheet or named range of the clicked cell
        /// </summary>
        /// <param name="cell">cell</param>
        public void CellClicked(CPGridViewCellBase cell)
        {
            // Only the selection changes here; the grid redraw and preview are left to other
            // paths.
            SelectedDataSourceItemMetadata = (DataSourceItemMetadata)cell.Data;

            // Show preview is not shown on excel sheet selection - THIS IS BY DESIGN
        }

        #endregion

        #region Cell Delegate implementation

        /// <summary>
        /// Allows to resolve the overflow items for the specified cell; none are provided
        /// </summary>
        /// <param name="cell"/><example>The cell to resolve the overflow items for</example>
        /// <returns></returns>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // Returning null gives the cell no overflow menu items.
            return null;
        }

        /// <summary>
        /// Allows to custom configure the cell
        /// </summary>
        /// <param name="c"/><example>The cell instance to modify</example>
        public void CellDataSet(CPGridViewCellBase c)
        {
            DataSourceItemMetadata data = (DataSourceItemMetadata)c.Data;
            // Sheets and named ranges are told apart only by GroupId; anything that is not a sheet
            // is shown as a range.
            bool isSheet = data.GroupId == "Sheets";

            RPMetadataItemCell cell = (RPMetadataItemCell)c;
            cell.TextLabel.SetText(data.DisplayName);

            if (data != null)
                UIUtility.SetAccessibilityName(cell, "sheet_", data.DisplayName);

            // The highlight comes from reference equality with the current selection, so it is
            // reset on every redraw.
            cell.SetSelected(data == SelectedDataSourceItemMetadata, false);

            bool isTransposed = false;
            // Only a TabularDataSpec can be cast here; a transposed spec switches the icon.
            if (data != null && data.DataSpec != null)
                isTransposed = ((TabularDataSpec)data.DataSpec).IsTransposed;

            // A transposed spec shows the transposed icon; otherwise sheets get the table icon and
            // ranges get the range icon.
            if (isTransposed)
                cell.SetIcon(isSheet ? EMIcons.Icons().GetDataTransposedIcon() : EMIcons.Icons().GetDataTransposedIcon());
            else
                cell.SetIcon(isSheet ? EMContentIcons.Icons().GetDataTableIcon() :
                                                EMContentIcons.Icons().GetDataRangeIcon());

            // Ranges show their description and are indented under the sheet listed before them,
            // while sheets show no subtitle.
            cell.SubTextLabel.SetText(isSheet ? "" : data.Description);
            cell.Indent = !isSheet;
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {

            // With nothing selected, the item the screen was opened with is returned.
            BaseDataSourceItem item = (SelectedDataSourceItemMetadata == null ?
                                       MetadataItem : SelectedDataSourceItemMetadata).DataSourceItem;

            // The flag is written only when the key already exists or the flag is false. For
            // example, with the default true and no stored key, the parameters stay untouched, and
            // unchecking the box stores false.
            if (item.Parameters.ContainsKey(FirstRowHasTitlesParameter) || !_firtRowHasTitles)
            {
                item.Parameters.SetBoolValue(FirstRowHasTitlesParameter, (bool)_firtRowHasTitles);
            }

            return item;
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // The column definition builds every grid cell through CreateCell. This controller is
            // passed as the notification delegate, so the description cell's toggles come back to
            // ActionOccurred.
            return new ExcelMetadataBrowserDSH(
                                new CPGridViewColumnDefinition(ContextId, this, (String identifier) =>
                                {
                                    return CreateCell(identifier);
                                }), MetadataItem, ResourceSource, this, _changeDataSourceClicked,
                                MetadataFilteredBlock
                                );
        }

        public void ActionOccurred(object sender, object data)
        {
            // Only notifications with the titles key as the sender are handled; the data is the
            // new checked state.
            if (sender is string && (string)sender == FirstRowHasTitlesParameter)
            {
                _firtRowHasTitles = (bool)data;
            }
        }

        protected override TabularDataSpec GetDataSpec()
        {
            // With nothing selected, the spec comes from a new metadata wrapper around the
            // original item.
            return (TabularDataSpec) ((SelectedDataSourceItemMetadata == null ? 
                                       new DataSourceItemMetadata(MetadataItem) : 
                                       SelectedDataSourceItemMetadata).DataSpec);
        }

        #endregion

    }
}
