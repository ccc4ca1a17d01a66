/*
 * Turns mouse input over a sheet pane's cells into selection changes and hyperlink clicks. A press
 * finds the row and column under the pointer. Depending on Shift, Ctrl and the selection mode, it
 * then resets the active selection, adds to it or extends it. Ctrl over an already selected cell
 * starts an UnselectionHelper instead; drags update it and mouse-up commits it. While no operation
 * runs, mouse moves track the hyperlink under the pointer and schedule tooltips from GetToolTip. A
 * link is followed on mouse-up only if press and release hit the same link before the timer
 * started at the press flags it as ignored, and the cursor is recomputed after each step.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Controls.Editors.Primitives;
using System.Drawing;
using Infragistics.Documents.Excel;
using Infragistics.Controls.Core;
using Infragistics.Shared;
using System.Windows.Forms;
using Infragistics.Portable;
using Infragistics.Controls.RichText;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetCellSelectionOperation : SpreadsheetPaneMouseOperation
	{
		#region Fields

		/// <summary>
		/// Link found under the pointer at the last press or hover; assigned through
		/// HyperlinkUnderMouse so that its side effects run.
		/// </summary>
		private WorksheetHyperlink _hyperlinkUnderMouse;
		/// <summary>
		/// True while Shift or Ctrl is held, which keeps the hand cursor from showing over a link.
		/// </summary>
		private bool _modifiersDisallowHyperlinks;

		/// <summary>
		/// Set when the press-and-hold timer fires, so that mouse-up skips following the link;
		/// reset whenever the hovered link changes or the operation returns to idle.
		/// </summary>
		private bool _ignoreHyperlink;
		private SpreadsheetOwnerState _ownerState;
		private IPropertyChangeListener _listener;
		private TimedOperation _hyperlinkTimeoutOperation;
		private const int HYPERLINK_TIMEOUT_DELAY = 1000;

		private PointF _lastMouseDownPoint;

		private int _cachedCellTextLayoutVersion;
		/// <summary>
		/// Cell text rectangles keyed by cell, with merged areas keyed by their top-left cell;
		/// rebuilt when the pane's CellTextArrangeVersion differs from
		/// _cachedCellTextLayoutVersion.
		/// </summary>
		private Dictionary<SpreadsheetCell, Rect> _cachedTextLocations;
		/// <summary>
		/// Cell whose tooltip is pending or shown; null makes the next mouse move treat any cell as
		/// new.
		/// </summary>
		private SpreadsheetCell? _toolTipCell;
		/// <summary>
		/// Non-null only from a Ctrl press on an already selected cell until mouse-up, return to
		/// idle or release.
		/// </summary>
		private UnselectionHelper _unselectHelper;
		/// <summary>
		/// Cursor last published; UpdateResolvedCursor raises a Cursor change only when the value
		/// differs.
		/// </summary>
		private SpreadsheetCursor _cursorResolved = SpreadsheetCursor.SelectMode;

		#endregion Fields

		#region Constructor

		internal SpreadsheetCellSelectionOperation()
		{
			// The listener calls the static wrapper with this instance as owner, which forwards
			// owner-state property changes to the virtual handler.
			_listener = new PropertyChangeListener<SpreadsheetCellSelectionOperation>(this, new Action<SpreadsheetCellSelectionOperation, object, string, object>(OnPrivateSubObjectPropertyChanged), false);
			_cachedTextLocations = new Dictionary<SpreadsheetCell, Rect>();
		}

		#endregion

		#region Properties

		#region Public Properties

		/// <summary>
		/// Columns may auto-scroll during a drag only when this pane's column region is the active
		/// pane's; rows follow the same rule below.
		/// </summary>
		protected override bool AllowScrollColumns
		{
			get
			{
				return View.ColumnScrollRegion == View.ColumnScrollRegion.SheetPaneOwner.ActivePane.ColumnScrollRegion;
			}
		}

		protected override bool AllowScrollRows
		{
			get
			{
				return View.RowScrollRegion == View.RowScrollRegion.SheetPaneOwner.ActivePane.RowScrollRegion;
			}
		}

		#endregion Public Properties

		#region Internal Properties

		public override SpreadsheetCursor Cursor
		{
			get { return this._cursorResolved; }
		}

		#endregion Internal Properties

		#region Private Properties

		private WorksheetHyperlink HyperlinkUnderMouse
		{
			get { return this._hyperlinkUnderMouse; }

			// Only a real change clears the timeout flag and hides the tooltip, so repeated moves
			// over the same link leave both alone.
			set
			{
				if (value != this._hyperlinkUnderMouse)
				{
					this._ignoreHyperlink = false;
					this._hyperlinkUnderMouse = value;
					this.VerifyModifyKeyTracker();
					this.HideToolTip();
				}
			}
		}

		private SpreadsheetOwnerState SpreadsheetOwnerState
		{
			get
			{
				return _ownerState;
			}
			// Routed through the listener helper with _listener; the handler also checks that the
			// sender is the current _ownerState, so changes from a replaced owner are ignored.
			set
			{
				PropertyChangeListenerList.ManageListenerHelper(ref _ownerState, value, _listener, true);
			}
		}

		#endregion Private Properties

		#endregion Properties

		#region Methods

		#region Public Methods

		/// <summary>
		/// Builds a tooltip for _toolTipCell only while idle, finding the cell again from the last
		/// cached pointer position. Hyperlink tips are centered under the cell, or under the whole
		/// merged area, 4 units below its bottom edge and clamped to the control; other tips sit 10
		/// units below the pointer.
		/// </summary>
		protected override SpreadsheetToolTipContext GetDelayedToolTip()
		{
			InputProxy proxy = this.LastInputProxy;
			if (_toolTipCell != null && View != null && proxy != null && CurrentState == MouseOperationState.None)
			{
				PointF pos3 = proxy.GetRelativePoint();
				double zoomLevel = View.RowScrollRegion.ZoomLevel;

				// Pointer positions are zoomed, so they are divided by the zoom level to find
				// items, and the offsets found are multiplied back.
				WorksheetItemPosition col = View.ColumnScrollRegion.GetItemFromRelativeOffset(pos3.X / zoomLevel);
				WorksheetItemPosition row = View.RowScrollRegion.GetItemFromRelativeOffset(pos3.Y / zoomLevel);

				SpreadsheetSelection selection = View.RowScrollRegion.ActiveSelection;

				int relativeRow = this.View.RowScrollRegion.GetItemPositionIndexFromActualIndex(row.Index);
				int relativeColumn = View.ColumnScrollRegion.GetItemPositionIndexFromActualIndex(col.Index);
				SpreadsheetToolTipType type;
				object toolTip = GetToolTip(relativeRow, relativeColumn, out type);
				if (toolTip != null)
				{
					if (SpreadsheetUtilities.IsHyperlinkToolTip(type))
					{
						// The value and hyperlink arrays are read at the relative index plus one,
						// so relative index 0 is slot 1.
						SpreadsheetCellValueInfo cellValue = View.CellValueArray[relativeRow + 1, relativeColumn + 1];
						bool mergedCell = cellValue != null && cellValue.IsMergedCell;

						double bottomMost = View.RowScrollRegion.GetRelativeOffset((mergedCell ? cellValue.EndRowIndex : row.Index), false, true) * zoomLevel;
						double leftMost = View.ColumnScrollRegion.GetRelativeOffset((mergedCell ? cellValue.StartColumnIndex : col.Index), true, true) * zoomLevel;
						double rightMost = View.ColumnScrollRegion.GetRelativeOffset((mergedCell ? cellValue.EndColumnIndex : col.Index), false, true) * zoomLevel;
						if (ControlBounds.IsEmpty == false)
						{
							if (bottomMost > ControlBounds.Bottom)
								bottomMost = ControlBounds.Bottom;

							if (leftMost < ControlBounds.Left)
								leftMost = ControlBounds.Left;

							if (rightMost > ControlBounds.Right)
								rightMost = ControlBounds.Right;
						}

						// Example: leftMost 100, rightMost 180 and bottomMost 60 place the tip at
						// (140, 64).
						PointF toolPos = SpreadsheetUtilities.CreatePoint(leftMost + (rightMost - leftMost) / 2, bottomMost + 4);
						pos3 = toolPos;
					}
					else
					{
						pos3 = new PointF(pos3.X, pos3.Y + 10);
					}
					return new SpreadsheetToolTipContext()
					{
						Position = (Infragistics.Portable.Point)pos3,
						ToolTip = toolTip,
						ToolTipType = type
					};
				}
			}
			return null;
		}

		protected override void OnAttached(SpreadsheetPane newView)
		{
			// Subscribes to the new owner's state so that edit-mode changes recompute the cursor.
			this.SpreadsheetOwnerState = newView.Owner.SpreadsheetOwnerState;
			base.OnAttached(newView);
		}

		protected override void OnCurrentStateChanged(MouseOperationState oldState, MouseOperationState newState)
		{
			// when going to an inactive state, 
			// make sure to clear things related to the previous operation
			if (newState == MouseOperationState.None)
			{
				ClearUnselectRange();
				CancelHyperlinkTimeoutDelay();
				_ignoreHyperlink = false;
			}

	
			// Runs on every state change because the modifier tracker is wanted only while
			// hovering a link with no operation running.
			VerifyModifyKeyTracker();
			base.OnCurrentStateChanged(oldState, newState);
		}

		/// <summary>
		/// Plain clicks (neither or both of Shift and Ctrl) activate the pane and reset the
		/// selection. Ctrl alone adds the cell, or over a selected cell starts an unselection.
		/// Shift alone extends the active range unless the cell is already the active cell. The
		/// link is looked up only without the add modifier, so Shift+Ctrl together resets the
		/// selection but never arms a link.
		/// </summary>
		protected override bool OnMouseDownOverride(Infragistics.Controls.Core.InputProxy input)
		{
			this.UpdateLastInputProxyCache(input);

			PointF relativePoint = input.GetRelativePoint();
			double zoomLevel = View.RowScrollRegion.ZoomLevel;

			WorksheetItemPosition col = View.ColumnScrollRegion.GetItemFromRelativeOffset(relativePoint.X / zoomLevel);
            WorksheetItemPosition row = View.RowScrollRegion.GetItemFromRelativeOffset(relativePoint.Y / zoomLevel);

			SpreadsheetSelection selection = View.RowScrollRegion.ActiveSelection;


            _lastMouseDownPoint = relativePoint;

			// make sure the selection is in a state where we can change it via the cell operation
			if (selection.OnBeforeSelectionMouseDown() == false)
			{
				return false;
			}

            // check for a hyperlink
			Keys modifierKeys = input.GetModifierKeys();

			SpreadsheetCell cell = new SpreadsheetCell(row.Index, col.Index);
			SpreadsheetCellRange parentRange = View.Owner.GetCellRange(cell);
			SpreadsheetCellSelectionMode selectionMode = selection.CellSelectionMode;

			// An unselectable cell still allows pane activation and hyperlink lookup, but no
			// selection change, so the press returns false.
			bool cellIsAvailable = View.Owner.CanSelect(cell);
			bool extendSelectionModifierActive = ((modifierKeys & Keys.Shift) != 0) || (selectionMode == SpreadsheetCellSelectionMode.ExtendSelection);
			bool addToSelectionModifierActive = ((modifierKeys & Keys.Control) != 0) || (selectionMode == SpreadsheetCellSelectionMode.AddToSelection);

			bool wasValidMouseDown = false;
			WorksheetHyperlink hl = null;

			if (addToSelectionModifierActive == extendSelectionModifierActive)
			{
				// Checking for hyperlink clicks...
				if ( ! this.ActivatePane())
				{
					// bail out if this pane cannot be activated...
					return false;
				}

				if (addToSelectionModifierActive == false)
					hl = GetHyperlink(relativePoint, ref col, ref row);

				// Read again after activation so the reset acts on the selection that is active
				// now.
				selection = this.View.RowScrollRegion.ActiveSelection;
				if (cellIsAvailable == true)
				{
					// The reset anchors at the upper-left of the range the owner reports for this
					// cell, so a merged area is entered at its top-left.
					wasValidMouseDown = selection.ResetSelection(parentRange.UpperLeft);
				}
			}
			else if (cellIsAvailable == true)
			{
				if (addToSelectionModifierActive == true)
				{
					// The +Ctrl version of this operation differs from Excel in the case where you
					// try to add an already selected cell range... the cell range overlapping the
					// specified cell is actually removed from the selection... so we'll establish the
					// UnselectionHelper in that case, but allow subsequent mouse move processing to
					// generally treat it like a SelectionHelper (i.e. selection extension). 
					if (selection.Contains(cell))
					{
						// The helper marks only the anchor cell for unselection right away;
						// nothing is removed until mouse-up.
						_unselectHelper = new UnselectionHelper(cell, selection);
						wasValidMouseDown = true;
					}
                    else
					    wasValidMouseDown = selection.AddActiveCellRange(cell);
				}
				else if (cell != selection.ActiveCell)
				{
					wasValidMouseDown = selection.ExtendActiveCellRange(cell, true);
				}
			}

			// Assigned even when null, so a press away from any link clears the previous one.
			this.HyperlinkUnderMouse = hl;
			UpdateResolvedCursor();

			// The timer marks a held press as not being a link click.
			if (this.HyperlinkUnderMouse != null)
				this.StartHyperlinkTimeoutDelay();

			return wasValidMouseDown;
		}

		/// <summary>
		/// Hover and tooltip tracking run only while idle; drag handling runs only once an
		/// operation has started.
		/// </summary>
		protected internal override void OnMouseMove(InputProxy input)
		{
			this.UpdateLastInputProxyCache(input);

			// make sure to keep this updated whether we're in an operation or not
			// so it is ready for the hooking property.
			PointF relativePoint = input.GetRelativePoint();

			SpreadsheetPane view = this.View;
			double zoomLevel = view.RowScrollRegion.ZoomLevel;

			WorksheetItemPosition col = view.ColumnScrollRegion.GetItemFromRelativeOffset(relativePoint.X / zoomLevel);
			WorksheetItemPosition row = view.RowScrollRegion.GetItemFromRelativeOffset(relativePoint.Y / zoomLevel);

			SpreadsheetSelection selection = view.RowScrollRegion.ActiveSelection;

			// if we're doing the normal hyperlink discovery...
			if (this.CurrentState == MouseOperationState.None)
			{
				int relativeRow;
				int relativeColumn;

				this.HyperlinkUnderMouse = GetHyperlink(relativePoint, ref col, ref row, out relativeRow, out relativeColumn);

				// CellValueArray may be null; the tooltip cell is then the plain cell under the
				// pointer.
				SpreadsheetCellValueInfo cellValue = view.CellValueArray == null ? null : view.CellValueArray[relativeRow + 1, relativeColumn + 1];

				// Merged areas use their top-left cell, so moving within one merged area does not
				// restart the tooltip.
				SpreadsheetCell toolTipCell = cellValue != null && cellValue.IsMergedCell ? new SpreadsheetCell(cellValue.StartRowIndex, cellValue.StartColumnIndex) : new SpreadsheetCell(row.Index, col.Index);
				if (this._toolTipCell != toolTipCell)
				{
					this.HideToolTip();

					// set this before checking the tooltip or else we would
					// always set this member back to null
					this._toolTipCell = toolTipCell;

					SpreadsheetToolTipType type;
					object toolTip = GetToolTip(relativeRow, relativeColumn, out type);
					if (toolTip != null)
					{
						// A hyperlink tip is scheduled only when GetHyperlink reports the pointer
						// over the link's text; other tip types are scheduled anywhere in the
						// cell.
						if ((SpreadsheetUtilities.IsHyperlinkToolTip(type) == false) || (HyperlinkUnderMouse != null))
						{
							this.StartToolTipTimer();
						}
					}
				}
			}

			// if we're in an operation.
			if (this.CurrentState == MouseOperationState.Started)
			{
				SpreadsheetCell cell = new SpreadsheetCell(row.Index, col.Index);

				if (this._unselectHelper != null)
				{
					// During a Ctrl unselect drag the selection itself is left alone and only the
					// preview range follows the pointer.
					this._unselectHelper.Update(cell);
				}
				else
				{
					// only read/write the selection if the row is accessible.
					if (view.Owner.CanSelect(cell) == true)
					{
						selection.ExtendActiveCellRange(cell, true);
					}
				}
			}

			this.UpdateResolvedCursor();
			base.OnMouseMove(input);
		}

		/// <summary>
		/// Follows the link only if an owner state with a VisitHyperlinkAction exists, the release
		/// lands on the same link as the press and the hold timer has not fired; otherwise the
		/// hovered link is refreshed for cursor display.
		/// </summary>
		protected override void OnMouseUpOverride(InputProxy input)
		{
			this.UpdateLastInputProxyCache(input);
			this.HideToolTip();

			SpreadsheetPane view = this.View;
			PointF relativePoint = input.GetRelativePoint();
			double zoomLevel = view.RowScrollRegion.ZoomLevel;

			WorksheetItemPosition col = view.ColumnScrollRegion.GetItemFromRelativeOffset(relativePoint.X / zoomLevel);
			WorksheetItemPosition row = view.RowScrollRegion.GetItemFromRelativeOffset(relativePoint.Y / zoomLevel);

			WorksheetHyperlink mouseUp = GetHyperlink(relativePoint, ref col, ref row);

			if (_ownerState != null && 
				HyperlinkUnderMouse != null &&
                !_ignoreHyperlink && 
				mouseUp == HyperlinkUnderMouse)
			{
				if ( _ownerState.VisitHyperlinkAction != null)
				{
					this._ownerState.VisitHyperlinkAction(mouseUp);
				}
			}
			else // update it regardless
			{
				 HyperlinkUnderMouse = mouseUp;
			}
			
			CancelHyperlinkTimeoutDelay();
			_ignoreHyperlink = false;

			// Modifiers are read again before the cursor is resolved, so a held Shift or Ctrl
			// suppresses the hand.
			this.UpdateModifierKey();

			this.UpdateResolvedCursor();

			if (_unselectHelper != null)
			{
				// The field is cleared before Commit, so a ClearUnselectRange reached during the
				// commit finds nothing to cancel.
				UnselectionHelper helper = _unselectHelper;
				_unselectHelper = null;
				helper.Commit();
			}
			
		}

		internal override MouseDownInProgressResult OnPreMouseDown(InputProxy proxy)
		{
			// Caches the proxy so that modifier keys and tooltip placement use this press.
			UpdateLastInputProxyCache(proxy);
			return MouseDownInProgressResult.CancelOperationAndSkip;
		}

		protected override void OnReleased(SpreadsheetPane oldView)
		{
			// Clearing the proxy first also resets the Shift/Ctrl flag through
			// OnLastInputProxyCached.
			UpdateLastInputProxyCache(null);

			this.HyperlinkUnderMouse = null;
			this.UpdateResolvedCursor();

			this.SpreadsheetOwnerState = null;
			this.HideToolTip();
			this.ClearUnselectRange();
			base.OnReleased(oldView);
		}

		#endregion Public Methods

		#region Internal Methods

		private WorksheetHyperlink GetHyperlink(PointF relativeMousePosition, ref WorksheetItemPosition col, ref WorksheetItemPosition row)
		{
			int relativeRow, relativeCol;
			return this.GetHyperlink(relativeMousePosition, ref col, ref row, out relativeRow, out relativeCol);
		}

		/// <summary>
		/// Returns the cell's hyperlink and the relative row and column used. Negative relative
		/// indexes give null before the arrays are read. When text locations are cached and the
		/// cell has an entry, the pointer must lie inside that text rectangle; a cell with no entry
		/// counts as a hit anywhere.
		/// </summary>
		private WorksheetHyperlink GetHyperlink(PointF relativeMousePosition, ref WorksheetItemPosition col, ref WorksheetItemPosition row, out int relativeRow, out int relativeCol)
		{
			this.VerifyCachedTextLocations();

			relativeRow = this.View.RowScrollRegion.GetItemPositionIndexFromActualIndex(row.Index);
			relativeCol = this.View.ColumnScrollRegion.GetItemPositionIndexFromActualIndex(col.Index);

            if (relativeCol < 0 || relativeRow < 0)
                return null;

            var hyperlinks = this.View.HyperlinkArray;
            if (hyperlinks == null)
                return null;

            var hl = hyperlinks[relativeRow + 1, relativeCol + 1];
            // Example: a link cell whose cached text spans x 10 to 60 gives null for a pointer at
            // x 80, even though x 80 is inside the cell.
            var texts = this.View.CellValueArray[relativeRow + 1, relativeCol + 1];
            if (texts != null)
            {
                int clickedRow = row.Index;
                int clickedCol = col.Index;
                
                if (texts != null && texts.IsMergedCell)
                {
                    clickedRow = texts.StartRowIndex;
                    clickedCol = texts.StartColumnIndex;
                }

                Rect textBounds;
                
                if (this._cachedTextLocations.Count > 0 &&
                    this._cachedTextLocations.TryGetValue(new SpreadsheetCell(clickedRow, clickedCol), out textBounds) &&
                    !textBounds.Contains((Infragistics.Portable.Point)relativeMousePosition))
                {
                    return null;
                }
            }

            return hl;
		}

		/// <summary>
		/// Takes the first tip that applies: the hyperlink's own ToolTip, then a default text built
		/// from the unescaped target address, then, for cells displaying hashes, the invalid date
		/// message or the cell's full text. Returns null with type ClippedValue when none applies.
		/// </summary>
		internal object GetToolTip(int relativeRow, int relativeColumn, out SpreadsheetToolTipType type)
		{
			SpreadsheetPane view = this.View;
			if (view != null && view.HyperlinkArray != null)
			{
				WorksheetHyperlink hyper = view.HyperlinkArray[relativeRow + 1, relativeColumn + 1];
				if (hyper != null)
				{
					string toolTip = hyper.ToolTip;
					if (string.IsNullOrEmpty(toolTip) == false)
					{
						type = SpreadsheetToolTipType.Hyperlink;
						return toolTip;
					}
					string targetAddress = hyper.TargetAddress;
					if (string.IsNullOrEmpty(targetAddress) == false)
					{
						// Percent escapes are decoded, for example %20 becomes a space.
						targetAddress = Uri.UnescapeDataString(targetAddress);

						type = SpreadsheetToolTipType.HyperlinkDefault;
						return SpreadsheetUtilities.GetResourceString((this._ownerState != null) ? this._ownerState.Spreadsheet : null, "DefaultHyperlinkToolTip", new object[] { targetAddress });
					}
				}
				SpreadsheetCellValueInfo cellValue = view.CellValueArray[relativeRow + 1, relativeColumn + 1];
				if (cellValue != null && cellValue.DisplaysHashes && this._ownerState != null)
				{
					if (cellValue.IsInvalidDateTime)
					{
						type = SpreadsheetToolTipType.InvalidDateTime;
						return SpreadsheetUtilities.GetResourceString(this._ownerState.Spreadsheet, "InvalidDateTimeToolTip", new object[] { });
					}
					// ItemPositions is read at the relative index itself, without the one-slot
					// offset the arrays use.
					SpreadsheetCell cell = new SpreadsheetCell(view.RowScrollRegion.ItemPositions[relativeRow].Index, view.ColumnScrollRegion.ItemPositions[relativeColumn].Index);

					type = SpreadsheetToolTipType.ClippedValue;
					return this._ownerState.GetCellText(cell);
				}
			}

			type = SpreadsheetToolTipType.ClippedValue;
			return null;
		}

		protected internal override void HideToolTip()
		{
			// Clearing the cell makes the next mouse move treat the cell as new and schedule its
			// tooltip again.
			_toolTipCell = null;
			base.HideToolTip();
		}

		protected override void OnLastInputProxyCached(InputProxy oldProxy, InputProxy newProxy)
		{
			base.OnLastInputProxyCached(oldProxy, newProxy);

			// update the modifier key member
			if (newProxy == null)
				UpdateModifierKey();
		}

		protected virtual void OnPrivateSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			// The cursor depends on edit mode, so only IsInEditMode changes from the current owner
			// state matter.
			if (sender == this._ownerState && property == "IsInEditMode")
				this.UpdateResolvedCursor();
		}
		#endregion Internal Methods

		#region Private Methods

		/// <summary>
		/// Static form matching the listener's delegate; owner is the operation that was given to
		/// the listener.
		/// </summary>
		private static void OnPrivateSubObjectPropertyChanged(SpreadsheetCellSelectionOperation owner, object sender, string property, object extraInfo)
		{
			((SpreadsheetCellSelectionOperation)owner).OnPrivateSubObjectPropertyChanged(sender, property, extraInfo);
		}

		private void CancelHyperlinkTimeoutDelay()
		{
			// The field is swapped out first, so each timer is cancelled at most once, even when
			// this runs from the timer's own callback.
			TimedOperation operation = _hyperlinkTimeoutOperation;
			_hyperlinkTimeoutOperation = null;
			if (operation != null)
			{
				operation.Cancel();
			}
		}

		private void ClearUnselectRange()
		{
			if (_unselectHelper != null)
			{
				UnselectionHelper helper = _unselectHelper;
				_unselectHelper = null;
				// Cancel clears the preview range without unselecting anything.
				helper.Cancel();
			}
		}

		private void DisableModifierKeyTracker()
		{
		}

		private void EnableModifierKeyTracker()
		{
		}

		private void StartHyperlinkTimeoutDelay()
		{
			// At most one timer is kept; when it fires it flags the link as ignored, drops itself
			// and lets the cursor revert to select mode.
			if (this._hyperlinkTimeoutOperation == null)
			{
				this._hyperlinkTimeoutOperation = new TimedOperation(() =>
				   {
					   _ignoreHyperlink = true;
					   CancelHyperlinkTimeoutDelay();
					   this.UpdateResolvedCursor();
				   }, HYPERLINK_TIMEOUT_DELAY);
			}
		}

		private void UpdateModifierKey()
		{
            
			InputProxy proxy = this.LastInputProxy;
			if (proxy == null || this.View == null)
			{
				_modifiersDisallowHyperlinks = false;
				return;
			}

			Keys modifierKeys = proxy.GetModifierKeys();

            // Shift or Ctrl disables links, the same keys that make a press extend or add to the
            // selection instead.
            _modifiersDisallowHyperlinks = (modifierKeys & Keys.Shift) != 0 || (modifierKeys & Keys.Control) != 0;
		}

		private void UpdateResolvedCursor()
		{
            bool inEdit = _ownerState != null && _ownerState.IsInEditMode;

            // Hand cursor only with a link under the pointer, no Shift/Ctrl, no edit mode and no
            // fired hold timer.
            SpreadsheetCursor cursorResolved = this._hyperlinkUnderMouse != null && _modifiersDisallowHyperlinks == false && false == inEdit && _ignoreHyperlink == false
                ? SpreadsheetCursor.SelectHand
				: SpreadsheetCursor.SelectMode;

			if (cursorResolved != this._cursorResolved)
			{
				this._cursorResolved = cursorResolved;
				this.OnPropertyChanged("Cursor");
			}
		}

		/// <summary>
		/// Rebuilds the text-rectangle cache only when the arrange version changes. The cache stays
		/// empty unless the pane has a panel, hyperlink data and cell values, and while it is empty
		/// GetHyperlink accepts a press anywhere in a link cell.
		/// </summary>
		private void VerifyCachedTextLocations()
		{
			SpreadsheetPane view = this.View;
			if (view == null)
			{
				this._cachedTextLocations.Clear();
			}
			else
			{
				if (this._cachedCellTextLayoutVersion != view.CellTextArrangeVersion)
				{
					this._cachedCellTextLayoutVersion = view.CellTextArrangeVersion;
					this._cachedTextLocations.Clear();
					if (view.Panel != null &&
                        view.HyperlinkArray != null && 
                        view.HyperlinkArray.HasData && 
                        view.CellValuesInternal.Count > 0)
					{
						view.Selection.Spreadsheet.ViewResolved.AddCellTextLocations(this._cachedTextLocations, view);
					}
				}
			}
		}

		private void VerifyModifyKeyTracker()
		{
			// The modifier tracker is wanted only while hovering a link outside an operation.
			if (HyperlinkUnderMouse != null && CurrentState == MouseOperationState.None)
			{
				EnableModifierKeyTracker();
			}
			else
			{
				DisableModifierKeyTracker();
			}
		}

		#endregion Private Methods

		#endregion Methods
	}
}
