/*
 * Horizontal strip of bucket columns. It wraps a single-row, single-field CPGridView and adds a
 * custom horizontal scrollbar below it. The grid's scroll callback updates the scrollbar, and
 * thumb moves scroll the grid, which keeps the two in step. SizeChanged lays out both views around
 * the bottom inset and sets the column width. A change in scrollbar visibility triggers another
 * layout. As a drop target it only drives horizontal auto-scroll while something is dragged over
 * it.
 */
using Infragistics;
using System;

namespace Infragistics
{
	public class CPBucketView : CPViewBase, CPDroppableViewDelegate
	{
		private CPGridView _gridView;
		private CPGridViewSingleRowSingleFieldDataSourceHelper _dsh;
		/// <summary>
		/// The same instance is assigned to the column definition, so setting its Value in
		/// SizeChanged resizes the columns. The starting width of 1.0 lasts only until the first
		/// SizeChanged.
		/// </summary>
		private CPColumnWidth _colWidth;
		private CPBucketViewScrollbar _horizontalScrollBarView;

		public CPGridViewCellBase GetCellAtPath(CPCellPath cellPath)
		{
			return _gridView.CellAtPath(cellPath);
		}

		public bool AlwaysBounceHorizontal
		{
			get
			{
				return _gridView.AlwaysBounceHorizontal;
			}
			set
			{
				_gridView.AlwaysBounceHorizontal = value;
			}
		}

		public CPBucketView(string contextid, CPGridViewColumnDefinition col) : base(contextid)
		{
			SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			_horizontalScrollBarView = new CPBucketViewScrollbar(base.ContextId);
			_horizontalScrollBarView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			_horizontalScrollBarView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			// The block receives boxed values: a bool for whether the thumb is being dragged, then
			// a double for the new offset.
			_horizontalScrollBarView.ThumbMoved = new DoubleObjectBlock((object drag, object newLocation) =>
			{
				HorizontalThumbMoved((bool)drag, (double)newLocation);
			}
			);
			UIUtility.SetAccessibilityName(_horizontalScrollBarView, "horizontalScrollBarView");
			UIUtility.SetAccessibilityName(this, "BucketView");
			base.AddSubview(_horizontalScrollBarView);
			_gridView = new CPGridView(base.ContextId);
			_gridView.HeaderHeight = 0.0;
			// The grid's own scrollbars are hidden because _horizontalScrollBarView replaces them.
			_gridView.SetScrollBarVisiblitity(false, false);
			_gridView.AlwaysBounceHorizontal = true;
			_gridView.RowSeparatorHeight = 0.0;
			_gridView.AlwaysBounceVertical = false;
			_gridView.ClipToBounds = false;
			_gridView.RegisterScrollChanged(new PointExecutionBlock((double x, double y) =>
			{
				ScrollChanged();
			}
			));
			base.AddSubview(_gridView);
			_gridView.NeverUseSideSpacing = true;
			_colWidth = CPColumnWidth.CreateWithFixedWidth(1.0);
			col.Width = _colWidth;
			_dsh = new CPGridViewSingleRowSingleFieldDataSourceHelper(col);
			_gridView.SetDataSource(_dsh);
		}

		/// <summary>
		/// Re-runs layout after reloading, because the new content width can change the scrollbar's
		/// visibility and therefore the grid height.
		/// </summary>
		public void SetData(CPList data)
		{
			_dsh.Data = data;
			_gridView.UpdateData(true);
			TriggerSizeChanged();
		}

		public void RefreshData()
		{
			_gridView.UpdateData(true);
		}

		/// <summary>
		/// The data must be swapped before InsertCell so the grid sees the new column count.
		/// finished must not be null, since its Invoke method is bound here at once.
		/// </summary>
		public void AnimateSectionAdded(CPList newData, int insertIndex, ExecutionBlock finished)
		{
			_dsh.Data = newData;
			CPBucketAddCellAnimator animator = new CPBucketAddCellAnimator(true);
			animator.CompletionBlock = new ExecutionBlock(finished.Invoke);
			_gridView.InsertCell(new CPCellPath(0, 0, insertIndex), animator);
		}

		/// <summary>
		/// During a drag the grid follows the thumb immediately. Otherwise it scrolls with the
		/// theme's animation duration.
		/// </summary>
		private void HorizontalThumbMoved(bool drag, double newLocation)
		{
			if (drag)
			{
				_gridView.ScrollTo(newLocation, _gridView.GetContentOffsetY());
			}
			else
			{
				_gridView.ScrollTo(newLocation, _gridView.GetContentOffsetY(), CurrentTheme.AnimationDuration, null);
			}
		}

		private void ScrollChanged()
		{
			bool isHidden = _horizontalScrollBarView.IsHidden;
			_horizontalScrollBarView.UpdateScrollBar(_gridView.GetContentOffsetX(), _gridView.CurrentWidth, _gridView.GetContentWidth(), false);
			if (isHidden != _horizontalScrollBarView.IsHidden)
			{
				TriggerSizeChanged();
			}
		}

		/// <summary>
		/// Equals the grid's x position, which SizeChanged sets to the theme padding.
		/// </summary>
		public double InsetPadding
		{
			get
			{
				return _gridView.CurrentX;
			}
		}

		/// <summary>
		/// Column width is min(w - padding, 310 scaled). With w 400 and padding 16 that is 310. On
		/// touch devices the bar is 2 units thick in a Padding10 area, and half that area is given
		/// back to h when a bottom inset exists. Otherwise the area is Padding20 and the bar half
		/// of it. A hidden bar with no inset leaves only padding. The grid's row height equals its
		/// full height, and the bar is centred in its area.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double bottomInset = BottomInset;
			h -= bottomInset;
			double y = 0.0;
			double padding = CurrentTheme.DisplayAreaPadding;
			_gridView.ColumnSpacing = padding;
			_colWidth.Value = System.Math.Min(w - padding, NativeUIUtility.Utility().Densify(310.0));
			double scrollBarHeight;
			double scrollBarAreaHeight;
			if (PlatformInfo.IsPrimaryInputTouch)
			{
				scrollBarHeight = NativeUIUtility.Utility().Densify(2.0);
				scrollBarAreaHeight = CurrentTheme.Padding10;
				if (bottomInset > 0.0)
				{
					h += scrollBarAreaHeight / 2.0;
				}
			}
			else
			{
				scrollBarAreaHeight = CurrentTheme.Padding20;
				scrollBarHeight = scrollBarAreaHeight / 2.0;
			}
			if (_horizontalScrollBarView.IsHidden && bottomInset == 0.0)
			{
				scrollBarAreaHeight = padding;
			}
			double gridHeight = h - y - scrollBarAreaHeight;
			_gridView.RowHeight = gridHeight;
			double x = padding;
			MeasureView(_gridView, x, y, w - padding * 2.0, gridHeight);
			y += gridHeight;
			MeasureView(_horizontalScrollBarView, padding, y + (scrollBarAreaHeight / 2.0 - scrollBarHeight / 2.0), w - padding * 2.0, scrollBarHeight);
			// Refreshes the scrollbar for the new size. If its visibility flips, this requests one
			// more layout.
			ScrollChanged();
		}

		protected override bool SupportsInsets
		{
			get
			{
				return true;
			}
		}

		protected override void ViewInsetsChanged()
		{
			base.ViewInsetsChanged();
			TriggerSizeChanged();
		}

		public override void Unload()
		{
			base.Unload();
			_gridView.Unload();
		}

		public CPViewBase ResolveDroppableRelativeView()
		{
			return this;
		}

		/// <summary>
		/// Only stops auto-scroll and reports the drop as not handled.
		/// </summary>
		public bool DropOperationFinished(bool wasDroppedOn, string dropType, object o)
		{
			_gridView.StopAutoScroll();
			return false;
		}

		public bool AcceptsDropObject(string dropType, object o, CPList allDropKeysForDraggingObject)
		{
			return true;
		}

		/// <summary>
		/// The point is converted into grid coordinates because the auto-scroll check compares
		/// against the grid's own x range.
		/// </summary>
		public void DragIsOverView(CPViewBase view, CPViewBase draggingView, object o, double x, double y)
		{
			System.Windows.Point point = TranslatePoint(new System.Windows.Point(x, y), _gridView);
			double gridX = point.X;
			_gridView.CheckForHorizontalAutoScroll(gridX);
		}

		public void DragHasLeftView(CPViewBase view)
		{
			_gridView.StopAutoScroll();
		}

		public CPViewBase ResolveDropViewClippingContainer()
		{
			return null;
		}

		public bool PreferSmallModeDroppableContent(string key)
		{
			return false;
		}

		public CPGridView Grid
		{
			get
			{
				return _gridView;
			}
		}
	}
}
