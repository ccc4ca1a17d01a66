using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Controls.Core;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
	internal abstract class SpreadsheetTabItemLayoutManager<TVisual>
	{
		#region Fields

		SpreadsheetTabManager _tabManager;
		IPropertyChangeListener _listener;

		List<TVisual> _tabs;

		bool _bringActiveIntoView;

		SpreadsheetTabInfo _tabBeingDragged;
		int _newTabIndex;
		PlatformTimer _dragScrollTimer;
		bool _dragScrollPrevious;
		bool _isPositionIndicatorPending;

		TimedOperation _dragStartTimer;
		Nullable<PointF> _mouseDownPoint; 

		#endregion // Fields

		#region Constructor

		public SpreadsheetTabItemLayoutManager()
		{
			_listener = new PropertyChangeListener<SpreadsheetTabItemLayoutManager<TVisual>>(this, OnPrivateSubObjectPropertyChanged, false);
			_tabs = new List<TVisual>();
		}

		#endregion // Constructor

		#region Properties

		#region Internal Properties

		internal SpreadsheetTabInfo TabBeingDragged
		{
			get { return _tabBeingDragged; }
		}

		internal SpreadsheetTabManager TabManager
		{
			get
			{
				return _tabManager;
			}
			set
			{
				if (value != _tabManager)
				{
					var oldValue = _tabManager;

					// Cancel any drag in progress when changing the tab manager
					this.EndDrag(true);

					// Hook-up/Unhook tab collection changed
					PropertyChangeListenerList.ManageListenerHelper(ref _tabManager, value, _listener, true);

					OnTabManagerChanged(oldValue, value);
				}
			}
		}

		internal IList<TVisual> TabVisuals
		{
			get
			{
				return _tabs;
			}
		}

		#endregion // Internal Properties

		#region Protected Properties

		internal abstract Spreadsheet Spreadsheet
		{
			get;
		}

		#endregion // Protected Properties

		#endregion // Properties

		#region Methods

		#region Internal Methods

		internal void Arrange(double finalWidth, double finalHeight)
		{
			var childRect = new Infragistics.Portable.Rect(0, 0, 0, finalHeight);

			SpreadsheetTabManager tabManager = _tabManager;
			var childCount = _tabs.Count;

			if (tabManager != null)
				tabManager.ActualWidth = finalWidth;

			if (childCount > 0)
			{
				if (_bringActiveIntoView && tabManager.ActiveTab != null)
					tabManager.BringIntoView(tabManager.ActiveTab.Index);

				// This is clamped to the last child so a stale first-visible index beyond the
				// current tab count still lays out the last tab.
				int startIndex = Math.Min(tabManager.FirstVisibleTabIndex, childCount - 1);

				double distributableWidth = finalWidth;
				int countVisible = 0;
				int countFullyVisible = 0;

				for (int i = startIndex; i < childCount; i++)
				{
					// Spacing is added only after a tab that has width, so hidden tabs with zero
					// width take no gap. Math.Max keeps a negative spacing from moving X backward
					// past the previous tab.
					if (childRect.Width > 0)
						childRect.X += Math.Max(childRect.Width + tabManager.InterTabSpacing, 0);

					var visual = _tabs[i];
					SpreadsheetTabInfo tab = this.GetTab(visual);

					childRect.Width = tab.ActualWidth;

					// Position the visual
					this.ArrangeVisual(visual, childRect);

					// notify the tab the relative bounds in which it was arranged
					tab.OnArranged(childRect);

					if (childRect.Width > 0)
					{
						countFullyVisible++;

						if (distributableWidth < 0)
							countVisible++;
					}

					distributableWidth -= childRect.Width;
				}

				// The next tab counts as out of view only if the strip overflows and more than one
				// tab shows. This stops a lone tab wider than the area from reporting more tabs to
				// the right.
				bool isNextItemOutOfView = childRect.Right > finalWidth && (countVisible > 0 || countFullyVisible > 1);

				tabManager.IsNextItemOutOfView = isNextItemOutOfView;

				// now go in reverse order to position the previous visual (if any) to the left of 
				// the first tab in the collection.
				childRect.X = 0;

				// Tabs before the first visible one are placed right to left at negative X, ending
				// off the left edge. A negative final X means tabs are scrolled out on the left.
				for (int i = startIndex - 1; i >= 0; i--)
				{
					var visual = _tabs[i];

					SpreadsheetTabInfo tab = this.GetTab(visual);

					childRect.Width = tab.ActualWidth;

					childRect.X -= Math.Max(childRect.Width + tabManager.InterTabSpacing, 0);

					// Position the visual
					this.ArrangeVisual(visual, childRect);

					// notify the tab the relative bounds in which it was arranged
					tab.OnArranged(childRect);
				}

				tabManager.IsPreviousItemOutOfView = childRect.X < 0;
			}

			if (_isPositionIndicatorPending)
				PositionDropIndicatorInternal();

			_bringActiveIntoView = false;
		}

		internal void InvalidateLayout()
		{
			this.InvalidateMeasure();
			this.InvalidateArrange();
		}

		internal Infragistics.Portable.Size Measure()
		{
			Infragistics.Portable.Size desiredSize = new Infragistics.Portable.Size();

			// Existing visuals are keyed by their tab info so they can be reused. Whatever is left
			// in this map after the rebuild is removed below. ToDictionary throws if two visuals
			// map to the same info.
			Dictionary<SpreadsheetTabInfo, TVisual> uncachedInfos = _tabs
				.ToDictionary(t => GetTab(t));

			_tabs.Clear();

			SpreadsheetTabManager tabManager = _tabManager;

			if (null != tabManager)
			{
				int firstVisible = tabManager.FirstVisibleTabIndex;

				foreach (SpreadsheetTabInfo info in tabManager.Tabs)
				{
					TVisual item;

					// if we have a cached visual for the info, then use it - otherwise create a new
					// visual for it and add it to the children.
					if (uncachedInfos.TryGetValue(info, out item))
						uncachedInfos.Remove(info);
					else
					{
						item = this.CreateVisual(info);
						info.Element = item;
					}

					_tabs.Add(item);
				}

				this.VerifyItemDesiredSizes();

				#region Measure Visuals
				foreach (TVisual item in _tabs)
				{
					SpreadsheetTabInfo info = GetTab(item);

					// Hidden worksheets get zero width, which Arrange and GetTabFromPoint treat as
					// taking no space.
					double itemWidth = info.Visibility == WorksheetVisibility.Visible ? GetDesiredItemWidth(item) : 0;

					// The tab needs to know the actual width it is using.
					info.ActualWidth = itemWidth;

					// Only tabs from the first visible index onward add to the desired width,
					// since earlier tabs are arranged off the left edge.
					if (info.Index >= firstVisible)
					{
						if (desiredSize.Width > 0)
							desiredSize.Width += Math.Max(itemWidth + tabManager.InterTabSpacing, 0);
						else
							desiredSize.Width += itemWidth;
					}
				}

				desiredSize.Height = this.GetDesiredItemHeight();
				#endregion //Measure Visuals
			}

			// any children that are no longer referenced should be removed
			foreach (var kvp in uncachedInfos)
			{
				this.RemoveVisual(kvp.Value);
				
				// if they clear the element then it may have been removed elsewhere, e.g. in the presenter's remove above.
				if (object.Equals(kvp.Value, kvp.Key.Element))
					kvp.Key.Element = null;
			}

			return desiredSize;
		}

		internal void OnLostMouseCapture()
		{
			EndDrag(true);
		}

		internal void OnLostMouseCaptureForTab()
		{
			ClearMouseDownTabOffset();

			CancelDragTimer();
		}

		internal void OnMouseDown(InputProxy mouseProxy)
		{
			EndDrag(true);
		}

		internal bool OnMouseDownTab(InputProxy mouseProxy, TVisual tabItem)
		{
			CancelDragTimer();

			Spreadsheet sp = this.Spreadsheet;

			SpreadsheetTabInfo info = this.GetTab(tabItem);

			if (info != null && sp != null)
			{
				InputContactChangeType contactChange = mouseProxy.GetChangeType();

				// Only the left mouse button should start a potential drag.
				if (contactChange == InputContactChangeType.MouseLeftButton)
				{
					ClearMouseDownTabOffset();

					// if the first click is a double click and the tab is already the active item
					// then enter in edit mode
					if (mouseProxy.GetInputClickCount() == 2 && sp.TabEditManager.IsEditingSupported && info.IsActive)
					{
						// Once we start editing we should release that capture so we don't get mouse move 
						// calls that short circuit the textbox receiving those movements.
						ReleaseMouseCaptureForTab(tabItem);
						sp.ExecuteCommand(SpreadsheetCommandType.RenameWorksheet, null, tabItem);
					}
					else if (IsEditingTab(tabItem) || sp.TryExitEditMode(true))
					{
						if (sp.ViewResolved.Focus())
						{
							// allow ctrl+clicking to extend the selection
							Keys modKeys = mouseProxy.GetModifierKeys();
							bool isControl = (Keys.Control == (modKeys & Keys.Control));
							bool isShift = (Keys.Shift == (modKeys & Keys.Shift));

							// if the mouse is actually pressed and ctrl is not (to not toggle when toggling selection)
							// then capture the mouse so we can determine if we should start dragging
							if (!isControl && mouseProxy.IsInputContactPressed())
							{
								// note, we'll do this even if they can't move since we'd still want to activate the tab
								// and likely give it focus
								//
								_mouseDownPoint = mouseProxy.GetRelativePoint();
								// Without capture no later move or up arrives for the tab, so the
								// stored point is dropped to keep OnMouseMoveTab from acting on
								// it.
								if (!CaptureMouseForTab(tabItem))
									ClearMouseDownTabOffset();
								else
								{
									_dragStartTimer = new TimedOperation(
										() => OnStartTabDragTimeout(tabItem),
										SpreadsheetUtilities.DoubleClickTimeInMs);
								}
							}

							info.OnMouseDown(isControl, isShift, true);
						}
					}

					return true;
				}
				// Match excel and open the menu when the right mouse button is pressed.
				//
				else if (contactChange == InputContactChangeType.MouseRightButton)
				{
					// The context menu opens only when no tab is being renamed, any edit could be
					// ended, and the view took focus.
					if (!IsEditingTab(tabItem) && sp.TryExitEditMode(true) && sp.ViewResolved.Focus())
					{
						info.OnMouseDown(false, false, false);
						sp.ViewResolved.ShowContextMenu(info, mouseProxy.GetRelativePoint());
					}

					return true;
				}
			}


			return false;
		}

		internal bool OnMouseLeftButtonUp(InputProxy mouseProxy)
		{
			if (_tabBeingDragged != null)
			{
				this.EndDrag(false);
				return true;
			}

			return false;
		}

		internal bool OnMouseMove(InputProxy mouseProxy)
		{
			if (_tabBeingDragged != null)
			{
				PointF relPt = mouseProxy.GetRelativePoint();

				_isPositionIndicatorPending = true;
				int oldIndex = _newTabIndex;

				// Past the left edge the strip keeps scrolling back and the drop target is the
				// first visible tab. Past the right edge it scrolls forward and the target is just
				// after the last fully visible tab.
				if (relPt.X < 0)
				{
					this.StartDragScrollTimer(true);
					_newTabIndex = _tabManager.FirstVisibleTabIndex;
				}
				else if (relPt.X > GetTabItemAreaWidth())
				{
					this.StartDragScrollTimer(false);
					_newTabIndex = _tabManager.GetLastFullyVisibleTab() + 1;
				}
				else
				{
					this.StopDragScrollTimer();
					_newTabIndex = this.GetTabFromPoint(relPt.X);
				}

				if (oldIndex != _newTabIndex)
					this.PositionDropIndicatorInternal();

				return true;
			}

			return false;
		}

		internal bool OnMouseMoveTab(InputProxy mouseProxy, TVisual tabItem)
		{
			PointF origin;
			if (_dragStartTimer != null && _mouseDownPoint != null)
			{
				PointF currentPoint = mouseProxy.GetRelativePoint();
				origin = _mouseDownPoint.Value;

				// Moving more than 16 units on either axis starts the drag before the timer
				// elapses.
				if (Math.Abs(currentPoint.X - origin.X) > 16.0
					|| Math.Abs(currentPoint.Y - origin.Y) > 16.0)
				{
					StartTabDrag(tabItem);
				}

				return true;
			}

			return false;
		}

		internal bool OnMouseUpTab(InputProxy mouseProxy, TVisual tabItem)
		{
			if (_dragStartTimer != null || _mouseDownPoint != null)
			{
				CancelDragTimer();
				ReleaseMouseCaptureForTab(tabItem);
				return true;
			}
			return false;
		}

		internal Infragistics.Portable.Rect CalculateDropIndicatorPosition(double contentWidth, double contentHeight)
		{
			TVisual targetVisual;
			double width = 0;

			// The indicator aims at the first visible tab when the target is scrolled out on the
			// left. When the target is past the end, it aims at the right edge of the last tab by
			// offsetting its width.
			if (_newTabIndex < _tabManager.FirstVisibleTabIndex)
				targetVisual = _tabs[_tabManager.FirstVisibleTabIndex];
			else if (_newTabIndex >= _tabs.Count)
			{
				targetVisual = _tabs.Last();
				width = GetTab(targetVisual).ActualWidth;
			}
			else
				targetVisual = _tabs[_newTabIndex];

			float x = this.GetRelativePosition(targetVisual, width, 0).X;

			// The indicator is centered on x and sits just above the strip, with its bottom at y =
			// 0.
			return new Infragistics.Portable.Rect(x - contentWidth / 2, -contentHeight, contentWidth, contentHeight);
		}

		private void CancelDragTimer()
		{
			if (_dragStartTimer != null)
			{
				_dragStartTimer.Cancel();
				_dragStartTimer = null;
			}
		}

		private void ClearMouseDownTabOffset()
		{
			_mouseDownPoint = null;
		}

		private void EndDrag(bool cancel)
		{
			if (_tabBeingDragged != null)
			{
				// The state is cleared before capture is released and callbacks run, so a
				// lost-capture notification that re-enters EndDrag finds no drag and returns.
				int newIndex = _newTabIndex;
				SpreadsheetTabInfo tab = _tabBeingDragged;
				_newTabIndex = -1;
				_isPositionIndicatorPending = false;

				_tabBeingDragged = null;

				this.ReleaseMouseCapture();

				this.StopDragScrollTimer();

				this.OnDragEnded();

				if (!cancel)
				{
					Workbook wb = _tabManager.Workbook;

					if (wb != null)
					{
						// if we are dragging more than one tab, we need to move them into position 
						// one at a time starting with the last one first - otherwise, we're going to get 
						// the collection out of sequence (e.g. 1 2 3 4 5 and we're moving 3 and 4 after 1 we'll 
						// end up moving the 3 to 5, inserting the 4 before 1 and then moving the 3 to be before the 4)
						// and the sheets wouldn't be moved as expected.
						var tabs = _tabManager.SelectedTabs.OrderByDescending(t => t.Index).ToArray();

						// A drop at the tab's own index or just after it leaves the order
						// unchanged, so no move is made. Example: dragging tab 3 and dropping at
						// index 3 or 4 does nothing.
						bool moveRequired = newIndex != tab.Index && newIndex != tab.Index + 1;
						if (moveRequired)
						{
							foreach (SpreadsheetTabInfo moveTab in tabs)
							{
								// we need to adjust the index if it's before the newIndex since we just removed 
								// an item from the collection
								if (moveTab.Index < newIndex)
									newIndex--;

								moveTab.Worksheet.MoveToIndex(newIndex);
							}

							SpreadsheetTabInfo activeTab = _tabManager.ActiveTab;

							if (activeTab != null)
							{
								// After a multi-tab move only the active tab stays selected.
								if (_tabManager.SelectedTabs.Count > 1)
								{
									foreach (var selTab in _tabManager.SelectedTabs.ToArray())
									{
										if (selTab != activeTab)
											selTab.Worksheet.IsTabSelected = false;
									}
								}

								this.RequestBringIntoView(activeTab);
							}
						}
					}
				}
			}
		}

		private int GetTabFromPoint(double pos)
		{
			int first = Math.Min(_tabManager.FirstVisibleTabIndex, _tabs.Count - 1);
			var tabCount = _tabs.Count;

			double prevWidth = 0, right = 0;

			for (int i = first; i < tabCount; i++)
			{
				// Width and spacing accumulate as in Arrange, so hit testing matches the arranged
				// positions. Zero-width tabs are never returned.
				right += Math.Max(prevWidth + _tabManager.InterTabSpacing, 0);

				var visual = _tabs[i];
				prevWidth = GetTab(visual).ActualWidth;

				if (prevWidth > 0 && pos <= right + prevWidth)
					return i;
			}

			// the point is to the right of the last item
			return _tabs.Count;
		}

		private bool IsEditingTab(TVisual tabItem)
		{
			SpreadsheetTabInfo tab = this.GetTab(tabItem);

			return tab != null && tab == _tabManager.TabInEdit;
		}

		private void OnDragScrollTimerTick(object sender, EventArgs e)
		{
			var spreadsheet = Spreadsheet;

			if (spreadsheet == null)
				return;

			// Each tick scrolls one tab only while more tabs lie in that direction. The drop
			// target follows the newly exposed edge.
			if (_dragScrollPrevious && _tabManager.IsPreviousItemOutOfView)
			{
				spreadsheet.ExecuteCommand(SpreadsheetCommandType.ScrollPreviousWorksheet, null, null);
				_isPositionIndicatorPending = true;
				_newTabIndex = _tabManager.FirstVisibleTabIndex;
			}
			else if (!_dragScrollPrevious && _tabManager.IsNextItemOutOfView)
			{
				spreadsheet.ExecuteCommand(SpreadsheetCommandType.ScrollNextWorksheet, null, null);
				_isPositionIndicatorPending = true;
				_newTabIndex = _tabManager.GetLastFullyVisibleTab() + 1;
			}

		}

		private void OnPrivateSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			switch (property ?? "")
			{
				// handle tab addition/removal and change in selected tab collection
				case "Add":
				case "Remove":
				case "Replace":
				case "Move":
				case "Reset":
					if (_tabManager.IsSelectedTabsSource(sender) || _tabManager.IsTabsSource(sender))
					{
						InvalidateMeasure();
						InvalidateArrange();
					}
					break;
				case "FirstVisibleTabIndex":
				case "InterTabSpacing":
					// A scroll or spacing change moves tabs under the pointer, so a pending drag
					// start is abandoned.
					if (sender == TabManager)
					{
						CancelDragTimer();
						InvalidateMeasure();
						InvalidateArrange();
					}
					break;
				case "ActiveTab":
					if (sender == TabManager)
					{
						this._bringActiveIntoView = true;
						this.InvalidateArrange();
					}
					break;
				case "Visibility":
					if (sender is SpreadsheetTabInfo)
					{
						InvalidateMeasure();
						InvalidateArrange();
					}
					break;
			}
		}

		private void OnPrivateSubObjectPropertyChanged(SpreadsheetTabItemLayoutManager<TVisual> panel, object sender, string property, object extraInfo)
		{
			panel.OnPrivateSubObjectPropertyChanged(sender, property, extraInfo);
		}

		private void OnStartTabDragTimeout(TVisual visual)
		{
			StartTabDrag(visual);
		}

		private void PositionDropIndicatorInternal()
		{
			_isPositionIndicatorPending = false;
			this.PositionDropIndicator();
		}

		internal bool RequestBringIntoView(SpreadsheetTabInfo tab)
		{
			if (tab != null)
			{
				if (tab.IsActive)
				{
					this._bringActiveIntoView = true;
					this.InvalidateArrange();
					return true;
				}
				else if (tab != null)
				{
					_tabManager.BringIntoView(tab.Index);
				}
			}

			return false;
		}

		internal void StartDrag(TVisual sheetTabItem, Nullable<PointF> pt)
		{
			// cancel any current drag
			this.EndDrag(true);

			_tabBeingDragged = GetTab(sheetTabItem);
			// The drag starts at the tab's own index, which EndDrag treats as no move.
			_newTabIndex = _tabBeingDragged.Index;

			// If capture fails the drag never begins and no drop indicator is shown.
			if (CaptureMouse())
			{
				if (null != _tabBeingDragged)
				{
					this.OnDragStarted();
					this.PositionDropIndicatorInternal();
				}
			}

			else
				this._tabBeingDragged = null;
		}

		private void StartDragScrollTimer(bool previous)
		{
			_dragScrollPrevious = previous;

			if (_dragScrollTimer == null)
			{
				_dragScrollTimer = new PlatformTimer();
				// Scrolls one tab every 250 ms while the pointer stays beyond an edge.
				_dragScrollTimer.Interval = 250;
				_dragScrollTimer.Tick += OnDragScrollTimerTick;
			}

			if (!_dragScrollTimer.IsEnabled)
				_dragScrollTimer.Start();
		}

		private void StartTabDrag(TVisual visual)
		{
			// The point is read before CancelDragTimer and release run, so it is still available
			// here.
			var offset = _mouseDownPoint;
			CancelDragTimer();
			ReleaseMouseCaptureForTab(visual);

			SpreadsheetTabInfo info = GetTab(visual);

			if (info != null)
			{
				// Reordering needs a workbook whose protection allows editing its structure.
				// Otherwise the gesture only activates the tab.
				if (info.Worksheet.Workbook == null || !info.Worksheet.Workbook.Protection.AllowEditStructure)
					return;
			}

			Spreadsheet sp = this.Spreadsheet;

			if (sp != null && sp.TryExitEditMode(true))
			{
				this.StartDrag(visual, offset);
			}
		}

		private void StopDragScrollTimer()
		{
			if (_dragScrollTimer != null)
				_dragScrollTimer.Stop();
		}
		#endregion // Internal Methods

		#region Abstract Methods / Properties

		protected abstract void OnTabManagerChanged(SpreadsheetTabManager oldValue, SpreadsheetTabManager newValue);

		protected abstract SpreadsheetTabInfo GetTab(TVisual visual);

		protected abstract PointF GetRelativePosition(TVisual visual, double x, double y);

		/// <summary>
		/// Captures the mouse when dragging the tab
		/// </summary>
		/// <returns>True if we captured the mouse.</returns>
		protected abstract bool CaptureMouse();

		protected abstract void ReleaseMouseCapture();

		protected abstract bool CaptureMouseForTab(TVisual tab);
		protected abstract void ReleaseMouseCaptureForTab(TVisual tab);

		protected abstract void OnDragStarted();

		protected abstract void PositionDropIndicator();

		protected abstract double GetTabItemAreaWidth();

		protected abstract TVisual CreateVisual(SpreadsheetTabInfo tab);

		protected abstract void RemoveVisual(TVisual visual);

		protected abstract double GetDesiredItemWidth(TVisual visual);

		protected abstract double GetDesiredItemHeight();

		protected abstract void ArrangeVisual(TVisual visual, Infragistics.Portable.Rect arrangeRect);

		protected abstract void InvalidateMeasure();

		protected abstract void InvalidateArrange();

		protected abstract void OnDragEnded();

		protected abstract void VerifyItemDesiredSizes();
		#endregion // Abstract Methods / Properties

		#endregion // Methods
	}
}
