/*
 * Lets a user browse one SQL database's tables, views, stored procedures and functions, choose one
 * as a data source item, preview it, and enter procedure or function parameters when it has any.
 * When the view first appears, the controller loads the provider metadata and then the database's
 * children. It sorts the children into per-group lists in _groups, keyed by the group id
 * constants, and reselects the object the incoming data source item already names. It then shows
 * one group through SqlMetadataBrowserDSH, which turns the group ids into localized tabs in a
 * fixed order. Parameter lists are fetched once per item id and cached in _loadedParameters. That
 * cache decides whether a cell shows a chevron leading to RPSqlStoredProcParametersViewController
 * or a preview that opens RPPreviewDataViewController in a modal popup.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
    /// <summary>
    /// Acts as its own grid cell delegate: it passes itself into the CPGridViewColumnDefinition, so
    /// CellClicked, CellDataSet and CellResolveOverflowItems are called back for every metadata
    /// cell.
    /// </summary>
    public class RPSqlMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        #region Members

        /// <summary>
        /// Group ids are compared with the GroupId of each loaded item. They are also the keys of
        /// _groups and _itemIcons and of the tabs in SqlMetadataBrowserDSH. They are public so the
        /// DSH and the parameters controller can match against the same values.
        /// </summary>
        public static readonly string TablesGroupId = "GROUP-TABLES";
        public static readonly string ViewsGroupId = "GROUP-VIEWS";
        public static readonly string ProcsGroupId = "GROUP-PROCS";
        public static readonly string FunctionsGroupId = "GROUP-FUNCS";

        /// <summary>
        /// Keys looked up in the incoming data source item's Properties to find which table,
        /// procedure or function was chosen before, so it can be reselected.
        /// </summary>
        private static readonly string TableProperty = "Table";
        private static readonly string ProcedureProperty = "Procedure";
        private static readonly string FunctionProperty = "Function";

        /// <summary>
        /// Maps a group id to its cell icon; procedures and functions share the script icon.
        /// </summary>
        private CPDictionary _itemIcons;
        /// <summary>
        /// Cache from item Id to the CPList of parameters fetched for it. An entry exists only
        /// after a successful fetch, and empty lists are cached too.
        /// </summary>
        private CPDictionary _loadedParameters = new CPDictionary();

        /// <summary>
        /// Id of the tab currently shown. It stays null until ProcessDatabaseChildren picks an
        /// initial group or the DSH reports a tab change.
        /// </summary>
        private string _selectedGroup;

        /// <summary>
        /// Popup id returned by ShowModalDialog, kept so the preview's close callback can close
        /// that same popup.
        /// </summary>
        private string _previewPopupId;

        /// <summary>
        /// Backing field only; assign through SelectedDataSourceItemMetadata so the Done button
        /// state follows the selection.
        /// </summary>
        private DataSourceItemMetadata _selectedDataSourceItemMetadata;

        #endregion

        public RPSqlMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId,
                                                  BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing,
                                                  ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked) :
            base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            _itemIcons = new CPDictionary();
            _itemIcons[TablesGroupId] = EMContentIcons.Icons().GetDataTableIcon();
            _itemIcons[ViewsGroupId] = EMContentIcons.Icons().GetDataQueryIcon();
            _itemIcons[ProcsGroupId] = EMContentIcons.Icons().GetDataScriptIcon();
            _itemIcons[FunctionsGroupId] = EMContentIcons.Icons().GetDataScriptIcon();

            // Starts empty; ViewDidAppear treats an empty dictionary as "not loaded yet".
            _groups = new CPDictionary();
        }

        /// <summary>
        /// Every assignment also updates Done: null disables it and any item enables it, so
        /// restoring a selection during loading enables Done as well.
        /// </summary>
        public DataSourceItemMetadata SelectedDataSourceItemMetadata
        {
            get { return _selectedDataSourceItemMetadata; }
            set
            {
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

        /// <summary>
        /// Chooses a localized preview title from the selected item's group. It falls back to the
        /// generic PreviewData text when nothing is selected or the group is none of the four.
        /// Callers read it at the moment they build a preview controller.
        /// </summary>
        public override string PreviewTitle
        {
            get
            {
                if (_selectedDataSourceItemMetadata != null)
                {
                    if (_selectedDataSourceItemMetadata.GroupId.Equals(TablesGroupId))
                    {
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlTablePreview);
                    }
                    else if (_selectedDataSourceItemMetadata.GroupId.Equals(ViewsGroupId))
                    {
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlViewPreview);
                    }
                    else if (_selectedDataSourceItemMetadata.GroupId.Equals(ProcsGroupId))
                    {
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlProcedurePreview);
                    }
                    else if (_selectedDataSourceItemMetadata.GroupId.Equals(FunctionsGroupId))
                    {
                        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlFunctionPreview);
                    }
                }
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData);
            }
        }

        /// <summary>
        /// Views get the query icon and procedures or functions the script icon. Tables, unknown
        /// groups and no selection all get the table icon.
        /// </summary>
        public override PathIcon PreviewTitleIcon
        {
            get
            {
                if (_selectedDataSourceItemMetadata != null)
                {
                    if (_selectedDataSourceItemMetadata.GroupId.Equals(ViewsGroupId))
                    {
                        return EMContentIcons.Icons().GetDataQueryIcon();
                    }
                    else if (_selectedDataSourceItemMetadata.GroupId.Equals(ProcsGroupId) ||
                             _selectedDataSourceItemMetadata.GroupId.Equals(FunctionsGroupId))
                    {
                        return EMContentIcons.Icons().GetDataScriptIcon();
                    }
                }
                return EMContentIcons.Icons().GetDataTableIcon();
            }
        }

        #region Methods

        /// <summary>
        /// The column definition's cell factory routes to CreateCell. The group-changed callback
        /// stores the chosen tab id and redraws it, and search changes go to the inherited
        /// MetadataFilteredBlock.
        /// </summary>
        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            return new SqlMetadataBrowserDSH(
                new CPGridViewColumnDefinition(ContextId, this, (string identifier) => { return CreateCell(identifier); }),
                MetadataItem,
                ResourceSource,
                arg => { _selectedGroup = (string)arg; DisplayGroup(_selectedGroup); },
                MetadataFilteredBlock,
                _changeDataSourceClicked);
        }

        public override void ViewDidAppear(bool animated)
        {
            base.ViewDidAppear(animated);

            // Loads only while no group has been filled, so coming back from a pushed screen keeps
            // the current lists. If the database returned no children, _groups stays empty and
            // every appearance loads again.
            if (_groups.Keys.Count == 0)
            {
                this.LoadProviderMetadataAndGroups();
            }
        }

        public override string ScreenTitle
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupDatabase);
            }
        }

        /// <summary>
        /// Two chained requests: provider metadata first, and only on its success the group load.
        /// The initial loading progress is hidden before LoadGroups shows its own. A failure only
        /// hides progress, unless the request was cancelled, and nothing is retried.
        /// </summary>
        private void LoadProviderMetadataAndGroups()
        {
            this.ShowInitLoadingProgress();

            // The request is kept in _currentDataRequest; LoadGroups overwrites it with the
            // children request once this one succeeds.
            _currentDataRequest = this.MetadataClient.GetProviderMetadata(
                arg =>
                {
                    ((SqlMetadataBrowserDSH)_dsh).SetProviderMetadata((ProviderMetadata)arg);
                    ProgressHelper.HideProgress(View);

                    this.LoadGroups();
                },
                delegate (object err)
                {
                    if (this.IsRequestCancelled() == false)
                    {
                        ProgressHelper.HideProgress(View);
                    }
                });
        }

        private void LoadGroups()
        {
            ProgressHelper.ShowProgress(View);

            // Asks for the children of the database item itself. The result list goes through the
            // inherited ApplyItemsFilter before it is grouped.
            _currentDataRequest = this.MetadataClient.GetChildren(
                MetadataItem.DataSource,
                MetadataItem,
                delegate (object r)
                {
                    if (this.IsRequestCancelled() == true)
                    {
                        // A cancelled request returns here without hiding progress or touching
                        // _groups.
                        return;
                    }
                    ProgressHelper.HideProgress(View);
                    ProcessDatabaseChildren(ApplyItemsFilter((CPList)r));
                },
                delegate (object e)
                {
                    if (this.IsRequestCancelled() == false)
                    {
                        ProgressHelper.HideProgress(View);
                    }
                });
        }

        /// <summary>
        /// First reads which object the incoming data source item names, checking Table, then
        /// Procedure, then Function, and keeping only the first key found. Then it wraps each
        /// child, appends it to its group list and selects the one that matches that name. Finally
        /// it picks and shows the initial tab.
        /// </summary>
        private void ProcessDatabaseChildren(CPList items)
        {
            string table = null;
            string storedProc = null;
            string queryId = null;

            if (MetadataItem.DataSourceItem != null)
            {
                if (MetadataItem.DataSourceItem.Properties.ContainsKey(TableProperty))
                {
                    table = (string)MetadataItem.DataSourceItem.Properties.GetObjectValue(TableProperty);
                }
                else if (MetadataItem.DataSourceItem.Properties.ContainsKey(ProcedureProperty))
                {
                    storedProc = (string)MetadataItem.DataSourceItem.Properties.GetObjectValue(ProcedureProperty);
                }
                else if (MetadataItem.DataSourceItem.Properties.ContainsKey(FunctionProperty))
                {
                    queryId = (string)MetadataItem.DataSourceItem.Properties.GetObjectValue(FunctionProperty);
                }
            }

            // Items keep the server's order within each group. A group list is created the first
            // time its id is seen.
            for (int i = 0; i < items.Count; i++)
            {
                DataSourceItemMetadata metadataItem = new DataSourceItemMetadata((MetadataItem)items[i]);
                string groupId = metadataItem.GroupId;

                CPList groupItems = null;
                if (!_groups.ContainsKey(groupId))
                {
                    groupItems = new CPList();
                    _groups[groupId] = groupItems;
                }
                else
                {
                    groupItems = (CPList)_groups[groupId];
                }

                // && binds tighter than ||, so three alternatives are tested. The Table name can
                // match an item in either the tables or the views group; for example, Table =
                // "Orders" matches a view whose Id is "Orders". The Procedure name matches only
                // procedures and the Function name only functions. If several items match, the
                // last one in the list stays selected.
                if (table != null &&
                    (metadataItem.GroupId == TablesGroupId || metadataItem.GroupId == ViewsGroupId) &&
                    metadataItem.Id == table ||
                    storedProc != null && metadataItem.GroupId == ProcsGroupId && metadataItem.Id == storedProc ||
                    queryId != null && metadataItem.GroupId == FunctionsGroupId && metadataItem.Id == queryId)
                {
                    // Copies the earlier parameter values onto the fresh item so they survive
                    // reselection. The assignment goes through the property, so Done is enabled.
                    metadataItem.DataSourceItem.Parameters = MetadataItem.DataSourceItem.Parameters;
                    this.SelectedDataSourceItemMetadata = metadataItem;
                    //Keep the original DataSpec
                    if (MetadataItem is DataSourceItemMetadata)
                    {
                        // The earlier DataSpec, which carries settings such as transposition, is
                        // kept only when the incoming item is a DataSourceItemMetadata.
                        _selectedDataSourceItemMetadata.DataSpec = ((DataSourceItemMetadata)MetadataItem).DataSpec;
                    }

                    if (metadataItem.GroupId == ProcsGroupId || metadataItem.GroupId == FunctionsGroupId)
                    {
                        // Fetches the parameter list, or does nothing if it is cached, then
                        // refreshes the grid so CellDataSet can show the chevron for a restored
                        // procedure.
                        this.LoadStoredProcParams(metadataItem, arg =>
                        {
                            _grid.UpdateData(true);
                        });
                    }
                }

                // Every item, matched or not, is added to its group.
                groupItems.Add(metadataItem);
            }

                // An initial tab is chosen only when none exists yet. Without a selection it is
                // the first group present in the order tables, views, procedures, functions; with
                // a selection it is that item's group. With no groups at all it stays null and
                // nothing is displayed.
                if (_selectedGroup == null)
                {
                    if (SelectedDataSourceItemMetadata == null)
                    {
                        if (_groups.ContainsKey(TablesGroupId))
                        {
                            _selectedGroup = TablesGroupId;
                        }
                        else if (_groups.ContainsKey(ViewsGroupId))
                        {
                            _selectedGroup = ViewsGroupId;
                        }
                        else if (_groups.ContainsKey(ProcsGroupId))
                        {
                            _selectedGroup = ProcsGroupId;
                        }
                        else if (_groups.ContainsKey(FunctionsGroupId))
                        {
                            _selectedGroup = FunctionsGroupId;
                        }
                    }
                    else
                    {
                        _selectedGroup = SelectedDataSourceItemMetadata.GroupId;
                    }
                }

            if (_selectedGroup != null)
            {
                DisplayGroup(_selectedGroup);
            }
        }

        public void DisplayGroup(string group)
        {
            // Pushes the whole _groups dictionary and the current tab id into the DSH on every
            // call, so the tabs reflect any newly created groups.
            SqlMetadataBrowserDSH dsh = (SqlMetadataBrowserDSH)_dsh;
            dsh.AlwaysDisplaySectionHeaders = true;
            dsh.Groups = _groups;
            dsh.SelectedGroup = _selectedGroup;

            // Server-side aggregation is marked supported only for tables and views, and never in
            // Blend mode; for example, a view tab in Blend mode gets false.
            bool serverSideAggregation = this.Mode != DataSourceSelectorMode.Blend
                    && (_selectedGroup == TablesGroupId || _selectedGroup == ViewsGroupId);
            dsh.SetServerSideAggregationSupportedByGroup(serverSideAggregation);

            // Data is taken from the group argument while SelectedGroup uses _selectedGroup; both
            // callers pass the same id. If the id has no list, Data keeps its previous list.
            if (_groups.ContainsKey(group))
            {
                _dsh.Data = (CPList)_groups[group];
            }

            _grid.UpdateData(true);
        }

        #endregion

        #region CPGridViewCell

        /// <summary>
        /// Builds one metadata cell. The delegate it receives gets the cell's item, selects it and
        /// builds the preview controller after selecting, so PreviewTitle and PreviewTitleIcon
        /// match that item's group.
        /// </summary>
        private CPGridViewCellBase CreateCell(string identifier)
        {
            return new RPMetadataItemCell(ContextId, identifier,
                                          delegate (object c, object o)
                                          {
                                              DataSourceItemMetadata dataSourceItem = (DataSourceItemMetadata)o;
                                              SelectedDataSourceItemMetadata = dataSourceItem;
                                              RPPreviewDataViewController vc = new RPPreviewDataViewController(dataClientFactory, ContextId, dataSourceItem, ResourceSource, PreviewTitle, PreviewTitleIcon,
                                                                                                               delegate (object b)
                                                                                                               {
                                                                                                                   // Closing the preview with true keeps the item
                                                                                                                   // selected. Closing with false clears the selection
                                                                                                                   // and so disables Done, and either way the grid is
                                                                                                                   // redrawn.
                                                                                                                   CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId);
                                                                                                                   if ((bool)b)
                                                                                                                   {
                                                                                                                       SelectedDataSourceItemMetadata = dataSourceItem;
                                                                                                                   }
                                                                                                                   else
                                                                                                                   {
                                                                                                                       SelectedDataSourceItemMetadata = null;
                                                                                                                   }
                                                                                                                   _grid.UpdateData(true);
                                                                                                               }, null);

                                              // For procedures and functions the parameter list
                                              // decides the screen. A cached list goes straight to
                                              // the preview. Otherwise the list is fetched first:
                                              // a non-empty list pushes the parameter editor
                                              // instead, and an empty one opens the preview.
                                              if (dataSourceItem.GroupId == ProcsGroupId || dataSourceItem.GroupId == FunctionsGroupId)
                                              {
                                                  if (_loadedParameters.ContainsKey(dataSourceItem.Id))
                                                  {
                                                      _previewPopupId = CPPopupManager.ShowModalDialog(View, vc);
                                                  }
                                                  else
                                                  {
                                                      LoadStoredProcParams(dataSourceItem, arg =>
                                                      {
                                                          CPList parameters = (CPList)arg;
                                                          if (parameters.Count > 0)
                                                          {
                                                              // Gives the item the expiration of the browsed
                                                              // database item before the parameter editor uses it.
                                                              dataSourceItem.Expiration = MetadataItem.Expiration;
                                                              ShowStoredProcParameters(dataSourceItem, parameters);
                                                          }
                                                          else
                                                          {
                                                              _previewPopupId = CPPopupManager.ShowModalDialog(this.View, vc);
                                                          }
                                                      });
                                                  }
                                              }
                                              else
                                              {
                                                  _previewPopupId = CPPopupManager.ShowModalDialog(View, vc);
                                              }
                                          });
        }

        /// <summary>
        /// Does nothing when the already selected item is clicked again. For procedures and
        /// functions, LoadStoredProcParams runs its callback only on a fresh fetch, so the
        /// parameter editor is pushed automatically only on the first click that loads a non-empty
        /// list. Later clicks just select the item.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
            DataSourceItemMetadata dataSourceItem = (DataSourceItemMetadata)cell.Data;

            if (this.SelectedDataSourceItemMetadata != dataSourceItem)
            {
                this.SelectedDataSourceItemMetadata = dataSourceItem;
                if (dataSourceItem.GroupId == ProcsGroupId || dataSourceItem.GroupId == FunctionsGroupId)
                {
                    this.LoadStoredProcParams(dataSourceItem, arg =>
                    {
                        CPList parameters = (CPList)arg;
                        if (parameters.Count > 0)
                        {
                            cell.Data = dataSourceItem;
                            dataSourceItem.Expiration = MetadataItem.Expiration;
                            ShowStoredProcParameters(dataSourceItem, parameters);
                        }
                        _grid.UpdateData(true);
                    });
                }
            }
        }

        /// <summary>
        /// Fetches parameters only when the item's Id is not cached. When it is cached, nothing
        /// runs, not even the callback, so callers must check _loadedParameters themselves, as
        /// CreateCell does. On error, progress is hidden, the callback is skipped and nothing is
        /// cached, so the next call fetches again.
        /// </summary>
        private void LoadStoredProcParams(MetadataItem metadataItem, ObjectBlock sucess)
        {
            // We load stored proc or function data and we save it for future use
            if (!_loadedParameters.ContainsKey(metadataItem.Id))
            {
                ProgressHelper.ShowProgress(View);

                this.MetadataClient.GetParameters(
                        metadataItem.DataSource,
                        metadataItem,
                        arg =>
                        {
                            ProgressHelper.HideProgress(this.View);
                            CPList parameters = (CPList)arg;
                            // Caches before calling back, so a grid refresh inside the callback
                            // lets CellDataSet see the list.
                            _loadedParameters[metadataItem.Id] = parameters;
                            sucess(parameters);
                        },
                        delegate (object e)
                        {
                            ProgressHelper.HideProgress(this.View);
                        });
            }
        }

        private void ShowStoredProcParameters(MetadataItem metadataItem, CPList parameters)
        {
            // Passes the original selection callback and editing flag on, so the parameter editor
            // can complete the selection itself.
            RPSqlStoredProcParametersViewController vc = new RPSqlStoredProcParametersViewController(dataClientFactory, ContextId, ResourceSource, metadataItem, parameters, _isEditing, _dataSourceItemSelected);
            this.NavigationController.PushViewController(vc, true);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            // No cell offers overflow items.
            return null;
        }

        public void CellDataSet(CPGridViewCellBase c)
        {
            DataSourceItemMetadata metadataItem = (DataSourceItemMetadata)c.Data;
            // A chevron is shown only for a procedure or function whose parameters are cached and
            // non-empty. An item that was never loaded, or has zero parameters, uses the preview
            // action instead.
            bool hasParameters = (metadataItem.GroupId == ProcsGroupId || metadataItem.GroupId == FunctionsGroupId) &&
                                _loadedParameters.ContainsKey(metadataItem.Id) &&
                                ((CPList)_loadedParameters[metadataItem.Id]).Count > 0;

            RPMetadataItemCell cell = (RPMetadataItemCell)c;
            cell.TextLabel.SetText(metadataItem.DisplayName);
            // Selection is shown by comparing references with the current selection, without
            // animation.
            cell.SetSelected(metadataItem == SelectedDataSourceItemMetadata, false);

            //We need to know if the TabularDataSpec is transposed
            bool isTransposed = false;
            if (metadataItem != null && metadataItem.DataSpec != null)
            {
                // Assumes any DataSpec on these items is a TabularDataSpec; a transposed spec
                // replaces the group icon with the transposed icon.
                isTransposed = ((TabularDataSpec)metadataItem.DataSpec).IsTransposed;
            }

            if (isTransposed)
            {
                cell.SetIcon(EMIcons.Icons().GetDataTransposedIcon());
            }
            else
            {
                cell.SetIcon((PathIcon)_itemIcons[metadataItem.GroupId]);
            }

            // The accessibility name is built from the display name, for example
            // "cell_metadataBrowser_Orders".
            UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_" + metadataItem.DisplayName);

            if (hasParameters)
            {
                cell.SetActionAndIcon(
                    delegate (object e, object a)
                    {
                        // Selects the item, makes its cell the only selected one in the grid and
                        // opens the parameter editor with the cached list.
                        SelectedDataSourceItemMetadata = metadataItem;
                        _grid.DeselectAll();
                        _grid.SelectCellAtPath(((RPMetadataItemCell)e).Path, false);
                        ShowStoredProcParameters(metadataItem, (CPList)_loadedParameters[metadataItem.Id]);
                    },
                    UIPathIcons.Icons().GetChevronRightIcon());
            }
            else
            {
                cell.UsePreviewAction();
            }
        }

        #endregion

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Falls back to the browsed item's own DataSourceItem when nothing is selected.
            return (SelectedDataSourceItemMetadata == null ? MetadataItem : SelectedDataSourceItemMetadata).DataSourceItem;
        }

        protected override TabularDataSpec GetDataSpec()
        {
            // With no selection, wraps the browsed item in a new DataSourceItemMetadata just to
            // read its DataSpec.
            return (TabularDataSpec)(SelectedDataSourceItemMetadata == null ? new DataSourceItemMetadata(MetadataItem) : SelectedDataSourceItemMetadata).DataSpec;
        }

        /// <summary>
        /// No help is offered from this screen.
        /// </summary>
        protected override void OpenHelp()
        {
        }
    }

    #region SqlMetadataBrowserDSH


    /// <summary>
    /// Tabbed metadata helper for SQL sources: it turns the group ids held in Groups into tab
    /// titles and fixes their order.
    /// </summary>
    public class SqlMetadataBrowserDSH : RPTabbedMetadataBrowserDSH
    {
        public SqlMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition,
                                     Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem,
                                     BaseDataSource resourceSource,
                                     ObjectBlock groupChanged,
                                     ObjectBlock searchChanged,
                                     ExecutionBlock changeDataSourceClicked)
            : base(columnDefinition, metadataItem, resourceSource, groupChanged, searchChanged, changeDataSourceClicked)
        {
        }

        public void SetProviderMetadata(ProviderMetadata m)
        {
            _descriptionCell.SetProviderMetadata(m);
        }

        /// <summary>
        /// Returns the localization key itself, not localized text.
        /// </summary>
        protected override string GetSetupDescription()
        {
            return EMLocalizationKeys.SetupDatabase;
        }

        /// <summary>
        /// Maps each known group id present in Groups to its localized title. Ids outside the four
        /// constants are skipped and get no title.
        /// </summary>
        protected override CPDictionary GetDisplayGroups()
        {
            CPList keys = NativeDictionaryUtility.GetKeys(this.Groups);
            CPDictionary groups = new CPDictionary();

            for (int i = 0; i < keys.Count; i++)
            {
                string id = (string)keys[i];
                if (id == RPSqlMetadataBrowserViewController.TablesGroupId)
                {
                    groups[id] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlTables);
                }
                else if (id == RPSqlMetadataBrowserViewController.ViewsGroupId)
                {
                    groups[id] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlViews);
                }
                else if (id == RPSqlMetadataBrowserViewController.ProcsGroupId)
                {
                    groups[id] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlStoredProcs);
                }
                else if (id == RPSqlMetadataBrowserViewController.FunctionsGroupId)
                {
                    groups[id] = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlFunctions);
                }
            }
            return groups;
        }

        /// <summary>
        /// Always orders tabs as tables, views, procedures, functions, including only those
        /// present; for example, groups {FUNCS, TABLES} give [TABLES, FUNCS].
        /// </summary>
        protected override CPList GetOrderedKeys(CPDictionary groups)
        {
            CPList orderedKeys = new CPList();

            if (groups.ContainsKey(RPSqlMetadataBrowserViewController.TablesGroupId))
            {
                orderedKeys.Add(RPSqlMetadataBrowserViewController.TablesGroupId);
            }

            if (groups.ContainsKey(RPSqlMetadataBrowserViewController.ViewsGroupId))
            {
                orderedKeys.Add(RPSqlMetadataBrowserViewController.ViewsGroupId);
            }

            if (groups.ContainsKey(RPSqlMetadataBrowserViewController.ProcsGroupId))
            {
                orderedKeys.Add(RPSqlMetadataBrowserViewController.ProcsGroupId);
            }

            if (groups.ContainsKey(RPSqlMetadataBrowserViewController.FunctionsGroupId))
            {
                orderedKeys.Add(RPSqlMetadataBrowserViewController.FunctionsGroupId);
            }
            return orderedKeys;
        }
    }

    #endregion

    #region RPSqlStoredProcParametersViewController

    /// <summary>
    /// Parameter editor for one stored procedure or function, with its own preview popup.
    /// </summary>
    public class RPSqlStoredProcParametersViewController : RPDataSourceParametersViewController
    {
        public RPSqlStoredProcParametersViewController(IDataClientFactory dataClientFactory, string contextId,
            BaseDataSource dataSource, Infragistics.ReportPlus.DataLayer.Api.MetadataItem metadataItem,
            CPList parameters, bool isEditing,
            ObjectBlock dataSourceItemSelected)
            : base(dataClientFactory, contextId, dataSource, metadataItem, parameters, isEditing, dataSourceItemSelected)
        {
        }

        public override string PreviewTitle
        {
            get
            {
                // Only the functions group gets the function title; every other group, procedures
                // included, gets the procedure title.
                if (_metadataItem.GroupId == RPSqlMetadataBrowserViewController.FunctionsGroupId)
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlFunctionPreview);
                }
                else
                {
                    return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlProcedurePreview);
                }
            }
        }

        public override PathIcon PreviewTitleIcon
        {
            get { return EMContentIcons.Icons().GetDataScriptIcon(); }
        }

        protected override TabularDataSpec GetDataSpec()
        {
            // The DataSpec comes only from a DataSourceItemMetadata; any other item yields null.
            if (MetadataItem is DataSourceItemMetadata)
            {
                return (TabularDataSpec)((DataSourceItemMetadata)MetadataItem).DataSpec;
            }
            return null;
        }

        protected override RPParametersDSH GetParametersMetadataDSH()
        {
            // The first delegate forwards every parameter edit to ParameterChanged. The second
            // opens a modal preview of the item, and closing that preview only closes the popup
            // and redraws the grid, without changing any selection.
            return new RPSqlStoredProcedureDSH(MetadataItem,
                new CPGridViewColumnDefinition(ContextId, this),
                delegate () { ParameterChanged(); },
                delegate ()
                {
                    RPPreviewDataViewController vc = new RPPreviewDataViewController(dataClientFactory, ContextId, MetadataItem, ResourceSource, PreviewTitle, PreviewTitleIcon,
                                                                                     delegate (object b)
                                                                                     {
                                                                                         CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId);
                                                                                         _grid.UpdateData(true);
                                                                                     }, null);

                    _previewPopupId = CPPopupManager.ShowModalDialog(View, vc);
                });
        }
    }

    #endregion
}
