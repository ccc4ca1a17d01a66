/*
 * Lets the user pick one data source item from the children of a metadata item, shown as grouped
 * tabs of radio rows. Each time the view appears, LoadEntities fetches the children, wraps each
 * one as DataSourceItemMetadata and files it under its ItemType in _groups. It then hands that
 * dictionary to the ConfigurableMetadataBrowserDSH and shows the first group. Tab changes come
 * back from the helper through ChangeSelectedGroup, which swaps the grid's rows. A tap selects an
 * item and toggles Done through SelectedDataSourceItemMetadata, while each cell's preview action
 * selects for a while and then commits or rolls back when the preview closes.
 */
namespace Infragistics
{
    /// <summary>
    /// Acts as the grid's cell delegate, so the grid calls CellClicked and CellDataSet on it for
    /// the rows it shows.
    /// </summary>
    public class RPConfigurableMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        #region Member Variables
        /// <summary>
        /// The chosen item, read by GetDataSpec and GetSelectedDataSourceItem, which fall back to
        /// MetadataItem when it is null. Normal selection goes through the property so Done stays
        /// in step, but CreateCell writes this field directly for previews.
        /// </summary>
        Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata _selectedDataSourceItemMetadata;

        /// <summary>
        /// Group whose items the grid currently shows; ChangeSelectedGroup compares against it to
        /// skip a switch to the same group.
        /// </summary>
        string _selectedGroup;
        string _screenTitle;
        string _helpUrl;
        #endregion // Member Variables

        #region Constructor
        public RPConfigurableMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId,
            Infragistics.ReportPlus.DashboardModel.BaseDataSource resourceSource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, bool isEditing,
                ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked, string screenTitle, string helpUrl) :
            base(dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            // A null title falls back to the localized SetupData text; ScreenTitle passes the
            // stored value through Localize each time it is read.
            _screenTitle = screenTitle ?? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupData);
            _helpUrl = helpUrl;
        }
        #endregion // Constructor
        #region Overrides

        #region UIViewController

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            // Runs on every appearance, so coming back to this screen fetches the children again
            // and rebuilds the groups.
            LoadEntities();
        }

        #endregion // UIViewController

        public override string ScreenTitle { get { return NativeEMLocalizeUtil.Localize(_screenTitle); } }

        public override string PreviewTitle { get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData); } }

        public override PathIcon PreviewTitleIcon { get { return EMContentIcons.Icons().GetDataTableIcon(); } }

        #endregion

        #region Methods
        protected override Infragistics.ReportPlus.DashboardModel.TabularDataSpec GetDataSpec()
        {
            // With no selection, a new wrapper around MetadataItem supplies the spec.
            Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata data =
                SelectedDataSourceItemMetadata != null ? SelectedDataSourceItemMetadata : new Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata(MetadataItem);

            // The explicit cast throws InvalidCastException if DataSpec is some other non-null
            // type.
            return (Infragistics.ReportPlus.DashboardModel.TabularDataSpec)data.DataSpec;
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // The column definition's cell factory is CreateCell, and the group-changed callback
            // casts the helper's tab key to string and sends it to ChangeSelectedGroup.
            ConfigurableMetadataBrowserDSH dsh = new ConfigurableMetadataBrowserDSH(
                new CPGridViewColumnDefinition(ContextId, this, (identifier) =>
                {
                    return CreateCell(identifier);
                }),
                MetadataItem,
                ResourceSource,
                (g) =>
                {
                    ChangeSelectedGroup((string)g);
                }, MetadataFilteredBlock, _changeDataSourceClicked);

            return dsh;
        }

        protected override Infragistics.ReportPlus.DashboardModel.BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Mirrors GetDataSpec: the selected item's DataSourceItem, or MetadataItem's own when
            // nothing is selected.
            Infragistics.ReportPlus.DataLayer.Api.MetadataItem data =
                SelectedDataSourceItemMetadata != null ? SelectedDataSourceItemMetadata : MetadataItem;

            return data.DataSourceItem;
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(_helpUrl);
        }
        #endregion // Methods

        #region CPGridViewCellSetupDelegate

        public void CellClicked(CPGridViewCellBase cell)
        {
            Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata tappedData = (Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata)cell.Data;
            // Reassigns only when a different item is tapped, so repeated taps don't run the Done
            // toggling in the setter again. This method does not refresh the grid; radio marks
            // come from CellDataSet.
            if (SelectedDataSourceItemMetadata != tappedData)
            {
                SelectedDataSourceItemMetadata = tappedData;
            }
        }
        public void CellDataSet(CPGridViewCellBase c)
        {

            Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata itemData = (Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata)c.Data;
            RPGridViewRadioButtonCell itemCell = (RPGridViewRadioButtonCell)c;
            itemCell.TextLabel.SetText(itemData.DisplayName);
            // The radio mark is on when this row's item == the current selection.
            itemCell.SetSelected(itemData == SelectedDataSourceItemMetadata);
            itemCell.SetAccessibilityName("cell_metadataBrowser_" + itemData.DisplayName);
        }
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // These rows have no overflow menu.
            return null;
        }
        #endregion

        #region Implementaion

        void LoadEntities()
        {
            // Shows the initial spinner; both callbacks hide it, unless the request was cancelled.
            ShowInitLoadingProgress();

            // The request is kept in _currentDataRequest, and both callbacks check
            // IsRequestCancelled first so an abandoned request leaves the view alone.
            _currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem,
                 new ObjectBlock((r) =>
                 {
                     if (IsRequestCancelled())
                         return;

                     ProgressHelper.HideProgress(View);

                     CPList specificTypes = (CPList)r;

                     CPList flattened = new CPList();

                     _groups = new CPDictionary();
                     string lastGroup = "";

                     string firstGroup = null;

                     // Example: children typed Table, View, Table give _groups {Table: [first,
                     // third], View: [second]}, and Table becomes firstGroup because it is met
                     // first.
                     for (int i = 0; i < specificTypes.Count; i++)
                     {
                         Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata t = new Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata((Infragistics.ReportPlus.DataLayer.Api.MetadataItem)specificTypes[i]);
                         flattened.Add(t);
                         // An item whose ItemType is null is filed under lastGroup rather than
                         // under a key of its own.
                         string group = t.ItemType != null ? t.ItemType : lastGroup;

                         CPList items = (CPList)_groups.Get(group);
                         if (items == null)
                         {
                             items = new CPList();
                             _groups[group] = items;
                         }
                         items.Add(t);

                         if (firstGroup == null)
                         {
                             firstGroup = group;
                         }
                     }

                     ((ConfigurableMetadataBrowserDSH)_dsh).Groups = _groups;

                     // An empty result leaves firstGroup null, so no group is selected and the
                     // grid's rows are not replaced.
                     if (firstGroup != null)
                     {
                         ChangeSelectedGroup(firstGroup);
                     }
                 }),
                new ObjectBlock((e) =>
                {
                    if (!IsRequestCancelled())
                    {
                        ProgressHelper.HideProgress(View);

                        // The error is cast to ReportPlusError to read its message.
                        CPPopupManager.Alert(View,
                            NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                            ((Infragistics.ReportPlus.DataLayer.ReportPlusError)e).ErrorMessage,
                            Infragistics.ReportPlus.DataLayer.NativeDataLayerLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                    }
                })
            );
        }

        #endregion


        #region Properties

        public Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata SelectedDataSourceItemMetadata
        {
            get { return _selectedDataSourceItemMetadata; }
            set
            {
                // Done follows the selection: null disables it, anything else enables it.
                _selectedDataSourceItemMetadata = value;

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
        #endregion
        #region Cell Creation
        CPGridViewCellBase CreateCell(string identifier)
        {
            // The block given to the cell receives the cell and its item and opens a modal preview
            // of that item.
            return new RPMetadataItemCell(ContextId, identifier, (c, o) =>
            {
                // The close callback below captures this and reads it later; it is assigned only
                // once ShowModalDialog returns, so the callback closes the right popup when it
                // runs after the dialog opens.
                string _previewPopupId = null;

                Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata data = (Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata)o;

                Infragistics.ReportPlus.DataLayer.Api.DataSourceItemMetadata previousSelection = _selectedDataSourceItemMetadata;
                // Writes the field, not the property, so Done is not toggled while previewing;
                // meanwhile GetDataSpec and GetSelectedDataSourceItem resolve to the previewed
                // item.
                _selectedDataSourceItemMetadata = data;

                RPPreviewDataViewController previewScreen = new RPPreviewDataViewController(dataClientFactory, ContextId, data, ResourceSource, PreviewTitle, PreviewTitleIcon, false,
                        (b) =>
                        {
                            CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId, false);

                            // True commits through the property, which enables Done, and redraws
                            // the grid so the radio mark moves; any other result restores the
                            // previous selection without touching Done or the grid.
                            if ((bool)b)
                            {
                                SelectedDataSourceItemMetadata = data;
                                _grid.UpdateData();
                            }
                            else
                            {
                                _selectedDataSourceItemMetadata = previousSelection;
                            }

                        });

                _previewPopupId = CPPopupManager.ShowModalDialog(this.View, previewScreen);
            });
        }
        #endregion

        void ChangeSelectedGroup(string group)
        {
            // Choosing the current group again does nothing.
            if (_selectedGroup != null && _selectedGroup == group)
                return;

            _selectedGroup = group;
            // Rows come from _groups, and the helper is told the group so its tab matches the
            // rows.
            _dsh.Data = (CPList)_groups[group];
            ((ConfigurableMetadataBrowserDSH)_dsh).SelectedGroup = _selectedGroup;
            _grid.UpdateData();

        }
    }

    /// <summary>
    /// Tab helper for the browser above: Groups holds the item lists keyed by type, and the two
    /// overrides supply the tab labels and the tab order.
    /// </summary>
    public class ConfigurableMetadataBrowserDSH : RPTabbedMetadataBrowserDSH
    {

        public ConfigurableMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem, Infragistics.ReportPlus.DashboardModel.BaseDataSource resourceSource,
         ObjectBlock groupChanged, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked) :
            base(columnDefinition, metadataItem, resourceSource, groupChanged, searchChanged, changeDataSourceClicked)
        {

        }

        /// <summary>
        /// Each key labels itself, except the SQL table item type, which gets the localized
        /// SqlTables text.
        /// </summary>
        protected override CPDictionary GetDisplayGroups()
        {
            CPDictionary displayGroups = new CPDictionary();

            CPList keys = NativeDictionaryUtility.GetKeys(Groups);

            for (int i = 0; i < keys.Count; i++)
            {
                string key = (string)keys[i];

                string displayName = key;
                if (key == Infragistics.ReportPlus.DataLayer.Providers.Sql.SqlBaseMetadataModel.TableItemType)
                {
                    displayName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlTables);
                }

                displayGroups[key] = displayName;
            }

            return displayGroups;
        }

        protected override CPList GetOrderedKeys(CPDictionary groups)
        {
            // Tabs follow the order in which GetKeys returns the keys, with no sorting.
            return NativeDictionaryUtility.GetKeys(groups);
        }
    }
}
