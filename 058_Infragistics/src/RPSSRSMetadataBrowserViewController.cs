/*
 * Lets the user browse an SSRS report server folder by folder, pick a report and go on to its
 * parameters. LoadReports lists the current folder (the base MetadataItem), sorts folders ahead of
 * reports and caches each listing by path. Below the root it puts a ".." row first. CellClicked
 * moves into or out of folders by keeping a stack of visited folders and resetting the current
 * item before each load. The grid calls CellDataSet for icons, selection mode and indentation.
 * Selecting a report enables Done, and Done fetches that report's parameters and pushes the
 * parameters screen; in editing mode the first listing does this for the item being edited.
 */
using System;

using Infragistics;

using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    /// <summary>
    /// Acts as its own cell setup delegate: GetMetadataBrowserDSH passes this instance to the
    /// column definition, so the grid calls CellDataSet and CellClicked here.
    /// </summary>
    public class RPSSRSMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
    {
		/// <summary>
		/// Rows for the folder now on screen; ProcessReportChildren appends to it, so CellClicked
		/// swaps in a new list before each navigation.
		/// </summary>
		private CPList _reports = new CPList();
        /// <summary>
        /// Stack of folder items entered from the root: empty means the root is shown, and the last
        /// entry is the current folder.
        /// </summary>
        private CPList _paths = new CPList();

        /// <summary>
        /// The MetadataItem seen by the first LoadReports call, restored when ".." climbs back to
        /// the root.
        /// </summary>
        private MetadataItem _rootItem;

        private MetadataItem _selectedMetadataItem;

        private CPList _selectedMetadataItemParameters;
            
		/// <summary>
		/// Sorted child lists keyed by folder path ("/" for the root), stored with any ".." row
		/// already inserted. Nothing in this class removes entries, so a folder that is revisited
		/// is listed without a server call.
		/// </summary>
		private CPDictionary _reportItemsDictionary = new CPDictionary();

		/// <summary>
		/// One-shot flag: it is set only when editing and cleared by the first
		/// ProcessReportChildren, so the item being edited opens its parameters automatically just
		/// once.
		/// </summary>
		private bool _isEditingInit;

        /// <summary>
        /// Creates a RPSSRSMetadataBrowserViewController
        /// </summary>
        /// <param name="dataClientFactory"></param>
        /// <param name="contextId"></param>
        /// <param name="dataSource"></param>
        /// <param name="metadataItem"></param>
        /// <param name="isEditing"></param>
        /// <param name="dataSourceItemSelected"></param>
		/// <param name="changeDataSourceClicked"></param>
        public RPSSRSMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked)
            : base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
        {
            if (isEditing)
            {
                _isEditingInit = true;
            }
        }

		/// <summary>
		/// Getter/setter for selectedMetadataItem 
		/// </summary>
        public MetadataItem SelectedMetadataItem
        {
            get
            {
				return _selectedMetadataItem;
            }
            set
            {
				_selectedMetadataItem = value;
				// Ties the Done button to selection: null disables it, any item enables it.
				if (_selectedMetadataItem == null)
				{
					DisableDone ();
				}
				else 
				{
					EnableDone ();
				}
            }
        }

		/// <summary>
		/// Getter/setter for selectedMetadataItemParameters
		/// </summary>
        public CPList SelectedMetadataItemParameters
        {
            get
            {
				return _selectedMetadataItemParameters;
            }
            set
            {
				_selectedMetadataItemParameters = value;
            }
        }

        /// <summary>
        /// Implements base.ScreenTitle
        /// </summary>
        public override string ScreenTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectReport); }
        }

        /// <summary>
        /// Implements Base.ScreenSubtitle
        /// </summary>
        public override string ScreenSubTitle
        {
            get { return null; }
        }

        /// <summary>
        /// Implements DatasourceItemSelected.
        /// </summary>
        protected override void DatasourceItemSelected()
        {
            //propagates the expiration to all items
            SelectedMetadataItem.Expiration = MetadataItem.Expiration;
            // Parameters are always fetched again from the server before the parameters screen
            // opens.
            ShowReportsParameters(this.SelectedMetadataItem, _selectedMetadataItemParameters);
        }

        /// <summary>
        /// Implements DoneButtonText.
        /// </summary>
        protected override string DoneButtonText
        {
            get
            {
                return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ContinueLabel);
            }
        }

        /// <summary>
        /// Implements OpenHelp
        /// </summary>
        protected override void OpenHelp()
        {
            RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.ReportingServices);
        }

		/// <summary>
		/// Fetches all reports for the selected ssrs datasource.
		/// </summary>
		/// <param name="path">the path location of the reports to fetch</param>
		public void LoadReports(string path)
        {
            // Shared by the GetChildren and GetRoot requests. Errors from a cancelled request are
            // dropped; otherwise the spinner is hidden and an alert is shown, and tapping OK
            // closes this controller.
            ObjectBlock errorBlock = new ObjectBlock((e) =>
            {
                if (!IsRequestCancelled())
                {
                    ProgressHelper.HideProgress(View, false);

                    CPPopupManager.AlertRich(View,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        ((ReportPlusError)e).ErrorMessage,
                        null,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok),
                        null,
                        new ObjectBlock((o) =>
                        {
                            Close();
                        }));
                }
            });
            ShowInitLoadingProgress();

            // Captured only once, so later loads of subfolders do not replace the root.
            if (_rootItem == null)
            {
                _rootItem = MetadataItem;
            }

            // A null path means the root, and "/" becomes its cache key.
            string pathIdentifier = path == null ? "/" : path;

            // A cache hit displays the rows at once without a request.
            if (_reportItemsDictionary.ContainsKey(pathIdentifier))
            {
                ProcessReportChildren((CPList) _reportItemsDictionary[pathIdentifier]);
            }
            else
            {
                // Lists the children of MetadataItem, which CellClicked sets to the target folder
                // before calling here; the path argument serves only as the cache key.
                _currentDataRequest = MetadataClient.GetChildren(MetadataItem.DataSource, MetadataItem, new ObjectBlock((r) =>
                {
                    CPList reportItems = SortReportItems((CPList)r);

                    if (!IsRequestCancelled())
                    {
                        // At the root there is no parent to return to, so the sorted list is
                        // cached and shown as it is.
                        if (_paths.Count == 0)
                        {
                            _reportItemsDictionary[pathIdentifier] = reportItems;

                            ProcessReportChildren(reportItems);
                        }
                        else
                        {
                            // add '..' to folder structure
                            MetadataClient.GetRoot(MetadataItem.DataSource, new ObjectBlock((s) =>
                            {

                                // The GetRoot result becomes the ".." row, named after the current
                                // folder (the last entry in _paths). For example, inside "Sales"
                                // the first row reads "Sales", is typed as a folder and has the
                                // path "..", which CellClicked treats as a step up.
                                MetadataItem parentFolderMetadataItem = (MetadataItem)s;
                                parentFolderMetadataItem.DisplayName = ((MetadataItem)_paths[_paths.Count - 1]).DisplayName;
                                parentFolderMetadataItem.ItemType =
                                    EngineConstants.SSRSFolderEntityItemType;
                                parentFolderMetadataItem.GroupId = EngineConstants.EntitiesGroupId;

                                DataSourceItem dsItem = new DataSourceItem();
                                dsItem.Title = parentFolderMetadataItem.DisplayName;
                                dsItem.Parameters.SetObjectValue(EngineConstants.PathPropertyName, "..");
                                parentFolderMetadataItem.DataSourceItem = dsItem;

                                // Index 0 puts the ".." row ahead of the folders that
                                // SortReportItems placed first.
                                reportItems.Insert(0, parentFolderMetadataItem);

                                _reportItemsDictionary[pathIdentifier] = reportItems;

                                ProcessReportChildren(reportItems);
                            }),
                                new DataLayerErrorBlock((e) =>
                                {
                                    // Errors from GetRoot go through the same handler as errors
                                    // from the listing request.
                                    errorBlock(e);
                                }));
                        }
                    }
                }), errorBlock);
            }    
        }

        /// <summary>
        /// Sorts the items so that folders go first followed by reports
        /// </summary>
        /// <param name="reportItems">report items to sort</param>
        /// <returns>sorted report items</returns>
        private CPList SortReportItems(CPList reportItems)
        {
            // Makes two passes that keep the server's order inside each group: folders first, then
            // items of EntityItemType. Items of any other type are dropped. For example, [R1, F1,
            // R2, F2] becomes [F1, F2, R1, R2]. Null or empty input gives a new empty list.
            CPList sortedReportItems = new CPList();
            if (reportItems == null || reportItems.Count == 0)
            {
                return sortedReportItems;
            }

            for (int i = 0; i < reportItems.Count; i++)
            {
                MetadataItem metadataItem = (MetadataItem)reportItems[i];

                if (metadataItem.ItemType.Equals(EngineConstants.SSRSFolderEntityItemType))
                {
                    sortedReportItems.Add(metadataItem);
                }
            }

            for (int i = 0; i < reportItems.Count; i++)
            {
                MetadataItem metadataItem = (MetadataItem)reportItems[i];

                if (metadataItem.ItemType.Equals(EngineConstants.EntityItemType))
                {
                    sortedReportItems.Add(metadataItem);
                }
            }

            return sortedReportItems;
        }

        /// <summary>
        /// Display reports.
        /// </summary>
        /// <param name="items"></param>
        private void ProcessReportChildren(CPList items)
        {
            //hides the progress loading
            ProgressHelper.HideProgress(this.View, false);
            //display Reports
            for (var i = 0; i < items.Count; i++)
            {
                MetadataItem item = (MetadataItem)items[i];
                // Appends rather than replaces; the caller must reset _reports first, or the rows
                // of two folders are mixed.
                _reports.Add(item);
            }
            this.DisplayReports();

            //if we are in edition mode we need to display the parameters
            if (_isEditing && _isEditingInit)
            {
                // The flag is cleared before the request, so later folder loads do not fetch
                // parameters again. On failure the list stays shown, with Done disabled and an
                // alert.
                _isEditingInit = false;
                ShowInitLoadingProgress();
                MetadataClient.GetParameters(MetadataItem.DataSource, this.MetadataItem, new ObjectBlock((r) =>
                {
                    var metadataItemParameters = (CPList)r;
                    this.SelectedMetadataItemParameters = metadataItemParameters;
                    ProgressHelper.HideProgress(this.View, false);
                    // MetadataItem is passed here, not SelectedMetadataItem, because on this first
                    // editing load nothing has been clicked yet.
                    ShowReportsParameters(this.MetadataItem, this.SelectedMetadataItemParameters);
                }), new ObjectBlock((e) =>
                {
                    ProgressHelper.HideProgress(this.View, false);
                    DisableDone();
                    CPPopupManager.AlertRich(this.View,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
                        ((ReportPlusError)e).ErrorMessage, null,
                        NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, null);
                }));
            }
        }

        /// <summary>
        /// Setups a grid view with a list of reports
        /// </summary>
        public void DisplayReports()
        {
			var dsh = (RPSSRSReportListMetadataBrowserDSH)this._dsh;
            // ApplyItemsFilter applies the current search filter to the rows; the grid is then
            // reloaded in full.
            DataItems = _reports;
            this._dsh.Data = this.ApplyItemsFilter(this.DataItems);
            this._grid.UpdateData(true);
            // Done is disabled after every reload.
            this.DisableDone();
        }

        /// <summary>
        /// Creates a cell with the provided identfier
        /// </summary>
        /// <param name="identifier"></param>
        /// <returns></returns>
        private CPGridViewCellBase CreateCell(string identifier)
        {
            // Cell factory for the column: every identifier gets a radio button cell.
            return new RPGridViewRadioButtonCell(this.ContextId, identifier);
        }


        /// <summary>
        /// Shows the parameters of the metadata item passed. Since we don't know yet, it will display a spinner while the server returns them.
        /// </summary>
        /// <param name="metadataItem"></param>
		/// <param name="parameters"></param>
        private void ShowReportsParameters(MetadataItem metadataItem, CPList parameters)
        {
            // The spinner covers the server round trip. When an item is selected, its data source
            // item is set to render mode "Data" and the parameters screen is built for it.
            // Otherwise the screen is built for the current MetadataItem, which is the case when
            // editing starts.
            ShowInitLoadingProgress();
						
			 MetadataClient.GetParameters (metadataItem.DataSource, metadataItem, new ObjectBlock ((r) => {
				var metadataItemParameters = (CPList)r;
				SelectedMetadataItemParameters = metadataItemParameters;
				ProgressHelper.HideProgress (View, false);
				RPSSRSMetadataBrowserParametersViewController parametersViewController = null;
				if (SelectedMetadataItem != null)
				{
					SelectedMetadataItem.DataSourceItem.Parameters.SetObjectValue(EngineConstants.RenderModePropertyName, "Data");
					parametersViewController = new RPSSRSMetadataBrowserParametersViewController(dataClientFactory, ContextId, SelectedMetadataItem.DataSource, SelectedMetadataItem, SelectedMetadataItemParameters, _isEditing, _dataSourceItemSelected);
				}
				else
				{
					parametersViewController = new RPSSRSMetadataBrowserParametersViewController(dataClientFactory, ContextId, MetadataItem.DataSource, this.MetadataItem, SelectedMetadataItemParameters, _isEditing, _dataSourceItemSelected);
				}
				this.NavigationController.PushViewController(parametersViewController, true);
			}), new ObjectBlock((e) => {
				ProgressHelper.HideProgress(View, false);
				DisableDone ();
				CPPopupManager.AlertRich (View, 
					NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), 
					((ReportPlusError) e).ErrorMessage, 
					null, 
					NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), 
					null, 
					null);                
            }));
        }


        /// <summary>
        /// A folder row changes the listing before the clicked item becomes the selection; a report
        /// row only becomes the selection.
        /// </summary>
        public void CellClicked(CPGridViewCellBase cell)
        {
			MetadataItem item = (MetadataItem) cell.Data;
            //first let's see if the report is not really a folder
			if (item.ItemType.Equals(EngineConstants.SSRSFolderEntityItemType))
			{
				string path = (string)item.DataSourceItem.Parameters.GetObjectValue(EngineConstants.PathPropertyName);

				// A new list, so the next folder's rows replace the current ones rather than add
				// to them.
				_reports = new CPList();
				
				if (path.Equals(".."))
                {
					// Pops the current folder. For example, with _paths [A, B], ".." leaves [A]
					// and reloads A's path; with [A] it leaves [] and reloads the root.
					_paths.RemoveAt(_paths.Count - 1);

					// The current item is set before each LoadReports call, because LoadReports
					// requests the children of MetadataItem.
					_metadataItem = null;
					if (_paths.Count == 0)
					{
						_metadataItem = _rootItem;
						this.LoadReports(null);
					}
					else
					{
						MetadataItem item2 = (MetadataItem)_paths[_paths.Count - 1];
						path = (string)item2.DataSourceItem.Parameters.GetObjectValue(EngineConstants.PathPropertyName);

						_metadataItem = item2;
						this.LoadReports(path);
					}
				}
				else {
					_paths.Add(item);
					_metadataItem = item;
					this.LoadReports(path);
				}
			}
			
			// The clicked item becomes selected whether it is a folder or a report, which also
			// enables Done.
			if (SelectedMetadataItem != item)
			{
				SelectedMetadataItem = item;
			}
        }

        /// <summary>
        /// Folder rows, including "..", get EditMode NONE so they cannot be checked. Report rows
        /// get DESELECT_OTHER, so checking one clears the others, as radio buttons do.
        /// </summary>
        public void CellDataSet(CPGridViewCellBase c)
        {
			MetadataItem item = (MetadataItem) c.Data;

			var cell = (RPGridViewRadioButtonCell)c;

			bool isFolderItem = item.ItemType.Equals(EngineConstants.SSRSFolderEntityItemType);
            // Reads the item's path parameter as a string to spot the synthetic ".." row.
            bool isParentFolderItem = ((string)item.DataSourceItem.Parameters.GetObjectValue(EngineConstants.PathPropertyName)).Equals("..");

			PathIcon icon;
			if (isFolderItem && isParentFolderItem)
			{
				icon = EMIcons.Icons().GetParentFolderIcon();
				cell.EditMode = CPGridViewCheckBoxEditMode.NONE;
			}
			else if (isFolderItem)
			{
				icon = EMIcons.Icons().GetFolderOutlineIcon();
				cell.EditMode = CPGridViewCheckBoxEditMode.NONE;
			}
			else
			{
                icon = EMIcons.Icons().GetReportIcon();
				cell.EditMode = CPGridViewCheckBoxEditMode.DESELECT_OTHER;
			}

			cell.TextLabel.SetText(item.DisplayName);

			// Inside a folder, every row except ".." is indented so it appears nested under the
			// parent row; at the root nothing is indented.
			if (_paths.Count > 0 && !isParentFolderItem)
			{
				cell.Indent = true;
			}
			else 
			{
				cell.Indent = false;
			}

            // Selection is cleared on every bind because cells are reused between rows.
            cell.SetSelected(false, false);
            cell.SetIcon(icon);

            if(item.DisplayName != null)  UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_" + item.DisplayName);

            // Overflow is hidden, which matches CellResolveOverflowItems returning no items.
            cell.SetOverflowVisiblity(false);
        }

        public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
        {
            return null;
        }

        /// <summary>
        /// Overriden to call LoadReports
        /// </summary>
        /// <param name="animated"></param>
        public override void ViewDidAppear(bool animated)
        {
            // The spinner is hidden here only outside editing. The root is loaded only while
            // nothing is listed, so coming back from the parameters screen keeps the current
            // folder.
            base.ViewDidAppear(animated);
			if (!_isEditing)
			{
				ProgressHelper.HideProgress(this.View, false);
			}

			if (_reports.Count == 0)
            {
                this.LoadReports(null);
            }
        }

        /// <summary>
        /// Implements ModalPopupView Title.
        /// </summary>
        public override string PreviewTitle
        {
            get { return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.PreviewData); }
        }

        /// <summary>
        /// Implements ModalPopupView icon.
        /// </summary>
        public override PathIcon PreviewTitleIcon
        {
            get { return EMContentIcons.Icons().GetDataTableIcon(); }
        }

        /// <summary>
        /// Overrides GetMetadataBrowserDSH to return the reports list
        /// </summary>
        /// <returns>RPSSRSReportList instance.</returns>
        protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
        {
            // Builds the column with this controller as setup delegate and CreateCell as factory;
            // no notification delegate is passed.
            return new RPSSRSReportListMetadataBrowserDSH(new CPGridViewColumnDefinition(this.ContextId, this, (identifier) => { 
                return CreateCell(identifier);
            }), this.MetadataItem, this.ResourceSource, null, this._changeDataSourceClicked, this.MetadataFilteredBlock);
        }

        protected override TabularDataSpec GetDataSpec()
        {
            return null;
        }

        protected override BaseDataSourceItem GetSelectedDataSourceItem()
        {
            // Falls back to the current MetadataItem's data source item when nothing is selected,
            // for example when editing starts.
            return (SelectedMetadataItem != null) ? SelectedMetadataItem.DataSourceItem : MetadataItem.DataSourceItem;
        }
    }

    /// <summary>
    /// Datasource helper for all the reports that are displayed.
    /// </summary>
    public class RPSSRSReportListMetadataBrowserDSH : MetadataBrowserBaseDSH
    {

		public RPSSRSReportListMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, CPObjectDelegate notificationDelegate, ExecutionBlock changeDataSourceClicked, ObjectBlock searchChanged)
			: base(columnDefinition, metadataItem, resourceSource, notificationDelegate, changeDataSourceClicked, searchChanged)
		{
        }
        /// <summary>
        /// Returns no metadata browser cell; rows come from the column's CreateCell factory.
        /// </summary>
        public override MetadataBrowserCellBase GetMetadataBrowserCell()
        {
            return null;
        }

        public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
        {
			return (RPMetadataViewSectionHeaderCell)base.GetSectionHeaderCell(gridView, section);
        }
        public override bool DisplayHeaderForSection(CPGridView gridView, int section)
        {
            // No section shows a header.
            return false;
        }
    }
}
