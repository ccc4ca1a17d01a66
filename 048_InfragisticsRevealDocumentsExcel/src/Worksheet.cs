using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Documents.Core;
using System.Globalization;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System.Drawing;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
using Infragistics.Reveal.Documents.Excel.Filtering;
using System.Security;

namespace Infragistics.Reveal.Documents.Excel
{
	/// <summary>
	/// Represents a worksheet in a <see cref="Workbook"/>.
	/// </summary>
	public partial class Worksheet : Sheet, IWorksheetShapeOwner, ISheetProvider, Sorting.ISortSettingsOwner,
		IWorkbookProvider,
		IWorksheetProvider
	{
		#region Constants

		/// <summary>
		/// Each ID below is an index into _ChangeInfos, so the values must stay contiguous from
		/// zero. NextID is one past the last used index.
		/// </summary>
		private const int DefaultColumnWidthID = 0;
		private const int DefaultRowHeightID = 1;
		private const int DefaultRowHiddenID = 2;
		private const int DeleteCellCommentsID = 3;
		private const int DeleteCellsID = 4;
		private const int HideColumnsID = 5;
		private const int HideRowsID = 6;
		private const int ImageBackgroundID = 7;
		private const int InsertCellsID = 8;
		private const int UnhideColumnsID = 9;
		private const int UnhideRowsID = 10;
		private const int ValidationInputMessagePositionID = 11;
		private const int SharedFormulaGroupRemovedID = 12;
		private const int SharedFormulasShiftID = 13;
		private const int ResizeColumnsID = 14;
		private const int ResizeRowsID = 15;
		private const int ResizeInfoID = 16;
		private const int DisableRowResizeNotificationsID = 17;
		private const int DisableColumnResizeNotificationsID = 18;
		private const int NextID = 19;

		#endregion Constants

		#region Member Variables

		/// <summary>
		/// Built once by the static constructor and shared by every worksheet. Entries are looked
		/// up by the ID constants above.
		/// </summary>
		private static readonly ChangeInfo[] _ChangeInfos;

		private Dictionary<WorksheetCellAddress, WorksheetMergedCellsRegion> cellOwnedAssociatedMergedCellsRegions;
		private Dictionary<WorksheetCellAddress, WorksheetCellComment> cellOwnedComments;
		private Dictionary<Infragistics.Reveal.Documents.Core.ValueTuple<WorksheetRow, short>, object> cellValues;
		private WorksheetColumnCollection columns;
		private WorksheetDataTableCollection dataTables;
		private int defaultColumnWidth;
		private int measuredRowHeight;
		private int measuredRowHeight_DefaultFontVersion;
		private int defaultRowHeight;
		private bool defaultRowHidden;
		private WorksheetDisplayOptions displayOptions;
		private Bitmap imageBackground;
		private WorksheetMergedCellsRegionCollection mergedCells;
		private PrintOptions printOptions;
		private readonly WorksheetRowCollection rows;
		private WorksheetShapeCollection shapes;
		private BiffSheetType biffType;
		private bool showExpansionIndicatorBelowGroup;
		private DataValidationRuleCollection dataValidationRules;
		internal bool hasExplicitlyLoadedDefaultColumnWidth;
		private WorksheetTableCollection tables;
		private List<CellShiftOperation> cellShiftHistory;
		private WorksheetCellFormatData defaultColumnFormat;
		private SetColumnWidthInfo _lastSetDefaultColumnWidthInfo;
		private object _legacyDrawingHFInfo;
		private List<PivotTableInfo> _pivotTables;
		private List<BinaryData> _slicers;
		private bool _defaultRowHasThickBottom;
		private bool _defaultRowHasThickTop;
		private KeyValuePair<WorksheetCellAddress, WorksheetCellComment>[] _pendingCellComments;
		private KeyValuePair<WorksheetCellAddress, WorksheetCellComment>[] _undoneCommentsDeletions;
		private bool _isInShiftOperation;
		internal WorksheetRegionAddress? _pendingZoomToSelectionRegion;
		private WorksheetHyperlinkCollection _hyperlinks;
		private List<WorksheetCell> _visitedHyperlinkCells;
		private readonly WorksheetProtection _protection;
		private System.Windows.Point? _validationInputMessagePosition;
		private List<WorksheetCell> _cellsWithInvalidValueCircles;
		private readonly Dictionary<object, WorksheetRegionAddress> _sharedFormulaRegionsBySharedGroupKey;
		private WorksheetFilterSettings _filterSettings;
		private Sorting.WorksheetSortSettings _sortSettings;
		private bool _bypassFormulaVerification;
		private Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionalFormatCollection _conditionalFormats;
		private Sparklines.SparklineGroupCollection _sparklineGroups;

		/// <summary>
		/// The list is per thread, so each thread reuses its own instance without locking. It
		/// starts as null on every thread, and GetCellConditionalFormat allocates it lazily.
		/// </summary>
		[ThreadStatic]
		private static List<Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionBase> _tempSharedConditions;

		private bool _disableColumnResizeNotifications;
		private bool _disableRowResizeNotifications;
		private WorksheetResizeInfo _resizeInfo;

		/// <summary>
		/// The list is per thread and starts as null on each thread that touches it.
		/// </summary>
		[ThreadStatic]
		private static List<Tuple<Worksheet, WorksheetRegionAddress, string>> _tempRegionAddressWorkList;

		private bool shouldSaveDefaultColumnWidths256th = true;

		#endregion Member Variables

		void Sorting.ISortSettingsOwner.OnSortSettingsModified()
		{
			this._sortSettings.ReapplySortConditions();
		}

		CultureInfo Sorting.ISortSettingsOwner.Culture
		{
			get { return this.Culture; }
		}

		WorksheetRegion Sorting.ISortSettingsOwner.SortRegion
		{
			get { return this._sortSettings.Region; }
		}

		#region Constructor

		/// <summary>
		/// The change infos must exist before any instance method indexes _ChangeInfos by ID.
		/// </summary>
		static Worksheet()
		{
			_ChangeInfos = CreateChangeInfos();
		}

		internal Worksheet(string name, Workbook workbook, ushort sheetId)
			: base(name, workbook, sheetId)
		{
			_filterSettings = new WorksheetFilterSettings(this);

			// The sort settings validate each item against the current sort region and sort type,
			// which are read when the item is validated, not when the settings are built.
			_sortSettings = new Sorting.WorksheetSortSettings(this, item =>
			{
				item.ValidateInRegion(this._sortSettings.Region, this._sortSettings.SortType);
			});

			// The row height stays at -1 until a real height is assigned.
			this.defaultRowHeight = -1;
			// A default column block must exist before SetDefaultColumnWidth below writes the
			// width.
			this.AddDefaultColumnBlock(0);
			// The initial width is 8 characters, rounded up to a multiple of 8 pixels. No undo
			// entry is recorded because the sheet is still being constructed.
			this.SetDefaultColumnWidth(8, WorksheetColumnWidthUnit.CharacterPaddingExcluded, true, false);
			this._protection = new WorksheetProtection(this);
			this._sharedFormulaRegionsBySharedGroupKey = new Dictionary<object, WorksheetRegionAddress>();
			this.ShapesRegionLookupTable = new RegionLookupTable<WorksheetShape>(this);
			this.rows = new WorksheetRowCollection(this);

			this._sparklineGroups = new Sparklines.SparklineGroupCollection(this);
		}

		#endregion Constructor

		#region Interface Implementations

		#region IWorksheetProvider Members

		Worksheet IWorksheetProvider.Worksheet
		{
			get { return this; }
		}

		#endregion // IWorksheetProvider Members

		#region IWorksheetShapeOwner Members

		bool IWorksheetShapeOwner.AreChildrenTopMost
		{
			get { return true; }
		}

		/// <summary>
		/// The shape is removed using the corners it had before the change and added using its
		/// current corners. Removing it with the new corners would leave a stale entry in the
		/// lookup table.
		/// </summary>
		void IWorksheetShapeOwner.OnChildShapeBoundsChanged(WorksheetShape childShape, WorksheetCellAddress oldTopLeftCell, WorksheetCellAddress oldBottomRightCell, bool isNotifyOnly)
		{
			WorksheetCellAddress topLeftCell = childShape.TopLeftCornerCellInternal;
			WorksheetCellAddress bottomRightCell = childShape.BottomRightCornerCellInternal;

			// Re-register the shape in the lookup table when the cells it spans have changed.
			if (oldTopLeftCell != topLeftCell || bottomRightCell != oldBottomRightCell)
			{
				this.ShapesRegionLookupTable.Remove(oldTopLeftCell.ColumnIndex, oldTopLeftCell.RowIndex, oldBottomRightCell.ColumnIndex, oldBottomRightCell.RowIndex, childShape);
				this.ShapesRegionLookupTable.Add(topLeftCell.ColumnIndex, topLeftCell.RowIndex, bottomRightCell.ColumnIndex, bottomRightCell.RowIndex, childShape);
			}
		}

		void IWorksheetShapeOwner.OnShapeAdded(WorksheetShape shape)
		{
			WorksheetCellAddress topLeftCell = shape.TopLeftCornerCellInternal;
			WorksheetCellAddress bottomRightCell = shape.BottomRightCornerCellInternal;
			this.ShapesRegionLookupTable.Add(topLeftCell.ColumnIndex, topLeftCell.RowIndex, bottomRightCell.ColumnIndex, bottomRightCell.RowIndex, shape);
		}

		/// <summary>
		/// Removal uses the shape's current corners. These must match the corners the shape was
		/// last registered with in ShapesRegionLookupTable.
		/// </summary>
		void IWorksheetShapeOwner.OnShapeRemoved(WorksheetShape shape)
		{
			WorksheetCellAddress topLeftCell = shape.TopLeftCornerCellInternal;
			WorksheetCellAddress bottomRightCell = shape.BottomRightCornerCellInternal;
			this.ShapesRegionLookupTable.Remove(topLeftCell.ColumnIndex, topLeftCell.RowIndex, bottomRightCell.ColumnIndex, bottomRightCell.RowIndex, shape);
		}

		#endregion // IWorksheetShapeOwner Members

		#region ISheetProvider Members

		Sheet ISheetProvider.Sheet
		{
			get { return this; }
		}

		#endregion // ISheetProvider Members

		#endregion // Interface Implementations

		#region Internal Members

		#region ShapesRegionLookupTable
		internal readonly RegionLookupTable<WorksheetShape> ShapesRegionLookupTable;
		#endregion ShapesRegionLookupTable
		
		#region CachedRegions
		/// <summary>
		/// Kept sorted by WorksheetRegion.HorizontalSorter so it can be binary searched. Weak
		/// references let a region be collected once callers drop it.
		/// </summary>
		private List<WeakReference> cachedRegions = new List<WeakReference>();

		/// <summary>
		/// If an equal region is already cached, it is returned through foundRegion and the list is
		/// left unchanged. Otherwise the new region is inserted at its sorted position.
		/// </summary>
		internal void AddCachedRegion(WorksheetRegion region, out WorksheetRegion foundRegion, bool allowDuplicates = false)
		{
			int insertionIndex = Utilities.BinarySearch<WorksheetRegion>(this.cachedRegions, region,
				WorksheetRegion.HorizontalSorter.Instance, allowDuplicates, out foundRegion);
			// A negative result means no match was found. Its bitwise complement is the insertion
			// point that keeps the list sorted; for example, -3 means insert at index 2.
			if (insertionIndex < 0)
				this.cachedRegions.Insert(~insertionIndex, new WeakReference(region));
		}
		#endregion CachedRegions

		#region ColumnBlocks
		private List<WorksheetColumnBlock> columnBlocks = new List<WorksheetColumnBlock>();
		#endregion ColumnBlocks

		#region AreCellsNonTrivial
		internal bool AreCellsNonTrivial(int rowIndex, short firstColumnIndex, short lastColumnIndex)
		{
			return this.AreCellsNonTrivial(rowIndex, rowIndex, firstColumnIndex, lastColumnIndex, false);
		}

		/// <summary>
		/// Returns true if anything in the inclusive block of rows and columns would be lost or
		/// affected by a change. The checks cover formula references, merged regions, tables, data
		/// tables, cell data and data validation. During a shift, formula references and validation
		/// rules are ignored because the shift itself updates them.
		/// </summary>
		private bool AreCellsNonTrivial(int firstRowIndex, int lastRowIndex, short firstColumnIndex, short lastColumnIndex, bool isPerformingShift)
		{
			WorksheetRegionAddress region = new WorksheetRegionAddress(firstRowIndex, lastRowIndex, firstColumnIndex, lastColumnIndex);
			Workbook workbook = this.Workbook;

			// Check if referenced by cell formulas
			if (null != workbook)
			{
				// The calc network is verified first so that IsReferenced answers against
				// up-to-date dependencies.
				workbook.CalcEngine.VerifyCalcNetwork();
				foreach (WorksheetRow row in this.Rows.GetItemsInRange(firstRowIndex, lastRowIndex))
				{
					// Rows that were never created come back as null and hold nothing to check.
					if (null != row)
					{
						for (short doneColumnIndex = firstColumnIndex; doneColumnIndex <= lastColumnIndex; doneColumnIndex++)
						{
							CellCalcReference calcRef = row.TryGetCellCalcReference(doneColumnIndex, false);
							if (null != calcRef)
							{
								// References only count when no shift is being performed.
								if (false == isPerformingShift && workbook.CalcEngine.IsReferenced(calcRef))
									return true;
							}
						}
					}
				}
			}

			// Check if there's a merged cell region
			if (this.HasMergedCellRegions)
			{
				// All bounds are inclusive. For example, a merged region covering rows 3 to 5
				// overlaps a query over rows 5 to 9.
				for (int i = 0; i < this.MergedCellsRegions.Count; i++)
				{
					WorksheetMergedCellsRegion mergedCellsRegion = this.MergedCellsRegions[i];
					// Slight optimization - found it to be faster than using the .Intersects(WorksheetRegion) method.
					if (mergedCellsRegion.FirstRow <= lastRowIndex &&
						firstRowIndex <= mergedCellsRegion.LastRow &&
						firstColumnIndex <= mergedCellsRegion.LastColumnInternal &&
						mergedCellsRegion.FirstColumnInternal <= lastColumnIndex)
						return true;
				}
			}

			// Check if there's a table
			for (int i = 0; i < this.Tables.Count; i++)
			{
				WorksheetTable table = this.Tables[i];
				WorksheetRegionAddress tableRegion = table.WholeTableAddress;
				// Slight optimization - found it to be faster than using the .Intersects(WorksheetRegion) method.
				if (tableRegion.FirstRowIndex <= lastRowIndex && firstRowIndex <= tableRegion.LastRowIndex &&
					firstColumnIndex <= tableRegion.LastColumnIndex && tableRegion.FirstColumnIndex <= lastColumnIndex)
					return true;
			}

			// Check if there's a data table
			for (int i = 0; i < this.DataTables.Count; i++)
			{
				WorksheetDataTable table = this.DataTables[i];
				WorksheetRegion cellsInTable = table.CellsInTable;

				// Slight optimization - found it to be faster than using the .Intersects(WorksheetRegion) method.
				if (null != cellsInTable && null != cellsInTable.Worksheet &&
					cellsInTable.FirstRow <= lastRowIndex && firstRowIndex <= cellsInTable.LastRow &&
					firstColumnIndex <= cellsInTable.LastColumnInternal && cellsInTable.FirstColumnInternal <= lastColumnIndex)
					return true;
			}

			// Check for cells with data
			if (this.IsDataPresentInRow(firstRowIndex, lastRowIndex, firstColumnIndex, lastColumnIndex))
				return true;

			// Check if any data validation rules will be affected.
			if (false == isPerformingShift && this.HasDataValidationRules &&
				this.DataValidationRules.Contains(region))
			{
				return true;
			}

			return false;
		} 
		#endregion //AreCellsNonTrivial

		#endregion Internal Members

		#region Public Members

		#region Protection

		/// <summary>
		/// Protects a worksheet with a password.
		/// </summary>
		/// <param name="password">
		/// A password that restricts users from editing the worksheet without entering the correct password.
		/// </param>
		/// <param name="allowDeletingColumns">
		/// True to allow users to delete the columns in a protected worksheet.
		/// </param>
		/// <param name="allowDeletingRows">
		/// True to allow users to delete the rows in a protected worksheet.
		/// </param>
		/// <param name="allowEditObjects">
		/// True to allow users to edit charts, maps, and diagrams on a protected worksheet.
		/// </param>
		/// <param name="allowEditScenarios">
		/// True to allow users to edit scenarios for a protected worksheet.
		/// </param>
		/// <param name="allowFiltering">
		/// True to allow users to filter ranges in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingCells">
		/// True to allow users to format cells in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingColumns">
		/// True to allow users to format columns in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingRows">
		/// True to allow users to format rows in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingColumns">
		/// True to allow users to insert columns in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingHyperlinks">
		/// True to allow users to insert hyperlinks in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingRows">
		/// True to allow users to insert rows in a protected worksheet.
		/// </param>
		/// <param name="allowSorting">
		/// True to allow users to sort ranges in a protected worksheet.
		/// </param>
		/// <param name="allowUsingPivotTables">
		/// True to allow users to use pivot tables in a protected worksheet.
		/// </param>
		/// <seealso cref="WorksheetProtection"/>
		public void Protect(
			string password,
			bool? allowDeletingColumns = null,
			bool? allowDeletingRows = null,
			bool? allowEditObjects = null,
			bool? allowEditScenarios = null,
			bool? allowFiltering = null,
			bool? allowFormattingCells = null,
			bool? allowFormattingColumns = null,
			bool? allowFormattingRows = null,
			bool? allowInsertingColumns = null,
			bool? allowInsertingHyperlinks = null,
			bool? allowInsertingRows = null,
			bool? allowSorting = null,
			bool? allowUsingPivotTables = null)
		{
			this.Protection.Protect(
				password,
				allowDeletingColumns,
				allowDeletingRows,
				allowEditObjects,
				allowEditScenarios,
				allowFiltering,
				allowFormattingCells,
				allowFormattingColumns,
				allowFormattingRows,
				allowInsertingColumns,
				allowInsertingHyperlinks,
				allowInsertingRows,
				allowSorting,
				allowUsingPivotTables);
		}

		/// <summary>
		/// Protects a worksheet with a password.
		/// </summary>
		/// <param name="password">
		/// A password that restricts users from editing the worksheet without entering the correct password.
		/// </param>
		/// <param name="allowDeletingColumns">
		/// True to allow users to delete the columns in a protected worksheet.
		/// </param>
		/// <param name="allowDeletingRows">
		/// True to allow users to delete the rows in a protected worksheet.
		/// </param>
		/// <param name="allowEditObjects">
		/// True to allow users to edit charts, maps, and diagrams on a protected worksheet.
		/// </param>
		/// <param name="allowEditScenarios">
		/// True to allow users to edit scenarios for a protected worksheet.
		/// </param>
		/// <param name="allowFiltering">
		/// True to allow users to filter ranges in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingCells">
		/// True to allow users to format cells in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingColumns">
		/// True to allow users to format columns in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingRows">
		/// True to allow users to format rows in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingColumns">
		/// True to allow users to insert columns in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingHyperlinks">
		/// True to allow users to insert hyperlinks in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingRows">
		/// True to allow users to insert rows in a protected worksheet.
		/// </param>
		/// <param name="allowSorting">
		/// True to allow users to sort ranges in a protected worksheet.
		/// </param>
		/// <param name="allowUsingPivotTables">
		/// True to allow users to use pivot tables in a protected worksheet.
		/// </param>
		/// <seealso cref="WorksheetProtection"/>
		public void Protect(
			SecureString password,
			bool? allowDeletingColumns = null,
			bool? allowDeletingRows = null,
			bool? allowEditObjects = null,
			bool? allowEditScenarios = null,
			bool? allowFiltering = null,
			bool? allowFormattingCells = null,
			bool? allowFormattingColumns = null,
			bool? allowFormattingRows = null,
			bool? allowInsertingColumns = null,
			bool? allowInsertingHyperlinks = null,
			bool? allowInsertingRows = null,
			bool? allowSorting = null,
			bool? allowUsingPivotTables = null)
		{
			this.Protection.Protect(
				password,
				allowDeletingColumns,
				allowDeletingRows,
				allowEditObjects,
				allowEditScenarios,
				allowFiltering,
				allowFormattingCells,
				allowFormattingColumns,
				allowFormattingRows,
				allowInsertingColumns,
				allowInsertingHyperlinks,
				allowInsertingRows,
				allowSorting,
				allowUsingPivotTables);
		}

		/// <summary>
		/// Protects a worksheet without a password.
		/// </summary>
		/// <param name="allowDeletingColumns">
		/// True to allow users to delete the columns in a protected worksheet.
		/// </param>
		/// <param name="allowDeletingRows">
		/// True to allow users to delete the rows in a protected worksheet.
		/// </param>
		/// <param name="allowEditObjects">
		/// True to allow users to edit charts, maps, and diagrams on a protected worksheet.
		/// </param>
		/// <param name="allowEditScenarios">
		/// True to allow users to edit scenarios for a protected worksheet.
		/// </param>
		/// <param name="allowFiltering">
		/// True to allow users to filter ranges in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingCells">
		/// True to allow users to format cells in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingColumns">
		/// True to allow users to format columns in a protected worksheet.
		/// </param>
		/// <param name="allowFormattingRows">
		/// True to allow users to format rows in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingColumns">
		/// True to allow users to insert columns in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingHyperlinks">
		/// True to allow users to insert hyperlinks in a protected worksheet.
		/// </param>
		/// <param name="allowInsertingRows">
		/// True to allow users to insert rows in a protected worksheet.
		/// </param>
		/// <param name="allowSorting">
		/// True to allow users to sort ranges in a protected worksheet.
		/// </param>
		/// <param name="allowUsingPivotTables">
		/// True to allow users to use pivot tables in a protected worksheet.
		/// </param>
		/// <seealso cref="WorksheetProtection"/>
		public void Protect(
			bool? allowDeletingColumns = null,
			bool? allowDeletingRows = null,
			bool? allowEditObjects = null,
			bool? allowEditScenarios = null,
			bool? allowFiltering = null,
			bool? allowFormattingCells = null,
			bool? allowFormattingColumns = null,
			bool? allowFormattingRows = null,
			bool? allowInsertingColumns = null,
			bool? allowInsertingHyperlinks = null,
			bool? allowInsertingRows = null,
			bool? allowSorting = null,
			bool? allowUsingPivotTables = null)
		{
			this.Protection.Protect(
				null,
				allowDeletingColumns,
				allowDeletingRows,
				allowEditObjects,
				allowEditScenarios,
				allowFiltering,
				allowFormattingCells,
				allowFormattingColumns,
				allowFormattingRows,
				allowInsertingColumns,
				allowInsertingHyperlinks,
				allowInsertingRows,
				allowSorting,
				allowUsingPivotTables);
		}
		#endregion Protection
		
		#region Methods

		#region ClearConditionalFormattingData
		/// <summary>
		/// Obsolete - use <see cref="Worksheet.ConditionalFormats"/> <see cref="Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionalFormatCollection.Clear()"/> instead
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		[Obsolete("Obsolete - Use the Worksheet.ConditionalFormats.Clear() method instead", false)]
		public void ClearConditionalFormattingData()
		{
			this.ConditionalFormats.Clear();
		}
		#endregion ClearConditionalFormattingData

		#region DeleteCells
		/// <summary>
		/// Deletes the cells in this worksheet.
		/// </summary>
		/// <param name="region">Returned from <see cref="GetRegion(string)"/></param>
		/// <param name="shiftCellsLeft">True to shift cells left.  False to shift cells up</param>
		public void DeleteCells(WorksheetRegion region, bool shiftCellsLeft)
		{
			if (region == null)
				throw new ArgumentNullException("region");

			this.DeleteCells(region.Address, shiftCellsLeft);
		}

		/// <summary>
		/// Deletes the cells in this worksheet.
		/// </summary>
		/// <param name="address">Obtained from <see cref="WorksheetRegion.Address"/></param>
		/// <param name="shiftCellsLeft">True to shift cells left.  False to shift cells up</param>
		public void DeleteCells(string address, bool shiftCellsLeft)
		{
			WorksheetRegion region = string.IsNullOrEmpty(address) ? null : this.GetRegion(address);

			if (region == null)
				throw new ArgumentException("address");

			this.DeleteCells(region.Address, shiftCellsLeft);
		}

		/// <summary>
		/// A null undo context marks this as a direct user operation rather than the replay of an
		/// undo.
		/// </summary>
		internal void DeleteCells(WorksheetRegionAddress address, bool shiftCellsLeft)
		{
			this.DeleteCells(address, shiftCellsLeft, null);
		}

		/// <summary>
		/// The deleted area is filled by rotating the cells beyond it back toward it. For example,
		/// deleting columns C:D (indexes 2 to 3, width 2) with shiftCellsLeft moves columns 4
		/// through the last column by -2. The steps are ordered: the conditional format snapshot
		/// brackets the whole shift, and the row fix-up and final cleanup run before the change is
		/// reported.
		/// </summary>
		private void DeleteCells(WorksheetRegionAddress address, bool shiftCellsLeft, CellInsertDeleteChangeContext? undoContext)
		{
			ChangeInfo changeInfo = _ChangeInfos[DeleteCellsID];
			CellInsertDeleteChangeContext context = new CellInsertDeleteChangeContext(this, address, shiftCellsLeft);
			InsertRemoveOperationWrapper operationWrapper = new InsertRemoveOperationWrapper(changeInfo, context, false, undoContext.HasValue);

			// The snapshot is taken before any cells move, so that conditional format regions can
			// be adjusted relative to their original positions. It is closed with
			// SnapshotRegionEnd after the cleanup.
			this.ConditionalFormats.SnapshotRegionBegin(true);

			// Move the cells after the deleted region back over it.
			CellShiftOperation shiftOperation;
			if (shiftCellsLeft)
			{
				// The source range runs from the column after the deleted block to the last column
				// of the current format. The cells move left by the block's width.
				shiftOperation = new CellShiftOperation(this, CellShiftType.HorizontalRotate, null,
					address.FirstRowIndex, address.LastRowIndex,
					(short)(address.LastColumnIndex + 1), (short)(Workbook.GetMaxColumnCount(this.CurrentFormat) - 1),
					-address.Width, false);
			}
			else
			{
				// The source range runs from the row after the deleted block to the last row of
				// the current format. The cells move up by the block's height.
				shiftOperation = new CellShiftOperation(this, CellShiftType.VerticalRotate, null,
					address.LastRowIndex + 1, Workbook.GetMaxRowCount(this.CurrentFormat) - 1,
					address.FirstColumnIndex, address.LastColumnIndex,
					-address.Height, false);
			}

			// Begin and End bracket the shift. Row shift results are processed while still inside
			// the operation, and the final cleanup runs only after it ends.
			this.OnOperationWithShiftBegin(true);
			WorksheetCellShiftResult shiftResult = this.ShiftCells(shiftOperation, CellShiftInitializeFormatType.FromStationaryCellsAdjacentToInsertRegion, operationWrapper, true);
			this.Rows.ProcessCellShiftResult(shiftResult.Result);
			this.OnOperationWithShiftEnd();
			this.ProcessShiftOperationFinalCleanup();

			this.ConditionalFormats.SnapshotRegionEnd();

			// The change is reported with the address as text only after every structure has been
			// updated.
			changeInfo.OnChangeProcessed<CellInsertDeleteChangeContext, string>(context, null, address.ToString());

			// The after-change notification is sent only if the begin step returned a value.
			if (null != operationWrapper.BeginReturnValue)
				changeInfo.OnAfterChange(this.Workbook, operationWrapper.BeginReturnValue);

			// Cells that were deleted may still be listed as having invalid-value circles or
			// visited hyperlinks, so those lists are pruned here.
			this.RemoveDisconnectedCellsWithInvalidCircles();
			this.RemoveDisconnectedVisitedHyperlinks();
		}
		#endregion //DeleteCells

		#region GetCell

		/// <summary>
		/// Gets a cell with the specified cell address
		/// </summary>
		/// <param name="address">A cell address in A1 notation (e.g. "A2")</param>
		/// <returns>
		/// Reference to <see cref="WorksheetCell"/> if address se passed  can be parsed into a single cell.
		/// Otherwise, if the address can be parsed into a region or is invalid, null will be returned.
		/// </returns>
		public WorksheetCell GetCell(string address)
		{
			return this.GetCell(address, this.CellReferenceMode);
		}

		/// <summary>
		/// Gets a cell with the specified cell address
		/// </summary>
		/// <param name="address">A cell address in A1 notation (e.g. "A2")</param>
		/// <param name="cellReferenceMode">The <see cref="CellReferenceMode" /> used for the input string.</param>
		/// <returns>
		/// Reference to <see cref="WorksheetCell"/> if address se passed  can be parsed into a single cell.
		/// Otherwise, if the address can be parsed into a region or is invalid, null will be returned.
		/// </returns>
		public WorksheetCell GetCell(string address, CellReferenceMode cellReferenceMode)
		{
			return this.GetCell(address, cellReferenceMode, null);
		}

		/// <summary>
		/// Gets a cell with the specified cell address
		/// </summary>
		/// <param name="address">A cell address in A1 notation (e.g. "A2")</param>
		/// <param name="originCell">The cell from which to do satellite parsing.</param>
		/// <returns>
		/// Reference to <see cref="WorksheetCell"/> if address se passed  can be parsed into a single cell.
		/// Otherwise, if the address can be parsed into a region or is invalid, null will be returned.
		/// </returns>
		public WorksheetCell GetCell(string address, WorksheetCell originCell)
		{
			return this.GetCell(address, this.CellReferenceMode, originCell);
		}

		/// <summary>
		/// Gets a cell with the specified cell address
		/// </summary>
		/// <param name="address">A cell address in A1 notation (e.g. "A2")</param>
		/// <param name="cellReferenceMode">The <see cref="CellReferenceMode" /> used for the input string.</param>
		/// <param name="originCell">The cell from which to do satellite parsing.</param>
		/// <returns>
		/// Reference to <see cref="WorksheetCell"/> if address se passed  can be parsed into a single cell.
		/// Otherwise, if the address can be parsed into a region or is invalid, null will be returned.
		/// </returns>
		public WorksheetCell GetCell(string address, CellReferenceMode cellReferenceMode, WorksheetCell originCell)
		{
			// First parse the address into single cell and/or region.
			WorksheetRegion[] tempRegions;
			WorksheetCell cell;
			bool couldNotFindCurrentSheetName;
			this.GetCellOrRegionHelper(address, cellReferenceMode, originCell, out cell, out tempRegions, out couldNotFindCurrentSheetName);

			if (cell != null)
				return cell;

			if (tempRegions != null && tempRegions.Length > 0)
			{
				WorksheetRegion region = tempRegions[0];

				if (tempRegions.Length == 1 && region.FirstRow == region.LastRow && region.FirstColumnInternal == region.LastColumnInternal)
					return region.TopRow.Cells[region.FirstColumnInternal];

				return null;
			}

			if (couldNotFindCurrentSheetName)
				throw new ArgumentException(Utilities.GetString("LE_ArgumentException_InvalidCellAddress"), "address");

			return null;
		}
		#endregion //GetCell

		#region GetCellConditionalFormat
		/// <summary>
		/// Gets the conditional format for the specified cell.
		/// </summary>
		/// <param name="rowIndex">Zero based row index.</param>
		/// <param name="columnIndex">Zero based column index.</param>
		/// <returns><see cref="Infragistics.Reveal.Documents.Excel.ConditionalFormatting.CellConditionalFormat"/></returns>
		public Infragistics.Reveal.Documents.Excel.ConditionalFormatting.CellConditionalFormat GetCellConditionalFormat(int rowIndex, int columnIndex)
		{
			return this.GetCellConditionalFormat(rowIndex, (short)columnIndex, false);
		}

		/// <summary>
		/// Combines every matching conditional format for one cell into a single result. The first
		/// condition that supplies a data bar or an icon wins. Format values from earlier
		/// conditions take precedence over later ones. Matching stops at the first matching
		/// condition marked StopIfTrue. The result is null when no condition applies to the cell,
		/// and NoConditonalFormatting when conditions apply but none match.
		/// </summary>
		internal Infragistics.Reveal.Documents.Excel.ConditionalFormatting.CellConditionalFormat GetCellConditionalFormat(int rowIndex, short columnIndex, bool formatStringOnly)
		{
			Utilities.VerifyRowIndex(this, rowIndex, "rowIndex");
			Utilities.VerifyColumnIndex(this, columnIndex, "columnIndex");

			// If we only need the format string then we can skip any conditions that don't have format strings.
			if (formatStringOnly && false == this.ConditionalFormats.HasFormatsWithFormatStrings(rowIndex, columnIndex))
				return null;

			// The shared list is borrowed by setting the field to null. A reentrant call on the
			// same thread then finds null and allocates its own list instead of overwriting this
			// one.
			List<Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionBase> conditions = Worksheet._tempSharedConditions;
			Worksheet._tempSharedConditions = null;
			if (null == conditions)
				conditions = new List<Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionBase>();

			this.ConditionalFormats.GetFormatsForCell(conditions, rowIndex, columnIndex);

			// The finally block runs even on the early return inside the try, so the borrowed list
			// is always cleared and handed back.
			try
			{
				if (null == conditions || conditions.Count == 0)
					return null;

				int conditionCount = conditions.Count;

				WorksheetRow row = this.Rows.GetItem(rowIndex, false);
				object rowCellValue = null != row ? row.GetCellValueInternal(columnIndex) : null;

				// These are initialized in the loop below.
				WorksheetCellFormatData formatOverride = null;
				Infragistics.Reveal.Documents.Excel.ConditionalFormatting.CellDataBarInfo databarInfo = null;
				Infragistics.Reveal.Documents.Excel.ConditionalFormatting.CellIconInfo iconInfo = null;

				RefBase containerCalcReference = null;

				bool anyMatch = false;

				for (int i = 0; i < conditionCount; i++)
				{
					Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionBase condition = conditions[i];

					// Only one calc reference is built per cell, and it is created by the first
					// condition that needs one. It is reused for every later condition.
					if (null == containerCalcReference)
					{
						if (condition.RequiresCellReference || condition.RequiresWorksheetRow)
						{

							// If we didn't have a row, and this isn't a condition that matches on blanks,
							// then we can skip it.
							if (null == row && false == condition.CanMatchOnBlanks)
								continue;

							if (condition.RequiresCellReference)
								containerCalcReference = new TempCellCalcReference(true, this, new WorksheetCellAddress(rowIndex, columnIndex));
						}
					}


					Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionMatchResult matchResult = condition.MeetsCriteria(rowCellValue, rowIndex, columnIndex, containerCalcReference);

					if (false == matchResult.Matches)
						continue;


					if (null == databarInfo && null != matchResult.DatabarInfo)
						databarInfo = matchResult.DatabarInfo;

					if (null == iconInfo && null != matchResult.IconInfo)
						iconInfo = matchResult.IconInfo;

					// A solid fill from the match colour is written directly. Because this also
					// creates formatOverride, the format values copied below from the same
					// condition will not replace a fill set here, unless that fill counts as a
					// default value.
					if (null != matchResult.Color)
					{
						// lazy create the formatOverride as a cf only format
						if (null == formatOverride)
							formatOverride = this.Workbook.CreateNewWorksheetCellFormatInternal(WorksheetCellFormatType.CellFormat);

						formatOverride.Fill = CellFill.CreateSolidFill(matchResult.Color);
					}

					// once we've had a match we need to ret a non null result because of the existence of databar or icon
					// even if we don't have any other overrides
					//
					anyMatch = true;

					Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionalFormatBase cfb = condition as Infragistics.Reveal.Documents.Excel.ConditionalFormatting.ConditionalFormatBase;

					if (null != cfb)
					{
						// only apply format values to the cf only formatoverride if the value has not already
						// been set by a previous CF or a cell value/cell style
						bool specifiedByPrevious = null != formatOverride;
						if (null == formatOverride)
							formatOverride = this.Workbook.CreateNewWorksheetCellFormatInternal(WorksheetCellFormatType.CellFormat);

						var cfData = cfb.CellFormatData;

						// CellFormatValue is walked as single-bit flags, doubling each step (1, 2,
						// 4, …), until _EndValue is reached. This relies on every attribute being
						// a distinct power of two below _EndValue.
						for (var attr = CellFormatValue.Alignment; attr != CellFormatValue._EndValue; attr = (CellFormatValue)((int)attr << 1))
						{
							if (specifiedByPrevious && false == WorksheetCellFormatData.IsValueDefault(attr, formatOverride.GetValue(attr)))
								continue;

							object value = cfData.GetValue(attr);

							// Default values in this condition's format are treated as unspecified
							// and are not copied.
							if (WorksheetCellFormatData.IsValueDefault(attr, value))
								continue;

							formatOverride.SetValue(attr, value);
						}
					}

					if ( // stop at the first condition we have if this condition definintely "stopped" the matching
						(condition.StopIfTrue && anyMatch))
						break;
				}

				// Any match produces a result, even when the only contribution is a data bar or an
				// icon and formatOverride is still null.
				if (anyMatch)
					return new Infragistics.Reveal.Documents.Excel.ConditionalFormatting.CellConditionalFormat(formatOverride, databarInfo, iconInfo);
				else
					return Infragistics.Reveal.Documents.Excel.ConditionalFormatting.CellConditionalFormat.NoConditonalFormatting;
			}
			finally
			{
				// We have to clear it since we're returning it to the shared field.
				//
				conditions.Clear();

				// put back the shared conditions list
				Worksheet._tempSharedConditions = conditions;
			}
		}
		#endregion GetCellConditionalFormat

		#region GetDefaultColumnWidth

		/// <summary>
		/// Gets the default column width set at the worksheet level.
		/// </summary>
		/// <param name="units">Specifies the units for the column width.</param>
		/// <remarks>
		/// <p class="body">
		/// The default column width is measured as the number of characters of the maximum digit width
		/// of the numbers 0, 1, 2, …, 9 as rendered in the standard font (Calibri).
		/// </p>
		/// <p class="note">
		/// <b>Note:</b> The optimal figure for the number of characters is not integral, as some characters may be wider
		/// than others. A non-integral number of characters is allowed.
		/// </p>
		/// <p class="body">
		/// This element also specifies column width in terms of a specified number of pixels, as rendered according to the resolution
		/// (or DPI) of the output device. Because this value is an incremental increase beyond the specified number of characters of width,
		/// this value is resolution dependent. The width and widthpix attributes should always be in sync based on the currently defined resolution.
		/// </p>
		/// </remarks>
		/// <seealso cref="Infragistics.Reveal.Documents.Excel.WorksheetColumn.Width"/>
		/// <seealso cref="Infragistics.Reveal.Documents.Excel.WorksheetColumn.HasExplicitWidth"/>
		/// <seealso cref="Workbook.DefaultColumnWidthUnit"/>
		/// <seealso cref="SetDefaultColumnWidth"/>
		/// <seealso cref="GetDefaultColumnWidth"/>
		public double GetDefaultColumnWidth(WorksheetColumnWidthUnit units)
		{
			// If the stored width cannot be converted (the result is NaN), 0 is reported instead.
			double retValue = ConvertFromCharacter256thsIntHorizontal(this.DefaultColumnWidth, units, true);

			if (double.IsNaN(retValue))
				return 0.0;

			return retValue;
		}
		#endregion GetDefaultColumnWidth

		#region GetRegion

		/// <summary>
		/// Gets a region with the specified address in A1 notation (e.g. "A1" or "A1:B2" or 'New Sheet'!A1:B2 or 'New Sheet'!TableName)
		/// </summary>
		/// <param name="address">A string representing the address of a region</param>
		/// <returns>
		/// Returns a <see cref="WorksheetRegion"/> or null if the current <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion GetRegion(string address)
		{
			return this.GetRegion(address, this.CellReferenceMode, null);
		}

		/// <summary>
		/// Gets a region with the specified address in A1 notation (e.g. "A1" or "A1:B2" or 'New Sheet'!A1:B2 or 'New Sheet'!TableName)
		/// </summary>
		/// <param name="address">A string representing the address of a region</param>
		/// <param name="cellReferenceMode">The <see cref="CellReferenceMode" /> used for the input string.</param>
		/// <returns>
		/// Returns a <see cref="WorksheetRegion"/> or null if the current <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion GetRegion(string address, CellReferenceMode cellReferenceMode)
		{
			return this.GetRegion(address, cellReferenceMode, null);
		}

		/// <summary>
		/// Gets a region with the specified address in A1 notation (e.g. "A1" or "A1:B2" or 'New Sheet'!A1:B2 or 'New Sheet'!TableName)
		/// </summary>
		/// <param name="address">A string representing the address of a region</param>
		/// <param name="originCell">The cell from which to do satellite parsing.</param>
		/// <returns>
		/// Returns a <see cref="WorksheetRegion"/> or null if the current <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion GetRegion(string address, WorksheetCell originCell)
		{
			return this.GetRegion(address, this.CellReferenceMode, originCell);
		}

		/// <summary>
		/// Gets a region with the specified address in A1 notation (e.g. "A1" or "A1:B2" or 'New Sheet'!A1:B2 or 'New Sheet'!TableName)
		/// </summary>
		/// <param name="address">A string representing the address of a region</param>
		/// <param name="cellReferenceMode">The <see cref="CellReferenceMode" /> used for the input string.</param>
		/// <param name="originCell">The cell from which to do satellite parsing.</param>
		/// <returns>
		/// Returns a <see cref="WorksheetRegion"/> or null if the current <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion GetRegion(string address, CellReferenceMode cellReferenceMode, WorksheetCell originCell)
		{
			WorksheetRegion[] tempRegions;
			WorksheetCell cell;
			bool couldNotFindCurrentSheetName;
			this.GetCellOrRegionHelper(address, cellReferenceMode, originCell, out cell, out tempRegions, out couldNotFindCurrentSheetName);

			// A region result takes priority. A single cell is turned into a 1x1 cached region. An
			// exception is thrown only for an unresolved sheet name; otherwise the result is null.
			if (tempRegions != null && tempRegions.Length > 0)
			{
				return tempRegions[0];
			}
			
			if (cell != null)
			{
				return this.GetCachedRegion(cell.RowIndex, cell.ColumnIndexInternal, cell.RowIndex, cell.ColumnIndexInternal);
			}

			if (couldNotFindCurrentSheetName)
				throw new ArgumentException(Utilities.GetString("LE_ArgumentException_InvalidRegionAddress"), "address");

			return null;
		}
		#endregion GetRegion

		#region GetRegions

		/// <summary>
		/// Gets an array of regions with the specified address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)
		/// splitting the provided regions into single cell regions.
		/// This means that if the user passes "A1, B4:C5" then the returned array will contain 3 regions - one region
		/// corresponding to cell A1 and two separate note regions corresponding to B4 and C5.
		/// </summary>
		/// <param name="address">An address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)</param>
		/// <returns>
		/// Returns an array of <see cref="WorksheetRegion"/> or null if there are problems with the address or the <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion[] GetRegions(string address)
		{
			return this.GetRegions(address, this.CellReferenceMode);
		}

		/// <summary>
		/// Gets an array of regions with the specified address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)
		/// splitting the provided regions into single cell regions.
		/// This means that if the user passes "A1, B4:C5" then the returned array will contain 3 regions - one region
		/// corresponding to cell A1 and two separate note regions corresponding to B4 and C5.
		/// </summary>
		/// <param name="address">An address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)</param>
		/// <param name="cellReferenceMode">The <see cref="CellReferenceMode" /> used for the input string.</param>
		/// <returns>
		/// Returns an array of <see cref="WorksheetRegion"/> or null if there are problems with the address or the <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion[] GetRegions(string address, CellReferenceMode cellReferenceMode)
		{
			return this.GetRegions(address, cellReferenceMode, null);
		}

		/// <summary>
		/// Gets an array of regions with the specified address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)
		/// splitting the provided regions into single cell regions.
		/// This means that if the user passes "A1, B4:C5" then the returned array will contain 3 regions - one region
		/// corresponding to cell A1 and two separate note regions corresponding to B4 and C5.
		/// </summary>
		/// <param name="address">An address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)</param>
		/// <param name="originCell">The cell from which to do satellite parsing.</param>
		/// <returns>
		/// Returns an array of <see cref="WorksheetRegion"/> or null if there are problems with the address or the <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion[] GetRegions(string address, WorksheetCell originCell)
		{
			return this.GetRegions(address, this.CellReferenceMode, originCell);
		}

		/// <summary>
		/// Gets an array of regions with the specified address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)
		/// splitting the provided regions into single cell regions.
		/// This means that if the user passes "A1, B4:C5" then the returned array will contain 3 regions - one region
		/// corresponding to cell A1 and two separate note regions corresponding to B4 and C5.
		/// </summary>
		/// <param name="address">An address in A1 notation (e.g. "A1" or "A1,B2" or 'New Sheet'!A1,B2 or 'New Sheet'!TableName)</param>
		/// <param name="cellReferenceMode">The <see cref="CellReferenceMode" /> used for the input string.</param>
		/// <param name="originCell">The cell from which to do satellite parsing.</param>
		/// <returns>
		/// Returns an array of <see cref="WorksheetRegion"/> or null if there are problems with the address or the <see cref="WorksheetItem.Workbook"/> is null
		/// </returns>
		public WorksheetRegion[] GetRegions(string address, CellReferenceMode cellReferenceMode, WorksheetCell originCell)
		{
			WorksheetRegion[] tempRegions;
			WorksheetCell cell;
			bool couldNotFindCurrentSheetName;
			this.GetCellOrRegionHelper(address, cellReferenceMode, originCell, out cell, out tempRegions, out couldNotFindCurrentSheetName);

			// Any non-null array is returned as-is, including an empty one. GetRegion, by
			// contrast, requires at least one entry.
			if ( tempRegions != null )
			{
				return tempRegions;
			}

			if (cell != null)
			{				
				return new WorksheetRegion[] { this.GetCachedRegion(cell.RowIndex, cell.ColumnIndexInternal, cell.RowIndex, cell.ColumnIndexInternal) };
			}

			if (couldNotFindCurrentSheetName)
				throw new ArgumentException(Utilities.GetString("LE_ArgumentException_InvalidRegionAddress"), "address");

			return null;
		}
		#endregion GetRegions

		#region InsertCells
		/// <summary>
		/// Inserts cells in the specified inserts into another region of cells
		/// </summary>
		/// <param name="region">Returned from <see cref="GetRegion(string)"/></param>
		/// <param name="shiftCellsRight">True to shift cells when inserting, false to shift cells down</param>
		public void InsertCells(WorksheetRegion region, bool shiftCellsRight)
		{
			if (region == null)
				throw new ArgumentNullException("region");

			this.InsertCells(region.Address, shiftCellsRight);
		}

		/// <summary>
		/// Inserts cells in the specified inserts into another region of cells
		/// </summary>
		/// <param name="address">Obtained from <see cref="WorksheetRegion.Address"/></param>
		/// <param name="shiftCellsRight">True to shift cells when inserting, false to shift cells down</param>
		public void InsertCells(string address, bool shiftCellsRight)
		{
			// An empty or unparsable address is rejected with ArgumentException before any change
			// begins.
			WorksheetRegion region = string.IsNullOrEmpty(address) ? null : this.GetRegion(address);
			if (region == null)
				throw new ArgumentException("address");

			this.InsertCells(region.Address, shiftCellsRight);
        }

		internal void InsertCells(WorksheetRegionAddress address, bool shiftCellsRight)
		{
			this.InsertCells(address, shiftCellsRight, null);
		}

		/// <summary>
		/// This mirrors DeleteCells, but the cells are rotated away from the insert point. For
		/// example, inserting two columns at index 2 with shiftCellsRight moves the cells from
		/// column 2 through (max columns - 3) right by 2. The last two columns of the sheet are
		/// therefore rotated out to make room.
		/// </summary>
		private void InsertCells(WorksheetRegionAddress address, bool shiftCellsRight, CellInsertDeleteChangeContext? undoContext)
		{
			ChangeInfo changeInfo = _ChangeInfos[InsertCellsID];
			CellInsertDeleteChangeContext context = new CellInsertDeleteChangeContext(this, address, shiftCellsRight);
			InsertRemoveOperationWrapper operationWrapper = new InsertRemoveOperationWrapper(changeInfo, context, true, undoContext.HasValue);

			this.ConditionalFormats.SnapshotRegionBegin(true);

			// Move the cells from the start of the region onwards to make room for the new cells.
			CellShiftOperation shiftOperation;
			if (shiftCellsRight)
			{
				// The source range stops at (max columns - 1 - width), so the shifted cells never
				// pass the last column.
				shiftOperation = new CellShiftOperation(this, CellShiftType.HorizontalRotate, null,
					address.FirstRowIndex, address.LastRowIndex,
					address.FirstColumnIndex, (short)(Workbook.GetMaxColumnCount(this.CurrentFormat) - (1 + address.Width)),
					address.Width, false);
			}
			else
			{
				// The source range stops at (max rows - 1 - height), so the shifted cells never
				// pass the last row.
				shiftOperation = new CellShiftOperation(this, CellShiftType.VerticalRotate, null,
					address.FirstRowIndex, Workbook.GetMaxRowCount(this.CurrentFormat) - (1 + address.Height),
					address.FirstColumnIndex, address.LastColumnIndex,
					address.Height, false);
			}

			// The order is the same as in DeleteCells: the shift is bracketed, then row fix-up,
			// then cleanup, and only then the change is reported.
			this.OnOperationWithShiftBegin(true);
			WorksheetCellShiftResult shiftResult = this.ShiftCells(shiftOperation, CellShiftInitializeFormatType.FromStationaryCellsAdjacentToInsertRegion, operationWrapper, true);
			this.Rows.ProcessCellShiftResult(shiftResult.Result);
			this.OnOperationWithShiftEnd();
			this.ProcessShiftOperationFinalCleanup();

			this.ConditionalFormats.SnapshotRegionEnd();

			changeInfo.OnChangeProcessed<CellInsertDeleteChangeContext, string>(context, null, address.ToString());

			if (null != operationWrapper.BeginReturnValue)
				changeInfo.OnAfterChange(this.Workbook, operationWrapper.BeginReturnValue);
		}
		#endregion //InsertCells

		#region SetDefaultColumnWidth
		/// <summary>
		/// Sets the width in the default <see cref="Workbook.DefaultColumnWidthUnit"/> that should be applied to all
		/// columns in the worksheet that don't explicitly have their own width.
		/// </summary>
		/// <param name="value">A single value indicating the new default column width.</param>
		/// <param name="units">Specifies the default units for <paramref name="value"/></param>
		/// <remarks>
		/// <p class="body">
		/// If value is set to Single.Nan, results in an ArgumentException being thrown.
		/// </p>
		/// </remarks>
		/// <seealso cref="Infragistics.Reveal.Documents.Excel.WorksheetColumn.Width"/>
		/// <seealso cref="Infragistics.Reveal.Documents.Excel.WorksheetColumn.HasExplicitWidth"/>
		/// <seealso cref="Workbook.DefaultColumnWidthUnit"/>
		/// <seealso cref="DefaultColumnWidth"/>
		/// <seealso cref="SetDefaultColumnWidth"/>
		public void SetDefaultColumnWidth(double value, WorksheetColumnWidthUnit units)
		{
			this.SetDefaultColumnWidth(value, units, false, true);
		}

		/// <summary>
		/// The width is stored in 256ths of a character. NaN is rejected before any transaction
		/// opens. An undo transaction is opened only when createUndo is set and the sheet belongs
		/// to a workbook.
		/// </summary>
		internal void SetDefaultColumnWidth(double value, WorksheetColumnWidthUnit units, bool alignTo8Pixels, bool createUndo)
		{
			if (double.IsNaN(value))
				throw new ArgumentException(Utilities.GetString("LE_ArgumentException_NaNDefaultColumnWidth"), "value");

			object transactionCookie = null;

			if (createUndo && null != this.Workbook)
				transactionCookie = this.Workbook.OnTransactionalChangeBegin(this, ExcelChangeAction.Worksheet, "ColumnWidth");

			this.SetDefaultColumnWidthHelper(this.ConvertToCharacter256thsIntHorizontal(value, units, true), createUndo);
			// While the workbook is loading, the flag is left alone, so that the value read from
			// the file is kept.
			if (null != this.Workbook && false == this.Workbook.IsLoading)
				this.ShouldSaveDefaultColumnWidths256th = true;
			// The width is written once, then read back in pixels, rounded up to a multiple of 8
			// and written again. For example, 61 pixels becomes ceil(61 / 8) * 8 = 64.
			if (alignTo8Pixels)
			{
				double pixelWidth = this.GetDefaultColumnWidth(WorksheetColumnWidthUnit.Pixel);
				pixelWidth = Math.Ceiling(pixelWidth / 8) * 8;
				this.SetDefaultColumnWidthHelper(this.ConvertToCharacter256thsIntHorizontal(pixelWidth, WorksheetColumnWidthUnit.Pixel, true), createUndo);
			}

			// Cache the values that were last used to set the default column width.
			this._lastSetDefaultColumnWidthInfo = new SetColumnWidthInfo(value, units, alignTo8Pixels);

			// The transaction is closed only if one was opened above.
			if (null != transactionCookie)
				this.Workbook.OnTransactionalChangeEnd(transactionCookie);
		}
		#endregion //SetDefaultColumnWidth

		#region UnhideColumns
		/// <summary>
		/// Resets the <see cref="WorksheetColumn.Hidden"/> property to false for the specified range of columns.
		/// </summary>
		/// <param name="startIndex">Optional. The zero-based index of the first column to unhide. Pass null to unhide all columns.</param>
		/// <param name="count">Optional. Number of columns to unhide starting at the specified index. Pass null to unhide all the columns starting at the column index indicated by the startIndex argument.</param>
		/// <remarks>If startIndex and count are both null, this method unhides all the columns in the worksheet.</remarks>
		/// <see cref="HideColumns"/>
		/// <see cref="WorksheetColumn.Hidden"/>
		public void UnhideColumns(int? startIndex = null, int? count = null)
		{
			// In HideUnhideItemsCore, the third argument selects rows (true) or columns (false),
			// and the fourth selects hide (true) or unhide (false).
			this.HideUnhideItemsCore(startIndex, count, false, false);
		}
		#endregion //UnhideColumns

		#region UnhideRows
		/// <summary>
		/// Resets the <see cref="WorksheetRow.Hidden"/> property to false for the specified range of rows.
		/// </summary>
		/// <param name="startIndex">Optional. The zero-based index of the first row to unhide. Pass null to unhide all rows.</param>
		/// <param name="count">Optional. Number of rows to unhide starting at the specified index. Pass null to unhide all the rows starting at the row index indicated by the startIndex argument.</param>
		/// <remarks>If startIndex and count are both null, this method unhides all the rows in the worksheet.</remarks>
		/// <see cref="HideRows"/>
		/// <see cref="WorksheetRow.Hidden"/>
		public void UnhideRows(int? startIndex = null, int? count = null)
		{
			this.HideUnhideItemsCore(startIndex, count, true, false);
		}
		#endregion //UnhideRows
		
		#region HideColumns
		/// <summary>
		/// Sets the <see cref="WorksheetColumn.Hidden"/> property to true for the specified range of columns.
		/// </summary>
		/// <param name="startIndex">Optional. The zero-based index of the first column to hide. Pass null to hide all columns.</param>
		/// <param name="count">Optional. Number of columns to hide starting at the specified index. Pass null to hide all the columns starting at the column index indicated by the startIndex argument.</param>
		/// <remarks>If startIndex and count are both null, this method hides all the columns in the worksheet.</remarks>
		/// <see cref="UnhideColumns"/>
		/// <see cref="WorksheetColumn.Hidden"/>
		public void HideColumns(int? startIndex = null, int? count = null)
		{
			this.HideUnhideItemsCore(startIndex, count, false, true);
		}
		#endregion //HideColumns

		#region HideRows
		/// <summary>
		/// Sets the <see cref="WorksheetRow.Hidden"/> property to true for the specified range of rows.
		/// </summary>
		/// <param name="startIndex">Optional. The zero-based index of the first row to hide. Pass null to hide all rows.</param>
		/// <param name="count">Optional. Number of rows to hide starting at the specified index. Pass null to hide all the rows starting at the row index indicated by the startIndex argument.</param>
		/// <remarks>If startIndex and count are both null, this method hides all the rows in the worksheet.</remarks>
		/// <see cref="UnhideRows"/>
		/// <see cref="WorksheetRow.Hidden"/>
		public void HideRows(int? startIndex = null, int? count = null)
		{
			this.HideUnhideItemsCore(startIndex, count, true, true);
		}
		#endregion //HideRows
		
		#region MoveToIndex
		/// <summary>
		/// Moves the worksheet to the specified index in the exported document.
		/// </summary>
		/// <param name="index">The index where this worksheet will be moved.</param>
		/// <see cref="Workbook.Worksheets"/>
		public void MoveToIndex(int index)
		{
			if (this.Workbook == null)
				throw new InvalidOperationException(Infragistics.Reveal.Documents.Excel.Utilities.GetString("LE_InvalidOperationException_CannotMoveDisconnectedWorksheet"));

			// Valid indexes run from 0 to Worksheets.Count - 1. A sheet that is not in a workbook
			// is rejected first.
			if (index < 0 || this.Workbook.Worksheets.Count <= index)
				throw new ArgumentOutOfRangeException("index");

			this.Workbook.Worksheets.MoveWorksheet(this.Index, index);
		} 
		#endregion //MoveToIndex

		#endregion Methods

		#endregion Public Members
	}
}
