/*
 * Shows a widget's tabular result as a scrolling grid with fixed left and right columns, sorting,
 * expandable hierarchy rows, cell tooltips and optional paging. Loaded data arrives through
 * DataUpdatedBlock in GetWidgetDataSuccess, which calls UpdateData; UpdateData filters the result
 * in ProcessResultForGrid, applies client sorting or starts a server-sort reload, and then
 * rebuilds every column definition in the data source helper before refreshing the grid. Sort and
 * expansion requests from cells come back through ColumnSortingChanged and RowExpansionChanged,
 * which change the widget model or the helper's sorts and then reload. An expansion reload is
 * animated row by row while _expandingRowIndex holds the expanding row, and that field is -1 at
 * all other times. Paging state lives on WidgetWrapper and is copied to and from GridPagingView in
 * both directions.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;
using TorraRix;
using Reveal.Sdk;
using System.Windows.Input;
using System.Windows.Media.Animation;
using Infragistics.ReportPlus;
using System.Linq;

namespace Infragistics {
	/// <summary>
	/// The instance is the cell delegate and paging delegate for its own grid and pager, so sort,
	/// expansion, click and page events from them come back as calls on this object.
	/// </summary>
	public class GridVisualization : BaseVisualization, GridVisualizationCellDelegate, IGridPagingDelegate {

		/// <summary>
		/// Read only in the constructor to size header and body rows, so changing these statics
		/// affects only grids created afterwards.
		/// </summary>
		public static string HeaderGuideItemName = CPTheme.ItemGuideStyleMedium;
		public static string CellGuideItemName = CPTheme.ItemGuideStyleMedium;

		/// <summary>
		/// Tooltip item key for the actions popup opened from the right fixed column; the tooltip
		/// overrides compare against it to pick the anchor and to turn off hover actions for it.
		/// </summary>
		private const string ACTIONS = "Actions";
		/// <summary>
		/// Placeholder tooltip item shown when hovering finds no usable cell; GetTooltipOriginPoint
		/// maps it to the origin.
		/// </summary>
		private const string FAKE_CELL_ITEM = "ig.fake.cell.item";

		/// <summary>
		/// Data source of _gridView: holds the column definitions in three groups, the column sort
		/// infos and the current data table.
		/// </summary>
		protected GridVisualizationDataSourceHelper _dsh;
		protected CPGridView _gridView;
		protected GridPagingView _gridPagingView;
		/// <summary>
		/// True once sorting is done locally on the loaded table instead of by query; a hard reset
		/// clears it, and so does an expanded XMLA hierarchy, which moves sorting to the server.
		/// </summary>
		private bool _hasClientSort = false;
		private bool _isRawData;
		/// <summary>
		/// Set just before a server-sort reload, so that the UpdateData run after that reload skips
		/// the branch that started it; UpdateData clears it once the branch checks are done.
		/// </summary>
		private bool _reloadingExpandedRowData = false;
		/// <summary>
		/// Sort on an ad hoc hierarchy column, kept across reloads so it can be applied again to
		/// the rebuilt columns.
		/// </summary>
		private GridColumnSortInfo _hierarchySortInfo = null;
		private bool _hasExpandedRow = false;
		private bool _isExpanding = false;
		/// <summary>
		/// -1 when no incremental expansion is pending; otherwise the row whose child rows
		/// GetWidgetDataSuccess animates in or out.
		/// </summary>
		private int _expandingRowIndex = -1;
		private int _expandingColIndex = -1;
		/// <summary>
		/// Number of child rows to animate; counted before the reload when collapsing and after it
		/// when expanding.
		/// </summary>
		private int _numberOfRowsAnimating = 0;
		private string _tooltipCellValue = null;
		private int _tooltipCellRow = -1;
		private int _tooltipCellCol = -1;
		/// <summary>
		/// Result after hidden-column removal and statistical processing; header labels, tooltips
		/// and hit-testing read this rather than WidgetWrapper.Data.
		/// </summary>
		private IDataTableResult _actualData;
		private bool _isExpandedSSAS = false;
		/// <summary>
		/// Cell the current tooltip is anchored to; when it sits in the right fixed column the
		/// tooltip is treated as the actions popup.
		/// </summary>
		protected CPGridViewCellBase _tooltipCell = null;

		/// <summary>
		/// isDisplayedAsRawData turns off row expansion, because UpdateData passes its negation as
		/// the canExpandRow flag of each column.
		/// </summary>
		public GridVisualization(String contextId, bool isDisplayedAsRawData) : base(contextId) {
			this._isRawData = isDisplayedAsRawData;
			// Every completed data load runs GetWidgetDataSuccess.
			this.DataUpdatedBlock = new ExecutionBlock(GetWidgetDataSuccess);

			// create grid
			this._gridView = new CPGridView(ContextId);
			this._gridView.IsFocusable = false;
			this._gridView.HeaderHeight = CurrentTheme.ResolveItemGuide(HeaderGuideItemName).Height;
			this._gridView.RowHeight = CurrentTheme.ResolveItemGuide(CellGuideItemName).Height;
			this._gridView.SelectionType = CPGridViewSelectionType.CrossCellSelection;
			this._gridView.UpdateDataOnSizeChanged = false;
			this._gridView.RowSeparatorHeight = 0;

			// The hover handler exists only with hover action tooltips; without them CellClicked
			// activates cells on click instead.
			if (this._actionsOnHoverTooltipEnabled) {
				this._gridView.MouseMovedWhileNotDownBlock = (double x, double y) => {
					// Nothing is hit-tested until a result has been processed, since CellAtPoint
					// reads the dimension count of _actualData.
					if (this._actualData != null) {
						this.UpdateMousePosition(x, y);
						CPCellPath cellPath = this.CellAtPoint(x, y);
						CPGridViewCellBase cell = cellPath != null ? this._gridView.CellAtPath(cellPath) : null;
						bool found = false;
						// Only enabled expansion cells can open a tooltip on hover; their label
						// text becomes the tooltip title.
						if (cell != null && !cell.IsDisabled() && cell is RPExpansionCell) {
							RPExpansionCell expandCell = (RPExpansionCell) cell;
							found = this.CellActivated(expandCell.TextLabel.GetText(), cellPath, expandCell.CanDrillDown, x, y, false);
						}

						// The placeholder is shown at the origin, a point that
						// IsPointerNearDataPoint reports as not near a data point.
						if (!found)
							this.CreateAndDisplayAdorners(FAKE_CELL_ITEM, 0, 0, false);
					}
				};
			}

			// Persists a user column resize: the width is converted back with Dedensify and stored
			// on the column style whose name matches the column key, or on a new style appended to
			// the settings.
			this._gridView.ColumnWidthChangedBlock = (int index, double value) => {
				value = NativeUIUtility.Utility().Dedensify(value);
				CPGridViewColumnDefinition colDef = this._dsh.GetColumnDefinitionForIndex(index);

				VisualizationColumnStyle colStyle = GetColumnStyle(colDef.Key);
				if (colStyle == null) {
					colStyle = new VisualizationColumnStyle();
					colStyle.ColumnName = colDef.Key;
					colStyle.Width = value;

					this.Settings.VisualizationColumns.Add(colStyle);
				} else {
					colStyle.Width = value;
				}

				// While the widget still has its initial type, the initial settings are pointed at
				// the current settings so they also hold the new width.
				if (this.WidgetWrapper.WidgetType == this.WidgetWrapper.InitialWidgetType) {
					this.WidgetWrapper.InitialVisualizationSettings = this.Settings;
				}
			};
			this.AddSubview(this._gridView);

			// The helper is created after the grid is configured and then bound as its data
			// source; subclasses can supply another helper through CreateDataSourceHelper.
			this._dsh = this.CreateDataSourceHelper();
			this._gridView.SetDataSource(this._dsh);
		}

		protected virtual GridVisualizationDataSourceHelper CreateDataSourceHelper() {
			return new GridVisualizationDataSourceHelper(this.ContextId);
		}

		/// <summary>
		/// The cast throws InvalidCastException if the widget's visualization settings are not grid
		/// settings.
		/// </summary>
		public GridVisualizationSettings Settings {
			get {
				return (GridVisualizationSettings)this.WidgetWrapper.Widget.VisualizationSettings;
			}
		}

		public override void VisualizationLostFocus() {
			// Passes -1, which matches no column index, when the visualization loses focus.
			this._gridView.ResizeColumnAtIndex(-1);
		}

		/// <summary>
		/// All three colors come from the theme foreground at fixed opacities, so they follow theme
		/// changes.
		/// </summary>
		public override void ApplyTheme() {
			base.ApplyTheme();
			this._gridView.RowSeparatorColor = GetRowSeparatorColor(Theme);
			this._dsh.GrandTotalBorderColor = GetGrandTotalBorderColor(Theme);
			this._dsh.ExternalBorderColor = GetExternalBorderColor(Theme);
		}

		/// <summary>
		/// An empty list leaves the current sort mode unchanged; entries are added to the helper's
		/// existing sorts without clearing them, and each one must be a GridColumnSortInfo or the
		/// cast throws.
		/// </summary>
		public void SetClientSorts(CPList clientSorts) {
			if (clientSorts.Count > 0) {
				this._hasClientSort = true;
				for (int i=0; i<clientSorts.Count; i++) {
					GridColumnSortInfo sort = (GridColumnSortInfo)clientSorts[i];
					this._dsh.AddColumnSortInfo(sort);
				}
			}
		}

		public GridVisualizationDataSourceHelper GetHelper() {
			return this._dsh;
		}

		/// <summary>
		/// All three column groups are emptied, so every UpdateData rebuilds the columns from
		/// nothing.
		/// </summary>
		private void ResetGrid() {
			this._dsh.FixedLeftColumnDefinitions.Clear();
			this._dsh.ColumnDefinitions.Clear();
			this._dsh.FixedRightColumnDefinitions.Clear();
		}

		public void ScrollToLastColumn(double duration, ExecutionBlock finished) {
			// Horizontal offset of the last page of columns: content 1200 wide in a view 400 wide
			// gives x = 800; the vertical offset is kept.
			double x = this._gridView.GetContentWidth() - this._gridView.CurrentWidth;
			double y = this._gridView.GetContentOffsetY();
			this._gridView.ScrollTo(x, y, duration, finished);
		}

		/// <summary>
		/// A soft reset keeps both the helper's sorts and the client-sort mode.
		/// </summary>
		public override void ResetVisualization(bool hard) {
			if (hard) {
				this._dsh.ClearColumnSortInfos();
				this._hasClientSort = false;
			}
		}

		protected override void ReloadData() {
			base.ReloadData();

			// First load in a viewer with paging on: copy the page state saved on the wrapper into
			// the pager before fetching, so the fetch and the pager agree on the page.
			if (!this.IsInEditorView && this.HasData() && WidgetWrapper.PagingEnabled && !WidgetWrapper.AlreadyLoaded) {
				if (this._gridPagingView != null) {
					this._gridPagingView.CurrentPage = WidgetWrapper.PagingCurrentPage;
					this._gridPagingView.PageStartIndex = WidgetWrapper.PagingStartIndex;
					this._gridPagingView.PageEndIndex = WidgetWrapper.PagingEndIndex;
					this._gridPagingView.PageSize = WidgetWrapper.PagingPageSize;
					this._gridPagingView.TotalItems = WidgetWrapper.PagingTotalItems;
					this._gridPagingView.TotalPages = WidgetWrapper.PagingTotalPages;
				}
				this.ReloadDataFromDataLayer(true);
			} else if (this.IsInEditorView && !this.HasData() && !this.WidgetWrapper.Widget.VisualizationDataSpec.IsEmpty) {
				this.ReloadDataFromDataLayer(false);
			} else {
				this.UpdateData(true);
			}
		}

		/// <summary>
		/// Returns the hidden flag of the first spec column with that exact name, and false for
		/// unknown names; the cast throws if the spec is not a grid data spec.
		/// </summary>
		private bool IsColumnHidden(string name) {
			GridVisualizationDataSpec gridSpec = (GridVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec;

			for (int i = 0; i < gridSpec.Columns.Count; i++) {
				TabularColumnSpec column = gridSpec.Columns[i];
				if (column.Name == name) return column.IsHidden;
			}

			return false;
		}

		/// <summary>
		/// Sets _actualData from the wrapper's data, or to null when no data is loaded.
		/// </summary>
		private void ProcessResultForGrid() {
			IDataTableResult rData = this.WidgetWrapper.Data;

			if (rData == null) {
				this._actualData = null;
				return;
			}

			this._actualData = rData;

			// if the widget spec is GridVisualizationDataSpec and 
			// there are hidden columns in the spec we should remove them
			if (this.WidgetWrapper.Widget.VisualizationDataSpec is GridVisualizationDataSpec) {
				GridVisualizationDataSpec gridSpec = (GridVisualizationDataSpec)this.WidgetWrapper.Widget.VisualizationDataSpec;
				if (gridSpec.HasHiddenColumns) {
					// Builds a new DataTableResult from the JSON form of the loaded result and
					// removes the hidden columns from that new result's table.
					this._actualData = new DataTableResult((Dictionary<string, object>)rData.ToJson());
					DataTableBase byDefRef = (DataTableBase)((DataTableResult)this._actualData).Table;
					byDefRef = gridSpec.RemoveTableHiddenColumns(byDefRef);
					((DataTableResult)this._actualData).Table = byDefRef;
				}
			}

			// Results with statistical functions are reshaped for the grid using the initial
			// settings and widget type.
			if (DataTableResultHelper.IsResultWithStatisticalFunctions(this.WidgetWrapper.Widget, this._actualData)) {
				this._actualData = DataTableResultHelper.ProcessStatisticalResultForGrid(this.WidgetWrapper.Widget, this._actualData, this.WidgetWrapper.InitialVisualizationSettings, this.WidgetWrapper.InitialWidgetType);
			}
		}

		protected virtual void UpdateData(bool render) {
			this.ResetGrid();

			// Computed before the result is processed, because both the sort branches and the
			// column flags below depend on it.
			this._hasExpandedRow = this.HasExpandedRow();

			this.ProcessResultForGrid();

			IDataTableResult data = this._actualData;

			this._isExpandedSSAS = this._hasExpandedRow && this.WidgetWrapper.Widget.DataSpec is XmlaDataSpec;

			// Expanded XMLA hierarchy with client sorts: the client sorts are dropped and the data
			// is fetched again so the server orders it; the early return leaves the grid as it is
			// until that reload calls back.
			if (this._isExpandedSSAS && !this._reloadingExpandedRowData) {
				if (this._hasClientSort) {
					//Do server sorting only
					this._hasClientSort = false;
					this._hierarchySortInfo = null;
					this._dsh.ClearColumnSortInfos();
					this._reloadingExpandedRowData = true;
					this.ReloadDataFromDataLayer(false);
					return;
				}
			} else if (this._hasExpandedRow && this._hasClientSort && !this._reloadingExpandedRowData) {
				// Tabular hierarchy with expanded rows: only the primary sort (SortIndex 0) is
				// kept, and it is remembered as the hierarchy sort only when it is on an ad hoc
				// field; the loop runs backwards over the wrapper's sort list.
				for (int i = this.WidgetWrapper.GridColumnSorts.Count - 1; i >= 0; i--) {
					GridColumnSortInfo info = (GridColumnSortInfo)this.WidgetWrapper.GridColumnSorts[i];
					if (info.SortIndex != 0) {
						this._dsh.RemoveColumnSortInfo(info.ColumnIndex);
					} else {
						this._hierarchySortInfo = DataSpevelviDex.IsAdHocField(this.WidgetWrapper.Widget.VisualizationDataSpec, info.ColumnIndex) ? info : null;
					}
				}
				this.WidgetWrapper.GridColumnSorts = this._dsh.GetColumnSorts();

				// Outside an expansion the remaining sort is written into the model and a server
				// query is sent; during an expansion the loaded data is used as it is.
				if (this._expandingRowIndex == -1) {
					//Send Query for Server Sorting Only
					this._reloadingExpandedRowData = true;
					DataSpevelviDex.AddExpandedSortOnModel(this.WidgetWrapper.Widget.DataSpec, this.WidgetWrapper.Widget.VisualizationDataSpec, data, this.WidgetWrapper.GridColumnSorts);
					this.ReloadDataFromDataLayer(false);
					return;
				}
			} else if (data != null && this._hasClientSort && !this._hasExpandedRow) {
				// client sort when no expanded rows
				data = this.SortData(data);
			}

			this._reloadingExpandedRowData = false;

			if (data != null) {
				// Paging is set up before SetDataTable, because ConfigureGridPaging treats a
				// helper with no data table yet as the first load.
				this.ConfigureGridPaging(data);

				this._dsh.SetDataTable(data);
				this._dsh.DataSpec = this.WidgetWrapper.Widget.DataSpec;
				this._dsh.Widget = this.WidgetWrapper.Widget;
				// Number of dimension columns, used below to choose which columns are fixed on the
				// left.
				int dimensions = DataTableResultHelper.GetDimensionColumnCount(data);
				for (int i = 0; i < DataTableResultHelper.GetColumnCount(data); i++) {
					GridColumnSortInfo info = null;
					DashboardDataType dataType = DataTableResultHelper.GetColumnTypeAtIndex(data, i);
					DashboardSortingType colSortType = DataTableResultHelper.GetColumnAtIndex(data, i).Sorting;
					string name = DataTableResultHelper.GetNameForColumnAtIndex(data, i);

					// Sorts sent with the result are taken into the helper only when no client
					// sort is active; each one is numbered with the helper's current
					// NumberOfSorts.
					if (!this._hasClientSort && colSortType != DashboardSortingType.None) {
						info = new GridColumnSortInfo(colSortType, this._dsh.NumberOfSorts, i, name);
						this._dsh.AddColumnSortInfo(info);
					}

					if (DataSpevelviDex.IsAdHocField(this.WidgetWrapper.Widget.VisualizationDataSpec, i) && this._hierarchySortInfo != null) {
						// A hierarchy sort on column 0 of a date ad hoc field is skipped here;
						// otherwise the remembered hierarchy sort takes the name of the column
						// currently at this index.
						bool skipCheck = this._hierarchySortInfo.ColumnIndex == 0 && DataSpevelviDex.IsDateAdHocField(this.WidgetWrapper.Widget.VisualizationDataSpec);
						if (!skipCheck) {
							info = this._dsh.GetSortInfo(this._hierarchySortInfo.ColumnIndex);
							this._hierarchySortInfo.ColumnName = name;
							info = this._hierarchySortInfo;
						}
					}

					// The ad hoc field count is hierarchy levels minus the ad hoc base level, for
					// example 4 levels from base 1 gives 3; multi-column sorting is allowed only
					// when no row is expanded.
					GridVisualizationColumn colDef = this.CreateGridVisualizationColumn(i, this.Settings, dataType, name, !this._isRawData, DataSpevelviDex.GetNumberOfHierarchyLevels(this.WidgetWrapper.Widget.VisualizationDataSpec, data) - DataSpevelviDex.GetAdHocBaseLevel(this.WidgetWrapper.Widget.VisualizationDataSpec), this.HeaderCellSortEnabled, !this._hasExpandedRow);
					colDef.headerText = this.GetHeaderLabel(i);
					//Tweak for: In grid view, columns are too small automatically 
					double minimum = NativeUIUtility.Utility().Densify(75);
					if (colDef.Width == null) {
						// Used only when the column definition has no width of its own: the saved
						// or type-based width, never below the minimum; an Int column with no
						// saved width gets max(75, 130) = 130 before density.
						colDef.Width = CPColumnWidth.CreateWithFixedWidth(System.Math.Max(minimum, this.GetColumnWidth(dataType, this.GetColumnStyle(name))));
						colDef.Width.MinimumWidth = minimum;
					}

					colDef.SetTheme(this.Theme);
					colDef.CellDelegate = this;

					// Column 0 is fixed when the style asks for fixed left columns, and every
					// dimension column is fixed when there are fewer than 5 of them: 3 dimensions
					// fix columns 0 to 2, while 5 fix only column 0 and only with that style.
					if (i == 0 && this.Settings.Style != null && this.Settings.Style.FixedLeftColumns || (dimensions < 5 && i < dimensions)) {
						this._dsh.FixedLeftColumnDefinitions.Add(colDef);
					} else {
						this._dsh.ColumnDefinitions.Add(colDef);
					}

					// When the result has a totals row, the grand total row index is the last row
					// of section 0; every column sets the same value.
					colDef.HasTotalsRow = DataTableResultHelper.HasTotalsRow(data);
					if (colDef.HasTotalsRow) {
						this._dsh.GrandTotalRowIndex = this._dsh.GetNumberOfRowsInSection(0) - 1;
					}
				}

				// A narrow right fixed column is added only when actions are triggered by a hover
				// icon and at least one action exists; clicks in it open the actions popup in
				// CellClicked.
				if (this.WidgetWrapper.Widget.ActionsModel != null
					&& this.WidgetWrapper.Widget.ActionsModel.Trigger == DashboardActionTriggerType.HoverIcon
					&& this.WidgetWrapper.Widget.ActionsModel.Actions.Count > 0) {

					GridVisualizationColumn actionsCol = new GridVisualizationColumn(this.ContextId, Settings, DashboardDataType.String, "linkedCol", false, 0, false, false, false, false);
					actionsCol.headerText = "";
					actionsCol.Width = CPColumnWidth.CreateWithFixedWidth(NativeUIUtility.Utility().Densify(50));
					actionsCol.SetTheme(this.Theme);
					actionsCol.CellDelegate = this;
					actionsCol.HasTotalsRow = DataTableResultHelper.HasTotalsRow(data);
					this._dsh.FixedRightColumnDefinitions.Add(actionsCol);
				}

				// The helper is invalidated in every case, but the grid reloads only when render
				// is true; during an expansion the caller animates rows instead.
				this._dsh.InvalidateData();

				if (render) {
					this._gridView.UpdateData(true);
				}
			} else {
				// No result: ToggleNoData(false) also hides the grid.
				ToggleNoData(false);
			}
		}

		protected virtual GridVisualizationColumn CreateGridVisualizationColumn(int dataPos, GridVisualizationSettings gridSettings, DashboardDataType dataType, String colName, bool canExpandRow, int numOfAdhocFields, bool canSort, bool canMultiSort) {
			return new GridVisualizationColumn(this.ContextId, gridSettings, dataType, colName, canExpandRow, numOfAdhocFields, canSort, canMultiSort, this.IsInEditorView, CanFilterBy());
		}

		protected override void ToggleNoData(bool hasData) {
			base.ToggleNoData(hasData);
			this._gridView.IsHidden = !hasData;
		}

		/// <summary>
		/// Linear scan returning the first style whose name matches, or null.
		/// </summary>
		private VisualizationColumnStyle GetColumnStyle(String columnName) {
			VisualizationColumnStyle colStyle = null;
			for (int i = 0; i < this.Settings.VisualizationColumns.Count; i++) {
				colStyle = this.Settings.VisualizationColumns[i];
				if (colStyle.ColumnName == columnName)
					return colStyle;
			}
			return null;
		}

		public override void SizeChanged(double w, double h) {
			base.SizeChanged(w, h);

			// With paging, the pager gets its own height plus padding above and below, and the
			// grid gets the rest minus one more padding: h 500, pager 40, padding 8 gives
			// pagingHeight 56 and grid 436, with the pager at y 436.
			if (this.WidgetWrapper != null && Settings.PagedRows && this._gridPagingView != null) {
				double pagingHeight = this._gridPagingView.GetComponentHeight() + CurrentTheme.Padding3 * 2;
				double gridHeight = h - pagingHeight - CurrentTheme.Padding3;
				MeasureView(this._gridView, 0, 0, w, gridHeight);
				MeasureView(this._gridPagingView, 0, gridHeight, w, pagingHeight);
			} else {
				MeasureView(this._gridView, 0, 0, w, h);
			}
		}

		/// <summary>
		/// A width saved on the column style wins; otherwise the type decides: String 200, Int 130,
		/// Date 180, Double or Decimal 140, and 200 for any other type, all converted with Densify.
		/// </summary>
		private double GetColumnWidth(DashboardDataType dataType, VisualizationColumnStyle columnStyle) {
			double retVal = 200;

			if (columnStyle != null && !NativeDataLayerUtility.IsNullDouble(columnStyle.Width)) {
				return NativeUIUtility.Utility().Densify((double)NativeDataLayerUtility.UnwrapDouble(columnStyle.Width));
			}

			if (dataType == DashboardDataType.String) {
				retVal = 200;
			} else if (dataType == DashboardDataType.Int) {
				retVal = 130;
			} else if (dataType == DashboardDataType.Date) {
				retVal = 180;
			} else if (dataType == DashboardDataType.Double || dataType == DashboardDataType.Decimal) {
				retVal = 140;
			}

			return NativeUIUtility.Utility().Densify(retVal);
		}

		/// <summary>
		/// These helpers return the theme foreground with only its alpha changed: 20 percent for
		/// separators and outer borders, 60 percent for grand total and fixed borders.
		/// </summary>
		public static Color GetRowSeparatorColor(DashboardTheme theme) {
			return ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_20));
		}

		public static Color GetGrandTotalBorderColor(DashboardTheme theme) {
			return ColorUtility.ConvertToNative(ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_60));
		}

		public static Color GetExternalBorderColor(DashboardTheme theme) {
			return ColorUtility.ConvertToNative(GetExternalBorderColorInt(theme));
		}

		public static int GetExternalBorderColorInt(DashboardTheme theme) {
			return ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_20);
		}

		public static Color GetFixedBorderColor(DashboardTheme theme) {
			return ColorUtility.ConvertToNative(GetFixedBorderColorInt(theme));
		}

		public static int GetFixedBorderColorInt(DashboardTheme theme) {
			return ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_60);
		}

		public static Color GetVerticalSeparatorColor(DashboardTheme theme) {
			return ColorUtility.ConvertToNative(GetVerticalSeparatorColorInt(theme));
		}

		public static int GetVerticalSeparatorColorInt(DashboardTheme theme) {
			return ColorUtility.TransitionAlpha(theme.ForegroundColor, DashboardTheme.OPACITY_20);
		}

		/// <summary>
		/// One unit of border, converted with Densify.
		/// </summary>
		public static double GetBorderWidth() {
			return NativeUIUtility.Utility().Densify(1);
		}

		/// <summary>
		/// Builds two arrays for the table sort: colSorts gives each column 0 for none, 1 for
		/// ascending and 2 for descending, and sortOrderings gives the column index for each sort
		/// priority. Example with 3 columns, column 2 ascending at priority 0 and column 0
		/// descending at priority 1: colSorts [2,0,1], sortOrderings [2,0].
		/// </summary>
		private IDataTableResult SortData(IDataTableResult data) {
			this._dsh.AdjustAvailableSorts(data, this._hierarchySortInfo);

			int count = data.Table.ColumnCount;
			int[] colSorts = new int[count];
			int[] sortOrderings = new int[this._dsh.NumberOfSorts];
			for (int i = 0; i < count; i++) {
				TableColumn column = DataTableResultHelper.GetColumnAtIndex(data, i);
				int adHocIndex = -1;
				// Only the hierarchy column passes its index, so the lookup by name can tell the
				// ad hoc sort apart from the others.
				if (this._hierarchySortInfo != null && i == this._hierarchySortInfo.ColumnIndex) {
					adHocIndex = this._hierarchySortInfo.ColumnIndex;
				}
				GridColumnSortInfo info = this._dsh.GetSortInfoByColumnName(column.Name, adHocIndex);

				if (info == null) {
					colSorts[i] = 0;
				} else {
					// Each sort info is moved to the position where its column name was found in
					// this table.
					info.ColumnIndex = i;
					colSorts[i] = info.SortType == DashboardSortingType.Ascending ? 1 : 2;
					sortOrderings[info.SortIndex] = info.ColumnIndex;
				}
			}
			// The sorted table is wrapped in a new result carrying the same widget id and
			// MaxCells.
			return new DataTableResult(data.WidgetId, data.Table.SortedTable(colSorts, sortOrderings), data.MaxCells);
		}

		/// <summary>
		/// The change text is "Clear all", "Ascending", "Descending" or anything else, which means
		/// no sort. In the editor the sort is written onto the spec columns and the data is fetched
		/// again; in a viewer the sort is kept in the helper and applied locally.
		/// </summary>
		public void ColumnSortingChanged(String change, int columnIndex) {
			if (this.IsInEditorView) {
				this._dsh.ClearColumnSortInfos();

				CPList sortables = this.WidgetWrapper.Widget.VisualizationDataSpec.GetAllColumns();
				// Spec columns are matched to the clicked column by display caption, so two
				// columns with the same caption both take the sort.
				string displayName = DataTableResultHelper.GetLabelForColumnAtIndex(this._actualData, columnIndex);
				for (int i = 0; i < sortables.Count; i++) {
					BaseColumnSpec sortable = (BaseColumnSpec) sortables[i];
					if (change.Equals("Clear all")) {
						//Sort all done using dataspec to be SQL Query friendly
						sortable.Sorting = DashboardSortingType.None;
					} else if (displayName == sortable.DisplayCaption) {
						if (change.Equals("Ascending")) {
							sortable.Sorting = DashboardSortingType.Ascending;
						} else if (change.Equals("Descending")) {
							sortable.Sorting = DashboardSortingType.Descending;
						} else { 
							sortable.Sorting = DashboardSortingType.None;
						}
					}
				}
				this.ReloadDataFromDataLayer(false);
			} else {
				//Client Sort only support
				this._hasClientSort = true;

				if (change.Equals("Clear all")) {
					this._dsh.ClearColumnSortInfos();
					this._hierarchySortInfo = null;
				} else if (change.Equals("None")) {
					this._dsh.RemoveColumnSortInfo(columnIndex);
					if (DataSpevelviDex.IsAdHocField(this.WidgetWrapper.Widget.VisualizationDataSpec, columnIndex)) {
						this._hierarchySortInfo = null;
					}
				} else {
					// With expanded rows only one sort is kept at a time, matching the
					// primary-sort rule in UpdateData.
					if (this._hasExpandedRow) {
						this._dsh.ClearColumnSortInfos();
					}
					GridColumnSortInfo info = new GridColumnSortInfo(change.Equals("Ascending") ? DashboardSortingType.Ascending : DashboardSortingType.Descending, this._dsh.GetNewSortIndex(columnIndex), columnIndex, DataTableResultHelper.GetNameForColumnAtIndex(this._dsh.GetDataTable(), columnIndex));
					this._dsh.AddColumnSortInfo(info);
					if (DataSpevelviDex.IsAdHocField(this.WidgetWrapper.Widget.VisualizationDataSpec, info.ColumnIndex)) {
						this._hierarchySortInfo = info;
					}
				}
				// The sorts are saved on the wrapper before ReloadData, which rebuilds through
				// UpdateData and either sorts locally or starts a server-sort reload.
				this.WidgetWrapper.GridColumnSorts = this._dsh.GetColumnSorts();

				this.ReloadData();
			}
		}

		/// <summary>
		/// Incremental expansion is never used for XMLA sources; for tabular hierarchies it is used
		/// only when the ad hoc field count, with null counted as 0, covers every row binding, so
		/// AdHocFields 2 with 3 rows turns it off.
		/// </summary>
		private bool SupportsIncrementalUpdate() {
			DataSpec dataSpec = this.WidgetWrapper.Widget.DataSpec;

			if (dataSpec.IsXmla) return false;

			if (dataSpec.IsTabular) {
				VisualizationDataSpec vizDataSpec = this.WidgetWrapper.Widget.VisualizationDataSpec;

				if (vizDataSpec is HierarchyVisualizationDataSpec) {
					HierarchyVisualizationDataSpec adHocDataSpec = (HierarchyVisualizationDataSpec)vizDataSpec;

					//AdHocFields binds to the rows in a visualizations dataspec
					if (NativeDataLayerUtility.UnwrapInt(adHocDataSpec.AdHocFields, 0) < adHocDataSpec.Rows.Count) {
						//not all adhoc fields are binded to rows, so this widget has more adhoc fields in actual data
						return false;
					}
				}
			}

			return true;
		}

		public void RowExpansionChanged(bool expand, int colIndex, int rowIndex) {

			// Requests are ignored while an incremental expansion is pending; when incremental
			// update is not supported the index stays -1, so no request is blocked and the whole
			// grid is rebuilt after the reload.
			if (this._expandingRowIndex == -1) {

				bool supportsIncrementalUpdate = this.SupportsIncrementalUpdate();
				if (supportsIncrementalUpdate) {
					this._isExpanding = expand;
					this._expandingRowIndex = rowIndex;
					this._expandingColIndex = colIndex;
				}

				GridVisualizationCell expandingCell = this.GetExpandingCell(rowIndex, colIndex);
				if (expandingCell != null) {
					if (supportsIncrementalUpdate) {
						// The incremental path flips the button at once; the other path shows
						// loading until the full rebuild.
						expandingCell.ToggleExpansionButton();
					} else {
						//Force Expansion Load
						expandingCell.IsLoading = true;
					}
				}

				HierarchyCell cell = DataTableResultHelper.GetHierarchyCell(this._dsh.GetDataTable(), rowIndex, colIndex);
				// The level sent to the model is the ad hoc base level plus the cell's
				// indentation, for example base 1 and indentation 2 give level 3.
				int executionHierarchyLevel = DataSpevelviDex.GetAdHocBaseLevel(this.WidgetWrapper.Widget.VisualizationDataSpec) + cell.Indentation;
				DataSpevelviDex.UpdateExpansion(this.WidgetWrapper.Widget.VisualizationDataSpec, expand, executionHierarchyLevel, colIndex, cell.UniqueName, this._dsh.GetAdHocExpandedElementForRow(rowIndex));

				if (expand) {
					this.WidgetWrapper.GridColumnSorts = this._dsh.GetColumnSorts();
					DataSpevelviDex.AddExpandedSortOnModel(this.WidgetWrapper.Widget.DataSpec, this.WidgetWrapper.Widget.VisualizationDataSpec, this._actualData, this.WidgetWrapper.GridColumnSorts);
				} else {
					// Collapsing counts the child rows now, while the helper still holds them, so
					// GetWidgetDataSuccess knows how many rows to remove.
					this._numberOfRowsAnimating = this._dsh.GetNumberOfExpansionChildrenRows(this._expandingRowIndex);
				}

				this.ReloadDataFromDataLayer(false);
			}
		}

		private bool CellActivated(String value, CPCellPath cellPath, bool canDrillDown, double x, double y, bool isClick) {
			int rowIndex = cellPath.RowIndex;
			int colIndex = cellPath.ColumnIndex;

			// A cell opens a tooltip when it can drill down, when the data can drill up, for a
			// drillable single-level date hierarchy, or when it can filter and is not in the right
			// actions column.
			if (canDrillDown || this.CanDrillUp(this._actualData)
				|| (DataSpevelviDex.IsSingleLevelDateHierarchy(this.WidgetWrapper.Widget.VisualizationDataSpec)
					&& DataSpevelviDex.CanDrillDown(this.WidgetWrapper.Widget, this._actualData, colIndex, rowIndex))
				|| (cellPath.FixedColumnDirection != CPGridViewFixedColumnDirection.Right
					&& this.CanFilterBy(this._actualData, colIndex, rowIndex))
			) {
				this._tooltipCellValue = value;
				this._tooltipCellRow = rowIndex;
				this._tooltipCellCol = colIndex;

				// The anchor cell is looked up among the left fixed columns first and then in the
				// scrolling area, both at the same column index.
				this._tooltipCell = this._gridView.CellAtPath(new CPCellPath(rowIndex, 0, colIndex, CPGridViewFixedColumnDirection.Left));
				if (this._tooltipCell == null)
					this._tooltipCell = this._gridView.CellAtPath(new CPCellPath(rowIndex, 0, colIndex, CPGridViewFixedColumnDirection.None));

				this.CreateAndDisplayAdorners(this._tooltipCellValue, x, y, isClick);
				return true;
			}

			return false;
		}

		/// <summary>
		/// Click handling: without hover tooltips the click activates the cell, a click in the
		/// right fixed column opens the actions popup, and any other click is reported to
		/// WidgetClicked.
		/// </summary>
		public virtual void CellClicked(String value, CPCellPath cellPath, bool canDrillDown) {
			int rowIndex = cellPath.RowIndex;
			int colIndex = cellPath.ColumnIndex;

			if (!this._actionsOnHoverTooltipEnabled)
				this.CellActivated(value, cellPath, canDrillDown, 0, 0, true);

			if (cellPath.FixedColumnDirection == CPGridViewFixedColumnDirection.Right) {

				this._tooltipCellRow = rowIndex;
				this._tooltipCellCol = colIndex;

				this._tooltipCell = this._gridView.CellAtPath(new CPCellPath(rowIndex, 0, colIndex, CPGridViewFixedColumnDirection.Right));
				this.CreateAndDisplayAdorners(ACTIONS, 0, 0, true);

			} 

			if (this.WidgetClickedBlock != null) {
				if (cellPath.FixedColumnDirection == CPGridViewFixedColumnDirection.None) {
					// WidgetClicked gets an absolute column index: with 2 fixed left columns,
					// scrolling column 1 becomes 3; clicks in the right actions column are not
					// reported.
					colIndex += this._dsh.GetNumberOfFixedLeftColumnsInGrid();
				} else if (cellPath.FixedColumnDirection == CPGridViewFixedColumnDirection.Right) {
					return;
				}

				this.WidgetClicked(rowIndex, colIndex);
			}
		}

		protected override String GetTooltipTitle(object tooltipsObject) {

			// The actions popup gets a localized title; every other tooltip shows the activated
			// cell value.
			if (IsActionTooltip())
				return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Actions);

			return this._tooltipCellValue;
		}

		/// <summary>
		/// Lists one entry per XMLA or pivot measure column for the tooltip row, skipping total
		/// columns and empty values; other column types add nothing.
		/// </summary>
		protected override CPList ExtractToolTipInfo(Object tooltipsObject) {
			CPList infoArray = new CPList();
			IDataTableResult data = this._actualData;
			for (int i = 0; i < data.Table.ColumnCount; i++) {
				TableColumn column = DataTableResultHelper.GetColumnAtIndex(data, i);
				string value = null;
				string label = null;
				
				if (column is XmlaMeasureColumn) {
					XmlaMeasureColumn measureColumn = (XmlaMeasureColumn)column;
					if (!measureColumn.IsTotalColumn) {
						value = DataTableResultHelper.GetCellFormattedValue(data, this._tooltipCellRow, i);
						label = column.Label;
					}

				} else if (column is PivotMeasureColumn) {
					PivotMeasureColumn measureColumn = (PivotMeasureColumn)column;
					if (!measureColumn.IsTotalColumn) {
						value = DataTableResultHelper.GetCellFormattedValue(this._actualData, this._tooltipCellRow, i);
						label = column.Label;
					}
				}

				if (value != null && !value.Equals("")) {
					// With a category action set, each entry is clickable and links to another
					// dashboard using the tooltip row index and the measure label as title.
					if (this.CategoryAction != null) {
						DashboardLinkData wrapper = new DashboardLinkData(this._tooltipCellRow, label);
						infoArray.Add(new TooltipPopupItem(ContextId, label, value, -1, wrapper, delegate (object action) {
							DashboardLinkData dWrapper = (DashboardLinkData)action;
							this.LinkDashboard(this.CategoryAction, this.WidgetWrapper.Widget.ActionsModel.Trigger, this._actualData, this.WidgetWrapper.Widget.VisualizationDataSpec, dWrapper.Index, dWrapper.Title);
							return true;
						}));
					} else { 
						infoArray.Add(new TooltipPopupItem(ContextId, label, value, -1, null, null));
					}
				}
			}
			return infoArray;
		}

		private bool IsActionTooltip() {
			return this._tooltipCell != null && this._tooltipCell.Path.FixedColumnDirection == CPGridViewFixedColumnDirection.Right;
		}

		protected override CPViewBase GetTooltipRelativeView(object item) {
			// Hover tooltips other than the actions popup are placed relative to the whole grid;
			// the actions popup and click tooltips use the anchor cell.
			if (!(item is string && ((string) item) == ACTIONS) && this._actionsOnHoverTooltipEnabled) {
				return this._gridView;
			}

			return this._tooltipCell;
		}

		protected override NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y) {
			if (tooltipsObject is string && ((string) tooltipsObject) == FAKE_CELL_ITEM) {
				return new NativePoint(0, 0);
			}

			if (this.IsActionTooltip()) {
				// The actions popup starts at the cell's left edge, halfway down; other tooltips
				// start at the right edge, so a 120 by 33 cell gives (120, 16) after truncation.
				return new NativePoint((float)0, (float)(int)(this._tooltipCell.FrameH / 2.0));
			}

			return new NativePoint((float) (int) (this._tooltipCell.FrameW), (float) (int) (this._tooltipCell.FrameH / 2.0));
		}

		protected override CPPopupPosition ToolTipPreferredPopupLocation() {
			if (this.IsActionTooltip()) {
				return CPPopupPosition.Below;
			}

			return CPPopupPosition.Right;
		}

		protected override int GetLabelColumnIndex() {
			return this._tooltipCellCol;
		}

		protected override int GetRowIndex(object tooltipsObject) {
			return this._tooltipCellRow;
		}

		/// <summary>
		/// After a full reload the grid is simply rebuilt; after an incremental expansion the
		/// helper is rebuilt without rendering and the child rows are animated in or out instead.
		/// </summary>
		private void GetWidgetDataSuccess() {
			if (this._expandingRowIndex == -1) {
				this.UpdateData(true);
			} else {
				this.UpdateData(false);

				// Children start at the row just below the expanding row: expanding row 4 with 3
				// children animates rows 5, 6 and 7.
				int animationRowIndex = this._expandingRowIndex + 1;
				if (this._isExpanding) {
					this._numberOfRowsAnimating = this._dsh.GetNumberOfExpansionChildrenRows(this._expandingRowIndex);
				}

				CPList startPaths = new CPList();
				for (int i = animationRowIndex; i < this._numberOfRowsAnimating + animationRowIndex; i++) {
					startPaths.Add(new CPRowPath(i, 0));
				}

				if (this._isExpanding) {
					this._gridView.InsertRows(startPaths, new CPGridRowExpansionAnimator(this._expandingRowIndex));
				} else {
					this._gridView.RemoveRows(startPaths, new CPGridRowCollapseAnimator(this._expandingRowIndex));
				}

				// The grid was not reloaded, so header sort icons and the first header label are
				// refreshed by hand.
				this.UpdateHeaderCellSortIcons();

				GridVisualizationCell cell = this.GetExpandingCell(this._expandingRowIndex, this._expandingColIndex);
				if (cell != null) {
					cell.IsLoading = false;
				}

				GridVisualizationHeaderCell hCell = (GridVisualizationHeaderCell) this._gridView.CellAtPath(new CPCellPath(CPGridView.CPGRIDVIEWCELL_HEADER_ROW_INDEX, CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX, 0, CPGridViewFixedColumnDirection.Left));
				if (hCell != null) {
					hCell.SetText(this.GetHeaderLabel(0));
				}

				// Clearing the index ends the expansion and lets RowExpansionChanged accept the
				// next request.
				this._expandingRowIndex = -1;
			}
		}

		/// <summary>
		/// On a failed load the expansion button is flipped back, loading stops and the pending
		/// expansion is cleared.
		/// </summary>
		protected override void HandleDataUpdateError(ReportPlusError error) {
			base.HandleDataUpdateError(error);
			GridVisualizationCell cell = this.GetExpandingCell(this._expandingRowIndex, this._expandingColIndex);
			if (cell != null) {
				cell.ToggleExpansionButton();
				cell.IsLoading = false;
			}
			this._expandingRowIndex = -1;
		}

		/// <summary>
		/// Expansion cells are looked up only in the left fixed columns; the cast throws if that
		/// cell is not a GridVisualizationCell.
		/// </summary>
		private GridVisualizationCell GetExpandingCell(int rowIndex, int colIndex) {
			return (GridVisualizationCell) this._gridView.CellAtPath(new CPCellPath(rowIndex, 0, colIndex, CPGridViewFixedColumnDirection.Left));
		}

		/// <summary>
		/// Left fixed headers use their own index for the sort lookup, while scrolling headers add
		/// the number of fixed left columns to get the absolute column.
		/// </summary>
		private void UpdateHeaderCellSortIcons() {
			for (int col = 0; col < this._dsh.GetNumberOfFixedLeftColumnsInGrid(); col++) {
				GridVisualizationHeaderCell cell = (GridVisualizationHeaderCell) this._gridView.CellAtPath(new CPCellPath(CPGridView.CPGRIDVIEWCELL_HEADER_ROW_INDEX, CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX, col, CPGridViewFixedColumnDirection.Left));
				if (cell != null) {
					GridColumnSortInfo info = this._dsh.GetSortInfo(col);
					this.UpdateSortInfo(cell, info);
				}
			}

			for (int col = 0; col < this._dsh.GetNumberOfColumnsInGrid(); col++) {
				GridVisualizationHeaderCell cell = (GridVisualizationHeaderCell) this._gridView.CellAtPath(new CPCellPath(CPGridView.CPGRIDVIEWCELL_HEADER_ROW_INDEX, CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX, col));
				if (cell != null) {
					GridColumnSortInfo info = this._dsh.GetSortInfo(col + this._dsh.GetNumberOfFixedLeftColumnsInGrid());
					this.UpdateSortInfo(cell, info);
				}
			}

		}

		private void UpdateSortInfo(GridVisualizationHeaderCell headerCell, GridColumnSortInfo sortInfo) {

			headerCell.UpdateSortInfo(sortInfo, this._dsh.NumberOfSorts, this.HeaderCellSortEnabled, !this._hasExpandedRow);
		}

		private bool HeaderCellSortEnabled {
			get {
				//Embedded mode froze the sorting, because it doesnt send any internal event
				if (SdkUtility.IsEmbedded() && this.WidgetWrapper != null && VisualizationHelper.ResolveType(WidgetWrapper.Widget.VisualizationSettings) == VisualizationType.Grid && Settings.PagedRows)
					return false;

				// Otherwise sorting is on in the editor, and in a viewer whenever the XMLA
				// hierarchy is not expanded.
				return this.IsInEditorView || !this._isExpandedSSAS;
			}
		}


		/// <summary>
		/// Checks the model for expanded hierarchy nodes: pivot or sparkline specs on XMLA sources,
		/// ad hoc hierarchy specs, or summarization rows of tabular sources; anything else has
		/// none.
		/// </summary>
		private bool HasExpandedRow() {
			Widget widget = this.WidgetWrapper.Widget;

			if (widget.DataSpec is XmlaDataSpec) {
				//On XmlaDataSpec, we always expect has many Rows as LDM. While on tabular datasource, Rows.Count == 1 with expanded nodes

				if (widget.VisualizationDataSpec is PivotVisualizationDataSpec) {
					PivotVisualizationDataSpec pivotVizSpec = (PivotVisualizationDataSpec)widget.VisualizationDataSpec;

					for (int i = 0; i < pivotVizSpec.Rows.Count; i++) {
						if (pivotVizSpec.Rows[i].XmlaElement.ExpandedItems.Count > 0) {
							return true;
						}
					}
				} else if (widget.VisualizationDataSpec is SparklineVisualizationDataSpec) {
					SparklineVisualizationDataSpec sparklineSpec = (SparklineVisualizationDataSpec)widget.VisualizationDataSpec;
					
					if (sparklineSpec.AdHocExpandedElements != null && sparklineSpec.AdHocExpandedElements.Count > 0) {
						return true;
					}
				}

			} else if (widget.VisualizationDataSpec is HierarchyVisualizationDataSpec) {
				HierarchyVisualizationDataSpec adhocDataSpec = (HierarchyVisualizationDataSpec)widget.VisualizationDataSpec;

				if (adhocDataSpec.AdHocExpandedElements != null && adhocDataSpec.AdHocExpandedElements.Count > 0)
					return true;
			} else if (widget.DataSpec is TabularDataSpec) {
				TabularDataSpec tabularDataSpec = (TabularDataSpec)widget.DataSpec;
				if (tabularDataSpec.SummarizationSpec != null) {
					for (int i = 0; i < tabularDataSpec.SummarizationSpec.Rows.Count; i++) {
						if (tabularDataSpec.SummarizationSpec.Rows[i].ExpandedItems.Count > 0) {
							return true;
						}
					}
				}
			}

			return false;
		}

		protected virtual string GetHeaderLabel(int columnIndex) {
			return DataTableResultHelper.GetLabelForColumnAtIndex(this._actualData, columnIndex);
		}

		/// <summary>
		/// Uses the unprocessed wrapper data: with a totals row, only its last row counts as the
		/// total row.
		/// </summary>
		protected override bool IsTotalRow(int rowIndex) {
			IDataTableResult data = this.WidgetWrapper.Data;
			return DataTableResultHelper.HasTotalsRow(data) && rowIndex == DataTableResultHelper.GetRowCount(data) - 1;
		}

		protected override bool CanFilterBy(IDataTableResult data, int colIndex, int rowIndex) {
			// No drilling on action tooltip
			return !this.IsActionTooltip() && base.CanFilterBy(data, colIndex, rowIndex); 
		}

		protected override void PinCrosshairs(NativePoint p) {
			CPCellPath cellPath = this.CellAtPoint(p.X, p.Y);
			this._gridView.SetFocusToCell(cellPath);
		}

		protected override void UnpinCrossharis() {
			this._gridView.ClearFocusCell();
		}

		protected override bool EnabledForActionsOnHoverTooltip(Object item) {
			if (item is string && (string) item == ACTIONS) {
				return false;
			}

			return base.EnabledForActionsOnHoverTooltip(item);
		}


		/// <summary>
		/// With fixed left columns the hit-test searches them with int.MaxValue as the column
		/// bound; otherwise it passes the number of dimension columns as the bound.
		/// </summary>
		private CPCellPath CellAtPoint(double x, double y) {
			if (this._gridView.HasFixedLeftColumns) {
				return this._gridView.VisibleCellAtPoint(x, y, CPGridViewFixedColumnDirection.Left, int.MaxValue);
			} else {
				int columns = DataTableResultHelper.GetDimensionColumnCount(this._actualData);
				return this._gridView.VisibleCellAtPoint(x, y, CPGridViewFixedColumnDirection.None, columns);
			}
		}

		protected override bool IsPointerNearDataPoint(double pointerX, double pointerY, object tooltipItems) {
			// Any point except the origin counts as near a data point; the placeholder and click
			// adorners in this class are created at (0,0).
			return !(pointerX == 0) || !(pointerY == 0);
		}

		private void ConfigureGridPaging(IDataTableResult data) {
			// Nothing is done for missing or empty data, or when ShowGridPaging decides there is
			// no pager.
			if (data == null || data.Table.RowCount == 0 || !this.ShowGridPaging())
				return;

			// Page navigation: the wrapper already holds the new page, so its values go into the
			// pager, and total items and total pages are reconciled between the two.
			if (WidgetWrapper.PagingIsNavigating) {

				this._gridPagingView.PageSize = WidgetWrapper.PagingPageSize;
				this._gridPagingView.CurrentPage = WidgetWrapper.PagingCurrentPage;
				this._gridPagingView.PageStartIndex = WidgetWrapper.PagingStartIndex;
				this._gridPagingView.PageEndIndex = WidgetWrapper.PagingEndIndex;

				//Calculate Total pages and update model
				if (this._gridPagingView.TotalItems > 0 && double.IsNaN(WidgetWrapper.PagingTotalItems)) {
					WidgetWrapper.PagingTotalItems = this._gridPagingView.TotalItems;
				} else if (this._gridPagingView.TotalItems != WidgetWrapper.PagingTotalItems) {
					WidgetWrapper.PagingTotalPages = this._gridPagingView.CalculateTotalPages(WidgetWrapper.PagingTotalItems, this._gridPagingView.PageSize);
				}

				//Paging View keeps the TotalPages after init, if model value is Zero set it back to view value 
				if (WidgetWrapper.PagingTotalPages == 0 && this._gridPagingView.TotalPages > 0) {
					WidgetWrapper.PagingTotalPages = this._gridPagingView.TotalPages;
				} else if (this._gridPagingView.TotalPages == 0 && WidgetWrapper.PagingTotalPages > 0) {
					this._gridPagingView.TotalPages = WidgetWrapper.PagingTotalPages;
				}

				//Note: Wrapper Total Items has DataSpecVisualization def first and then data result from Storage
				this._gridPagingView.TotalItems = WidgetWrapper.PagingTotalItems;

				this._gridPagingView.RefreshLabels();

				// The navigation flag is used once and then cleared, so the next load goes through
				// the initial path.
				WidgetWrapper.PagingIsNavigating = false;

			} else {
				// First load: the page size comes from the settings; later loads keep the
				// wrapper's size unless it is 0.
				if (this._dsh.GetDataTable() == null) {
					this.WidgetWrapper.PagingPageSize = this.Settings.PagedRowsSize;
					this._gridPagingView.PageSize = this.Settings.PagedRowsSize;
				} else if (this.WidgetWrapper.PagingPageSize == 0) {
					this.WidgetWrapper.PagingPageSize = this.Settings.PagedRowsSize;
				} else {
					this._gridPagingView.PageSize = this.WidgetWrapper.PagingPageSize;
				}

				// A stored total of 0 falls back to the loaded row count, so 0 with 250 rows
				// starts the pager at 250 items.
				int totalItems = (this.WidgetWrapper.PagingTotalItems == 0 ? data.Table.RowCount : this.WidgetWrapper.PagingTotalItems);

				this._gridPagingView.InitPaging(totalItems);
				this.UpdateWidgetWrapperForPaging();

				//When paging is turn on or off we need to recalculate grid max rows, for example turning paging off and having a grid of 11 rows, it shows only 7 rows. That happens when the grid is embedded and paging is turning on
				this.TriggerSizeChanged();

			}
		}

		/// <summary>
		/// A pager is shown only for grid visualizations that are embedded, have paged rows enabled
		/// and hold at least one data row; it is created the first time it is needed and marks
		/// paging on in the wrapper.
		/// </summary>
		private bool ShowGridPaging() {
			if (this.WidgetWrapper != null && VisualizationHelper.ResolveType(this.WidgetWrapper.Widget.VisualizationSettings) == VisualizationType.Grid) {

				bool show = SdkUtility.IsEmbedded() && Settings.PagedRows && this.WidgetWrapper.Data != null && this.WidgetWrapper.Data.Table.RowCount > 0;
				if (show && this._gridPagingView == null) {
					this._gridPagingView = new GridPagingView(this.ContextId);
					this._gridPagingView.PagingDelegate = this;
					this.WidgetWrapper.PagingEnabled = true;
					this.AddSubview(this._gridPagingView);
				}

				if (show) {
					this._gridPagingView.IsInEditView = IsInEditorView;
					return show;

				} else {

					//Clean up widget wrapper
					this.ClearWidgetWrapperForPaging();

				}

				return show;

			} else {
				// A visualization that is not a grid removes any existing pager and clears the
				// wrapper's paging state.
				if (this._gridPagingView != null) {
					this.RemoveSubview(this._gridPagingView);
					this._gridPagingView = null;

					//Clean up widget wrapper
					this.ClearWidgetWrapperForPaging();
				}

				return false;
			}
		}

		/// <summary>
		/// Resets flags, indexes and totals; page size and current page are left as they are.
		/// </summary>
		private void ClearWidgetWrapperForPaging() {
			this.WidgetWrapper.PagingEnabled = false;
			this.WidgetWrapper.PagingStartIndex = 0;
			this.WidgetWrapper.PagingEndIndex = 0;
			this.WidgetWrapper.PagingTotalItems = 0;
			this.WidgetWrapper.PagingTotalPages = 0;
		}

		private void UpdateWidgetWrapperForPaging() {
			WidgetWrapper.PagingCurrentPage = this._gridPagingView.CurrentPage;
			WidgetWrapper.PagingPageSize = this._gridPagingView.PageSize;
			WidgetWrapper.PagingTotalItems = this._gridPagingView.TotalItems;
			WidgetWrapper.PagingStartIndex = this._gridPagingView.PageStartIndex;
			WidgetWrapper.PagingEndIndex = this._gridPagingView.PageEndIndex;
		}

		private void PagingNavigating() {
			// Sets the flag that ConfigureGridPaging reads, scrolls the grid to the top, and loads
			// the new page with the usual success and error blocks.
			this.WidgetWrapper.PagingIsNavigating = true;
			this._gridView.ScrollTo(0, 0);
			this.WidgetWrapper.LoadDataFromDataLayer(false, this.DataUpdatedBlock, this.ErrorUpdatingDataBlock);
		}

		/// <summary>
		/// The direction and indexes passed in are not read; the pager's own state is copied to the
		/// wrapper before loading.
		/// </summary>
		public void HandlePageNavigation(GridPagingNavigationDirection direction, int startIndex, int endIndex) {
			this.UpdateWidgetWrapperForPaging();
			this.PagingNavigating();
		}

		public void HandlePageSizeChange(int pageSize) {
			// Page size changes are written back to the settings only in the editor, and only when
			// the size actually differs.
			if (this.IsInEditorView) {
				this.UpdateWidgetWrapperForPaging();

				if (this.Settings.PagedRowsSize != this._gridPagingView.PageSize) {
					this.Settings.PagedRowsSize = this._gridPagingView.PageSize;
					this.WidgetWrapper.WidgetDelegate.SettingsUpdatedByVisualization(this.Settings);
				}
			}
		}

		/// <summary>
		/// Copies the paging flag and page size from the settings into the wrapper.
		/// </summary>
		public override void ApplySettings() {
			this.WidgetWrapper.PagingEnabled = this.Settings.PagedRows;
			this.WidgetWrapper.PagingPageSize = this.Settings.PagedRowsSize;
		}
	}
}
