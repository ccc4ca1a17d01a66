/*
 * Lets the user pick a Marketo entity from a grid and then preview it or set its parameters. On
 * appearance it fetches the entity list through the metadata client, wraps each item, caches the
 * list and restores a prior selection when editing. Cells open a preview modal, and the grid's
 * setup delegate methods fill cells and handle clicks. For Leads and Activities, parameters are
 * fetched once per entity id and cached; a nonempty list pushes the parameters screen. The
 * selected entity drives the Done button, the preview title and icon, and what
 * GetSelectedDataSourceItem and GetDataSpec return.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics
{
    public class RPMarketoMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
        public RPMarketoMetadataBrowserViewController (IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
            : base (dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
        }

        /// <summary>
        /// Id of the open preview modal, kept so the preview's completion block can close that same
        /// popup.
        /// </summary>
        private string _previewPopupId;
        /// <summary>
        /// Cached entity list from the last fetch; when nonempty, ViewDidAppear redisplays it
        /// instead of fetching again.
        /// </summary>
        private CPList _objectsList;
        protected DataSourceItemMetadata _selectedDataSourceItemMetadata;
        /// <summary>
        /// Parameter lists keyed by entity Id; an entry is added only after a successful fetch, so
        /// a failed fetch is retried on the next request.
        /// </summary>
        private CPDictionary _loadedParameters = new CPDictionary();

        /// <summary>
        /// Setting this also toggles the Done button: null disables it and any entity enables it.
        /// Code that writes the field directly skips that toggle.
        /// </summary>
        public DataSourceItemMetadata SelectedDataSourceItemMetadata {
            get {
                return this._selectedDataSourceItemMetadata;
            }
            set {
                this._selectedDataSourceItemMetadata = value;
                if (this._selectedDataSourceItemMetadata == null) {
                    this.DisableDone ();
                } else {
                    this.EnableDone ();
                }
            }
        }

        /// <summary>
        /// Once an entity is chosen, the title becomes the entity preview text, even when the
        /// choice was made through the field alone as CreateCell does; otherwise the generic
        /// preview text is used.
        /// </summary>
        public override string PreviewTitle {
            get {
                if (this._selectedDataSourceItemMetadata != null) {
                    return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.MarketoEntityPreview);
                } else {
                    return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.PreviewData);
                }
            }
        }

        /// <summary>
        /// Uses the icon from GetEntityIcon for the chosen entity's Id, which is null for an Id
        /// outside that list; uses the data-table icon when nothing is chosen.
        /// </summary>
        public override PathIcon PreviewTitleIcon {
            get {
                if (this._selectedDataSourceItemMetadata != null) {
                    return GetEntityIcon (this._selectedDataSourceItemMetadata.Id);
                } else {
                    return EMContentIcons.Icons ().GetDataTableIcon ();
                }
            }
        }

        public override string ScreenTitle {
            get {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupMarketo);
            }
        }

        public override void ViewDidAppear(bool animated) {
            base.ViewDidAppear(animated);
            // A null or empty cache triggers a fetch; otherwise, for example when returning from
            // the parameters screen, the cached list is re-filtered and shown.
            if (this._objectsList == null || this._objectsList.Count == 0) {
                this.LoadEntities ();
            } else {
                this.DisplayEntities ();
            }
        }

        private void ShowEntityParameters(MetadataItem metadataItem, CPList parameters) {
            // The pushed screen's item takes the expiration of the item this browser was opened
            // with.
            metadataItem.Expiration = this._metadataItem.Expiration;
            RPMarketoParametersViewController vc = new RPMarketoParametersViewController (this.dataClientFactory, this.ContextId, this.ResourceSource, metadataItem, parameters, this._isEditing, this._dataSourceItemSelected);
            this.NavigationController.PushViewController (vc, true);
            // Refreshes after pushing so the grid reflects the current selection state.
            this._grid.UpdateData(true);
        }

        public void LoadEntities() {
            // Both callbacks do nothing once the request has been cancelled; success hands the
            // list to ProcessEntites, and failure only hides the loading progress.
            ObjectBlock block = new ObjectBlock(delegate(object r) {
                if (!this.IsRequestCancelled()) {
                    this.ProcessEntites((CPList) r);
                }
            });
            ObjectBlock block2 = new ObjectBlock(delegate(object e) {
                if (!this.IsRequestCancelled()) {
                    this.ProgressHelper.HideProgress (base.View, false);
                }
            });
            this.ShowInitLoadingProgress ();
            // Children of this browser's item are fetched from its data source, and the request
            // handle is kept in _currentDataRequest.
            this._currentDataRequest = this.MetadataClient.GetChildren (this.MetadataItem.DataSource, this.MetadataItem, block, block2);
        }

        public void DisplayEntities() {
            // Only the filtered subset of the cache becomes grid data; the full list stays in
            // _objectsList for later filtering.
            this._dsh.Data = this.ApplyItemsFilter (this._objectsList);
            this.ProgressHelper.HideProgress (base.View, false);
            this._grid.UpdateData (true);
        }

        public void ProcessEntites(CPList items) {
            string ds_item_id = null;
            DataSourceItemMetadata newlySelected = null;
            // A previous selection is restored only when the existing item carries the entity
            // property; its Id is then matched against the fetched entities.
            if ((this.MetadataItem.DataSourceItem != null) && (this.MetadataItem.DataSourceItem.Properties.ContainsKey(EngineConstants.EntityPropertyName))) {
                ds_item_id = this.MetadataItem.DataSourceItem.Id;
            }
            this._objectsList = new CPList ();
            for (int i = 0; i < items.Count; i++) {
                DataSourceItemMetadata item = new DataSourceItemMetadata ((MetadataItem)items [i]);
                // On a match, the new wrapper takes the old item's parameters and, if the old item
                // is a DataSourceItemMetadata, its DataSpec. For example, editing a Leads item
                // re-selects the Leads entry with its stored parameters.
                if ((ds_item_id != null) && (item.Id == ds_item_id)) {
                    newlySelected = item;
                    item.DataSourceItem.Parameters = this.MetadataItem.DataSourceItem.Parameters;
                    if (this.MetadataItem is DataSourceItemMetadata) {
                        newlySelected.DataSpec = ((DataSourceItemMetadata)this.MetadataItem).DataSpec;
                    }
                }
                this._objectsList.Add (item);
            }
            // DataItems gets the full list, while DisplayEntities shows the filtered one.
            this.DataItems = this._objectsList;
            this.DisplayEntities ();
            // The selection is applied after display, so the setter enables Done and the redraw
            // marks the restored cell.
            if (newlySelected != null) {
                this.SelectedDataSourceItemMetadata = newlySelected;
                this._grid.UpdateData (true);
            }
        }

        private void LoadEntityParams(MetadataItem metadataItem, ObjectBlock sucess) {
            // On a cache hit, success runs at once with the stored list and no progress indicator.
            // On a miss, progress is shown, the parameters are fetched and stored by entity Id,
            // then success is called.
            if (!NativeDictionaryUtility.ContainsKey (this._loadedParameters, metadataItem.Id)) {
                this.ProgressHelper.ShowProgress (base.View);
                ObjectBlock block = new ObjectBlock(delegate(object p) {
                    this.ProgressHelper.HideProgress (base.View, false);
                    CPList parameters = (CPList)p;
                    this._loadedParameters [metadataItem.Id] = parameters;
                    sucess(parameters);
                }
                );
                // On failure only the progress is hidden; success is never called and nothing is
                // cached.
                ObjectBlock block2 = new ObjectBlock(delegate(object e) {
                    this.ProgressHelper.HideProgress (base.View, false);
                }
                );
                this.MetadataClient.GetParameters(metadataItem.DataSource, metadataItem, block, block2);
            } else {
                sucess(this._loadedParameters[metadataItem.Id]);
            }
        }

        public static PathIcon GetEntityIcon(string entityId) {
            if (entityId == EngineConstants.MarketoEntityItemFolders) {
                return EMIcons.Icons ().GetFolderOutlineIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemLeads) {
                return EMIcons.Icons ().GetCrmLeadsIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemCampaigns) {
                return EMIcons.Icons ().GetCrmCampaignsIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemFiles) {
                return EMIcons.Icons ().GetFileIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemForms) {
                return EMIcons.Icons ().GetCrmFormsIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemActivities) {
                return EMIcons.Icons ().GetCrmActivitiesIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemActivityTypes) {
                return EMIcons.Icons ().GetCrmActivityTypesIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemEmails) {
                return EMIcons.Icons ().GetEmailIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemEmailTemplates) {
                return EMIcons.Icons ().GetCrmEmailTemplatesIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemLists) {
                return EMIcons.Icons ().GetCrmListsIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemStaticLists) {
                return EMIcons.Icons ().GetCrmStaticListsIcon ();
            } else if (entityId == EngineConstants.MarketoEntityItemPrograms) {
                return EMIcons.Icons ().GetCrmProgramsIcon ();
            }
            // Any Id not matched above yields null.
            return null;
        }

        private bool HasParameters(DataSourceItemMetadata entity) {
            // Only Leads and Activities take parameters; a null entity counts as having none.
            return (entity != null) && ((entity.Id == EngineConstants.MarketoEntityItemLeads) || (entity.Id == EngineConstants.MarketoEntityItemActivities));
        }

        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH() {
            // The grid uses this controller as its cell setup delegate and CreateCell to build a
            // new cell for an identifier.
            CPGridViewColumnDefinition colDef = new CPGridViewColumnDefinition (this.ContextId, this, delegate(string identifier) {
                return this.CreateCell(identifier);
            });

            // The DSH gets the filter block for search changes and the change-data-source
            // callback.
            return new MarketoMetadataBrowserDSH (colDef, this.MetadataItem, this.ResourceSource, this.MetadataFilteredBlock, this._changeDataSourceClicked);
        }

        private CPGridViewCellBase CreateCell(string identifier) {
            return new RPMetadataItemCell(this.ContextId, identifier,
                delegate(object c, object o) {
                    DataSourceItemMetadata data = (DataSourceItemMetadata) o;
                    // The field is written directly so that PreviewTitle and PreviewTitleIcon,
                    // read next, describe this entity. The Done button stays as it was until the
                    // preview answers.
                    this._selectedDataSourceItemMetadata = data;
                    RPPreviewDataViewController vc = new RPPreviewDataViewController(this.dataClientFactory, this.ContextId, data, this.ResourceSource, this.PreviewTitle,
                        this.PreviewTitleIcon,
                        new ObjectBlock(delegate(object b) {
                            CPPopupManager.Manager(this.ContextId).ClosePopup(this._previewPopupId, false);
                            // True from the preview selects the entity and enables Done; false
                            // clears the selection and disables Done.
                            if ((bool)b) {
                                this.SelectedDataSourceItemMetadata = data;
                            } else {
                                this.SelectedDataSourceItemMetadata = null;
                            }
                            this._grid.UpdateData(true);
                        }), null);
                    // For Leads or Activities with cached parameters, the preview opens directly.
                    // Without a cache, the parameters are fetched first: a nonempty list opens the
                    // parameters screen instead, and an empty list opens the preview.
                    if (this.HasParameters (data)) {
                        if (NativeDictionaryUtility.ContainsKey (this._loadedParameters, data.Id)) {
                            this._previewPopupId = CPPopupManager.ShowModalDialog(this.View, vc, false);
                        } else {
                            this.LoadEntityParams (data, delegate(object p) {
                                CPList parameters = (CPList) p;
                                if (parameters.Count > 0) {
                                    this.ShowEntityParameters (data, parameters);
                                } else {
                                    this._previewPopupId = CPPopupManager.ShowModalDialog (this.View, vc, false);
                                }
                            });                           
                        }
                    } else {
                        this._previewPopupId = CPPopupManager.ShowModalDialog(this.View, vc, false);
                    }
                }
            );
        }

        public void CellClicked(CPGridViewCellBase cell) {
           // A fresh wrapper is built from the cell's item and used for comparison and selection.
           var marketoEntity = new DataSourceItemMetadata ((MetadataItem)cell.Data);
           // A different entity becomes the selection; clicking the current one clears it, which
           // also disables Done.
           if (this.SelectedDataSourceItemMetadata != marketoEntity) {
                this.SelectedDataSourceItemMetadata = marketoEntity;
                if (this.HasParameters (this.SelectedDataSourceItemMetadata)) {
                    // For parameter entities, a nonempty list replaces the cell's data with the
                    // wrapper and pushes the parameters screen; the grid is refreshed either way.
                    this.LoadEntityParams (marketoEntity, delegate(object p) {
                                CPList parameters = (CPList) p;
                                if (parameters.Count > 0) {
                                    cell.Data = marketoEntity;
                                    this.ShowEntityParameters (marketoEntity, parameters);
                                }
                                this._grid.UpdateData (false);
                    });
                }
           } else {
                this.SelectedDataSourceItemMetadata = null;
           }
        }

        /// <summary>
        /// Entity cells have no overflow menu items.
        /// </summary>
        public CPList CellResolveOverflowItems(CPGridViewCellBase cell) {
            return null;
        }

        /// <summary>
        /// Runs when a cell gets its data. It sets the text and icon, and marks the cell selected
        /// when its item equals SelectedDataSourceItemMetadata.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase c) {            
            DataSourceItemMetadata folder = (DataSourceItemMetadata)c.Data;
            RPMetadataItemCell cell = (RPMetadataItemCell) c;
            bool hasChildren = this.HasParameters(folder);
            cell.TextLabel.SetText(folder.DisplayName);
            cell.SetSelected (folder == this.SelectedDataSourceItemMetadata, false);
            cell.SetIcon ( GetEntityIcon (folder.Id) );
            // The accessibility name is set only when there is a display name.
            if (folder.DisplayName != null) {
               UIUtility.SetAccessibilityName (cell, "cell_metadataBrowser_", folder.DisplayName);
            }
            // Parameter entities get a chevron action that selects the entity, makes its cell the
            // only selected one and pushes the parameters screen with the loaded list, even when
            // that list is empty. Other entities use the preview action.
            if (hasChildren) {
                cell.SetActionAndIcon (
                    delegate(object cl, object o) {
                        this.SelectedDataSourceItemMetadata = folder;
                        this._grid.DeselectAll ();
                        this._grid.SelectCellAtPath (((RPMetadataItemCell)cl).Path, false);
                        this.LoadEntityParams (this.SelectedDataSourceItemMetadata, delegate(object parameters) {
                            this.ShowEntityParameters(folder, (CPList)parameters);
                        });
                     },
                    UIPathIcons.Icons ().GetChevronRightIcon (), null);
            } else {
                cell.UsePreviewAction ();
            }
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem() {
            // With nothing selected, the browser's own item is used. A missing DataSourceId is
            // filled from the item's data source Id before returning, which changes the item
            // itself.
            MetadataItem item = (this.SelectedDataSourceItemMetadata == null) ? this.MetadataItem : this.SelectedDataSourceItemMetadata;
            BaseDataSourceItem dataSourceItem = item.DataSourceItem;
            if (item.DataSourceItem.DataSourceId == null) {
                item.DataSourceItem.DataSourceId = item.DataSource.Id;
            }
            return dataSourceItem;
        }

        protected override TabularDataSpec GetDataSpec() {
            // With nothing selected, the browser's item is wrapped so its DataSpec can be read;
            // the cast requires that spec to be a TabularDataSpec.
            DataSourceItemMetadata item = (this.SelectedDataSourceItemMetadata == null) ? new DataSourceItemMetadata (this.MetadataItem) : this.SelectedDataSourceItemMetadata;
            TabularDataSpec ds = (TabularDataSpec) item.DataSpec;
            return ds;
        }

        protected override void OpenHelp() {
            RVUtility.Utility (this.ContextId).OpenHelpUrl (RVHelpConstants.Marketo);
        }
    }
}
