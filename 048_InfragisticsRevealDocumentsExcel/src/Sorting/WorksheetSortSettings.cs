/*
 * Keeps the region, orientation and flags used to sort part of one worksheet. Region and sort type
 * changes go through ChangeInfo entries built in CreateChangeInfos, each pairing a getter, a
 * validating setter and a Core setter that writes the field. SetRegion checks the region against
 * the worksheet's tables and blocking cell values, clears the sort conditions, then records the
 * address. Cell shifts move the region through ShiftRegion, and a snapshot mode, opened by
 * SnapshotRegionBegin and closed by SnapshotRegionEnd, lets shifts write the address directly.
 * SuspendSorting and ResumeSorting form a counter that defers reapplying the conditions until it
 * drops to zero.
 */
namespace Infragistics.Reveal.Documents.Excel.Sorting
{
	#region Using directives

	using System;
	using System.Windows;
	using System.Linq;
	using System.Runtime.CompilerServices;
	#endregion

	/// <summary>
	/// Settings used to sort a region of a <see cref="Worksheet"/> by rows or by columns.
	/// </summary>
	public class WorksheetSortSettings : RelativeIndexSortSettings, IChangeInfoContext, IWorkbookProvider, ISheetProvider
	{
		#region Member Variables

		/// <summary>
		/// Indexed by the ID constants below; this initializer calls CreateChangeInfos, which only
		/// uses the constants, so it is safe during type initialization.
		/// </summary>
		private static readonly ChangeInfo[] _ChangeInfos = CreateChangeInfos();
		private const int RegionID = 0;
		private const int RegionSnapshotID = 1;
		private const int SortTypeID = 2;
		/// <summary>
		/// Array length of _ChangeInfos; a new entry needs its own ID below this value and NextID
		/// raised by one.
		/// </summary>
		private const int NextID = 3;

		/// <summary>
		/// Snapshot address and the address captured when snapshotting began; null means none.
		/// </summary>
		private WorksheetRegionAddress? _regionAddressSnaphot = null;
		private WorksheetRegionAddress? _regionAddressSnaphotBegin = null;
		/// <summary>
		/// While true, ReapplySortConditions does nothing and ShiftRegion writes _regionAddress
		/// without going through ChangeInfo.
		/// </summary>
		private bool _isSnapshottingRegion;
		private Worksheet _owner;
		private WorksheetRegionAddress? _regionAddress;
		private WorksheetSortFlags _flags;
		private WorksheetSortType _sortType;
		/// <summary>
		/// Nesting depth of SuspendSorting calls; ResumeSorting only reapplies once it falls to
		/// zero or below.
		/// </summary>
		private int _suspendSortingCount;

		#endregion // Member Variables

		#region Constructors
		/// <summary>
		/// Initializes a new instance of the <see cref="WorksheetSortSettings"/> class.
		/// </summary>
		/// <param name="owner">The owning worksheet.</param>
		/// <param name="validateIndex">Delegate used to validate new indexes added to the list.</param>
		internal WorksheetSortSettings(Worksheet owner, Action<RelativeIndex> validateIndex)
			: base(owner, validateIndex)
		{
			_owner = owner;
		} 
		#endregion // Constructors

		#region Base Class Overrides

		#region InitializeRegion
		/// <summary>
		/// Resets the region on which sorting is applied.
		/// </summary>
		protected override void InitializeRegion()
		{
			// Reset the RegionAddress.
			this._regionAddress = null;
		}
		#endregion // InitializeRegion

		#region SortTypeInternal
		internal override WorksheetSortType SortTypeInternal { get { return this.SortType; } }
		#endregion // SortTypeInternal

		#endregion // Base Class Overrides

		#region Public Methods
		/// <summary>
		/// Gets the area of the <see cref="Worksheet"/> on which sorting is currently applied.
		/// </summary>
		public WorksheetRegion Region
		{
			get
			{
				// Null when no region is set; otherwise the owner's cached region for the stored
				// address.
				if (!this._regionAddress.HasValue)
					return null;

				return this._owner.GetCachedRegion(this._regionAddress.Value);
			}
		}

		/// <summary>
		/// Gets or sets whether to apply the sort to rows or columns.
		/// </summary>
		public WorksheetSortType SortType
		{
			get
			{
				return this._sortType;
			}
			set
			{
				// An unchanged value returns before any transaction starts, so existing sort
				// conditions survive.
				if (this._sortType == value)
					return;

				Utilities.VerifyEnumValue(value);

				// Changing orientation drops all sort conditions; with none to drop,
				// OnSortSettingsModified is raised instead so a change is still reported.
				object eventToken  = this.OnTransactionalChangeBegin(ExcelChangeAction.ClearSortConditions);

				// If we have sort conditions to clear then do so; otherwise, just notify that the sort settings were modified.
				//
				if (this.SortConditions.Count > 0)
					this.ClearSortCriteria();
				else
					this.OnSortSettingsModified();

				// The ChangeInfo update ends in SetSortTypeCore, which alone writes the field.
				WorksheetSortSettings._ChangeInfos[WorksheetSortSettings.SortTypeID].UpdateProperty(this, value);

				this.OnTransactionalChangeEnd(eventToken);
			}
		}

		private void SetSortTypeCore(WorksheetSortType value)
		{
			this._sortType = value;
		}
		#endregion // Public Methods

		#region Internal Methods

		#region RegionAddress
		/// <summary>
		/// Non-nullable view for ChangeInfo: an unset region reads as InvalidReference.
		/// </summary>
		private WorksheetRegionAddress RegionAddress
		{
			get
			{
				if (!this._regionAddress.HasValue)
					return WorksheetRegionAddress.InvalidReference;

				return this._regionAddress.Value;
			}
			set
			{
				// Clearing an already unset region, or setting the same address again, is a no-op.
				if (!value.IsValid)
				{
					if (!this._regionAddress.HasValue)
						return;
				}
				else if (this._regionAddress.HasValue && this._regionAddress.Value == value)
					return;

				WorksheetSortSettings._ChangeInfos[WorksheetSortSettings.RegionID].UpdateProperty(this, value);
			}
		}

		private void SetRegionAddressCore(WorksheetRegionAddress value)
		{
			// An invalid address unsets the region; any write also leaves snapshot mode and
			// discards the snapshot.
			if (!value.IsValid)
				this._regionAddress = null;
			else
				this._regionAddress = value;

			this._isSnapshottingRegion = false;
			this._regionAddressSnaphot = null;
		}
		#endregion // RegionAddress

		#region RegionAddressSnapshot
		private WorksheetRegionAddress RegionAddressSnapshot
		{
			get
			{
				if (!this._regionAddressSnaphot.HasValue)
					return WorksheetRegionAddress.InvalidReference;

				return this._regionAddressSnaphot.Value;
			}
			set
			{
				// No equality check here, unlike RegionAddress; every assignment goes through
				// ChangeInfo.
				WorksheetSortSettings._ChangeInfos[WorksheetSortSettings.RegionSnapshotID].UpdateProperty(this, value);
			}
		}

		private void SetRegionAddressSnapshotCore(WorksheetRegionAddress value)
		{
			if (!value.IsValid)
				this._regionAddressSnaphot = null;
			else
				this._regionAddressSnaphot = value;
		}
		#endregion // RegionAddressSnapshot

		#region ClearRegion
		/// <summary>
		/// Clears the <see cref="Region"/> and the <see cref="RelativeIndexSortSettings.SortConditions"/> to no longer sort anything on the worksheet.
		/// </summary>
		public void ClearRegion()
		{
			this.SetRegionInternal(null);
		} 
		#endregion // ClearRegion

		#region ReapplySortConditions
		/// <summary>
		/// Reapply the sort conditions.
		/// </summary>
		public void ReapplySortConditions()
		{
			// Reapplying is skipped while snapshotting and when there is no region or no condition
			// to apply.
			if (this._isSnapshottingRegion)
				return;

			if (!this._regionAddress.HasValue || this.SortConditions.Count == 0)
				return;

			this.ReapplySortConditionsToCells();
		}
		#endregion // ReapplySortConditions

		#region SetRegion
		/// <summary>
		/// Sets the <see cref="Region"/> for sorting.
		/// </summary>
		/// <param name="address">A range reference or worksheet table name. Values use named range semantics which means a defined name
		/// can also be used.</param>
		public void SetRegion(string address)
		{
			this.SetRegion(address, this._owner.CellReferenceMode);
		} 

		/// <summary>
		/// Sets the <see cref="Region"/> for sorting.
		/// </summary>
		/// <param name="address">A range reference or worksheet table name. Values use named range semantics which means a defined name
		/// can also be used.</param>
		/// <param name="cellReferenceMode">Determines whether the cell reference parsing of the address will be based
		/// on <see cref="Workbook.ReferenceStyle"/> or on <see cref="Workbook.WorksheetReferenceStyle"/>.</param>
		public void SetRegion(string address, CellReferenceMode cellReferenceMode)
		{
			this.SetRegionInternal(this._owner.GetRegion(address, cellReferenceMode));
		} 
		#endregion // SetRegion

		#region SetRegionInternal
		internal void SetRegionInternal(WorksheetRegion region)
		{
			// Duplicate checks come first, then validation, so a rejected region throws before any
			// condition is cleared.
			WorksheetRegionAddress regionAddress;
			if (region != null)
			{
				regionAddress = region.Address;
				if (this._regionAddress.HasValue && this._regionAddress.Value == regionAddress)
					return;
			}
			else
			{
				if (!this._regionAddress.HasValue)
					return;
				
				regionAddress = WorksheetRegionAddress.InvalidReference;
			}

			if (region != null)
			{
				if (region.Worksheet != this._owner)
					throw new InvalidOperationException(Utilities.GetString("LE_ArgumentException_RegionMustBeOnSameWorksheet"));

				// The sort settings should not be allowed to spread cells from one table into another.
				// It should also not be allowed to include a region that is inside a table.
				//
				foreach (WorksheetTable table in this._owner.Tables)
				{
					// Rejects any region touching a table, even partly.
					if (region.IntersectsWith(table.WholeTableRegion))
						throw new InvalidOperationException(Utilities.GetString("LE_InvalidOperationException_OverlappingTable"));
				}

				// Checks each existing row in the range cell by cell: a cell tied to a table, or a
				// value blocking the region, throws.
				foreach (WorksheetRow row in this._owner.Rows.GetItemsInRange(region.FirstRow, region.LastRow))
				{
					for (int i = region.FirstColumnInternal; i <= region.LastColumnInternal; i++)
					{
						if (row.GetCellAssociatedTableInternal((short)i) != null)
							throw new InvalidOperationException(Utilities.GetString("LE_InvalidOperationException_OverlappingTable"));

						IRegionBlockingSingleCellComponent regionBlocker = row.GetCellValueInternal((short)i) as IRegionBlockingSingleCellComponent;

						if (regionBlocker != null)
							regionBlocker.OwningValue.ThrowBlockingException();
					}
				}
			}

			object eventToken = this.OnTransactionalChangeBegin(ExcelChangeAction.ClearSortConditions);

			try
			{
				// Suspended so clearing conditions does not trigger a sort; ResumeSorting in
				// finally keeps the counter balanced even if clearing throws.
				this.SuspendSorting();
				this.ClearSortCriteria();
			}
			finally
			{
				this.ResumeSorting();
			}


			// The address is recorded only after the old conditions are gone.
			this.RegionAddress = regionAddress;

			this.OnTransactionalChangeEnd(eventToken);
		}
		#endregion // SetRegionInternal

		#region OnCurrentFormatChanged
		/// <summary>
		/// Acts only when a region exists and the workbook moves from a newer format to an Excel
		/// 97-2003 format, whose row and column limits may be smaller.
		/// </summary>
		internal void OnCurrentFormatChanged(WorkbookFormat oldFormat)
		{
			if (!this._regionAddress.HasValue)
				return;

			if (oldFormat == WorkbookFormat.Excel97To2003 || oldFormat == WorkbookFormat.Excel97To2003Template)
				return;

			WorkbookFormat newFormat = this._owner.CurrentFormat;
			if (newFormat != WorkbookFormat.Excel97To2003 && newFormat != WorkbookFormat.Excel97To2003Template)
				return;

			int maxRow = this._owner.Rows.MaxCount;
			int maxColumn = this._owner.Columns.MaxCount;

			WorksheetRegionAddress regionAddress = this._regionAddress.Value;

			// A region starting at or past the second-to-last row index, or past the last column,
			// cannot be kept and is dropped with all suspend and snapshot state.
			if (regionAddress.FirstRowIndex >= maxRow - 1 || regionAddress.FirstColumnIndex >= maxColumn)
			{
				this._regionAddress = null;
				
				this._suspendSortingCount = 0;
				this._isSnapshottingRegion = false;
				this._regionAddressSnaphot = null;
				this._regionAddressSnaphotBegin = null;
				return;
			}

			// Otherwise the region is clipped: with Rows.MaxCount 65536, rows 100 to 70000 become
			// 100 to 65535.
			if (regionAddress.LastRowIndex >= maxRow || regionAddress.LastColumnIndex >= maxColumn)
			{
				if (regionAddress.LastRowIndex >= maxRow)
					regionAddress = regionAddress.WithLastRowIndex(maxRow - 1);

				if (regionAddress.LastColumnIndex >= maxColumn)
					regionAddress = regionAddress.WithLastColumnIndex((short)(maxColumn - 1));

				this._regionAddress = regionAddress;

				this._suspendSortingCount = 0;
				// The clipped width is passed on so the base class can adjust to the narrower
				// region.
				this.OnWidthChanged(regionAddress.Width);
				this._isSnapshottingRegion = false;
				this._regionAddressSnaphot = null;
				this._regionAddressSnaphotBegin = null;
			}
		}
		#endregion // OnCurrentFormatChanged

		#region ResumeSorting
		internal void ResumeSorting()
		{
			this._suspendSortingCount--;

			// The flag is cleared before reapplying so the work runs once per pending request.
			if (this._suspendSortingCount <= 0 && this.SortRequired)
			{
				this.SortRequired = false;

				this.ReapplySortConditions();
			}
		}
		#endregion // ResumeSorting

		#region ShiftRegion
		/// <summary>
		/// Moves or resizes the sort region after cells shift and reports whether it changed.
		/// </summary>
		internal ShiftAddressResult ShiftRegion(CellShiftOperation shiftOperation, ICellShiftOperationOverride operationOverride)
		{
			Workbook workbook = this._owner.Workbook;

			WorksheetRegionAddress regionAddressBeforeShift = shiftOperation.RegionAddressBeforeShift;

			WorksheetRegionAddress regionAddress = this.RegionAddress;

			// We need to handle the full column/row reference (where the regionAddressBeforeShift spans a full row or full column
			// and contains the sort region).
			if (!regionAddressBeforeShift.IsFullColumnAddress(workbook) && !regionAddressBeforeShift.IsFullRowAddress(workbook) &&
				!regionAddressBeforeShift.Contains(regionAddress))
			{
				return ShiftAddressResult.NoShiftResult;
			}

			WorksheetRegionAddress newRegionAddress = regionAddress;
			bool useSnapshot = true;
			bool isSnapshottingRegion = this._isSnapshottingRegion;

			// In snapshot mode an existing snapshot is taken as the new address directly, without
			// shifting; with neither snapshot nor region there is nothing to move.
			if (isSnapshottingRegion)
			{
				if (this._regionAddressSnaphot == null && this._regionAddress == null)
					return ShiftAddressResult.NoShiftResult;
				else if (this._regionAddressSnaphot != null)
				{
					useSnapshot = false;
					newRegionAddress = this._regionAddressSnaphot.Value;
				}
			}
			else if (this._regionAddress == null)
				return ShiftAddressResult.NoShiftResult;

			if (useSnapshot)
			{
				// Shifts a copy; if the address comes back unchanged, nothing is reported.
				ShiftAddressResult result = shiftOperation.ShiftRegionAddress(ref newRegionAddress, false);
				if (regionAddress == newRegionAddress)
					return ShiftAddressResult.NoShiftResult;

				// the original behavior would clip those things at the first column.
				if (SortType == WorksheetSortType.SortColumns)
				{
					if (regionAddress.FirstColumnIndex < newRegionAddress.FirstColumnIndex)
					{
						// This shouldn't extend beyond the original region.
						//
						newRegionAddress = newRegionAddress.WithFirstColumnIndex(Math.Max(regionAddress.FirstColumnIndex,
							shiftOperation.RegionAddressBeforeShift.FirstColumnIndex));
					}
				}
				else
				{
					if (regionAddress.FirstRowIndex < newRegionAddress.FirstRowIndex)
					{
						// This shouldn't extend beyond the original region.
						//
						newRegionAddress = newRegionAddress.WithFirstRowIndex(Math.Max(regionAddress.FirstRowIndex,
							shiftOperation.RegionAddressBeforeShift.FirstRowIndex));
					}
				}
			}

			if (regionAddress == newRegionAddress)
				return ShiftAddressResult.NoShiftResult;
			
			// A shift that leaves no width or height removes the sort conditions and the region.
			bool clearSort = newRegionAddress.Width < 1 || newRegionAddress.Height < 1;

			if (clearSort)
			{
				this.ClearSortCriteria();
			}
			else
			{
				this.OnShiftRegion(newRegionAddress, regionAddress, shiftOperation);
			}

			// Snapshot mode writes the field directly; otherwise the RegionAddress setter records
			// the change and also ends snapshot mode.
			if (isSnapshottingRegion)
			{
				this._regionAddress = clearSort ? null : newRegionAddress as WorksheetRegionAddress?;
			}
			else
			{
				this.RegionAddress = clearSort ? WorksheetRegionAddress.InvalidReference : newRegionAddress;
			}

			return ShiftAddressResult.DidShiftResult;
		}
		#endregion // ShiftRegion

		#region SnapshotRegionBegin
		/// <summary>
		/// Enters snapshot mode and remembers the region as it was at that moment.
		/// </summary>
		internal void SnapshotRegionBegin(bool columns)
		{
			this._isSnapshottingRegion = true;
			this._regionAddressSnaphotBegin = this._regionAddress;
		}
		#endregion // SnapshotRegionBegin

		#region SnapshotRegionEnd
		internal void SnapshotRegionEnd()
		{
			if (!this._isSnapshottingRegion)
				return;

			this._isSnapshottingRegion = false;

			// The field gets the begin value before the ChangeInfo update runs, so the getter
			// reads that value during the update; the current region then becomes the new
			// snapshot.
			this._regionAddressSnaphot = this._regionAddressSnaphotBegin;

			this.RegionAddressSnapshot = this.RegionAddress;

			this._regionAddressSnaphotBegin = null;
		}
		#endregion // SnapshotRegionEnd

		#region SuspendSorting
		internal void SuspendSorting()
		{
			this._suspendSortingCount++;
		}
		#endregion // SuspendSorting

		#region ClearSortCriteria
		private void ClearSortCriteria()
		{
			this.SortConditions.Clear();
		}
		#endregion // ClearSortCriteria

		#region Private Properties

		#region SortRequired

		private bool SortRequired
		{
			get
			{
				return GetFlag(WorksheetSortFlags.SortRequired);
			}
			set
			{
				this.SetFlag(WorksheetSortFlags.SortRequired, value);
			}
		}
		#endregion // SortRequired

		#endregion //Private Properties


		#region GetFlag

		private bool GetFlag(WorksheetSortFlags flag)
		{
			// True only when every bit of the flag is set.
			return (this._flags & flag) == flag;
		}
		#endregion //GetFlag

		#region SetFlag

		private void SetFlag(WorksheetSortFlags flag, bool value)
		{
			if (value)
				this._flags |= flag;
			else
				this._flags = (WorksheetSortFlags)((byte)this._flags & ~(byte)flag);
		}
		#endregion //SetFlag

		#region ValidateRelativeColumnIndex

		private void ValidateRelativeColumnIndex(int relativeColumnIndex)
		{
			// Requires a region; valid indexes run from 0 to Width - 1, so a width of 3 allows 0,
			// 1 and 2.
			if (!this._regionAddress.HasValue)
				throw new InvalidOperationException("No region specified.");

			if (relativeColumnIndex < 0 || relativeColumnIndex >= _regionAddress.Value.Width)
				throw new ArgumentOutOfRangeException("relativeColumnIndex");
		}
		#endregion //ValidateRelativeColumnIndex
		#endregion // Internal Methods

		#region ChangeInfo

		#region CreateChangeInfo<TValue>
		/// <summary>
		/// Single-type overload with no permission required by default; each entry in
		/// CreateChangeInfos uses it.
		/// </summary>
		private static ChangeInfo CreateChangeInfo<TValue>(
			string name,
			ExcelChangeAction action,
			Func<WorksheetSortSettings, TValue> getter,
			Action<WorksheetSortSettings, TValue> setter,
			Action<WorksheetSortSettings, TValue> setterCore = null,
			bool isUndoable = true,
			bool isTransactional = false,
			WorksheetPermissions permissionsRequired = WorksheetPermissions.None
			)
		{
			return new ChangeInfo<WorksheetSortSettings, TValue>(
				name, action,
				getter, setter, setterCore,
				isUndoable,
				permissionsRequired,
				isTransactional);
		} 
		#endregion // CreateChangeInfo<TValue>

		#region CreateChangeInfo<TContext, TValue>
		/// <summary>
		/// Overload for other context types, whose default permissions are EditObjects and
		/// EditScenarios.
		/// </summary>
		private static ChangeInfo CreateChangeInfo<TContext, TValue>(
			string name,
			ExcelChangeAction action,
			Func<TContext, TValue> getter,
			Action<TContext, TValue> setter,
			Action<TContext, TValue> setterCore = null,
			bool isUndoable = true,
			bool isTransactional = false,
			WorksheetPermissions permissionsRequired = WorksheetPermissions.EditObjects | WorksheetPermissions.EditScenarios
			)
			where TContext : IChangeInfoContext
		{
			return new ChangeInfo<TContext, TValue>(
				name, action,
				getter, setter, setterCore,
				isUndoable,
				permissionsRequired,
				isTransactional);
		} 
		#endregion // CreateChangeInfo<TContext, TValue>

		#region CreateChangeInfos
		private static ChangeInfo[] CreateChangeInfos()
		{
			// Each entry is stored at its ID slot, pairing the public-facing setter with the Core
			// setter that writes the field.
			ChangeInfo[] changes = new ChangeInfo[NextID];

			ChangeInfo.PopulateArray(changes, RegionID, CreateChangeInfo<WorksheetRegionAddress>("RegionAddress",
				ExcelChangeAction.None,
				(WorksheetSortSettings d) => d.RegionAddress,
				(d, v) => d.RegionAddress = v,
				(d, v) => d.SetRegionAddressCore(v),
				true, false));

			ChangeInfo.PopulateArray(changes, RegionSnapshotID, CreateChangeInfo<WorksheetRegionAddress>("RegionAddress",
				ExcelChangeAction.None,
				(WorksheetSortSettings d) => d.RegionAddressSnapshot,
				(d, v) => d.RegionAddressSnapshot = v,
				(d, v) => d.SetRegionAddressSnapshotCore(v),
				true, false));

			ChangeInfo.PopulateArray(changes, SortTypeID, CreateChangeInfo<WorksheetSortType>("SortType", ExcelChangeAction.None, 
				d => d.SortType,
				(d, v) => d.SortType = v,
				(d, v) => d.SetSortTypeCore(v)
				));

			return changes;
		}
		#endregion // CreateChangeInfos 
		#endregion // ChangeInfo

		#region IChangeInfoContext Members

		/// <summary>
		/// The change context is this settings object itself.
		/// </summary>
		object IChangeInfoContext.Source
		{
			get 
			{ 
				return this; 
			}
		}

		#endregion // IChangeInfoContext Members

		#region IWorkbookProvider and ISheetProvider Members

		/// <summary>
		/// Workbook and sheet both come from the owning worksheet.
		/// </summary>
		Workbook IWorkbookProvider.Workbook
		{
			get { return this._owner.Workbook; }
		}

		Sheet ISheetProvider.Sheet
		{
			get { return this._owner; }
		}
		#endregion IWorkbookProvider and ISheetProvider Members

		#region WorksheetSortFlags
		/// <summary>
		/// Byte-sized bit set stored in _flags; SortRequired marks that a sort is waiting for
		/// ResumeSorting.
		/// </summary>
		private enum WorksheetSortFlags : byte
		{
			SortRequired = 0x01,
		}
		#endregion // WorksheetSortFlags
	}
}
