/*
 * Lets the user pick a table found in a JSON resource, for a visualization or a filter.
 * MetadataClient.GetChildren fills _tables; JsonMetadataBrowserDSH renders it as radio rows, or as
 * an empty-state row when the list is empty. SelectedMetadataItem controls whether Done is
 * enabled. Tables can also be defined or edited in a full-screen advanced selector, reached from
 * the section header's plus action or from the preview popup. The item passed in is kept as a
 * stored entry that heads the list whenever a change-data-source callback is supplied.
 * LoadSubviews shows that stored entry at once, and ViewDidAppear then reloads the full list.
 */
using System;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;

namespace Infragistics
{
	public class RPJsonMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
	{
		/// <summary>
		/// Key in MetadataItem.DataSourceItem's properties that holds the name of the previously
		/// chosen table; LoadTables matches it against display names.
		/// </summary>
		public static String TableProperty = "TABLE_NAME";
		/// <summary>
		/// Marker string placed as the only list entry when no tables exist; JsonMetadataBrowserDSH
		/// draws it as the empty-state cell.
		/// </summary>
		public static String EMPTY_STATE = "EMPTY_STATE";

		protected DataSourceItemMetadata _selectedMetadataItem;

		/// <summary>
		/// Copy of the incoming item, kept only when a change-data-source callback exists; every
		/// rebuild of the list puts it first.
		/// </summary>
		private DataSourceItemMetadata _storedMetadataItem;
		public DataSourceItemMetadata SelectedMetadataItem
		{
			get
			{
				return _selectedMetadataItem;
			}
			// Each assignment also toggles Done: null disables it, any item enables it.
			set
			{
				_selectedMetadataItem = value;
				if (_selectedMetadataItem == null)
				{
					DisableDone();
				} else
				{
					EnableDone();
				}
			}
		}

		private TaskHandle _tableRequestTask;
		private ExecutionBlock _advancedEditorClicked;
		private string _popupId;
		private string _previewPopupId;
		/// <summary>
		/// Starts as an empty list, so DisplayTables shows the empty state until data arrives.
		/// </summary>
		private CPList _tables = new CPList();

		public RPJsonMetadataBrowserViewController(IDataClientFactory dataClientFactory, string contextId, BaseDataSource dataSource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock changeDataSourceClicked) :
			base(dataClientFactory, contextId, dataSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
		{
			// The header's plus action opens the advanced selector in create mode (isEdit false).
			_advancedEditorClicked = new ExecutionBlock(delegate
			{
				AdvancedEditorClicked(false);
			});

			if (_changeDataSourceClicked != null)
			{
				_storedMetadataItem = new DataSourceItemMetadata(metadataItem);
			}
		}

		public override void LoadSubviews()
		{
			base.LoadSubviews();

			// Shows the stored item right away and selects it, before the table request started in
			// ViewDidAppear returns.
			if (_storedMetadataItem != null)
			{
				_tables = new CPList();
				_tables.Add(_storedMetadataItem);
				SelectedMetadataItem = _storedMetadataItem;
				DisplayTables();
			}
		}

		private void AdvancedEditorClicked(bool isEdit)
		{
			// The selector starts from the current selection's data source item, or the browser's
			// item when nothing is selected. Its result goes to AdvancedSelectorCompleted.
			JsonAdvancedSelectorViewController ctrl = new JsonAdvancedSelectorViewController(ContextId, _resourceSource, GetSelectedDataSourceItem(), new ObjectBlock(delegate (Object o)
			{
				AdvancedSelectorCompleted((BaseDataSourceItem)o);
			}), isEdit);
			ctrl.ModalPresentationStyle = ViewControllerModalPresentationStyle.Fullscreen;
			// The popup id is kept so AdvancedSelectorCompleted can close this dialog.
			_popupId = CPPopupManager.ShowModalDialog(View, ctrl, true);
		}

		private void AdvancedSelectorCompleted(BaseDataSourceItem dsi)
		{
			// The current selection's DataSpec is dropped, since the selector's result replaces
			// it.
			if (SelectedMetadataItem != null)
			{
				SelectedMetadataItem.DataSpec = null;
			}

			// The selector's item becomes the browser's data source item before selection is
			// reported, and only then is the popup closed.
			MetadataItem.DataSourceItem = dsi;
			DatasourceItemSelected();
			CPPopupManager.Manager(ContextId).ClosePopup(_popupId, true);
		}

		public void CellClicked(CPGridViewCellBase cell)
		{
			DataSourceItemMetadata metadata = (DataSourceItemMetadata)cell.Data;
			// Clicking the row that is already selected changes nothing, so the selection cannot
			// be toggled off here.
			if (this.SelectedMetadataItem != metadata)
			{
				this.SelectedMetadataItem = metadata;
				cell.SetSelected(true, true);
			}
		}

		public CPList CellResolveOverflowItems(CPGridViewCellBase cell)
		{
			return null;
		}

		public void CellDataSet(CPGridViewCellBase c)
		{
			DataSourceItemMetadata d = (DataSourceItemMetadata)c.Data;
			RPGridViewRadioButtonCell cell = (RPGridViewRadioButtonCell)c;
			cell.TextLabel.SetText(d.DisplayName);
			cell.SetSelected(d == SelectedMetadataItem, false);
			bool isTransposed = false;
			// The transposed icon is used only when a DataSpec is present and its TabularDataSpec
			// says IsTransposed; otherwise the plain table icon is used.
			if ((d != null) && (d.DataSpec != null))
			{
				isTransposed = ((TabularDataSpec)d.DataSpec).IsTransposed;
			}
			cell.SetIcon(isTransposed ? EMIcons.Icons().GetDataTransposedIcon() : EMContentIcons.Icons().GetDataTableIcon());
			cell.SubTextLabel.SetText(d.Description);
			// The accessibility name is built from DisplayName, so it is set only when that name
			// exists.
			if (d.DisplayName != null)
			{
				UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_" + d.DisplayName);
			}
		}

		protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH()
		{
			return new JsonMetadataBrowserDSH(new CPGridViewColumnDefinition(ContextId, this,
				new CreateNewCellBlock(delegate (String identifier) { return CreateCell(identifier); })),
				MetadataItem, ResourceSource, _changeDataSourceClicked, _advancedEditorClicked, MetadataFilteredBlock);
		}

		private CPGridViewCellBase CreateCell(String identifier)
		{
			// The cell's action selects its item and opens the preview dialog for it.
			return new RPMetadataItemCell(ContextId, identifier, new DoubleObjectBlock(delegate (Object c, Object o)
			{
				DataSourceItemMetadata metadata = (DataSourceItemMetadata)o;
				this.SelectedMetadataItem = metadata;
				RPPreviewDataViewController ctrl = new RPPreviewDataViewController(dataClientFactory, ContextId, this.SelectedMetadataItem, ResourceSource, PreviewTitle, PreviewTitleIcon, new ObjectBlock(delegate (Object b)
				{
					CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId, false);
					// The preview reports a Boolean: true keeps the item selected, false clears
					// the selection. The grid is redrawn afterwards so the radio states match.
					if ((Boolean)b)
					{
						this.SelectedMetadataItem = metadata;
					} else
					{
						this.SelectedMetadataItem = null;
					}
					_grid.UpdateData(true);
				}), new ExecutionBlock(delegate
				{
					// Editing from the preview closes it and opens the advanced selector in edit
					// mode.
					this.EditPreviewTable();
				}));
				_previewPopupId = CPPopupManager.ShowModalDialog(this.View, ctrl, false);
			}));
		}

		private void EditPreviewTable()
		{
			CPPopupManager.Manager(ContextId).ClosePopup(_previewPopupId, false);
			AdvancedEditorClicked(true);
		}

		public override void ViewDidAppear(Boolean animated)
		{
			base.ViewDidAppear(animated);
			// Tables are reloaded on every appearance, so returning to this screen refreshes the
			// list.
			LoadTables();
			_doneButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadData));
		}

		public override String ScreenTitle
		{
			get
			{
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupData);
			}
		}

		public override String ScreenSubTitle
		{
			get
			{
				return this.Mode == DataSourceSelectorMode.Filter ?
					NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectTableForFilter) : NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SelectTableForVis);
			}
		}

		public override String PreviewTitle
		{
			get
			{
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

		private void LoadTables()
		{
			// The progress overlay has a cancel action that stops the request via CancelTableLoad.
			ProgressHelper.ShowProgress(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ScanningFile), new ExecutionBlock(delegate
			{
				this.CancelTableLoad();
			}), true, true);

			if (SelectedMetadataItem == null)
			{
				DisableDone();
			}

			// The handle is kept so CancelTableLoad can cancel the request while it is pending.
			_tableRequestTask = this.MetadataClient.GetChildren(ResourceSource, MetadataItem, new ObjectBlock(delegate (object res)
			{
				CPList result = (CPList)res;
				// The list is rebuilt from scratch on each response, with the stored item first.
				this._tables = new CPList();

				if (_storedMetadataItem != null)
				{
					_tables.Add(_storedMetadataItem);
				}

				String nameOfSelectedTable = null;
				if ((MetadataItem.DataSourceItem != null) && MetadataItem.DataSourceItem.Properties.ContainsKey(TableProperty))
				{
					nameOfSelectedTable = (String)MetadataItem.DataSourceItem.Properties.GetObjectValue(TableProperty);
				}
				int counter = 0;
				for (int i = 0; i < result.Count; i++)
				{
					DataSourceItemMetadata dsim = new DataSourceItemMetadata((MetadataItem)result[i]);
					// Suggested tables are renamed in order of appearance; e.g. "SUGGESTION a",
					// "x", "SUGGESTION b" become the localized suggested-table label with 1, "x",
					// and the label with 2.
					if (dsim.DisplayName.StartsWith("SUGGESTION "))
					{
						counter += 1;
						dsim.DisplayName = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SuggestedTable) + " " + counter;
					}
					// The comparison runs after renaming, so a saved name like the label plus " 2"
					// matches again. If several rows match, the last one becomes the selection.
					if (dsim.DisplayName == nameOfSelectedTable)
					{
						SelectedMetadataItem = dsim;
					}

					_tables.Add(dsim);
				}

				DisplayTables();
			}), new ObjectBlock(delegate (object obj)
			{
				// On failure only the stored item, if any, is listed; otherwise the empty state
				// appears.
				this._tables = new CPList();
				if (_storedMetadataItem != null)
				{
					_tables.Add(_storedMetadataItem);
				}

				DisplayTables();
				ProgressHelper.HideProgress(View, false);
			}));
		}

		private void CancelTableLoad()
		{
			if (_tableRequestTask != null)
			{
				_tableRequestTask.Cancel();
				_tableRequestTask = null;
			}
			// After a cancel, whatever _tables already holds is shown, and the progress overlay is
			// hidden.
			DisplayTables();
		}

		private void DisplayTables()
		{
			JsonMetadataBrowserDSH dsh = ((JsonMetadataBrowserDSH)this._dsh);
			// An empty or missing list is replaced by the single EMPTY_STATE marker, so the grid
			// always has a row.
			if ((this._tables == null) || (this._tables.Count == 0))
			{
				this._tables = new CPList();
				this._tables.Add(EMPTY_STATE);
			}
			// The same list is given to the controller and to the data source helper before the
			// grid is refreshed.
			this.DataItems = this._tables;
			this._dsh.Data = this.DataItems;
			this._grid.UpdateData(true);
			ProgressHelper.HideProgress(View, false);
		}

		protected override BaseDataSourceItem GetSelectedDataSourceItem()
		{
			// With nothing selected, the browser's own item supplies the data source item.
			return (SelectedMetadataItem == null ? MetadataItem : SelectedMetadataItem).DataSourceItem;
		}

		protected override TabularDataSpec GetDataSpec()
		{
			// With nothing selected, the DataSpec comes from a fresh DataSourceItemMetadata
			// wrapping the browser's item.
			return (TabularDataSpec)(this.SelectedMetadataItem == null ?
				new DataSourceItemMetadata(this.MetadataItem) : this.SelectedMetadataItem).DataSpec;
		}

		protected override void OpenHelp()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.JSONFiles);
		}
	}

	/// <summary>
	/// Grid data source for the JSON table browser. Section 0 holds the description cell; later
	/// sections list tables or the empty state. Each section header carries a plus action that
	/// opens the advanced editor.
	/// </summary>
	public class JsonMetadataBrowserDSH : MetadataBrowserBaseDSH
	{
		private ExecutionBlock _advancedEditClicked;
		private RPGridViewRequiredSectionHeaderCell _jsonHeaderCell;

		public JsonMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource,
			ExecutionBlock changeDataSourceClicked, ExecutionBlock advancedEditorClicked, ObjectBlock searchChanged) : 
			base(columnDefinition, metadataItem, resourceSource, null, changeDataSourceClicked, searchChanged)
		{
			_advancedEditClicked = advancedEditorClicked;
		}

		private void HighlightAddButton()
		{
			// Relies on _jsonHeaderCell having been created by GetSectionHeaderCell. Tapping the
			// highlight clicks the header's plus button.
			CPPopupManager.ShowHighlightViewPopup(_jsonHeaderCell.ActionButton, new ExecutionBlock(delegate
			{
				_jsonHeaderCell.ActionButton.TriggerClick();
			}));
		}

		protected override Boolean CanFilter()
		{
			return false;
		}

		public override double HeightForRowInSection(int r, int s)
		{
			// Section 0 holds only the description cell, and its height is 0 when that cell has
			// not been created.
			if (s == 0)
			{
				if (_descriptionCell != null)
				{
					return _descriptionCell.GetCalculatedHeight();
				} else
				{
					return 0;
				}
			}

			Object o = ResolveDataObjectForRow(new CPCellPath(r, s, 0));
			// Table rows get the large hit size; any other object, such as the EMPTY_STATE marker,
			// gets the empty-state height.
			if (o is DataSourceItemMetadata)
			{
				return CurrentTheme.LargeHitSize;
			} else
			{
				return RVEmptyStateCell.PreferredSize(ContextId);
			}
		}

		public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
		{
			Object obj = ResolveDataObjectForRow(path);
			// The marker is recognized only outside section 0; other rows fall through to the base
			// cell.
			if (path.SectionIndex > 0 && obj is string && RPJsonMetadataBrowserViewController.EMPTY_STATE.Equals((string)obj))
			{
				RVEmptyStateCell cell = (RVEmptyStateCell)gridView.DequeueReusableCellWithIdentifier("emptyState");
				// Text and the show-me-how action are set only when the cell is created; reused
				// cells keep them.
				if (cell == null) {
					cell = new RVEmptyStateCell(ContextId, "emptyState");
					cell.SetEmptyState(null, 
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoTablesFound),
						NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddTablesManually));
					cell.ShowMeHowAction = new ExecutionBlock(delegate
						{
							HighlightAddButton();
						});
				}
				return cell;
			} else
			{
				return base.GetCell(gridView, path);
			}
		}

		public override bool DisplayHeaderForSection(CPGridView gridView, int section)
		{
			// Section 0 (the description) has no header.
			return section != 0;
		}

		public override MetadataBrowserCellBase GetMetadataBrowserCell()
		{
			return new MetadataBrowserCellBase(ContextId, "descriptionCell", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlTables), "", 
				_metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(ContextId, _resourceSource),
				_metadataItem.DataSource.Provider, _resourceSource.Provider, null, _metadataItem, _resourceSource, null);
		}

		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
			// A new header cell is built on every call and stored, so HighlightAddButton targets
			// the most recent one.
			_jsonHeaderCell = new RPGridViewRequiredSectionHeaderCell(ContextId, "fieldHeader");
			_jsonHeaderCell.TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SqlTables));
			_jsonHeaderCell.IsRequired = true;
			// The plus action runs the block supplied by the controller, which opens the advanced
			// selector in create mode.
			_jsonHeaderCell.SetHeaderAction(EMIcons.Icons().GetPlusIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Table), _advancedEditClicked);
			return _jsonHeaderCell;
		}
	}
}
