/*
 * Browses an OData source's metadata, split into entity-set and function groups, and lets the user
 * preview or pick one item; function items with parameters go to a parameter screen. On first
 * appearance LoadGroups fetches the source's children, and ProcessChildrenGroups sorts them into
 * _groups by group id, restoring any item already chosen on the data source item. DisplayGroup
 * then passes the groups and the current group's list to the ODataMetadataBrowserDSH and refreshes
 * the grid. Function parameters are fetched once per item and cached in _loadedParameters.
 * CellDataSet reads that cache to choose between a chevron that opens the parameter screen and the
 * plain preview action.
 */
using System;
using CoreGraphics;
using Foundation;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using UIKit;
using RVNative.UI.Core;



namespace Infragistics
{
	public class RPODataMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
	{
        /// <summary>
        /// Group ids used to sort metadata items: entities use the engine's constant, functions a
        /// local one. The two property names mark whether a stored data source item is a function
        /// or an entity.
        /// </summary>
        public static string EntitiesGroupId = EngineConstants.EntitiesGroupId;
        public static string FunctionsGroupId = "GROUP-FUNCTIONS";
        public static string EntityType = "EntityType";
        public static string FunctionQName = "FunctionQName";

        /// <summary>
        /// Id of the tab currently shown; null until the first load or a group change picks one.
        /// </summary>
        private string _selectedGroup;
        /// <summary>
        /// Popup id of the open preview dialog, kept so the preview's completion block can close
        /// it.
        /// </summary>
        private string _previewPopupId;

        protected DataSourceItemMetadata _selectedDataSourceItemMetadata;
        public DataSourceItemMetadata SelectedDataSourceItemMetadata
        {
            get
            {
                return _selectedDataSourceItemMetadata;
            }
            // Setting null disables Done and any item enables it, so Done follows the selection
            // whenever the change goes through this setter.
            set
            {
                _selectedDataSourceItemMetadata = value;
                if(_selectedDataSourceItemMetadata == null)
                {
                    DisableDone();
                }
                else
                {
                    EnableDone();
                }
            }
        }

        public override string PreviewTitle
        {
            get
            {
                // With no selection, or with a group other than the two known ones, the generic
                // preview title is used.
                if(_selectedDataSourceItemMetadata != null)
                {
                    if(_selectedDataSourceItemMetadata.GroupId.Equals(EntitiesGroupId))
                    {
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ODataEntityPreview);
                    }
                    else if(_selectedDataSourceItemMetadata.GroupId.Equals(FunctionsGroupId))
                    {
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ODataEntityPreview);
                    }
                }
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData);
            }
        }

        public override PathIcon PreviewTitleIcon
        {
            get
            {
                return EMContentIcons.Icons().GetDataTableIcon();
            }
        }

        /// <summary>
        /// Function parameter lists keyed by metadata item id; an entry exists only after a
        /// successful fetch, and an empty list means the function takes none.
        /// </summary>
        private CPDictionary _loadedParameters = new CPDictionary();

        public RPODataMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)

            : base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            // An empty _groups is how ViewDidAppear tells that nothing has been loaded yet.
            _groups = new CPDictionary();
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // The group-changed block records the new tab and redisplays it; grid cells come from
            // CreateCell.
            return new ODataMetadataBrowserDSH(new CPGridViewColumnDefinition(ContextId, this, (identifier) =>
            {
                return CreateCell(identifier);
            }), MetadataItem, ResourceSource, new ObjectBlock((g) =>
             {
                 _selectedGroup = (string)g;
                 DisplayGroup(_selectedGroup);
             }),
            MetadataFilteredBlock, _changeDataSourceClicked);
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);
            // Empty groups mean data has not been loaded, so it is fetched; later appearances
            // redraw the cached groups, falling back to the selected item's group or to entities.
            if (_groups.GetKeys().Count == 0)
            {
                LoadGroups();
            }
            else
            {
                if(_selectedGroup == null)
                {
                    _selectedGroup = (SelectedDataSourceItemMetadata == null ? EntitiesGroupId : SelectedDataSourceItemMetadata.GroupId);
                }
                DisplayGroup(_selectedGroup);
            }
        }

        public override string ScreenTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupEntity);
            }
        }

        public void LoadGroups()
        {
            ShowInitLoadingProgress();
            // Results and errors are ignored once the request is cancelled. On error only the
            // progress is hidden and the groups stay empty, so the next appearance fetches again.
            _currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem,
                    new ObjectBlock((r) =>
                    {
                        if (!IsRequestCancelled())
                        {
                            ProcessChildrenGroups((CPList)r);
                        }
                    }),
                     new ObjectBlock((e) =>
                     {
                         if (!IsRequestCancelled())
                         {
                             ProgressHelper.HideProgress(View);
                         }
                     })
                    );
        }

        /// <summary>
        /// Fetches only when no list is cached for the item; if one is, nothing happens and the
        /// callback is not called.
        /// </summary>
        private void LoadFunctionParams(MetadataItem metadataItem, ObjectBlock sucess)
        {
            if (!_loadedParameters.ContainsKey(metadataItem.Id))
            {
                ProgressHelper.ShowProgress(View);
                MetadataClient.GetParameters(metadataItem.DataSource, metadataItem,
                        new ObjectBlock((p) =>
                        {
                            ProgressHelper.HideProgress(View);

                            CPList parameters = (CPList)p;
                            // The list is cached before the callback runs, so the callback and
                            // later CellDataSet calls both see it.
                            _loadedParameters[metadataItem.Id] = parameters;
                            sucess(parameters);
                        }),
                         new ObjectBlock((e) =>
                         {
                             ProgressHelper.HideProgress(View);
                         })
                        );
            }
        }

        public void ProcessChildrenGroups(CPList items)
        {
            // The stored data source item decides what to reselect: a FunctionQName property marks
            // a function, otherwise an EntityType property marks an entity, so at most one of
            // these ids is set.
            string selectedEntityId = null;
            string selectedfunctionId = null;
            DataSourceItemMetadata selectedItem = null;
            if(MetadataItem.DataSourceItem != null)
            {
                if(MetadataItem.DataSourceItem.Properties.ContainsKey(FunctionQName))
                {
                    selectedfunctionId = MetadataItem.DataSourceItem.Id;
                }
                else if(MetadataItem.DataSourceItem.Properties.ContainsKey(EntityType))
                {
                    selectedEntityId = MetadataItem.DataSourceItem.Id;
                }
            }
            for (int i = 0; i < items.Count; i++)
            {
                MetadataItem metadataItem = (MetadataItem)items[i];
                DataSourceItemMetadata dataSourceItemMetadata = new DataSourceItemMetadata(metadataItem);
                string currentGroup = dataSourceItemMetadata.GroupId;
                CPList currentListForGroup = null;
                // A group is created the first time its id appears, so the tabs reflect whatever
                // group ids the metadata contains.
                if (!_groups.ContainsKey(currentGroup))
                {
                    currentListForGroup = new CPList();
                    _groups[currentGroup] = currentListForGroup;
                }
                else
                {
                    currentListForGroup = (CPList)_groups[currentGroup];
                }

                // An item matches only when both its group and its id agree with the stored item;
                // for example, a stored entity id X matches entity X but not a function whose id
                // is X.
                if ((selectedEntityId != null && dataSourceItemMetadata.GroupId == EntitiesGroupId && dataSourceItemMetadata.Id == selectedEntityId) ||
                     (selectedfunctionId != null && dataSourceItemMetadata.GroupId == FunctionsGroupId && dataSourceItemMetadata.Id == selectedfunctionId))
                {
                    selectedItem = dataSourceItemMetadata;
                    // The new metadata object takes over the stored parameters and, when the
                    // metadata item carries one, the stored data spec.
                    dataSourceItemMetadata.DataSourceItem.Parameters = MetadataItem.DataSourceItem.Parameters;
                    if(MetadataItem is DataSourceItemMetadata)
                    {
                        selectedItem.DataSpec = ((DataSourceItemMetadata)MetadataItem).DataSpec;
                    }

                    if(dataSourceItemMetadata.GroupId == FunctionsGroupId)
                    {
                        // A restored function needs its parameters before it can show the chevron,
                        // so the grid is refreshed once they arrive.
                        LoadFunctionParams(dataSourceItemMetadata, new ObjectBlock((p) =>
                        {
                            _grid.UpdateData();
                        }));
                    }
                }

                currentListForGroup.Add(dataSourceItemMetadata);
            }

            // A tab the user already chose is kept; otherwise the restored item's group is shown,
            // or entities if nothing was restored.
            if(_selectedGroup == null)
            {
                _selectedGroup = (selectedItem == null ? EntitiesGroupId : selectedItem.GroupId);
            }
            DisplayGroup(_selectedGroup);

            // The selection is restored after DisplayGroup because DisplayGroup clears it.
            if (selectedItem != null)
            {
                SelectedDataSourceItemMetadata = selectedItem;
                _grid.UpdateData();
            }
        }

        /// <summary>
        /// Passes the tab id and all groups to the DSH and, when the group exists, its items as
        /// grid data; an unknown group leaves the previous data in place. It hides the loading
        /// progress and clears the selection, so switching tabs drops the selection.
        /// </summary>
        public void DisplayGroup(string group)
        {
            ODataMetadataBrowserDSH dsh = (ODataMetadataBrowserDSH)_dsh;
            dsh.SelectedGroup = _selectedGroup;
            dsh.Groups = _groups;
            if (_groups.ContainsKey(group))
            {
                _dsh.Data = (CPList)_groups[group];
            }

            ProgressHelper.HideProgress(View);
            SelectedDataSourceItemMetadata = null;
            _grid.UpdateData();
        }

        private CPGridViewCellBase CreateCell(string identifier)
        {
            // Preview action: the item is stored in the field without going through the setter;
            // the preview's completion then closes the popup and selects the item only if it
            // reports true.
            CPGridViewCellBase cell = new RPMetadataItemCell(ContextId, identifier, (c, o) =>
            {
                DataSourceItemMetadata dataItem = (DataSourceItemMetadata)o;
                _selectedDataSourceItemMetadata = dataItem;
                RPPreviewDataViewController previewVC = new RPPreviewDataViewController(dataClientFactory, ContextId, dataItem, ResourceSource,
                                                                                       PreviewTitle, PreviewTitleIcon,
                                                                                       new ObjectBlock((complete) =>
                                                                                       {
                                                                                           CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId);
                                                                                           if ((bool)complete)
                                                                                           {
                                                                                               SelectedDataSourceItemMetadata = dataItem;
                                                                                           }
                                                                                           else
                                                                                           {
                                                                                               SelectedDataSourceItemMetadata = null;
                                                                                           }
                                                                                           _grid.UpdateData();
                                                                                       }));
                // A function that already has a cache entry is previewed directly; one not yet
                // fetched is previewed only if its list comes back empty, and otherwise goes to
                // the parameter screen.
                if (dataItem.GroupId == FunctionsGroupId)
                {
                    if(_loadedParameters.ContainsKey(dataItem.Id))
                    {
                        _previewPopupId = CPPopupManager.ShowModalDialog(View, previewVC);
                    }
                    else
                    {
                        LoadFunctionParams(dataItem, new ObjectBlock((p) =>
                       {
                           CPList parameters = (CPList)p;
                           if(parameters.Count > 0)
                           {
                               ShowFunctionParameters(dataItem, parameters);
                           }
                           else
                           {
                               _previewPopupId = CPPopupManager.ShowModalDialog(View, previewVC);
                           }
                       }));
                    }

                }
                else
                {
                    _previewPopupId = CPPopupManager.ShowModalDialog(View, previewVC);
                }

            });
            return cell;
        }

        public void CellClicked(CPGridViewCellBase cell)
        {
            // Each tap wraps the cell's data in a new DataSourceItemMetadata before comparing it
            // with the current selection.
            DataSourceItemMetadata item = new DataSourceItemMetadata((MetadataItem)cell.Data);
            if (SelectedDataSourceItemMetadata != item)
            {
                SelectedDataSourceItemMetadata = item;
                // Tapping a function also loads its parameters; if there are any, the wrapped item
                // is stored on the cell and the parameter screen opens.
                if(item.GroupId == FunctionsGroupId)
                {
                    LoadFunctionParams(item, new ObjectBlock((p) =>
                    {
                        CPList parameters = (CPList)p;
                        if(parameters.Count > 0)
                        {
                            cell.Data = item;
                            ShowFunctionParameters(item, parameters);
                        }
                        // Redraws after the load so CellDataSet can show the chevron now that the
                        // list is cached.
                        _grid.UpdateData(false);
                    }));
                }
            }
            else
            {
                SelectedDataSourceItemMetadata = null;
            }
        }

        private void ShowFunctionParameters(MetadataItem metadataItem, CPList parameters)
        {
            // The parameter screen gets this browser's item-selected block and editing flag, so a
            // selection made there goes to the same receiver.
            RPODataFunctionParametersViewController parameterViewController = new RPODataFunctionParametersViewController(dataClientFactory, ContextId, ResourceSource, metadataItem, parameters, _isEditing, _dataSourceItemSelected);
            NavigationController.PushViewController(parameterViewController, true);
            _grid.UpdateData();
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // Metadata cells have no overflow items.
            return null;
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            DataSourceItemMetadata item = (DataSourceItemMetadata)c.Data;
            RPMetadataItemCell cell = (RPMetadataItemCell)c;
            // The chevron appears only for functions whose cached list is non-empty; a function
            // not yet fetched counts as having no parameters until the load finishes.
            bool hasParameters = item.GroupId == FunctionsGroupId && _loadedParameters.ContainsKey(item.Id) && ((CPList)_loadedParameters[item.Id]).Count > 0;
            cell.TextLabel.SetText(item.DisplayName);
            cell.SetSelected(item == SelectedDataSourceItemMetadata);
            bool isTransposed = false;
            // Items without a data spec get the table icon; a tabular spec marked transposed gets
            // the transposed icon.
            if(item != null && item.DataSpec != null)
            {
                isTransposed = ((TabularDataSpec)item.DataSpec).IsTransposed;
            }
            if (isTransposed)
            {
                cell.SetIcon(EMIcons.Icons().GetDataTransposedIcon());
            }
            else
            {
                cell.SetIcon(EMContentIcons.Icons().GetDataTableIcon());

            }
            if(item.DisplayName != null)
            {
                UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_", item.DisplayName);
            }

            

            if (hasParameters)
            {
                // The chevron selects the item, limits grid selection to this cell, and opens the
                // parameter screen with the cached list.
                cell.SetActionAndIcon((currentCell, d) =>
                {
                    SelectedDataSourceItemMetadata = item;
                    _grid.DeselectAll();
                    _grid.SelectCellAtPath(((RPMetadataItemCell)currentCell).Path);
                    ShowFunctionParameters(item, (CPList)_loadedParameters[item.Id]);
                }, UIPathIcons.Icons().GetChevronRightIcon());
            }
            else
            {
                cell.UsePreviewAction();
            }
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // With no selection, falls back to the browser's own metadata item.
            return (SelectedDataSourceItemMetadata == null ? MetadataItem : SelectedDataSourceItemMetadata).DataSourceItem;
        }

        protected override TabularDataSpec GetDataSpec()
        {
            // Same fallback, wrapping the metadata item so its data spec can be read.
            return (TabularDataSpec)(SelectedDataSourceItemMetadata == null ? new DataSourceItemMetadata(MetadataItem) : SelectedDataSourceItemMetadata).DataSpec;
        }

        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.ODataFeed);
        }
    }

    public class ODataMetadataBrowserDSH : RPTabbedMetadataBrowserDSH
    {
        public ODataMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, ObjectBlock groupChanged, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked) : base(columnDefinition, metadataItem, resourceSource, groupChanged, searchChanged, changeDataSourceClicked)
        {
        }

        protected override string GetSetupDescription()
        {
            return EMLocalizationKeys.SetupEntity;
        }

        /// <summary>
        /// Builds tab labels for the group ids present; ids other than the entities and functions
        /// groups are left out of the result.
        /// </summary>
        protected override CPDictionary GetDisplayGroups()
        {
            CPList keys = Groups.GetKeys();
            CPDictionary resultGroups = new CPDictionary();

            for(int i = 0; i < keys.Count; i++)
            {
                string key = (string)keys[i];
                if(key == RPODataMetadataBrowserViewController.EntitiesGroupId)
                {
                    resultGroups[key] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.EntitySets);
                }
                else if (key == RPODataMetadataBrowserViewController.FunctionsGroupId)
                {
                    resultGroups[key] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Functions);
                }
            }
            return resultGroups;
        }
    }
}
