/*
 * Represents a filter on one column of a worksheet's filter region. The column is held as a
 * one-column region address, taken from the filter region's rows and found by adding a relative
 * index to the region's first column. Cell shift operations can move that address, and filters are
 * ordered by absolute column index. When the filter changes, the worksheet's filter settings
 * reapply their filters.
 */
using System;


namespace Infragistics.Reveal.Documents.Excel.Filtering
{
	internal class WorksheetColumnFilter : IFilterable, IWorkbookProvider, IWorksheetProvider, IComparable<WorksheetColumnFilter>
	{
		private readonly Worksheet _owner;
		private WorksheetRegionAddress _regionAddress;
		private Filter _filter;


		internal WorksheetColumnFilter( Worksheet owner )
		{
			_owner = owner;
		}

		internal WorksheetColumnFilter( Worksheet owner, int relativeColumnIndex ) : this( owner )
		{
			this.InitializeRelativeIndex( relativeColumnIndex );
		}


		internal void InitializeFilter( Filter filter )
		{
			_filter = filter;
		}

		internal void InitializeRelativeIndex( int relativeColumnIndex )
		{
			WorksheetRegionAddress filterAreaSize = _owner.FilterSettings.Region.Address;
			// Example: if the filter region starts at column 3 and the relative index is 2, the
			// filter covers column 5 over the region's rows.
			short worksheetColumnIndex = (short)( filterAreaSize.FirstColumnIndex + relativeColumnIndex );
			_regionAddress = filterAreaSize.WithFirstColumnIndex( (short)worksheetColumnIndex ).WithLastColumnIndex( (short)worksheetColumnIndex );
		}


		public short ColumnIndex { get { return _regionAddress.FirstColumnIndex; } }

		public Filter Filter { get { return _filter; } }

		public WorksheetRegionAddress Region { get { return _regionAddress; } }

		public int RelativeColumnIndex
		{
			get
			{
				// If there is no filter region, this returns the absolute column index.
				int worksheetStartColumnIndex = _owner.FilterSettings.Region != null ? _owner.FilterSettings.Region.FirstColumn : 0;
				return _regionAddress.FirstColumnIndex - worksheetStartColumnIndex;
			}
		}


		public Workbook Workbook { get { return _owner.Workbook; } }

		public Worksheet Worksheet { get { return _owner; } }


		public void OnFilterModified()
		{
			_owner.FilterSettings.ReapplyFilters();
		}

		internal ShiftAddressResult ShiftRegion( CellShiftOperation shiftOperation, ICellShiftOperationOverride operationOverride )
		{
			WorksheetRegionAddress regionAddress = _regionAddress;

			WorksheetRegionAddress newRegionAddress = regionAddress;
			// This shifts a copy, so the field changes only if the address actually moved.
			shiftOperation.ShiftRegionAddress( ref newRegionAddress, includeWholeRowsOrColumns: false );

			if ( regionAddress == newRegionAddress )
				return ShiftAddressResult.NoShiftResult;

			_regionAddress = newRegionAddress;
			return ShiftAddressResult.DidShiftResult;
		}


		int IComparable<WorksheetColumnFilter>.CompareTo( WorksheetColumnFilter other )
		{
			// Null sorts before any filter.
			if ( other == null )
				return 1;

			return this.ColumnIndex.CompareTo( other.ColumnIndex );
		}


		public void GetDataAreaRowIndexes( out int dataAreaTopRowIndex, out int dataAreaBottomRowIndex )
		{
			WorksheetRegion filterDataArea = _owner.FilterSettings.SortAndFilterAreaRegion;
			// Both indexes are -1 when there is no sort and filter area.
			if ( filterDataArea == null )
			{
				dataAreaBottomRowIndex = -1;
				dataAreaTopRowIndex = -1;
				return;
			}

			dataAreaTopRowIndex = filterDataArea.FirstRow;
			dataAreaBottomRowIndex = filterDataArea.LastRow;
		}
	}
}
