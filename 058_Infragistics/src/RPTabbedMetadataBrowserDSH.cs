/*
 * Grid data source helper for a metadata browser whose items are split into named groups shown as
 * tabs. It keeps a dictionary of group lists and the selected group. It builds a tabbed section
 * header once and refreshes it on each request, and it filters the selected group's items by
 * display name. Changing the selected group recomputes whether filtering is offered, which needs
 * either an active search or more than five items in the group. Subclasses supply the displayed
 * groups, their tab order and the setup description.
 */
using System;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.Locales;

namespace Infragistics
{
	public class RPTabbedMetadataBrowserDSH : MetadataBrowserBaseDSH
	{
		public CPDictionary Groups { get; set; }
		/// <summary>
		/// Passed to the header cell, which calls it with the group id when the user switches tabs.
		/// </summary>
		private ObjectBlock _groupChanged;
		
		private string _selectedGroup;
		/// <summary>
		/// Only an actual change of value recomputes EnableFilter.
		/// </summary>
		public string SelectedGroup 
		{
			get
			{
				return _selectedGroup;
			}
			set
			{
				if (value != _selectedGroup)
				{
					_selectedGroup = value;
					this.EnableFilter = this.CanFilter();
				}
			}
		}

		/// <summary>
		/// Sets the item's server-side aggregation flag only when the group supports it and the
		/// item is DataSourceItemMetadata whose aggregation property is non-null and true. Any
		/// other item type leaves the optional value null, so the flag becomes false. The
		/// description cell is told about the group support in either case.
		/// </summary>
		public void SetServerSideAggregationSupportedByGroup(bool isServerSideAggregationSupportedByGroup)
		{
			bool? isServerSideAggregationOptional = null;
			if (this._metadataItem is DataSourceItemMetadata)
			{
				var item = (DataSourceItemMetadata) this._metadataItem;
				isServerSideAggregationOptional = item.GetServerSideAggregationPropertyValue();
			}

			this._metadataItem.ServerSideAggregation = isServerSideAggregationSupportedByGroup && !isServerSideAggregationOptional.IsNullBool() && isServerSideAggregationOptional.UnwrapBool();
			this._descriptionCell.SetServerSideAggregationSupportedByGroup(isServerSideAggregationSupportedByGroup);
		}

		public RPTabbedMetadataBrowserDSH(CPGridViewColumnDefinition columnDefinition, MetadataItem metadataItem, BaseDataSource resourceSource, ObjectBlock groupChanged, ObjectBlock searchChanged, ExecutionBlock changeDataSourceClicked)
			: base(columnDefinition, metadataItem, resourceSource, null, changeDataSourceClicked, searchChanged)
		{
			this._groupChanged = groupChanged;
		}

		/// <summary>
		/// Section 0 never gets a header; other sections get one only when at least one group
		/// exists.
		/// </summary>
		public override bool DisplayHeaderForSection(CPGridView gridView, int section)
		{
			return section != 0 && this.Groups != null && this.Groups.Count > 0;
		}

		RPMetadataTabbedViewSectionHeaderCell _headerCell;
		/// <summary>
		/// The header cell is created once, with groups and order from the subclass hooks, so its
		/// tabs are fixed from then on. Later calls only update its selected group, available
		/// groups, search visibility and background.
		/// </summary>
		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
			if (this._headerCell == null) {
				var groups = this.GetDisplayGroups();
				var orderedKeys = this.GetOrderedKeys(groups);
				this._headerCell = new RPMetadataTabbedViewSectionHeaderCell(this.ContextId, "sectionHeader", groups, orderedKeys, this.SelectedGroup, this._groupChanged, this._searchChanged);
			}
			this._headerCell.Lock = true;
			this._headerCell.SelectedGroup = this.SelectedGroup;
			this._headerCell.AvailableGroups = this.Groups;

			this._headerCell.EnableSearch = this.CanGroupFilter(this.SelectedGroup);
			this._headerCell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor);
			return this._headerCell;
		}

		/// <summary>
		/// With reset, the given groups replace Groups and the selected group's full list goes
		/// through filterBlock. Otherwise only items of the selected group whose lowercased display
		/// name contains filterText are kept, and Groups becomes a dictionary holding just that
		/// group. filterText is not lowercased here, so it must already be lowercase to match.
		/// Example: "sal" keeps "Sales" but not "Revenue".
		/// </summary>
		public void FilterGroup(bool reset, CPDictionary groups, string filterText, ObjectForObjectBlock filterBlock)
		{
			if (reset)
			{
				this.Groups = groups;
				this.Data = (CPList)filterBlock(groups[this._selectedGroup]);
			}
			else
			{
				CPList groupItems = (CPList)groups[this._selectedGroup];
				CPList newItems = new CPList();
				CPDictionary temp = new CPDictionary();
				for (int index = 0; index < groupItems.Count; ++index)
				{
					MetadataItem item = (MetadataItem)groupItems[index];
					if (item.DisplayName.ToLowerInvariant().Contains(filterText))
					{
						newItems.Add(item);
					}
				}
				temp[this._selectedGroup] = newItems;

				this.Groups = temp;
				this.Data = (CPList)filterBlock(temp[this._selectedGroup]);
			}
		}

		/// <summary>
		/// False for a null group. True while the header's search box has text, so the search bar
		/// stays available after filtering shrinks the list. Otherwise true only when the group has
		/// more than five items. Example: six items give true, five give false.
		/// </summary>
		private bool CanGroupFilter(string groupId)
		{
			if (groupId == null)
				return false;

			if (this._headerCell != null && this._headerCell.IsSearching())
				return true;

			return this.Groups != null && this.Groups.ContainsKey(groupId) && ((CPList)this.Groups[groupId]).Count > 5;
		}

		protected override bool CanFilter()
		{
			return this.CanGroupFilter(this._selectedGroup);
		}

		/// <summary>
		/// Builds the description cell from the item's name and the resource data source. The data
		/// source's provider is used for both provider keys, and no action handler is passed, so no
		/// action button is created.
		/// </summary>
		public override MetadataBrowserCellBase GetMetadataBrowserCell()
		{
			return new MetadataBrowserCellBase(this.ContextId, "descriptionCell", this.GetSetupDescription().Localize(), EMLocalizationKeys.SelectDataForVis.Localize(), this._metadataItem.DisplayName, RPDatasourceHelper.GetSubtitleForDataSource(this.ContextId, this._resourceSource), this._resourceSource.Provider, this._resourceSource.Provider, null, this._metadataItem, this._resourceSource, null);
		}

		/// <summary>
		/// Overrides supply the localization key for the description cell's setup text.
		/// </summary>
		protected virtual string GetSetupDescription()
		{
			return null;
		}

		/// <summary>
		/// Overrides supply group ids mapped to tab titles; the header's constructor reads its keys
		/// and titles from this dictionary.
		/// </summary>
		protected virtual CPDictionary GetDisplayGroups()
		{
			return null;
		}

		/// <summary>
		/// A null result makes the header fall back to the dictionary's own key order.
		/// </summary>
		protected virtual CPList GetOrderedKeys(CPDictionary groups)
		{
			return null;
		}
	}
}
