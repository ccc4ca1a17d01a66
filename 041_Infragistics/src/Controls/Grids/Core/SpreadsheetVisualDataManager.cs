/*
 * Builds a SpreadsheetVisualData snapshot of the spreadsheet's current on-screen layout.
 * ExportVisualData adds one header area for each row and column scroll region of the pane manager,
 * one cell area for each pane, and the sheet tab area. Each area takes its bounds from the
 * resolved view. AddRowColumnData then fills in the row or column entries, giving each an index
 * plus a pixel offset and extent scaled by zoom. The lists follow the order of the pane manager's
 * collections.
 */
using System;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Provides means to export and restore the visual data of a spreadsheet.
	/// </summary>
	internal class SpreadsheetVisualDataManager : ISpreadsheetVisualDataManager
	{
		/// <summary>
		/// Exports the visual data of the specified spreadsheet.
		/// </summary>
		/// <param name="spreadsheet">The spreadsheet whose visual state needs to be exported.</param>
		/// <returns>An object that contains the exported visual data</returns>
		public object ExportVisualData(Spreadsheet spreadsheet)
		{
			// Every area collection below is filled on this one object, which is returned as a
			// plain object so callers depend only on the interface.
			Infragistics.Win.UltraWinSpreadsheet.VisualData.SpreadsheetVisualData data = new Win.UltraWinSpreadsheet.VisualData.SpreadsheetVisualData();

			SpreadsheetPaneManager paneManager = spreadsheet.SheetManager;
			SpreadsheetAreaLayoutManager layoutManager = spreadsheet.ViewResolved.GetLayoutManager();

			// row header area
			foreach (SpreadsheetScrollRegion region in paneManager.RowItems)
				data.RowHeaderAreas.Add(this.GetHeaderArea(spreadsheet, region));

			// column header area
			foreach (SpreadsheetScrollRegion region in paneManager.ColumnItems)
				data.ColumnHeaderAreas.Add(this.GetHeaderArea(spreadsheet, region));

			// cell area
			foreach (SpreadsheetPane pane in paneManager.Panes)
				data.CellAreas.Add(this.GetPaneArea(spreadsheet, pane));

			// tab area
			data.TabArea = this.GetTabItemArea(spreadsheet);

			return data;
		}


		/// <summary>
		/// Captures the sheet tab strip: its bounds, plus one entry for each visible tab with its
		/// state flags and color.
		/// </summary>
		private Win.UltraWinSpreadsheet.VisualData.SpreadsheetTabItemAreaVisualData GetTabItemArea(Spreadsheet spreadsheet)
		{
			SpreadsheetTabManager tabs = spreadsheet.TabManager;

			// A hidden tab strip gives null rather than an empty area, so consumers of TabArea
			// must allow for null.
			if (!tabs.IsVisible)
				return null;

			Win.UltraWinSpreadsheet.VisualData.SpreadsheetTabItemAreaVisualData data = new Win.UltraWinSpreadsheet.VisualData.SpreadsheetTabItemAreaVisualData();
			var rect = spreadsheet.ViewResolved.GetTabItemAreaRect();

			data.RelativeBounds = new Portable.VisualData.RectData(rect.X, rect.Y, rect.Width, rect.Height);

			// Only visible tabs are recorded. Their bounds come from LastArrangeRect, so they
			// reflect the most recent arrange pass, not a fresh measurement.
			foreach(var tab in tabs.VisibleTabs)
			{
				var tabRect = tab.LastArrangeRect;
				Win.UltraWinSpreadsheet.VisualData.SpreadsheetTabVisualData tabData = new Win.UltraWinSpreadsheet.VisualData.SpreadsheetTabVisualData();

				// Tabs are identified by the worksheet's sheet index rather than by their position
				// in the strip.
				tabData.SheetIndex = tab.Worksheet.SheetIndex;
				tabData.IsActive = tab.IsActive;
				tabData.IsEditing = tab.IsEditing;
				tabData.IsProtected = tab.IsProtected;
				tabData.IsSelected = tab.IsSelected;
				tabData.Color = Portable.VisualData.ColorData.FromColor(tab.Color);

				tabData.RelativeBounds = new Portable.VisualData.RectData(tabRect.X, tabRect.Y, tabRect.Width, tabRect.Height);

				data.Tabs.Add(tabData);
			}

			return data;
		}

		private Win.UltraWinSpreadsheet.VisualData.SpreadsheetCellAreaVisualData GetPaneArea(Spreadsheet spreadsheet, SpreadsheetPane pane)
		{
			Win.UltraWinSpreadsheet.VisualData.SpreadsheetCellAreaVisualData data = new Win.UltraWinSpreadsheet.VisualData.SpreadsheetCellAreaVisualData();

			// The pane's rows and columns come from its own row and column scroll regions. Both
			// are read with header false, so they use ItemPositions.
			Portable.Rect rect = spreadsheet.ViewResolved.GetPaneRect(pane);
			data.RelativeBounds = new Portable.VisualData.RectData(rect.X, rect.Y, rect.Width, rect.Height);

			// columns
			this.AddRowColumnData(pane.ColumnScrollRegion, /*header*/false, data.Columns);

			// rows
			this.AddRowColumnData(pane.RowScrollRegion, /*header*/false, data.Rows);

			return data;
		}

		private Win.UltraWinSpreadsheet.VisualData.SpreadsheetHeaderAreaVisualData GetHeaderArea(Spreadsheet spreadsheet, SpreadsheetScrollRegion scrollRegion)
		{
			Win.UltraWinSpreadsheet.VisualData.SpreadsheetHeaderAreaVisualData data = new Win.UltraWinSpreadsheet.VisualData.SpreadsheetHeaderAreaVisualData();
			
			Portable.Rect rect = spreadsheet.ViewResolved.GetRect(scrollRegion);
			data.RelativeBounds = new Portable.VisualData.RectData(rect.X, rect.Y, rect.Width, rect.Height);

			// Passing true here makes AddRowColumnData read ActualItemPositions instead of
			// ItemPositions.
			this.AddRowColumnData(scrollRegion, /*header*/true, data.Items);

			return data;
		}

		/// <summary>
		/// Appends one entry to the list for each item position of the scroll region.
		/// </summary>
		private void AddRowColumnData(SpreadsheetScrollRegion scrollRegion, bool isHeader, Win.UltraWinSpreadsheet.VisualData.SpreadsheetRowColumnVisualDataList list)
		{
			// Header areas use ActualItemPositions and cell panes use ItemPositions. Both get the
			// same pixel conversion below.
			Infragistics.Collections.ObservableCollectionExtended<WorksheetItemPosition> itemPositions = isHeader ? scrollRegion.ActualItemPositions : scrollRegion.ItemPositions;

			foreach(WorksheetItemPosition pos in itemPositions)
			{
				Win.UltraWinSpreadsheet.VisualData.SpreadsheetRowColumnVisualData data = new Win.UltraWinSpreadsheet.VisualData.SpreadsheetRowColumnVisualData();

				data.Index = pos.Index;
				// Positions are held in item units. They are converted to pixels and then
				// multiplied by the zoom level. For example, if an extent converts to 20 pixels
				// and ZoomLevel is 1.5, the stored Extent is 30.
				data.Offset = scrollRegion.ConvertItemUnitsToPixels(pos.Offset) * scrollRegion.ZoomLevel;
				data.Extent = scrollRegion.ConvertItemUnitsToPixels(pos.Extent) * scrollRegion.ZoomLevel;

				list.Add(data);
			}
		}
	}
}
