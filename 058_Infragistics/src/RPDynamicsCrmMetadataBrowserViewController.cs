/*
 * Lets the user pick a Dynamics CRM entity in a tabbed browser. On first appearance with an empty
 * cache, LoadGroups is called for the organization group; that resolves the organization item and
 * then loads the common-entities presets. ProcessMetadataChildren sorts returned items into
 * _groups by their GroupId. DisplayGroup then pushes the cache and selected tab to
 * DynamicsCrmMetadataBrowserDSH and refreshes the grid. Tab changes from the DSH call back into
 * LoadGroups, and the all-entities list is fetched once, then served from the cache. Selection
 * lives in SelectedMetadataItem, which toggles Done, while row radio state compares against the
 * item the browser opened with.
 */
using System;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
namespace Infragistics
{
	public class RPDynamicsCrmMetadataBrowserViewController : RPBaseMetadataBrowserViewController, CPGridViewCellSetupDelegate
	{
		public RPDynamicsCrmMetadataBrowserViewController (IDataClientFactory dataClientFactory, string contextId, BaseDataSource resourceSource, 
			MetadataItem metadataItem,
			bool isEditing,
			ObjectBlock dataSourceItemSelected,
			ExecutionBlock changeDataSourceClicked) : base (dataClientFactory, contextId, resourceSource, metadataItem, isEditing, dataSourceItemSelected, changeDataSourceClicked)
		{
			// Starts with an empty group cache; ViewDidAppear uses that emptiness to trigger the
			// first load.
			_groups = new CPDictionary();
		}
		/// <summary>
		/// The presets tab key equals EngineConstants.EntitiesGroupId, so returned items carrying
		/// that GroupId are bucketed into the common-entities tab.
		/// </summary>
		public static string DynamicsPresetsGroupId = EngineConstants.EntitiesGroupId;
		public static string DynamicsAllEntitiesGroupId = "GROUP-ALL-ENTITIES";
		public static string DynamicsOrganizationGroupId = "GROUP-ORGANIZATIONS";
		public static string DynamicsAllEntityItemType = "TYPE-ALL-ENTITY";
		/// <summary>
		/// Null until the first batch is processed or a tab is chosen; it decides which bucket
		/// DisplayGroup shows.
		/// </summary>
		private string _selectedGroup;

		private CPDictionary _loadedParameters = new CPDictionary();
		/// <summary>
		/// The item the browser was opened with. IsMetadataItemSelected compares every row against
		/// it, so it controls which radio button appears checked.
		/// </summary>
		private MetadataItem _loadedMetadataItem;
		private MetadataItem _selectedMetadataItem;
		/// <summary>
		/// Assigning null disables Done, and any other item enables it, so Done tracks whether
		/// something is chosen.
		/// </summary>
		public MetadataItem SelectedMetadataItem {
			get {
				return _selectedMetadataItem;
			}
			set {
				_selectedMetadataItem = value;
				if (_selectedMetadataItem == null) {
					DisableDone();
				} else {
					EnableDone();
				}
			}
		}

		public override string PreviewTitle {
			get {
				return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.PreviewData);
			}
		}

		public override PathIcon PreviewTitleIcon {
			get {
				return EMContentIcons.Icons ().GetDataTableIcon ();
			}
		}

		private CPGridViewCellBase CreateCell(string identifier)
		{
			// Every row is a radio-button cell; CellDataSet casts to RPGridViewRadioButtonCell and
			// relies on this.
			return new RPGridViewRadioButtonCell(ContextId, identifier);
		}

		protected override TabularDataSpec GetDataSpec()
		{
			return null;
		}



		public void CellClicked (CPGridViewCellBase cell) 
		{
			var metadataItem = (MetadataItem)cell.Data;

			// Reassigns only when a different item is clicked; the setter then enables Done.
			if (SelectedMetadataItem != metadataItem) {
				this.SelectedMetadataItem = metadataItem;
			}

		}

		public void CellDataSet (CPGridViewCellBase c)
		{
            MetadataItem metadataItem = (MetadataItem)c.Data;
			var cell = (RPGridViewRadioButtonCell)c;
			bool selected = IsMetadataItemSelected (metadataItem);

			// The selectedMetadataItem can be null when the cell data set is called the second time
			// to set the select state of the item.
			if (SelectedMetadataItem == null && selected) {
				// When nothing is chosen yet and this row matches the loaded item, the loaded item
				// becomes the selection, which also enables Done.
				SelectedMetadataItem = _loadedMetadataItem;
			}

			cell.TextLabel.SetText(metadataItem.DisplayName);
			cell.SetSelected (selected);
			cell.SetIconOutline (false);

			// Five known entity Ids get dedicated icons; any other entity gets an outlined folder
			// icon.
			if (metadataItem.Id.Equals("incident"))
			{
				cell.SetIcon(EMIcons.Icons().GetSirenIcon());
			}
			else if (metadataItem.Id.Equals("lead"))
			{
				cell.SetIcon(EMIcons.Icons().GetLeadsIcon());
			}
			else if (metadataItem.Id.Equals("opportunity"))
			{
				cell.SetIcon(EMIcons.Icons().GetOpportunitiesIcon());
			}
			else if (metadataItem.Id.Equals("opportunityproduct"))
			{
				cell.SetIcon(EMIcons.Icons().GetBoxClosedIcon());
			}
			else if (metadataItem.Id.Equals("task"))
			{
				cell.SetIcon(EMIcons.Icons().GetTasksIcon());
			}
			else
			{
				cell.SetIcon(UIPathIcons.Icons().GetFolderIcon());
				cell.SetIconOutline(true);
			}

            if (metadataItem != null)
            {
                UIUtility.SetAccessibilityName(cell, "cell_metadataBrowser_", metadataItem.DisplayName);
            }

            // Overflow is hidden on every row; CellResolveOverflowItems correspondingly offers no
            // items.
            cell.SetOverflowVisiblity (false);

		}

		public CPList CellResolveOverflowItems (CPGridViewCellBase cell)
		{
			return null;
		}

		protected override MetadataBrowserBaseDSH GetMetadataBrowserDSH ()
		{
			return new DynamicsCrmMetadataBrowserDSH (new CPGridViewColumnDefinition (ContextId, this, delegate(string identifier) {
				return CreateCell(identifier);
			}), MetadataItem, ResourceSource, new ObjectBlock (delegate (object g) {
				// Choosing the tab that is already selected does nothing; otherwise the tab is
				// recorded and LoadGroups fetches or redisplays it.
				if (_selectedGroup.Equals ((string)g)) {
					return;
				}
				_selectedGroup = (string)g;
				LoadGroups (_selectedGroup);	
			}), MetadataFilteredBlock, _changeDataSourceClicked);
		}

		public override void ViewDidAppear (bool animated)
		{
			base.ViewDidAppear (animated);
            
			// We need to save the metadataItem the browser was initally opened with since we could ganerate
			// new metadata items in the GUI.
			if (SelectedMetadataItem == null) {
				// Captured only while nothing is selected, so a later reappearance after a choice
				// keeps the original value.
				_loadedMetadataItem = MetadataItem;
			}

			// Loads only while the cache is empty, so returning to the view does not refetch.
			if (_groups.GetKeys ().Count == 0) {
				LoadGroups (DynamicsOrganizationGroupId);
			}
		}

		public override string ScreenTitle {
			get {
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SetupCrm);
			}
		}


		public void LoadGroups (string group)
		{
			ShowInitLoadingProgress();

			// Organization not yet resolved: fetch the current item's children as organizations,
			// pick the one whose Id matches the stored org property, make it the browser's item,
			// then load presets from it.
			if (group == DynamicsOrganizationGroupId && MetadataItem.ItemType != RPDynamicsCrmDataSourceViewController.DynamicsOrganizationItemType) {
				_currentDataRequest = MetadataClient.GetChildren (MetadataItem.DataSource, MetadataItem, 
				new ObjectBlock(r => {
						if (IsRequestCancelled())
						{
							return;
						}

						var organizationMetadata = (CPList)r;
						var selectOrganization = (string) MetadataItem.DataSource.Properties.GetObjectValue(EngineConstants.OrgPropertyName);
						if (selectOrganization == null) {
							// With no organisation stored on the source, the first returned one is
							// used; an empty list only hides the progress indicator. It is matched
							// against item Id, so the fallback value is the item's Id.
							if (organizationMetadata.Count == 0) {
								ProgressHelper.HideProgress(View);
								return;
							}
							// Example: no stored org and organizations [A, B] → A's Id is chosen,
							// the loop matches A, _metadataItem becomes A and LoadGroups runs for
							// presets.
							selectOrganization = ((MetadataItem)organizationMetadata[0]).Id;
					}
						for (var index = 0; index < organizationMetadata.Count; index++) {
							var item = (MetadataItem)organizationMetadata [index];
							if (item.Id == selectOrganization) {
								_metadataItem = item;
								LoadGroups (DynamicsPresetsGroupId);
						}
					}
				}), new ObjectBlock(e => {
						// Error callbacks here and below do nothing if the request was cancelled;
						// otherwise they only hide the progress indicator.
						if (IsRequestCancelled())
						{
							return;
						}
						
						ProgressHelper.HideProgress(View);
					}));
				return;
			}

				// Presets, or an organization that is already resolved: the item type is set to
				// the organization type before requesting children, and the item's GroupId is
				// tagged as presets once results arrive.
				if (group == DynamicsPresetsGroupId || group == DynamicsOrganizationGroupId) {
				MetadataItem.ItemType = RPDynamicsCrmDataSourceViewController.DynamicsOrganizationItemType;
				_currentDataRequest = MetadataClient.GetChildren (MetadataItem.DataSource, MetadataItem, 
				new ObjectBlock(r => {
						if (IsRequestCancelled())
						{
							return;
						}

						MetadataItem.GroupId = DynamicsPresetsGroupId;

						ProcessMetadataChildren((CPList) r);
					}), new ObjectBlock(e => {
						if (IsRequestCancelled())
						{
							return;
						}

						ProgressHelper.HideProgress(View);
					}));
				return;
			}

			// All entities: the item type switches to the all-entity type. A cached bucket is
			// shown immediately, with no request.
			if (group == DynamicsAllEntitiesGroupId) {
				MetadataItem.ItemType = DynamicsAllEntityItemType;

				// Browsing DynamicsAllEntities
				if (_groups.ContainsKey (DynamicsAllEntitiesGroupId)) {
					ProgressHelper.HideProgress(View);
					DisplayGroup (group);

					// If we already have a filter we need to reapply it
						if (_filterText != null && _filterText.Length > 0) {
						FilterItems(false);
					}
					return;
				}

				_currentDataRequest = MetadataClient.GetChildren (MetadataItem.DataSource, MetadataItem,
				new ObjectBlock(r => {
						if (IsRequestCancelled())
						{
							return;
						}
						
						MetadataItem.GroupId = DynamicsAllEntitiesGroupId;

						ProcessMetadataChildren((CPList) r);

						// If we already have a filter we need to reapply it
						if (_filterText != null && _filterText.Length > 0) {
							FilterItems(false);
						}
					}), new ObjectBlock(e => {
						if (IsRequestCancelled())
						{
							return;
						}
						
						ProgressHelper.HideProgress(View);
					}));
			}
		}

		private void ProcessMetadataChildren(CPList items)
		{
			// Hides progress first, then buckets each item under its own GroupId, creating the
			// bucket the first time that id is seen.
			ProgressHelper.HideProgress(View);

			string groupId = null;

			for (var index = 0; index < items.Count; index++) {
				var item = (MetadataItem)items[index];
				groupId = item.GroupId;
				CPList itemGroup = null;
				if (!_groups.ContainsKey (groupId)) {
					itemGroup = new CPList();
					_groups [groupId] = itemGroup;
				} else {
					itemGroup = (CPList)_groups[groupId];
				}

				// This is to cover the case where we might have already processed this, so just get outt
				if (itemGroup.Count == items.Count && index == 0) {
					break;
				}

				itemGroup.Add(item);
			}

			if (_selectedGroup == null) {
				// First display only: presets when nothing is selected, otherwise the group of the
				// last item processed, which is null for an empty batch.
				_selectedGroup = (SelectedMetadataItem == null) ? DynamicsPresetsGroupId : groupId;
			}

			DisplayGroup(_selectedGroup);
		}

		public void DisplayGroup(string group)
		{
            // The DSH always receives the whole cache and _selectedGroup, not the group argument.
            // The argument only picks which bucket becomes the grid data, and only if that bucket
            // is cached; the grid refreshes either way.
            DynamicsCrmMetadataBrowserDSH csMetadataBrowserDSH = (DynamicsCrmMetadataBrowserDSH)_dsh;
			csMetadataBrowserDSH.AlwaysDisplaySectionHeaders = true;
			csMetadataBrowserDSH.Groups = _groups;
			csMetadataBrowserDSH.SelectedGroup = _selectedGroup;

			if (_groups.ContainsKey (group)) {
				_dsh.Data = (CPList)_groups [group];
			}
			_grid.UpdateData (true);
		}

		protected override BaseDataSourceItem GetSelectedDataSourceItem ()
		{
			// Falls back to the browser's own item when nothing has been chosen.
			MetadataItem item = (SelectedMetadataItem == null) ? MetadataItem : SelectedMetadataItem;

			// Workaround until we find out why this item does not have the dataSource id.  This happens when we create a generated filter metadata item
			if (item.DataSourceItem.DataSourceId == null) {
				item.DataSourceItem.DataSourceId = item.DataSource.Id;
			}

			return item.DataSourceItem;
		}

		protected override void OpenHelp ()
		{
			RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.MicrosoftCRM);
		}
		protected override bool IsMetadataItemSelected (MetadataItem metadataItem) 
		{
			// True only when a loaded item with a DataSourceItem exists and its id equals this
			// row's DataSourceItem id; the row's DataSourceItem must not be null.
			return (_loadedMetadataItem != null) && _loadedMetadataItem.DataSourceItem != null && metadataItem.DataSourceItem.Id == _loadedMetadataItem.DataSourceItem.Id;
		}
	}
	/// <summary>
	/// Supplies the Dynamics tab set: common entities first, then all entities, with a header shown
	/// only for section 1.
	/// </summary>
	public class DynamicsCrmMetadataBrowserDSH : RPTabbedMetadataBrowserDSH
	{

		public DynamicsCrmMetadataBrowserDSH (CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, 
			BaseDataSource resourceSource, ObjectBlock groupChanged, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked)
			: base (columnDefinition, metadataItem, resourceSource, groupChanged, searchChanged, changeDataSourceClicked)
		{
		}

		protected override CPDictionary GetDisplayGroups()
		{
			// Tab labels are keyed by the controller's group ids; the organization group has no
			// tab.
			CPDictionary groups = new CPDictionary();
			groups [RPDynamicsCrmMetadataBrowserViewController.DynamicsPresetsGroupId] = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DynamicsCrmCommonEntities);
			groups [RPDynamicsCrmMetadataBrowserViewController.DynamicsAllEntitiesGroupId] = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DynamicsCrmAllEntities);
			return groups;
		}

		protected override CPList GetOrderedKeys(CPDictionary groups) {
			var list = new CPList();
			// Fixes the tab order: presets first, all entities second.
			list.Add (RPDynamicsCrmMetadataBrowserViewController.DynamicsPresetsGroupId);
			list.Add (RPDynamicsCrmMetadataBrowserViewController.DynamicsAllEntitiesGroupId);

			return list;
		}

		protected override string GetSetupDescription()
		{
			// Returns the SetupCrm key as is.
			return EMLocalizationKeys.SetupCrm;
		}

		public override bool DisplayHeaderForSection (CPGridView gridView, int section)
		{
			// The first section is used to show the datasource grid, so don't show its header
			return section == 1;
		}

	}
}
