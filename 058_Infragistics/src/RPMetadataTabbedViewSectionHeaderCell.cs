/*
 * Section header that shows one tab per group above an optional search bar inherited from the
 * search cell. The constructor builds a themed tabbed view and adds tabs in the requested key
 * order. It records each tab's group id by position, so a tab change can be mapped back to the id
 * the caller expects. Switching tabs clears the search text. When search is enabled, SizeChanged
 * splits the height evenly between the tabs and the search bar.
 */
using System;
using Infragistics.ReportPlus.Utilities;

namespace Infragistics
{
	public class RPMetadataTabbedViewSectionHeaderCell : RPMetadataSearchCell
	{
		public CPDictionary AvailableGroups { get; set; }
		public string SelectedGroup { get; set; }
		public CPTabbedView TabbedView
		{
			get { return this._tabbedView; }
		}

		private CPTabbedView _tabbedView;
		private CPDictionary _groupNames;
		/// <summary>
		/// Group ids in tab order; tab index i maps to entry i.
		/// </summary>
		private CPList _visibleGroupIds;

		public RPMetadataTabbedViewSectionHeaderCell(string contextId, string identifier, CPDictionary tabs, CPList orderedTabKeys, string selectedGroup, ObjectBlock groupChangedBlock, ObjectBlock searchChangedBlock) 
			: base(contextId, searchChangedBlock) 
		{
			this._groupNames = tabs;
			ObjectBlock groupChanged = groupChangedBlock;
			this._visibleGroupIds = new CPList();

			this._tabbedView = new CPTabbedView(this.ContextId);
			this._tabbedView.SetTabAdditionalPadding(this.CurrentTheme.Padding15);
			this._tabbedView.SetTabSpacing(this.CurrentTheme.Padding10);
			this._tabbedView.SetSeparatorSize(0);
			this._tabbedView.IgnoreSmallScreenFillHeader = true;
			this._tabbedView.SetBackgroundLineVisiblity(false);
			this._tabbedView.SetSelectedFont(this.CurrentTheme.BoldFont);
			this._tabbedView.SetOpacities(this.CurrentTheme.RestOpacity, this.CurrentTheme.DisabledOpacity);
			this._tabbedView.SetBackgroundColor(this.CurrentTheme.MainSecondaryBackgroundColor);
			this._tabbedView.HeaderHeight = this.CurrentTheme.MediumHitSize;
			this._tabbedView.SetFont((float)this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);

			int selectedIndex = -1;
			int itemCounter = 0;
			// Uses orderedTabKeys when given, otherwise the dictionary's own key order. Each key
			// must have a title in tabs.
			var keys = (orderedTabKeys == null ? this._groupNames.GetKeys() : orderedTabKeys);
			for (int i = 0; i < keys.Count; i++)
			{
				string key = (string)keys[i];
				if (selectedGroup != null && key.Equals(selectedGroup))
				{
					selectedIndex = itemCounter;
				}

				++itemCounter;

				this._tabbedView.AddItem(new CPView(this.ContextId), (string)this._groupNames[key]);
				this._visibleGroupIds.Add(key);
			}

			// Navigation happens only for an index above 0, so a match on the first tab, or no
			// match (-1), leaves the view on its default tab. Example: keys A, B, C with "B"
			// selected give index 1, and the view moves to the second tab.
			if (selectedIndex > 0)
			{
				this._tabbedView.NavigateToItem(selectedIndex);
			}

			// The handler passes the group id for the chosen tab index to groupChanged, then
			// empties the search box if a search bar exists.
			this._tabbedView.AddTabNavigatedHandler(
				(int i) =>
			{
				groupChanged((String)this._visibleGroupIds[i]);
				if (this._searchBar != null)
				{
					this._searchBar.SearchTextbox.SetText("");
				}			
			});

			this.AddSubview(this._tabbedView);
		}

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			if (this.EnableSearch)
			{
				this.MeasureView(this._tabbedView, 0, 0, w, h / 2);
				// The search bar is present here because enabling search creates it.
				this.MeasureView(this._searchBar, 0, h / 2, w, h / 2);
			}
			else
			{
				this.MeasureView(this._tabbedView, 0, 0, w, h);
			}
		}

		/// <summary>
		/// Lets subclasses run only the base cell's size handling, skipping the tab and search
		/// layout of this class.
		/// </summary>
		protected void ParentSizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
		}
	}
}
