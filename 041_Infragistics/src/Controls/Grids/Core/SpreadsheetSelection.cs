namespace Infragistics.Controls.Grids.Core
{
	using System;
	using System.Collections.Generic;
	using Infragistics.Collections;
	using Infragistics.Documents.Excel;
	using Infragistics.Portable.Runtime;

	#region SpreadsheetSelection Class

	/// <summary>
	/// Stores information about the selection within a <see cref="Spreadsheet"/>.
	/// </summary>
	[WpfWidget]
	[WFWidget]
	internal class SpreadsheetSelection : PropertyChangeNotifierExtended, Infragistics.Portable.Runtime.IWidgetInternalObject
	{
		#region Member Variables

		internal Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelection ExternalObject;
		private readonly Spreadsheet _owningSpreadsheet;
		private readonly SpreadsheetPane _owningPane;
		private readonly ObservableCollectionExtended<SpreadsheetCellRange> _cellRangesSource;
		private readonly IList<SpreadsheetCellRange> _cellRanges;
		private readonly AdapterIntRangeSet<SpreadsheetCellRange> _allColumns;
		private readonly AdapterIntRangeSet<SpreadsheetCellRange> _allRows;
		private readonly AdapterIntRangeSet<SpreadsheetCellRange> _selectedColumns;
		private readonly AdapterIntRangeSet<SpreadsheetCellRange> _selectedRows;
		private SpreadsheetCell _activeCell;
		private SpreadsheetCellRange _activeCellAsRange;
		private int _activeCellRangeIndex;
		private SpreadsheetCellSelectionMode _cellSelectionMode;
		private bool? _hasOverlappingSelection;
		private bool? _hasMixedCellSelection;
		private string _cellRangesAddress;
		private IntRange _availableColumnRange = new IntRange(0, 0);
		private IntRange _availableRowRange = new IntRange(0, 0);
		private SpreadsheetCellRange _rangeToUnselect = SpreadsheetCellRange.Empty;

		private readonly bool _isDetached;

		/// <summary>
		/// Creates an external object.
		/// </summary>
        /// <returns>The external object.</returns>
        internal virtual Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelection CreateExternalObject()
		{
			return new Infragistics.Win.UltraWinSpreadsheet.SpreadsheetSelection( this );
		}

		object Infragistics.Portable.Runtime.IWidgetInternalObject.ExternalObject
		{
			get { return this.ExternalObject ?? this.CreateExternalObject(); }
		}

		#endregion //Member Variables

		#region Constructor

		internal SpreadsheetSelection( Spreadsheet owningSpreadsheet, SpreadsheetPane owningPane, bool isDetached = false )
		{
			CoreUtilities.ValidateNotNull( owningSpreadsheet );
			CoreUtilities.ValidateNotNull( owningPane );

			// The source collection and the four range sets derived from it are registered as
			// listened sub-objects, so their changes arrive in OnSubObjectPropertyChanged.
			PropertyChangeListenerList.ManageListenerHelper( ref _cellRangesSource, new ObservableCollectionExtended<SpreadsheetCellRange>(), this, false );
			// All four sets project the same range list. A null filter keeps every range, and
			// DoesStartOverlap merges touching intervals: 2-4 and 5-7 combine into 2-7.
			PropertyChangeListenerList.ManageListenerHelper( ref _allColumns, new AdapterIntRangeSet<SpreadsheetCellRange>( _cellRangesSource, this.GetColumnRange, null, this.DoesStartOverlap ), this, false );
			PropertyChangeListenerList.ManageListenerHelper( ref _allRows, new AdapterIntRangeSet<SpreadsheetCellRange>( _cellRangesSource, this.GetRowRange, null, this.DoesStartOverlap ), this, false );
			// The selected column and row sets keep only the ranges that span the whole available
			// row or column extent, so their contents depend on AvailableRowRange and
			// AvailableColumnRange.
			PropertyChangeListenerList.ManageListenerHelper( ref _selectedColumns, new AdapterIntRangeSet<SpreadsheetCellRange>( _cellRangesSource, this.GetColumnRange, this.IsColumnSelection, this.DoesStartOverlap ), this, false );
			PropertyChangeListenerList.ManageListenerHelper( ref _selectedRows, new AdapterIntRangeSet<SpreadsheetCellRange>( _cellRangesSource, this.GetRowRange, this.IsRowSelection, this.DoesStartOverlap ), this, false );

			_isDetached = isDetached;

			_owningSpreadsheet = owningSpreadsheet;
			_owningPane = owningPane;

			_cellRanges = new ReadOnlyNotifyCollection<SpreadsheetCellRange>( _cellRangesSource );

			// Seeds the selection with a single one-cell range at the active cell, so CellRanges
			// is never empty after construction and index 0 is a valid ActiveCellRangeIndex.
			_cellRangesSource.Add( new SpreadsheetCellRange( _activeCell.Row, _activeCell.Column ) );
		}

		#endregion //Constructor

		#region Base class overrides

		/// <summary>
		/// Keeps the derived caches in step. A change to the available extent re-filters the
		/// matching whole-line set, and any change to the range list drops the cached address
		/// string.
		/// </summary>
		internal override void OnSubObjectPropertyChanged( object sender, string property, object extraInfo )
		{
			if ( sender == this )
			{
				switch ( property )
				{
					// Whole-row status depends on the available column extent and whole-column
					// status on the available row extent, so each change re-filters the other set.
					case "AvailableColumnRange":
						_selectedRows.Dirty();
						break;

					case "AvailableRowRange":
						_selectedColumns.Dirty();
						break;
				}
			}
			else if ( sender == _cellRangesSource )
				_cellRangesAddress = null;

			base.OnSubObjectPropertyChanged( sender, property, extraInfo );
		}

		#endregion //Base class overrides

		#region Public Properties

		/// <summary>
		/// Gets the active cell.
		/// </summary>
		public SpreadsheetCell ActiveCell
		{
			get { return _activeCell; }
		}

		internal SpreadsheetCellRange ActiveCellAsRange
		{
			get { return _activeCellAsRange; }
		}

		/// <summary>
		/// Gets the index of the <see cref="SpreadsheetCellRange"/> that contains <see cref="SpreadsheetSelection.ActiveCell"/>.
		/// </summary>
		public int ActiveCellRangeIndex
		{
			get { return _activeCellRangeIndex; }
		}

		[WpfSuppressWidgetMember]
		[WFSuppressWidgetMember]
		public IList<SpreadsheetCellRange> CellRanges
		{
			get { return _cellRanges; }
		}

		/// <summary>
		/// Gets the ranges that are currently selected. If multiples are selected, the ranges are delimited by commas.
		/// </summary>
		public string CellRangesAddress
		{
			get
			{
				if ( _cellRangesAddress == null )
					_cellRangesAddress = SpreadsheetCellRange.ToString( _cellRanges, CellReferenceMode.A1, ',' );
				return _cellRangesAddress;
			}
			set
			{
				// A null or empty address is rejected; there is no way to clear the selection
				// through this setter.
				if ( string.IsNullOrEmpty( value ) )
					throw new ArgumentNullException();

				// The first parsed range's upper-left cell becomes active in range 0, so the
				// active cell always lies inside the new selection.
				SpreadsheetCellRange[] ranges = SpreadsheetCellRange.CreateRanges( value );

				this.ResetSelection( ranges, ranges[0].UpperLeft, 0, true );
			}
		}

		#endregion //Public Properties

		#region Internal Properties

		internal IList<IntRange> AllColumns
		{
			get { return _allColumns; }
		}

		internal IList<IntRange> AllRows
		{
			get { return _allRows; }
		}

		internal bool AreAllColumnsSelected
		{
			get
			{
				IList<IntRange> columns = this.AllColumns;
				// True only when the merged column intervals form one interval covering the full
				// available extent. Two disjoint column blocks give Count 2 and therefore false.
				return columns.Count == 1 &&
					columns[0].Start <= this.AvailableColumnRange.Start &&
					columns[0].End >= this.AvailableColumnRange.End;
			}
		}

		internal bool AreAllRowsSelected
		{
			get
			{
				IList<IntRange> rows = this.AllRows;
				return rows.Count == 1 &&
					rows[0].Start <= this.AvailableRowRange.Start &&
					rows[0].End >= this.AvailableRowRange.End;
			}
		}

		internal IntRange AvailableColumnRange
		{
			get { return _availableColumnRange; }
			set
			{
				if( _availableColumnRange.Equals( value ) == false )
				{
					_availableColumnRange = value;
					this.OnPropertyChanged( "AvailableColumnRange" );
				}
			}
		}

		internal IntRange AvailableRowRange
		{
			get { return _availableRowRange; }
			set
			{
				if( _availableRowRange.Equals( value ) == false )
				{
					_availableRowRange = value;
					this.OnPropertyChanged( "AvailableRowRange" );
				}
			}
		}

		internal SpreadsheetCellSelectionMode CellSelectionMode
		{
			get { return _cellSelectionMode; }
			set
			{
				if ( _cellSelectionMode != value )
				{
					_cellSelectionMode = value;

					this.OnPropertyChanged( "CellSelectionMode" );

					// Entering add-to-selection mode clears the flag so that the next gesture
					// starts a fresh range instead of extending a previous one.
					if ( value == SpreadsheetCellSelectionMode.AddToSelection )
						this.HasCreatedRangeForAddToSelection = false;
				}
			}
		}

		internal bool HasCreatedRangeForAddToSelection { get; set; }

		/// <summary>
		/// Cached lazily. OnSelectionChanged resets this cache to null; range changes that do not
		/// raise that event leave the old value in place.
		/// </summary>
		internal bool HasOverlappingRanges
		{
			get
			{
				if ( _hasOverlappingSelection.HasValue == false )
					_hasOverlappingSelection = SpreadsheetCellRange.HasAnyOverlappingRanges( _cellRanges );

				return _hasOverlappingSelection.Value;
			}
		}

		internal bool HasMixedCellSelection
		{
			get
			{
				if ( _hasMixedCellSelection.HasValue == false )
					_hasMixedCellSelection = this.GetHasMixedCellSelection();

				return _hasMixedCellSelection.Value;
			}
		}

		internal SpreadsheetPane Pane
		{
			get { return _owningPane; }
		}

		internal SpreadsheetCellRange RangeToUnselect
		{
			get { return _rangeToUnselect; }
			set
			{
				if ( _rangeToUnselect != value )
				{
					_rangeToUnselect = value;
					this.OnPropertyChanged( "RangeToUnselect" );
				}
			}
		}

		internal IList<IntRange> SelectedColumns
		{
			get { return _selectedColumns; }
		}

		internal IList<IntRange> SelectedRows
		{
			get { return _selectedRows; }
		}

		internal Spreadsheet Spreadsheet
		{
			get { return _owningSpreadsheet; }
		}

		#endregion //Internal Properties

		#region Public Methods

		/// <summary>
		/// Adds a new range with the specified address to <see cref="SpreadsheetSelection.CellRanges"/> and makes that the <see cref="SpreadsheetSelection.ActiveCellRangeIndex">active one</see> that will contain the new <see cref="SpreadsheetSelection.ActiveCell"/>.
		/// </summary>
		/// <param name="rangeAddress">The A1-style reference to the cell range to select. Merged cells will not be included unless specified by extendRangeForMergedCells.</param>
		/// <param name="activeCellAddress">The A1-style reference to the cell within the cell range specifed by the rangeAddress that will become active.</param>
		/// <param name="extendRangeForMergedCells">Indicates whether the range is extended to expliclty include any merged cells that overlap it as well as those overlapped by any merged cells.</param>
		public bool AddActiveCellRange( string rangeAddress, string activeCellAddress, bool extendRangeForMergedCells = true )
		{
			return this.AddActiveCellRange( new SpreadsheetCellRange( rangeAddress ), new SpreadsheetCell( activeCellAddress ), extendRangeForMergedCells );
		}

		/// <summary>
		/// Adds a new range to <see cref="SpreadsheetSelection.CellRanges"/> and makes that the <see cref="SpreadsheetSelection.ActiveCellRangeIndex">active one</see> that will contain the new <see cref="SpreadsheetSelection.ActiveCell"/>.
		/// </summary>
		/// <param name="range">The cell range to select.</param>
		/// <param name="activeCell">The cell within the specifed range that will become active.</param>
		/// <param name="extendRangeForMergedCells">Indicates whether the range is extended to expliclty include any merged cells that overlap it as well as those overlapped by any merged cells.</param>
		public bool AddActiveCellRange( SpreadsheetCellRange range, SpreadsheetCell activeCell, bool extendRangeForMergedCells = true )
		{
			// The active cell must lie in the caller's range before merged-cell extension, while
			// the replace overload checks after extension.
			if ( range.Contains( activeCell ) == false )
				throw new ArgumentException();

			if ( extendRangeForMergedCells )
				this.ExtendRangeForMergedCells( ref range );

			// The active cell's own range comes from GetCellRange, which can be wider than one
			// cell when that cell is merged.
			return this.AddActiveCellRangeImpl( range, activeCell, this.GetCellRange( activeCell ) );
		}

		/// <summary>
		/// Adds a new cell range to <see cref="SpreadsheetSelection.CellRanges"/>.
		/// </summary>
		/// <param name="rangeAddress">The A1-style reference to the cell range to select. Merged cells will not be included unless specified by extendRangeForMergedCells.</param>
		/// <param name="extendRangeForMergedCells">Indicates whether the range is extended to expliclty include any merged cells that overlap it as well as those overlapped by any merged cells.</param>
		public void AddCellRange( string rangeAddress, bool extendRangeForMergedCells = true )
		{
			this.AddCellRange( new SpreadsheetCellRange( rangeAddress ), extendRangeForMergedCells );
		}

		/// <summary>
		/// Adds a new cell range to <see cref="SpreadsheetSelection.CellRanges"/>.
		/// </summary>
		/// <param name="range">The cell range to select.</param>
		/// <param name="extendRangeForMergedCells">Indicates whether the range is extended to expliclty include any merged cells that overlap it as well as those overlapped by any merged cells.</param>
		public void AddCellRange( SpreadsheetCellRange range, bool extendRangeForMergedCells = true )
		{
			if ( extendRangeForMergedCells )
				this.ExtendRangeForMergedCells( ref range );

			// The lock is taken around the collection update, and the selection event is raised
			// only after the lock is released, so handlers see the finished state.
			using( this.CreateSelectionLock() )
			{
				try
				{
					_cellRangesSource.BeginUpdate();
					_cellRangesSource.Add( range );
				}
				finally
				{
					_cellRangesSource.EndUpdate();
				}
			}

			this.OnSelectionChanged();
		}

		/// <summary>
		/// Clears all selected cells and makes the <see cref="SpreadsheetSelection.ActiveCell">active cell</see> the single cell contained by <see cref="SpreadsheetSelection.CellRanges"/>.
		/// </summary>
		/// <returns><see langword="true"/> if the active cell changed.</returns>
		public bool ClearCellRanges()
		{
			return ResetSelection( this.ActiveCell );
		}

		/// <summary>
		/// Replaces the range in <see cref="SpreadsheetSelection.CellRanges"/> that contains <see cref="SpreadsheetSelection.ActiveCell"/>.
		/// </summary>
		/// <param name="rangeAddress">The A1-style reference to the cell range to select. Merged cells will not be included unless specified by extendRangeForMergedCells.</param>
		/// <param name="activeCellAddress">The A1-style reference to the cell within the cell range specifed by the rangeAddress that will become active.</param>
		/// <param name="extendRangeForMergedCells">Indicates whether the range is extended to expliclty include any merged cells that overlap it as well as those overlapped by any merged cells.</param>
		/// <returns><see langword="true"/> if the active cell changed.</returns>
		public bool ReplaceActiveCellRange( string rangeAddress, string activeCellAddress, bool extendRangeForMergedCells = true )
		{
			return this.ReplaceActiveCellRange( new SpreadsheetCellRange( rangeAddress ), new SpreadsheetCell( activeCellAddress ), extendRangeForMergedCells );
		}

		/// <summary>
		/// Replaces the range in <see cref="SpreadsheetSelection.CellRanges"/> that contains <see cref="SpreadsheetSelection.ActiveCell"/>.
		/// </summary>
		/// <param name="range">The cell range to select.</param>
		/// <param name="activeCell">The cell within the specifed range that will become active.</param>
		/// <param name="extendRangeForMergedCells">Indicates whether the range is extended to expliclty include any merged cells that overlap it as well as those overlapped by any merged cells.</param>
		/// <returns><see langword="true"/> if the active cell changed.</returns>
		public bool ReplaceActiveCellRange( SpreadsheetCellRange range, SpreadsheetCell activeCell, bool extendRangeForMergedCells = true )
		{
			if ( extendRangeForMergedCells )
				this.ExtendRangeForMergedCells( ref range );

			if ( range.Contains( activeCell ) == false )
				throw new ArgumentException();

			return this.ReplaceActiveCellRangeImpl( range, activeCell );
		}

		/// <summary>
		/// Replaces all the selected cells with the single specified range.
		/// </summary>
		/// <param name="range">The cell range to select.</param>
		/// <param name="activeCell">The cell within the specifed range that will become active.</param>
		/// <param name="extendRangeForMergedCells">Indicates whether the range is extended to expliclty include any merged cells that overlap it as well as those overlapped by any merged cells.</param>
		/// <returns><see langword="true"/> if the selection was changed.</returns>
		public bool ResetSelection( SpreadsheetCellRange range, SpreadsheetCell activeCell, bool extendRangeForMergedCells = true )
		{
			if ( range.Contains( activeCell ) == false )
				throw new ArgumentException();

			return this.ResetSelection( new SpreadsheetCellRange[] { range }, activeCell, 0, extendRangeForMergedCells );
		}

		/// <summary>
		/// Replaces all the selected cells.
		/// </summary>
		/// <param name="rangesAddress">The A1-style addresses of the ranges replacing all existing ranges. Merged cells will not be included unless specified by extendRangeForMergedCells.</param>
		/// <param name="activeCellAddress">The A1-style address of the active cell which should be contained by the newActiveRange.</param>
		/// <param name="newActiveRangeIndex">The index within <paramref name="rangesAddress"/> of the range that contains the active cell - <paramref name="activeCellAddress"/></param>
		/// <param name="extendRangeForMergedCells">Indicates whether ranges are extended to expliclty include any merged cells that overlap them as well as those overlapped by any merged cells.</param>
		/// <returns><see langword="true"/> if the active cell changed.</returns>
		public bool ResetSelection( string rangesAddress, string activeCellAddress, int newActiveRangeIndex, bool extendRangeForMergedCells = true )
		{
			return this.ResetSelection( SpreadsheetCellRange.CreateRanges( rangesAddress ), new SpreadsheetCell( activeCellAddress ), newActiveRangeIndex, extendRangeForMergedCells );
		}

		/// <summary>
		/// Replaces all the selected cells.
		/// </summary>
		/// <param name="ranges">An array of SpreadsheetCellRanges which will replace all existing ranges.</param>
		/// <param name="activeCell">The active cell which should be contained by the specified range at <paramref name="newActiveRangeIndex"/>.</param>
		/// <param name="newActiveRangeIndex">The index within <paramref name="ranges"/> of the range that contains the active cell - <paramref name="activeCell"/></param>
		/// <param name="extendRangeForMergedCells">Indicates whether ranges are extended to expliclty include any merged cells that overlap them as well as those overlapped by any merged cells.</param>
		/// <returns><see langword="true"/> if the active cell changed.</returns>
		public bool ResetSelection( SpreadsheetCellRange[] ranges, SpreadsheetCell activeCell, int newActiveRangeIndex, bool extendRangeForMergedCells = true )
		{
			CoreUtilities.ValidateNotNull( ranges, "ranges" );

			if ( ranges.Length == 0 )
				throw new ArgumentException();

			if ( newActiveRangeIndex < 0 || newActiveRangeIndex >= ranges.Length )
				throw new ArgumentOutOfRangeException();

			if ( ranges[newActiveRangeIndex].Contains( activeCell ) == false )
				throw new ArgumentException();

			// The changed flags are computed before any veto, so a rejected active-cell change
			// leaves both the ranges and the active cell untouched.
			bool activeCellChanged = activeCell != this.ActiveCell;
			// Ranges count as changed if the count differs or any range differs at the same index;
			// the same ranges in a different order count as a change.
			bool rangesChanged = this.CellRanges.Count != ranges.Length;
			
			if ( rangesChanged == false )
			{
				for ( int i = 0; i < ranges.Length; i++ )
				{
					if ( ranges[i].Equals( _cellRanges[i] ) == false )
					{
						rangesChanged = true;
						break;
					}
				}
			}

			// A change handler can cancel; the method then returns false with nothing modified.
			if ( activeCellChanged && this.OnActiveCellChanging( activeCell ) == false )
				return false;

			SpreadsheetCellRange activeCellRange = extendRangeForMergedCells ? this.GetCellRange( activeCell ) : new SpreadsheetCellRange( activeCell.Row, activeCell.Column );

			if ( extendRangeForMergedCells )
			{
				// only need to extend ranges if that single range does to extend to merged cells
				if ( ranges.Length != 1 || ranges[newActiveRangeIndex] != activeCellRange )
				{
					for ( int i = 0; i < ranges.Length; i++ )
						this.ExtendRangeForMergedCells( ref ranges[i] );
				}
			}

			using( this.CreateSelectionLock() )
			{
				try
				{
					if ( rangesChanged )
					{
						_cellRangesSource.BeginUpdate();
						_cellRangesSource.Clear();
						// BeginUpdate batches the Clear and the refill so that listeners see a
						// single change.
						_cellRangesSource.ReInitialize( ranges );
					}

					// Active-cell properties are set inside the lock even when the ranges are
					// unchanged, so that a move of only the active cell is still applied.
					this.SetProperties( activeCell, newActiveRangeIndex, activeCellRange );
				}
				finally
				{
					if ( rangesChanged )
						_cellRangesSource.EndUpdate();
				}
			}

			if ( rangesChanged )
				this.OnSelectionChanged();

			// Returns true whenever nothing was vetoed, including when nothing changed.
			return true;
		}

		/// <summary>
		/// Sets the <see cref="SpreadsheetSelection.ActiveCell"/>.
		/// </summary>
		/// <param name="cellAddress">The A1-style address of the new active cell.</param>
		/// <param name="rangeIndex">An optional index within <see cref="SpreadsheetSelection.CellRanges"/> of the range that contains the active cell. If not specified, the ActiveCellRangeIndex property remains unchanged.</param>
		/// <returns><see langword="true"/> if the active cell changed.</returns>
		public bool SetActiveCell( string cellAddress, int? rangeIndex = null )
		{
			return this.SetActiveCell( new SpreadsheetCell( cellAddress ), rangeIndex );
		}

        /// <summary>
        /// Sets the <see cref="SpreadsheetSelection.ActiveCell"/>.
        /// </summary>
        /// <param name="cell">The active cell.</param>
        /// <param name="rangeIndex">An optional index within <see cref="SpreadsheetSelection.CellRanges"/> of the range that contains the active cell. If not specified, the ActiveCellRangeIndex property remains unchanged.</param>
        /// <returns><see langword="true"/> if the active cell changed.</returns>
        public bool SetActiveCell(SpreadsheetCell cell, int? rangeIndex = null)
		{
			// The search starts at the given or current range and wraps modulo count, so the
			// nearest containing range at or after the start wins. With 3 ranges and a start of 2,
			// the order is 2, 0, 1.
			int start = rangeIndex != null ? rangeIndex.Value : this.ActiveCellRangeIndex;
			int count = _cellRanges.Count;
			// count acts as the not-found marker because a valid index never reaches it.
			int selectedIndex = count;

			for ( int counter = start, max = start + _cellRanges.Count; counter < max; counter++ )
			{
				if ( _cellRanges[counter % count].Contains( cell ) )
				{
					selectedIndex = counter % count;
					break;
				}
			}

			if ( selectedIndex == count )
			{
				// A cell outside every range collapses the selection to that cell alone.
				return this.ResetSelection( cell );
			}
			else
			{
				if ( cell != this.ActiveCell && this.OnActiveCellChanging( cell ) == false )
					return false;

				// Only the active cell moves here; the ranges are unchanged, so no
				// SelectionChanged event is raised.
				this.SetProperties( cell, selectedIndex, this.GetCellRange( cell ) );

				return true;
			}
		}

		/// <summary>
		/// Removes the specified range from the selection.
		/// </summary>
		/// <param name="range">The range to be removed.</param>
		/// <remarks>The specified range will be removed from the selection. If any of the current ranges intersect with the specified range, they will be broken down into as many ranges as needed to ensure that portions of those ranges that do not overlap the specified range remain selected.</remarks>
		/// <example>If one range in the current selection is [A1:F6], and the specified range is [C3:C4], after calling this method the selection will contain [A1:B6], [C1:C2], [C5:C6], [D1:F2] and [D5:F6]. Ranges with 0 sized do no remain in the selection. i.e: if the value provided for the <paramref name="range"/> exists fully within one of the current selected ranges, the selection will not contain a range with 0 row or 0 columns.</example>
		public void UnselectRange( SpreadsheetCellRange range )
		{
			// newRanges stays null until the first intersecting range; if none intersect, the
			// selection is left unchanged.
			List<SpreadsheetCellRange> newRanges = null;
			int newActiveRangeIndex = -1;
			SpreadsheetCell newActiveCell = _activeCell;

			for ( int i = 0; i < _cellRanges.Count; i++ )
			{
				SpreadsheetCellRange cellRange = _cellRanges[i];

				if ( cellRange.IntersectsWith( range ) == true )
				{
					if ( newRanges == null )
					{
						newRanges = new List<SpreadsheetCellRange>();

						// Copies the untouched ranges that came before the first hit, keeping them
						// in their original order.
						for ( int j = 0; j < i; j++ )
							newRanges.Add( _cellRanges[j] );
					}

					if ( range.Contains( cellRange ) == false )
					{
						int rangeStartIndex = newRanges.Count;

						// Splits what remains of the range around the removed block into up to
						// four pieces: a full-width strip above, side strips limited to the rows
						// of the overlap, and a full-width strip below. Pieces of zero size are
						// never added.
						if ( range.FirstRow > cellRange.FirstRow )
							newRanges.Add( new SpreadsheetCellRange( cellRange.FirstRow, cellRange.FirstColumn, range.FirstRow - 1, cellRange.LastColumn ) );

						if ( range.FirstColumn > cellRange.FirstColumn )
							newRanges.Add( new SpreadsheetCellRange( Math.Max( range.FirstRow, cellRange.FirstRow ), cellRange.FirstColumn, Math.Min( range.LastRow, cellRange.LastRow ), range.FirstColumn - 1 ) );

						if ( range.LastColumn < cellRange.LastColumn )
							newRanges.Add( new SpreadsheetCellRange( Math.Max( range.FirstRow, cellRange.FirstRow ), range.LastColumn + 1, Math.Min( range.LastRow, cellRange.LastRow ), cellRange.LastColumn ) );

						if ( range.LastRow < cellRange.LastRow )
							newRanges.Add( new SpreadsheetCellRange( range.LastRow + 1, cellRange.FirstColumn, cellRange.LastRow, cellRange.LastColumn ) );

						// The new active range is the first surviving piece at or after the old
						// active range index. It keeps the old active cell if that cell survives,
						// and otherwise moves to that piece's upper-left cell.
						if ( newActiveRangeIndex < 0 && i >= _activeCellRangeIndex )
						{
							if ( i > _activeCellRangeIndex || range.Contains( _activeCell ) )
							{
								newActiveRangeIndex = rangeStartIndex;
								newActiveCell = newRanges[newActiveRangeIndex].UpperLeft;
							}
							else
							{
								for( int j = rangeStartIndex; j < newRanges.Count; j++ )
								{
									if ( newRanges[j].Contains( _activeCell ) )
									{
										newActiveRangeIndex = j;
										break;
									}
								}
							}
						}
					}
				}
				else
				{
					if ( newActiveRangeIndex < 0 && i >= _activeCellRangeIndex )
					{
						// Indexes at or after i shift by the number of pieces added so far, so the
						// new position is newRanges.Count rather than i.
						newActiveRangeIndex = newRanges == null ? i : newRanges.Count;
						newActiveCell = i == _activeCellRangeIndex ? _activeCell : cellRange.UpperLeft;
					}

					if ( newRanges != null )
						newRanges.Add( cellRange );
				}
			}

			if ( newRanges != null )
			{
				// When every range was removed, the selection falls back to the chosen active cell
				// as a single-cell range so that it is never empty.
				if ( newRanges.Count == 0 )
					newRanges.Add( new SpreadsheetCellRange( newActiveCell.Row, newActiveCell.Column ) );

				if ( newActiveRangeIndex < 0 )
				{
					newActiveRangeIndex = 0;
					newActiveCell = newRanges[0].UpperLeft;
				}

				// Merged-cell extension is turned off here so that it cannot grow the pieces back
				// over the removed block.
				this.ResetSelection( newRanges.ToArray(), newActiveCell, newActiveRangeIndex, false );
			}
		}

		#endregion //Public Methods

		#region Internal Method Wrappers

		internal bool AddActiveCellRange( SpreadsheetCell cell )
		{
			var cellRange = this.GetCellRange( cell );
			return this.AddActiveCellRangeImpl( cellRange, cell, cellRange );
		}

		internal bool Contains( SpreadsheetCell cell )
		{
			for ( int i = 0; i < _cellRanges.Count; i++ )
			{
				if ( _cellRanges[i].Contains( cell ) )
					return true;
			}

			return false;
		}

		internal bool Contains( SpreadsheetCellRange range )
		{
			for ( int i = 0; i < _cellRanges.Count; i++ )
			{
				if ( _cellRanges[i].Contains( range ) )
					return true;
			}

			return false;
		}

		internal virtual IDisposable CreateSelectionLock()
		{
			return new Spreadsheet.SynchronizationSuspender( _owningSpreadsheet );
		}

		internal bool ExtendActiveCellRange( SpreadsheetCell cell, bool extendRangeForMergedCells = true )
		{
			var range = extendRangeForMergedCells ?
				this.GetCellRange( cell ) :
				new SpreadsheetCellRange( cell.Row, cell.Column );

			return this.ExtendActiveCellRange( range, extendRangeForMergedCells );
		}

		internal bool ExtendActiveCellRange( SpreadsheetCellRange range, bool extendRangeForMergedCells = true )
		{
			// The new range always keeps the active cell's own range, so the active cell stays
			// inside it.
			range = range.Union( this.ActiveCellAsRange );

			if ( extendRangeForMergedCells )
				ExtendRangeForMergedCells( ref range );

			return this.ReplaceActiveCellRangeImpl( range, this.ActiveCell );
		}

		internal virtual void ExtendRangeForMergedCells( ref SpreadsheetCellRange range )
		{
			range = _owningPane.Owner.ExtendRangeForMergedCells( range );
		}

		internal SpreadsheetCellRange GetActiveCellRange()
		{
			// Verify re-resolves the active range index first, so the indexer below does not read
			// a range that no longer holds the active cell.
			this.Verify();
			return this.CellRanges[ActiveCellRangeIndex];
		}

		internal virtual SpreadsheetCellRange GetCellRange( SpreadsheetCell cell )
		{
			return _owningPane.Owner.GetCellRange( cell );
		}

		internal SpreadsheetCellRange GetCellRangeUnion( bool adjustRowColumnSelection )
		{
			SpreadsheetCellRange range = SpreadsheetCellRange.Empty;
			SpreadsheetCell activeCell = this.ActiveCell;

			foreach ( SpreadsheetCellRange cellRange in this.CellRanges )
			{
				bool isRowSelection = this.IsRowSelection( cellRange );
				bool isColumnSelection = this.IsColumnSelection( cellRange );

				// Adjustment applies only to ranges that span whole columns or whole rows but not
				// both. A whole-column range is clipped to the selected rows, or to the active row
				// when no whole rows are selected, and a whole-row range is handled the same way
				// with columns.
				if ( isRowSelection == isColumnSelection || adjustRowColumnSelection == false )
					range = range.Union( cellRange );
				else
				{
					if ( isColumnSelection )
					{
						if ( this.SelectedRows.Count > 0 )
						{
							foreach ( IntRange rowRange in this.SelectedRows )
								range = range.Union( new SpreadsheetCellRange( rowRange.Start, cellRange.FirstColumn, rowRange.End, cellRange.LastColumn ) );
						}
						else
							range = range.Union( new SpreadsheetCellRange( activeCell.Row, cellRange.FirstColumn, activeCell.Row, cellRange.LastColumn ) );
					}
					else
					{
						if ( this.SelectedColumns.Count > 0 )
						{
							foreach ( IntRange columnRange in this.SelectedColumns )
								range = range.Union( new SpreadsheetCellRange( cellRange.FirstRow, columnRange.Start, cellRange.LastRow, columnRange.End ) );
						}
						else
							range = range.Union( new SpreadsheetCellRange( cellRange.FirstRow, activeCell.Column, cellRange.LastRow, activeCell.Column ) );
					}
				}
			}

			return range;
		}

		internal bool IntersectsWith( SpreadsheetCellRange range )
		{
			for ( int i = 0; i < _cellRanges.Count; i++ )
			{
				if ( _cellRanges[i].IntersectsWith( range ) )
					return true;
			}

			return false;
		}

		internal bool IsColumnSelection( SpreadsheetCellRange range )
		{
			return range.FirstRow <= _availableRowRange.Start &&
				range.LastRow >= _availableRowRange.End;
		}

		internal bool IsRowSelection( SpreadsheetCellRange range )
		{
			return range.FirstColumn <= _availableColumnRange.Start &&
				range.LastColumn >= _availableColumnRange.End;
		}

		internal bool IsSelectedCellRangesSource( object sender )
		{
			return sender == _cellRangesSource || sender == _cellRanges;
		}

		internal virtual bool OnActiveCellChanging( SpreadsheetCell newActiveCell )
		{
			// A detached selection raises no events and never allows a veto.
			if ( _isDetached )
				return true;

			return _owningSpreadsheet.OnActiveCellChanging( newActiveCell );
		}

		internal virtual bool OnBeforeSelectionMouseDown()
		{
			return _owningSpreadsheet.TryExitEditMode( true );
		}

		internal virtual void OnSelectionChanged()
		{
			// reset for next time, if necessary
			_hasMixedCellSelection = null;
			_hasOverlappingSelection = null;

			if ( _owningPane.SuppressSelectionChanged == false && _isDetached == false )
				_owningSpreadsheet.RaiseSelectionChanged( new SpreadsheetSelectionChangedEventArgs( _owningPane ) );
		}

		internal bool ReplaceActiveCellRange( SpreadsheetCell cell )
		{
			return this.ReplaceActiveCellRangeImpl( this.GetCellRange( cell ), cell );
		}

		internal bool ResetSelection( SpreadsheetCell cell )
		{
			SpreadsheetCellRange range = this.GetCellRange( cell );
			return this.ResetSelection( range, cell, true );
		}

		internal void Shift( int rows, int columns )
		{
			SpreadsheetCellRange[] ranges = new SpreadsheetCellRange[this.CellRanges.Count];
			for ( int i = 0; i < ranges.Length; i++ )
			{
				var range = this.CellRanges[i];
				// No bounds check is made; the shifted ranges and active cell are passed on
				// unchanged, and ResetSelection only checks that range membership is consistent.
				ranges[i] = new SpreadsheetCellRange( range.FirstRow + rows, range.FirstColumn + columns, range.LastRow + rows, range.LastColumn + columns );
			}

			var activeCell = new SpreadsheetCell( this.ActiveCell.Row + rows, this.ActiveCell.Column + columns );

			this.ResetSelection( ranges, activeCell, this.ActiveCellRangeIndex, false );
		}

		internal void Verify()
		{
			// Searches forward from the current index, then backward. If no range holds the active
			// cell, the selection collapses to that cell.
			for ( int i = _activeCellRangeIndex; i < _cellRangesSource.Count; i++ )
			{
				if ( _cellRangesSource[i].Contains( _activeCell ) )
				{
					_activeCellRangeIndex = i;
					return;
				}
			}

			if ( _activeCellRangeIndex > 0 )
			{
				for ( int i = _activeCellRangeIndex - 1 ; i >= 0; i-- )
				{
					if ( _cellRangesSource[i].Contains( _activeCell ) )
					{
						_activeCellRangeIndex = i;
						return;
					}
				}
			}

			this.ResetSelection( _activeCell );
		}

		internal void VerifyActiveCellResolved()
		{
			// Re-resolves the merged range of the active cell, for example after merges change,
			// while keeping the cell and the index the same.
			SetProperties( this.ActiveCell, this.ActiveCellRangeIndex, this.GetCellRange( this.ActiveCell ) );
		}

		#endregion //Internal Method Wrappers

		#region Private Methods

		private bool AddActiveCellRangeImpl( SpreadsheetCellRange range, SpreadsheetCell cell, SpreadsheetCellRange cellAsRange )
		{
			if ( cell != this.ActiveCell && this.OnActiveCellChanging( cell ) == false )
				return false;

			using( this.CreateSelectionLock() )
			{
				try
				{
					_cellRangesSource.BeginUpdate();
					_cellRangesSource.Add( range );

					this.SetProperties( cell, _cellRangesSource.Count - 1, cellAsRange );
				}
				finally
				{
					_cellRangesSource.EndUpdate();
				}
			}

			this.OnSelectionChanged();
			return true;
		}

		private bool DoesStartOverlap( int x, int y )
		{
			// Overlap test used to merge intervals, where y is the start of the later interval:
			// adjacent intervals merge, so a start of 5 joins an interval ending at 4.
			return x + 1 >= y;
		}

		private IntRange GetColumnRange( SpreadsheetCellRange range )
		{
			return new IntRange( range.FirstColumn, range.LastColumn );
		}

		private bool GetHasMixedCellSelection()
		{
			// Mixing requires at least two ranges, so a single range is never mixed.
			if ( _cellRanges.Count < 2 )
				return false;

			bool isColumnSelection = false;
			bool isRowSelection = false;
			bool isCellSelection = false;

			foreach ( SpreadsheetCellRange cellRange in _cellRanges )
			{
				bool isCellRangeSelection = true;

				if ( this.IsColumnSelection( cellRange ) )
				{
					isColumnSelection = true;
					isCellRangeSelection = false;
				}

				if ( this.IsRowSelection( cellRange ) )
				{
					isRowSelection = true;
					isCellRangeSelection = false;
				}

				if ( isCellRangeSelection )
					isCellSelection = true;
			}

			// Mixed means at least one plain cell block sits alongside whole-row or whole-column
			// ranges. A range that is both whole-row and whole-column counts as a line selection,
			// not as a plain cell block.
			return isCellSelection && ( isRowSelection || isColumnSelection );
		}

		private IntRange GetRowRange( SpreadsheetCellRange range )
		{
			return new IntRange( range.FirstRow, range.LastRow );
		}

		internal bool DoesMatchCurrentSelection( SpreadsheetCellRange range )
		{
			return _cellRanges.Count == 1 &&
				range.Equals( _cellRanges[0] );
		}

		private bool ReplaceActiveCellRangeImpl( SpreadsheetCellRange range, SpreadsheetCell activeCell )
		{
			// Assumes ActiveCellRangeIndex is valid; it is used directly as an index into the
			// source collection.
			bool rangeChanged = _cellRangesSource[this.ActiveCellRangeIndex].Equals( range ) == false;
			bool activeCellChanged = activeCell != this.ActiveCell;

			if ( activeCellChanged && this.OnActiveCellChanging( activeCell ) == false )
				return false;

			using( this.CreateSelectionLock() )
			{
				try
				{
					if ( rangeChanged )
					{
						_cellRangesSource.BeginUpdate();
						_cellRangesSource[this.ActiveCellRangeIndex] = range;
					}

					// When only the range changes, the active cell's cached range, index and cell
					// are left as they were.
					if ( activeCellChanged )
						this.SetProperties( activeCell, this.ActiveCellRangeIndex, this.GetCellRange( activeCell ) );
				}
				finally
				{
					if ( rangeChanged )
						_cellRangesSource.EndUpdate();
				}
			}

			if ( rangeChanged )
				this.OnSelectionChanged();

			return true;
		}

		private void SetProperties( SpreadsheetCell activeCell, int newActiveRangeIndex, SpreadsheetCellRange activeCellRange )
		{
			int oldActiveCellRangeIndex = this.ActiveCellRangeIndex;
			SpreadsheetCellRange oldActiveCellAsRange = this.ActiveCellAsRange;
			SpreadsheetCell oldActiveCell = this.ActiveCell;

			_activeCellRangeIndex = newActiveRangeIndex;
			_activeCellAsRange = activeCellRange;
			_activeCell = activeCell;

			// Change notifications are raised only after all three fields are set, so listeners
			// never see a partly updated state.
			if ( oldActiveCellRangeIndex != newActiveRangeIndex )
				this.OnPropertyChanged( "ActiveCellRangeIndex" );

			if ( oldActiveCellAsRange != activeCellRange )
				this.OnPropertyChanged( "ActiveCellAsRange" );

			if ( oldActiveCell != activeCell )
				this.OnPropertyChanged( "ActiveCell" );
		}

		#endregion //Private Methods
	}

	#endregion // SpreadsheetSelection Class
}
