/*
 * Models a hyperlink with a source (an address string, a cell or a region) and a target (a string,
 * cell, region or named reference). Public setters validate their input, then route the change
 * through the static _ChangeInfos table, indexed by the ID constants. The core setters update the
 * fields and call ApplyToSourceRegion to write the display value and hyperlink style into the
 * source cells. The source is kept in three mirrored forms, and _isSourceSpecifiedAsString records
 * which form the caller gave. Around worksheet edits, SnapshotSourceRegionAddress swaps the live
 * cell and region for a stored address, and SetNewSourceRegionAddress and
 * RestoreSourceRegionAddress reattach them.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.Serialization;
using System;
using System.Linq;
using System.Text;

namespace Infragistics.Reveal.Documents.Excel {
	public sealed class WorksheetHyperlink : IChangeInfoContext, IWorkbookProvider, ISheetProvider {
		/// <summary>
		/// Each ID is an index into _ChangeInfos, and NextID is the array length. A new property
		/// needs an ID before NextID and an entry registered in CreateChangeInfos.
		/// </summary>
		private const int DisplayTextID = 0;
		private const int SourceAddressID = DisplayTextID + 1;
		private const int SourceCellID = SourceAddressID + 1;
		private const int SourceRegionID = SourceCellID + 1;
		private const int TargetID = SourceRegionID + 1;
		private const int ToolTipID = TargetID + 1;
		private const int OnVisitedID = ToolTipID + 1;
		private const int NextID = OnVisitedID + 1;

		/// <summary>
		/// The Verify methods reject text longer than these limits; text of exactly the limit
		/// length is accepted.
		/// </summary>
		private const int MaxDisplayTextLength = 2084;
		private const int MaxTargetAddressLength = 2076;
		private const int MaxToolTipLength = 256;

		#region Member Variables

		private string _displayText;
		/// <summary>
		/// True when the source was given as an address string. SetWorksheet then re-resolves the
		/// region from _sourceAddress, and the cell and region setters do not skip a value equal to
		/// the cached one.
		/// </summary>
		private bool _isSourceSpecifiedAsString;
		/// <summary>
		/// Set by SetNewSourceRegionAddress and cleared by RestoreSourceRegionAddress;
		/// SnapshotSourceRegionAddress performs a pending restore before taking its own snapshot.
		/// </summary>
		private bool _isSourceRegionRestorePending;
		/// <summary>
		/// Assigned only by the internal constructor; when true, VerifyIsMutable makes every public
		/// setter throw.
		/// </summary>
		private readonly bool _isSealed;
		private string _sourceAddress;
		private WorksheetCell _sourceCell;
		private WorksheetRegion _sourceRegion;
		/// <summary>
		/// Holds the source address while the live cell and region are cleared, or InvalidReference
		/// when there is none. SourceRegion, ApplyToSourceRegion and RemoveStyleFromSourceRange
		/// fall back on it when _sourceRegion is null.
		/// </summary>
		private WorksheetRegionAddress _sourceRegionAddressSnapshot;
		private object _target;
		private string _toolTip;
		private Worksheet _worksheet;

		#endregion  // Member Variables

		#region Static Constructor

		/// <summary>
		/// The change-info table is built once for the type and shared by every instance.
		/// </summary>
		static WorksheetHyperlink() {
			_ChangeInfos = CreateChangeInfos();
		}

		#endregion // Static Constructor

		#region Constructors

		/// <summary>
		/// All arguments are checked before any field is set. _worksheet is still null here, so
		/// SetSourceAddressCore only stores the string.
		/// </summary>
		public WorksheetHyperlink(string sourceAddress, object target, string displayText = null, string toolTip = null) {
			Utilities.VerifyNotNull(sourceAddress, "sourceAddress");
			VerifyTarget(target, "target");
			VerifyDisplayText(displayText, "displayText");
			VerifyToolTipText(toolTip, "toolTip");
			_displayText = displayText;
			_target = target;
			_toolTip = toolTip;
			SetSourceAddressCore(sourceAddress);
		}

		/// <summary>
		/// The target is checked after the source is set, so that VerifyTarget can take the
		/// workbook from the source cell's worksheet and reject a target from another workbook.
		/// </summary>
		public WorksheetHyperlink(WorksheetCell sourceCell, object target, string displayText = null, string toolTip = null) {
			Utilities.VerifyNotNull(sourceCell, "sourceCell");
			_displayText = displayText;
			_target = target;
			_toolTip = toolTip;
			SetSourceCellCore(sourceCell);
			VerifyTarget(target, "target");
		}

		/// <summary>
		/// As with the cell constructor, the source region is set first so that VerifyTarget can
		/// compare workbooks against the region's worksheet.
		/// </summary>
		public WorksheetHyperlink(WorksheetRegion sourceRegion, object target, string displayText = null, string toolTip = null) {
			Utilities.VerifyNotNull(sourceRegion, "sourceRegion");
			_displayText = displayText;
			_target = target;
			_toolTip = toolTip;
			SetSourceRegionCore(sourceRegion);
			VerifyTarget(target, "target");
		}

		/// <summary>
		/// _worksheet is assigned only after SetSourceCellCore, so ApplyToSourceRegion returns
		/// early and the cell's value and style are left untouched. With a null cell,
		/// SetSourceCellCore returns at its equality check.
		/// </summary>
		internal WorksheetHyperlink(WorksheetCell sourceCell, string target, string displayText, bool isSealed) {
			_displayText = displayText;
			_isSealed = isSealed;
			_target = target;
			SetSourceCellCore(sourceCell);
			if (isSealed && sourceCell != null)
				_worksheet = sourceCell.Worksheet;
		}

		#endregion // Constructors

		#region Constructor Properties

		public string DisplayText {
			get { return _displayText; }
			set {
				VerifyIsMutable();
				// The equality check runs before the length check. The actual write happens in
				// SetDisplayTextCore, which is registered as this change info's core setter.
				if (DisplayText == value)
					return;
				VerifyDisplayText(value, "value");
				_ChangeInfos[DisplayTextID].UpdateProperty(this, value);
			}
		}
		/// <summary>
		/// Only the cell value is refreshed; the hyperlink style is left as it is.
		/// </summary>
		private void SetDisplayTextCore(string value) {
			_displayText = value;
			ApplyToSourceRegion(applyCellValue: true, applyFormat: false);
		}

		public bool IsSealed {
			get { return _isSealed; }
		}

		public string SourceAddress {
			// While attached, the address is recomputed from the live cell or region and stored,
			// so it follows moved cells and the worksheet's reference mode.
			get {
				if (_worksheet != null) {
					UpdateSourceCellFromRegion();
					if (_sourceCell != null)
						_sourceAddress = GetSourceAddress(_sourceCell);
					else if (_sourceRegion != null)
						_sourceAddress = GetSourceAddress(_sourceRegion);
				}
				return _sourceAddress;
			}
			set {
				VerifyIsMutable();
				// A repeated string is skipped only in string mode. The same address given after a
				// cell or region source still runs, so that the hyperlink switches to string mode.
				if (_isSourceSpecifiedAsString && SourceAddress == value)
					return;
				_ChangeInfos[SourceAddressID].UpdateProperty(this, value);
			}
		}
		/// <summary>
		/// An address equal to the current one only switches to string mode and clears the cached
		/// cell and region. Otherwise an attached hyperlink unstyles the old range before
		/// _sourceRegion is replaced, then resolves the new one.
		/// </summary>
		private void SetSourceAddressCore(string value) {
			if (SourceAddress == value) {
				_isSourceSpecifiedAsString = true;
				_sourceCell = null;
				_sourceRegion = null;
				return;
			}
			if (_worksheet == null) {
				_sourceAddress = value;
				_sourceCell = null;
				_sourceRegion = null;
			} else {
				RemoveStyleFromSourceRange();
				var region = _worksheet.GetRegion(value);
				_sourceAddress = value;
				_sourceRegion = region;
				// For example, "B2" resolves to a single-cell region and sets _sourceCell, while
				// "B2:C3" leaves it null.
				if (_sourceRegion.IsSingleCell)
					_sourceCell = _sourceRegion.TopRow.Cells[_sourceRegion.FirstColumn];
				else
					_sourceCell = null;
			}
			_isSourceSpecifiedAsString = true;
			// Writes the display text, or the target address, into the new first cell and styles
			// the new range.
			ApplyToSourceRegion(applyCellValue: true, applyFormat: true);
		}

		public WorksheetCell SourceCell {
			get {
				if (_worksheet != null)
					UpdateSourceCellFromRegion();
				return _sourceCell;
			}
			set {
				VerifyIsMutable();
				// A cell equal to the cached one still runs in string mode, to switch the
				// hyperlink to cell mode.
				if (!_isSourceSpecifiedAsString && _sourceCell == value)
					return;
				Utilities.VerifyNotNull(value, "value");
				// Cross-worksheet sources are rejected only when the hyperlink is attached; a
				// detached hyperlink accepts any cell.
				if (_worksheet != null && value.Worksheet != _worksheet)
					throw new ArgumentException(Utilities.GetString("LE_ArgumentException_SourceFromOtherWorksheetThanHyperlink"), "value");
				_ChangeInfos[SourceCellID].UpdateProperty(this, value);
			}
		}
		/// <summary>
		/// The old range is unstyled before the fields change. The address is rebuilt from the
		/// cell, in A1 form while detached, and the region is the cell's cached one.
		/// </summary>
		private void SetSourceCellCore(WorksheetCell value) {
			if (_sourceCell == value) {
				_isSourceSpecifiedAsString = false;
				return;
			}
			if (_worksheet != null)
				RemoveStyleFromSourceRange();
			_sourceCell = value;
			_sourceAddress = GetSourceAddress(_sourceCell);
			_sourceRegion = _sourceCell.GetCachedRegion();
			_isSourceSpecifiedAsString = false;
			ApplyToSourceRegion(applyCellValue: true, applyFormat: true);
		}

		public WorksheetRegion SourceRegion {
			get {
				// While a snapshot is active the live region is null. The region is then rebuilt
				// from the snapshot address, but only while the worksheet's Hyperlinks collection
				// still contains this hyperlink.
				if (_sourceRegion == null && _worksheet != null && _sourceRegionAddressSnapshot.IsValid && _worksheet.Hyperlinks.Contains(this))
					return _worksheet.GetCachedRegion(_sourceRegionAddressSnapshot);
				return _sourceRegion;
			}
			set {
				VerifyIsMutable();
				if (!_isSourceSpecifiedAsString && _sourceRegion == value)
					return;
				Utilities.VerifyNotNull(value, "value");
				if (_worksheet != null && value.Worksheet != _worksheet)
					throw new ArgumentException(Utilities.GetString("LE_ArgumentException_SourceFromOtherWorksheetThanHyperlink"), "value");
				_ChangeInfos[SourceRegionID].UpdateProperty(this, value);
			}
		}
		/// <summary>
		/// Same flow as SetSourceCellCore, except that the cell is derived from the region.
		/// </summary>
		private void SetSourceRegionCore(WorksheetRegion value) {
			if (_sourceRegion == value) {
				_isSourceSpecifiedAsString = false;
				return;
			}
			if (_worksheet != null)
				RemoveStyleFromSourceRange();
			_sourceRegion = value;
			_sourceAddress = GetSourceAddress(_sourceRegion);
			// Sets _sourceCell when the region is a single cell and clears it otherwise.
			UpdateSourceCellFromRegion();
			_isSourceSpecifiedAsString = false;
			ApplyToSourceRegion(applyCellValue: true, applyFormat: true);
		}

		public object Target {
			get {
				// A flagged target string is combined through WorkbookLoadManager and reassigned
				// through the setter, which clears the flag. If the combined value is the same
				// object, the flag stays set and the combination is retried on every read.
				if (IsInvalidTargetLocation && _worksheet != null && _worksheet.Workbook != null) {
					var target = WorkbookLoadManager.CombineHyperlinkTargetAndLocation(_worksheet.Workbook, null, _target as string);
					if (target != _target)
						Target = target;
				}
				return _target;
			}
			set {
				VerifyIsMutable();
				// Both sides are typed object, so this compares references; two equal strings that
				// are separate instances are not skipped.
				if (_target == value)
					return;
				VerifyTarget(value, "value");
				IsInvalidTargetLocation = false;
				// Target has no core setter, so the field is written directly through UpdateField.
				_ChangeInfos[TargetID].UpdateField(this, ref _target, value);
			}
		}

		/// <summary>
		/// A string target is returned as is. Cell and region targets are formatted in A1 form, and
		/// a null or unrecognised target gives null.
		/// </summary>
		public string TargetAddress {
			get {
				var s = Target as string;
				if (s != null)
					return s;
				var cell = Target as WorksheetCell;
				if (cell != null)
					return cell.ToString(CellReferenceMode.A1, true, true, true);
				var region = Target as WorksheetRegion;
				if (region != null)
					return region.ToString(CellReferenceMode.A1, true, true, true);
				var namedReference = Target as NamedReference;
				if (namedReference != null)
					return namedReference.ToString();
				return null;
			}
			// The string is stored as the target unparsed, so TargetCell and TargetRegion return
			// null afterwards.
			set { Target = value; }
		}

		public WorksheetCell TargetCell {
			get { return Target as WorksheetCell; }
			set { Target = value; }
		}

		public NamedReference TargetNamedReference {
			get { return Target as NamedReference; }
			set { Target = value; }
		}

		public WorksheetRegion TargetRegion {
			get { return Target as WorksheetRegion; }
			set { Target = value; }
		}

		/// <summary>
		/// Unlike DisplayText, there is no equality check before the length check.
		/// </summary>
		public string ToolTip {
			get { return _toolTip; }
			set {
				VerifyIsMutable();
				VerifyToolTipText(value, "value");
				_ChangeInfos[ToolTipID].UpdateField(this, ref _toolTip, value);
			}
		}

		public Worksheet Worksheet {
			get { return _worksheet; }
		}

		/// <summary>
		/// Cleared by the Target setter; when set, the Target getter tries to rebuild the target
		/// against the workbook.
		/// </summary>
		internal bool IsInvalidTargetLocation { get; set; }

		internal WorksheetRegionAddress SourceRegionAddressSnapshot {
			get { return _sourceRegionAddressSnapshot; }
		}

		#endregion // Constructor Properties

		#region Other Properties

		/// <summary>
		/// Used only by unsealed hyperlinks; sealed ones record visits in the worksheet's
		/// VisitedHyperlinkCells.
		/// </summary>
		private bool IsVisited { get; set; }

		/// <summary>
		/// A1 is used while detached, which is why source addresses built before attachment are in
		/// A1 form.
		/// </summary>
		private CellReferenceMode CellReferenceMode {
			get {
				if (_worksheet != null)
					return _worksheet.CellReferenceMode;
				else
					return CellReferenceMode.A1;
			}
		}

		#endregion // Other Properties

		#region Methods

		#region Private Methods

		/// <summary>
		/// Does nothing while detached or while the worksheet is loading. Only the first cell of
		/// the source gets a value. For example, with DisplayText "Go", a blank cell or one holding
		/// "old" becomes "Go", while a cell holding the number 5 keeps 5. With a null DisplayText,
		/// any existing value is kept.
		/// </summary>
		private void ApplyToSourceRegion(bool applyCellValue = true, bool applyFormat = true) {
			if (_worksheet == null)
				return;
			if (_worksheet.IsLoading)
				return;
			if (applyCellValue) {
				// Falls back on the snapshot when the live region has been cleared; with neither,
				// no value is written.
				var initialRegionAddress = _sourceRegion != null ? _sourceRegion.Address : _sourceRegionAddressSnapshot;
				if (!initialRegionAddress.IsValid)
					return;
				var row = _worksheet.Rows[initialRegionAddress.FirstRowIndex];
				var columnIndex = initialRegionAddress.FirstColumnIndex;
				var cellValue = row.GetCellValueRaw(columnIndex);
				if (Utilities.IsNullResolved(cellValue) || (DisplayText != null && WorksheetCellBlock.IsStringValue(cellValue)))
					row.SetCellValue(columnIndex, (DisplayText ?? TargetAddress));
			}
			if (applyFormat)
				ApplyHyperlinkStyleToRegion(SourceRegion);
		}

		/// <summary>
		/// Uses the workbook's built-in Hyperlink style, adding a clone of the preset when it is
		/// missing, and assigns it to every cell format in the region. Regions on a worksheet with
		/// no workbook are skipped.
		/// </summary>
		internal static void ApplyHyperlinkStyleToRegion(WorksheetRegion region) {
			var worksheet = region.Worksheet;
			if (worksheet.Workbook == null)
				return;
			var styles = worksheet.Workbook.Styles;
			var style = styles.GetBuiltInStyle(BuiltInStyleType.Hyperlink);
			if (style == null)
				style = styles.Add(WorkbookStyleCollection.PresetCellStyles.First(s => s.Type == BuiltInStyleType.Hyperlink).Clone(worksheet.Workbook));
			for (int rowIndex = region.FirstRow; rowIndex <= region.LastRow; rowIndex++) {
				var row = worksheet.Rows[rowIndex];
				for (short columnIndex = region.FirstColumnInternal; columnIndex <= region.LastColumnInternal; columnIndex++)
					row.GetCellFormatInternal(columnIndex).Style = style;
			}
		}

		/// <summary>
		/// Thin wrapper that fills in the default permissions and passes the core setter through.
		/// </summary>
		private static ChangeInfo CreateChangeInfo<TValue>(string name, ExcelChangeAction changeAction,
				Func<WorksheetHyperlink, TValue> getter, Action<WorksheetHyperlink, TValue> setter,
				Action<WorksheetHyperlink, TValue> setterCore = null,
				bool isUndoable = true, bool isTransactional = false, WorksheetPermissions permissionsRequired = WorksheetPermissions.EditObjects | WorksheetPermissions.EditScenarios) {
			return new ChangeInfo<WorksheetHyperlink, TValue>(name, changeAction, getter, setter,
				setterCore: setterCore,
				isUndoable: isUndoable, permissionsRequired: permissionsRequired, isTransactional: isTransactional);
		}

		/// <summary>
		/// DisplayText and the three source properties are transactional and name core setters.
		/// Target and ToolTip use only the public setter. OnVisited is non-undoable, and its setter
		/// does nothing, so it serves only to raise a change notification.
		/// </summary>
		private static ChangeInfo[] CreateChangeInfos() {
			const WorksheetPermissions permissionsRequired = WorksheetPermissions.EditObjects | WorksheetPermissions.EditScenarios;
			var changeInfos = new ChangeInfo[NextID];
			ChangeInfo.PopulateArray(changeInfos, DisplayTextID, CreateChangeInfo<string>("DisplayText", ExcelChangeAction.SetProperty, d => d.DisplayText, (d, v) => { d.DisplayText = v; },
				(d, v) => d.SetDisplayTextCore(v), isTransactional: true, permissionsRequired: permissionsRequired));
			ChangeInfo.PopulateArray(changeInfos, SourceAddressID, CreateChangeInfo<string>("SourceAddress", ExcelChangeAction.SetProperty, d => d.SourceAddress, (d, v) => { d.SourceAddress = v; },
				(d, v) => d.SetSourceAddressCore(v), isTransactional: true, permissionsRequired: permissionsRequired));
			ChangeInfo.PopulateArray(changeInfos, SourceCellID, CreateChangeInfo<WorksheetCell>("SourceCell", ExcelChangeAction.SetProperty, d => d.SourceCell, (d, v) => { d.SourceCell = v; },
				(d, v) => d.SetSourceCellCore(v), isTransactional: true, permissionsRequired: permissionsRequired));
			ChangeInfo.PopulateArray(changeInfos, SourceRegionID, CreateChangeInfo<WorksheetRegion>("SourceRegion", ExcelChangeAction.SetProperty, d => d.SourceRegion, (d, v) => { d.SourceRegion = v; },
				(d, v) => d.SetSourceRegionCore(v), isTransactional: true, permissionsRequired: permissionsRequired));
			ChangeInfo.PopulateArray(changeInfos, TargetID, CreateChangeInfo<object>("Target", ExcelChangeAction.SetProperty, d => d.Target, (d, v) => { d.Target = v; },
				permissionsRequired: permissionsRequired));
			ChangeInfo.PopulateArray(changeInfos, ToolTipID, CreateChangeInfo<string>("ToolTip", ExcelChangeAction.SetProperty, d => d.ToolTip, (d, v) => { d.ToolTip = v; },
				permissionsRequired: permissionsRequired));
			ChangeInfo.PopulateArray(changeInfos, OnVisitedID, CreateChangeInfo<WorksheetHyperlink>("OnVisited", ExcelChangeAction.SetProperty, d => d, (d, v) => { }, permissionsRequired: permissionsRequired, isUndoable: false));
			return changeInfos;
		}

		/// <summary>
		/// Unsealed hyperlinks use their own flag. Sealed ones are visited when the source cell is
		/// in its worksheet's VisitedHyperlinkCells.
		/// </summary>
		internal bool GetIsVisitedResolved() {
			if (IsVisited)
				return true;
			if (IsSealed && _sourceCell != null) {
				var worksheet = _sourceCell.Worksheet;
				if (worksheet != null && worksheet.VisitedHyperlinkCells.Contains(_sourceCell))
					return true;
			}
			return false;
		}

		/// <summary>
		/// In A1 mode the address is formatted with the flags (false, true, true), and in R1C1 mode
		/// with all flags false; the region overload below uses the same rule.
		/// </summary>
		private string GetSourceAddress(WorksheetCell cell) {
			if (CellReferenceMode == CellReferenceMode.A1)
				return cell.ToString(CellReferenceMode.A1, false, true, true);
			else
				return cell.ToString(CellReferenceMode.R1C1, false, false, false);
		}

		private string GetSourceAddress(WorksheetRegion region) {
			if (CellReferenceMode == CellReferenceMode.A1)
				return region.ToString(CellReferenceMode.A1, false, true, true);
			else
				return region.ToString(CellReferenceMode.R1C1, false, false, false);
		}

		/// <summary>
		/// The change notification is raised only when the visited state actually changes, so
		/// repeated visits do not raise it again.
		/// </summary>
		internal void OnVisited() {
			bool changed = false;
			if (IsSealed) {
				if (_sourceCell != null) {
					var worksheet = _sourceCell.Worksheet;
					if (worksheet != null && !worksheet.VisitedHyperlinkCells.Contains(_sourceCell)) {
						worksheet.VisitedHyperlinkCells.Add(_sourceCell);
						changed = true;
					}
				}
			} else if (!IsVisited) {
				IsVisited = true;
				changed = true;
			}
			if (changed)
				((ChangeInfo<WorksheetHyperlink, WorksheetHyperlink>)_ChangeInfos[OnVisitedID]).OnChange(this, this, this);
		}

		/// <summary>
		/// Styles are removed only on detach; attaching styles the range through
		/// ApplyToSourceRegion. For string sources, the region is resolved against the new
		/// worksheet before _worksheet is assigned. _worksheet must be set before
		/// ApplyToSourceRegion, which returns early when it is null.
		/// </summary>
		internal void SetWorksheet(Worksheet value, bool changeStyle = true, bool applyCellValue = true) {
			if (changeStyle && value == null && _worksheet != null)
				RemoveStyleFromSourceRange();
			if (_isSourceSpecifiedAsString) {
				if (value == null) {
					_sourceCell = null;
					_sourceRegion = null;
				} else {
					_sourceRegion = value.GetRegion(_sourceAddress);
					UpdateSourceCellFromRegion();
				}
			}
			_worksheet = value;
			ApplyToSourceRegion(applyCellValue, changeStyle);
		}

		/// <summary>
		/// Resets every cell of the live region, or of the snapshot address, to the workbook's
		/// Normal style; it does nothing when neither is available.
		/// </summary>
		private void RemoveStyleFromSourceRange() {
			var worksheet = _sourceRegion != null ? _sourceRegion.Worksheet : _worksheet;
			var regionAddress = _sourceRegion != null ? _sourceRegion.Address : _sourceRegionAddressSnapshot;
			if (worksheet == null || worksheet.Workbook == null || !regionAddress.IsValid)
				return;
			var normalStyle = worksheet.Workbook.Styles.NormalStyle;
			for (int rowIndex = regionAddress.FirstRowIndex; rowIndex <= regionAddress.LastRowIndex; rowIndex++) {
				var row = worksheet.Rows[rowIndex];
				for (short columnIndex = regionAddress.FirstColumnIndex; columnIndex <= regionAddress.LastColumnIndex; columnIndex++)
					row.GetCellFormatInternal(columnIndex).Style = normalStyle;
			}
		}

		/// <summary>
		/// The pending flag is cleared first, so an early return still ends the pending state. For
		/// string sources the address text is rewritten in A1 form from the new address.
		/// </summary>
		internal void RestoreSourceRegionAddress(Worksheet worksheet, WorksheetRegionAddress newAddress) {
			_isSourceRegionRestorePending = false;
			if (worksheet == null)
				return;
			if (!newAddress.IsValid)
				return;
			_sourceRegionAddressSnapshot = newAddress;
			_sourceRegion = newAddress.IsValid ? worksheet.GetCachedRegion(_sourceRegionAddressSnapshot) : null;
			_sourceCell = _sourceRegion != null && _sourceRegion.IsSingleCell ? worksheet.Rows[_sourceRegionAddressSnapshot.FirstRowIndex].Cells[_sourceRegionAddressSnapshot.FirstColumnIndex] : null;
			if (_isSourceSpecifiedAsString && _sourceRegion != null && !string.IsNullOrEmpty(_sourceAddress))
				_sourceAddress = _sourceRegionAddressSnapshot.ToString(false, false, worksheet.Workbook.CurrentFormat, CellReferenceMode.A1, null);
		}

		/// <summary>
		/// Only records the new address; the live region and cell are rebuilt later, by
		/// SnapshotSourceRegionAddress or RestoreSourceRegionAddress.
		/// </summary>
		internal void SetNewSourceRegionAddress(WorksheetRegionAddress newAddress) {
			_sourceRegionAddressSnapshot = newAddress;
			_isSourceRegionRestorePending = true;
		}

		/// <summary>
		/// The region is preferred, then the cell, then a parse of the address string. A parse that
		/// throws is ignored and leaves InvalidReference. Afterwards the live cell and region are
		/// always null until they are restored.
		/// </summary>
		internal void SnapshotSourceRegionAddress() {
			if (_worksheet == null)
				return;
			if (_isSourceRegionRestorePending)
				RestoreSourceRegionAddress(_worksheet, _sourceRegionAddressSnapshot);
			_sourceRegionAddressSnapshot = WorksheetRegionAddress.InvalidReference;
			if (_sourceRegion != null) {
				_sourceRegionAddressSnapshot = _sourceRegion.Address;
			} else if (_sourceCell != null) {
				_sourceRegionAddressSnapshot = new WorksheetRegionAddress(_sourceCell.Address, _sourceCell.Address);
			} else if (_worksheet != null && !string.IsNullOrEmpty(_sourceAddress)) {
				try {
					var region = _worksheet.GetRegion(_sourceAddress);
					if (region != null)
						_sourceRegionAddressSnapshot = region.Address;
				} catch (Exception) {
				}
			}
			_sourceRegion = null;
			_sourceCell = null;
		}

		private void UpdateSourceCellFromRegion() {
			var region = SourceRegion;
			// An existing live cell is kept; it is replaced only when it is missing, detached
			// from its worksheet, or no longer the cell of the region.
			if (region.IsSingleCell) {
				if (_sourceCell == null || _sourceCell.Worksheet != region.Worksheet || _sourceCell.RowIndex != region.FirstRow || _sourceCell.ColumnIndex != region.FirstColumn)
					_sourceCell = region.TopRow.Cells[region.FirstColumn];
			} else {
				// A multi-cell region has no single source cell, so SourceCell reads null.
				_sourceCell = null;
			}
		}

		/// <summary>
		/// Null display text is allowed.
		/// </summary>
		private void VerifyDisplayText(string displayText, string paramName) {
			if (displayText != null && displayText.Length > MaxDisplayTextLength)
				throw new ArgumentException(Utilities.GetString("LE_ArgumentException_DisplayTextTooLongS"), paramName);
		}

		private void VerifyIsMutable() {
			if (_isSealed)
				throw new InvalidOperationException(Utilities.GetString("LE_InvalidOperationException_HyperlinkSealed"));
		}

		/// <summary>
		/// Null is allowed and means there is no target. A string is checked only for length; any
		/// other value must be a cell, region or named reference. Its workbook must match the
		/// workbook of the hyperlink's worksheet, or of the source's worksheet while detached.
		/// </summary>
		private void VerifyTarget(object target, string paramName) {
			if (target == null)
				return;
			var cell = target as WorksheetCell;
			var region = target as WorksheetRegion;
			var namedReference = target as NamedReference;
			var str = target as string;
			if (str != null) {
				if (str.Length > MaxTargetAddressLength)
					throw new ArgumentException(Utilities.GetString("LE_ArgumentException_TargetTooLong"), paramName);
			} else {
				if (cell == null && region == null && namedReference == null)
					throw new ArgumentException(Utilities.GetString("LE_ArgumentException_InvalidTarget"), paramName);
			}
			var worksheet = _worksheet;
			if (worksheet == null) {
				if (_sourceCell != null)
					worksheet = _sourceCell.Worksheet;
				else if (_sourceRegion != null)
					worksheet = _sourceRegion.Worksheet;
			}
			if (worksheet != null) {
				bool mismatch = false;
				if (namedReference != null)
					mismatch = namedReference.Workbook != worksheet.Workbook;
				else if (cell != null)
					mismatch = cell.Worksheet != null && cell.Worksheet.Workbook != worksheet.Workbook;
				else if (region != null)
					mismatch = region.Worksheet != null && region.Worksheet.Workbook != worksheet.Workbook;
				if (mismatch)
					throw new ArgumentException(Utilities.GetString("LE_ArgumentException_HyperlinkTargetFromOtherWorkbook"), paramName);
			}
		}

		private void VerifyToolTipText(string toolTip, string paramName) {
			if (toolTip != null && toolTip.Length > MaxToolTipLength)
				throw new ArgumentException(Utilities.GetString("LE_ArgumentException_ToolTipTooLong"), paramName);
		}

		#endregion // Private Methods

		#region Explicit Interface

		/// <summary>
		/// Both providers return null while the hyperlink is detached.
		/// </summary>
		Workbook IWorkbookProvider.Workbook {
			get { return Worksheet == null ? null : Worksheet.Workbook; }
		}

		object IChangeInfoContext.Source {
			get { return this; }
		}

		Sheet ISheetProvider.Sheet {
			get { return Worksheet; }
		}

		#endregion // Explicit Interface

		#region Overrides

		/// <summary>
		/// For example, DisplayText "Go" with target "Sheet2!A1" gives "Hyperlink: Go [Sheet2!A1]".
		/// </summary>
		public override string ToString() {
			if (DisplayText != null)
				return string.Format("Hyperlink: {0} [{1}]", DisplayText, TargetAddress);
			return string.Format("Hyperlink: {0}", TargetAddress);
		}

		#endregion // Overrides

		#endregion // Methods

		#region Static Readonly Variables

		/// <summary>
		/// Filled in by the static constructor and indexed by the ID constants.
		/// </summary>
		private static readonly ChangeInfo[] _ChangeInfos;

		#endregion // Static Readonly Variables
	}
}
