/*
 * Drives the QuickBooks entity browser. When the view appears, it requests the data source's child
 * entities and wraps each one as DataSourceItemMetadata. It then splits them into an all list and
 * a common subset, filtered by a fixed name list. Both lists go into a groups dictionary handed to
 * the tabbed helper, and ChangeSelectedGroup swaps which list the grid shows. Tapping a cell opens
 * a preview dialog, and the choice is kept only if the preview reports success. The
 * SelectedDataSourceItemMetadata setter turns the Done button on or off to match whether anything
 * is selected.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.NativeUI.PluginSDK;

namespace Infragistics
{
    public class RPQuickBooksMetadataBrowserViewController: RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        /// <summary>
        /// Backing field for the selection. CreateCell writes to it directly to set a tentative
        /// choice without toggling Done.
        /// </summary>
        private DataSourceItemMetadata _selectedDataSourceItemMetadata;
        /// <summary>
        /// Holds the group currently shown, so that a repeated request for the same group is
        /// ignored.
        /// </summary>
        private string _selectedGroup;
        /// <summary>
        /// Both lists stay null until the children request succeeds, so switching group before then
        /// hands the helper null data.
        /// </summary>
        private CPList _allItems;
        private CPList _commonItems;


        public RPQuickBooksMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource resourceSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
            : base(dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
            // Entities are requested again each time the view appears, not once at construction.
            LoadEntities();
        }

        public override string ScreenTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.QuickBooksScreenTitle); }
        }

        public override string PreviewTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData); }
        }

        public override PathIcon PreviewTitleIcon
        {
            get { return EMContentIcons.Icons().GetDataTableIcon(); }
        }

        protected override TabularDataSpec GetDataSpec()
        {
            // With no selection, it wraps the browser's own MetadataItem so that a spec can still
            // be returned. The cast assumes that spec is tabular.
            return (TabularDataSpec) ((DataSourceItemMetadata) (SelectedDataSourceItemMetadata ?? new DataSourceItemMetadata(MetadataItem))).DataSpec;
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // The grid builds its cells through CreateCell. The group callback casts the group key
            // to a string and routes tab changes into ChangeSelectedGroup.
            return new QuickBooksMetadataBrowserDSH(new CPGridViewColumnDefinition(ContextId, this, (idetifier) => CreateCell(idetifier)),
                MetadataItem, ResourceSource, (object g) => ChangeSelectedGroup((string) g), MetadataFilteredBlock, _changeDataSourceClicked);

        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Falls back to the browser's starting MetadataItem when nothing has been selected.
            return (SelectedDataSourceItemMetadata == null? MetadataItem: SelectedDataSourceItemMetadata).DataSourceItem;
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.QuickBooks);
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            // Assigning only when the item differs keeps a repeated click on the same item from
            // running the setter again.
            DataSourceItemMetadata metadata = (DataSourceItemMetadata) cell.Data;
            if (SelectedDataSourceItemMetadata != metadata)
            {
                SelectedDataSourceItemMetadata = metadata;
            }
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            DataSourceItemMetadata metadata = (DataSourceItemMetadata) c.Data;
            RPGridViewRadioButtonCell cell = (RPGridViewRadioButtonCell) c;
            cell.TextLabel.SetText(metadata.DisplayName);
            cell.SetIcon(EMIcons.Icons().GetQuickBookEntityIcon(metadata.Id));
            // The radio state is recomputed from the current selection each time data is bound, so
            // a reused cell does not keep an old check mark.
            cell.SetSelected(metadata == SelectedDataSourceItemMetadata, false);
            // For example, an item displayed as Invoice gets the accessibility name
            // cell_metadataBrowser_Invoice.
            UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_" + metadata.DisplayName);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        private void LoadEntities()
        {
            ShowInitLoadingProgress();
            // The request handle is stored in _currentDataRequest. Both callbacks return early
            // when IsRequestCancelled reports true, leaving the progress indicator, lists and
            // groups untouched.
            _currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem,
                new ObjectBlock((r) =>
                {
                    if (IsRequestCancelled())
                    {
                        return;
                    }

                    ProgressHelper.HideProgress(View, false);
                    CPList items = (CPList) r;
                    CPList allItems = new CPList();
                    // Each child MetadataItem is wrapped so that cells and GetDataSpec can treat
                    // it as DataSourceItemMetadata.
                    for (int i = 0; i < items.Count; i++)
                    {
                        DataSourceItemMetadata metadata = new DataSourceItemMetadata((MetadataItem) items[i]);
                        allItems.Add(metadata);
                    }
                     
                    _allItems = allItems;
                    // The common list is filtered from the wrapped items, so it holds the same
                    // objects as the all list. An item selected in one tab therefore compares
                    // equal by reference in the other.
                    _commonItems = FilterCommonItems(allItems);
                    
                    _groups = new CPDictionary();
                    _groups[EMLocalizationKeys.QuickBooksCommonEntities] = _commonItems;
                    _groups[EMLocalizationKeys.QuickBooksAllEntities] = _allItems;
                    ((QuickBooksMetadataBrowserDSH) _dsh).Groups = _groups;
                    // Since _selectedGroup starts null, the first successful load always applies
                    // the common list and refreshes the grid.
                    ChangeSelectedGroup(EMLocalizationKeys.QuickBooksCommonEntities);
                }),
                new ObjectBlock((e) =>
                {
                    if (IsRequestCancelled())
                    {
                        return;
                    }

                    ProgressHelper.HideProgress(View, false);
                    // The cast expects the failure object to be a ReportPlusError, whose message
                    // is shown in the alert.
                    CPPopupManager.Alert(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        ((ReportPlusError)e).ErrorMessage, NativeDataLayerLocalizeUtil.Localize(EMLocalizationKeys.Ok),null, null);
                }));

        }

        public DataSourceItemMetadata SelectedDataSourceItemMetadata
        {
            get { return _selectedDataSourceItemMetadata; }
            set
            {
                _selectedDataSourceItemMetadata = value;

                // Done is enabled exactly when an item is selected, and assigning null disables
                // it.
                if (_selectedDataSourceItemMetadata == null)
                {
                    DisableDone();
                } 
                else
                {
                    EnableDone();
                }
            }
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            return new RPMetadataItemCell(ContextId, identifier, new DoubleObjectBlock((c, o) =>
            {
                // Declared before the dialog is shown so that the completion lambda captures this
                // variable and sees the id assigned once ShowModalDialog returns.
                string _previewPopupId = null;
                DataSourceItemMetadata data = (DataSourceItemMetadata) o;
                DataSourceItemMetadata previousSelection = _selectedDataSourceItemMetadata;
                // The field is set directly so that the preview works on the tapped item without
                // enabling Done. The previous value is kept for rollback.
                _selectedDataSourceItemMetadata = data;
                RPPreviewDataViewController previewViewController = new RPPreviewDataViewController(dataClientFactory, ContextId, data, ResourceSource, PreviewTitle, PreviewTitleIcon, false, new ObjectBlock((success) => {
                    CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId, false);
                    if ((bool) success)
                    {
                        // On success the property setter is used so that Done is enabled, and the
                        // grid refresh redraws the radio buttons.
                        SelectedDataSourceItemMetadata = data;
                        _grid.UpdateData(true);
                    } 
                    else
                    {
                        // On failure the tentative choice is reverted through the field, which
                        // leaves the Done state as it was.
                        _selectedDataSourceItemMetadata = previousSelection;
                    }
                }),null);
                _previewPopupId = CPPopupManager.ShowModalDialog(View, previewViewController, false);
            }));
        }

        private void ChangeSelectedGroup(string group)
        {
            // Asking for the current group again does nothing. The null check lets the very first
            // call through.
            if (_selectedGroup != null && _selectedGroup == group)
            {
                return;
            }

            _selectedGroup = group;
            // Any key other than the all-entities key shows the common list, including an
            // unrecognized key.
            if (group == EMLocalizationKeys.QuickBooksAllEntities)
            {
                _dsh.Data = _allItems;
            }
            else
            {
                _dsh.Data = _commonItems;
            }

            ((QuickBooksMetadataBrowserDSH) _dsh).SelectedGroup = _selectedGroup;
            _grid.UpdateData(true);
        }

        /// <summary>
        /// Matches each item's Id against a fixed list of entity names, keeps the input order and
        /// drops the rest. For example, Ids Invoice, Deposit and Vendor yield Invoice and Vendor.
        /// </summary>
        public static CPList FilterCommonItems(CPList items)
        {
            CPList commonEntityList = new CPList
            {
                "Account",
                "Bill",
                "CompanyInfo",
                "Customer",
                "Employee",
                "Estimate",
                "Invoice",
                "Item",
                "Payment",
                "Preferences",
                "ProfitAndLoss",
                "TaxAgency",
                "Vendor"
            };

            CPList filteredItems = new CPList();
            for (int i = 0; i < items.Count; i++)
            {
                MetadataItem item = (MetadataItem) items[i];
                if (ArrayUtility.ArrayContains(item.Id, commonEntityList) >= 0)
                {
                    filteredItems.Add(item);
                }
                    
            }
            return filteredItems;
        }
    }
}
