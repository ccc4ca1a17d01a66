/*
 * Holds one theme option for the popup list: a cloned dashboard whose ThemeId is set to that
 * option, so the cell's thumbnail renders the dashboard in that theme.
 */
using Infragistics.UI.Core;
using System;
using System.Collections.Generic;

namespace Infragistics
{
	/// <summary>
	/// Popup List Item used for theme previews.
	/// 
	/// Note: CPPopupListItemBase commits memory for recycling, so do not allocate large items here!!
	/// </summary>
	public class DashboardThemeThumbnailPopupListItem : CPPopupListItemBase
	{
		public IDashboardDocument Model;
		public string DashboardID;

		public DashboardThemeThumbnailPopupListItem(string contextId, string dbId, IDashboardDocument dashboard, string themeId,
            bool _isSelectedItem, CancellableObjectBlock actionItem)
			: base(contextId, themeId, actionItem)
		{
			DashboardID = dbId;
            // The theme id is assigned to the clone, not to the dashboard passed in.
            Model = dashboard.CloneDashboard();
			Model.ThemeId = themeId;

            IsSelected = _isSelectedItem;

            // A dashboard with no theme id shows the default theme's entry as selected, matching
            // GetTheme's fallback for null ids.
            if (Model.ThemeId == DashboardThemeManager.DefaultThemeId && dashboard.ThemeId == null){
                IsSelected = true;
            }

			SelectionMode = CPPopupListItemSelectionMode.Single;
		}

		public override string CellIdentifier { get { return "dashboardThumb"; } }

		/// <summary>
		/// Size is fixed at 200 by 175 before densifying, whatever the label text.
		/// </summary>
		public override void CalculateSizeToFit(CPLabel measureLabel)
		{
			CalculatedHeight = NativeUIUtility.Utility().Densify(175);
			CalculatedWidth = NativeUIUtility.Utility().Densify(200);
		}

		public override CPPopupListViewCellBase CreateNewCell(string identifier)
		{
			return new DashboardThemeThumbnailPopupCell(this.ContextId, identifier);
		}
	}
}
