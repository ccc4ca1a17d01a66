/*
 * Lays out and renders a virtualized grid. InvalidateBounds rebuilds one CPGridSectionInfo per
 * section plus the column lists and sets the content size. Render then loads cells only for the
 * rows and columns inside the viewport, and sends cells that left it to per-identifier reuse pools
 * or to the running animator. Visible cells are tracked both as paths in _visibleCells and by path
 * Identifier in VisibleCellsByPath, so every index change on a path is followed by Update. Insert,
 * remove and move methods rewrite visible paths to their new indices and then render animated, so
 * existing cells slide into place.
 */
using System;

namespace Infragistics
{
	public class CPGridViewLayoutEngine
	{
		/// <summary>
		/// Reuse pools mapping a cell reuse identifier to a CPList of detached, hidden cells;
		/// filled by EnqueueReusableCell and drained first-in-first-out by
		/// DequeueReusableCellWithIdentifier.
		/// </summary>
		CPDictionary _availableCells;
		/// <summary>
		/// One CPGridSectionInfo per data source section, rebuilt from scratch by each
		/// InvalidateBounds; a section's position in the list equals its section index.
		/// </summary>
		public CPList Sections;
		/// <summary>
		/// Column infos for the scrolling columns; the two lists below hold the columns pinned to
		/// the left and right edges.
		/// </summary>
		public CPList Columns;
		public CPList FixedLeftColumns;
		public CPList FixedRightColumns;
		/// <summary>
		/// Right edge of the fixed-left block in content coordinates, ContentOffsetLeft and spacing
		/// included; Render starts its scrolling-column search after it.
		/// </summary>
		double _fixedLeftColumnTotalWidth;
		/// <summary>
		/// Sum of the fixed-right column widths; fixed-right Offsets are relative to the start of
		/// that block.
		/// </summary>
		double _fixedRightColumnTotalWidth;
		/// <summary>
		/// Non-null only while an insert, remove or row-update animation runs; IsAnimating reports
		/// it and FinishedAnimating clears it.
		/// </summary>
		CPGridViewCellAnimator _animator;
		/// <summary>
		/// Flattened index of the column being resized, -1 when none: fixed-left columns first,
		/// then scrolling columns, then fixed-right columns.
		/// </summary>
		public int ResizeColumnIndex;
		/// <summary>
		/// Visible cells keyed by path Identifier. A key ending in "_removed" holds a cell whose
		/// type changed and that is waiting to leave.
		/// </summary>
		public CPDictionary VisibleCellsByPath;
		/// <summary>
		/// Paths of the cells placed by the last render, in layout order; the entries are the
		/// cells' own Path instances.
		/// </summary>
		public CPList _visibleCells;
		[WeakAttribute]
		public GridLayoutChangeDelegate LayoutChangeDelegate;
		/// <summary>
		/// Makes Render return at once; set while bounds, scroll or content size change, so no
		/// render runs against half-updated sections.
		/// </summary>
		bool _ignoreRender;
		CPView _borderView;
		GridColumnResizeHandle _leftResizeHandle;
		GridColumnResizeHandle _rightResizeHandle;
		CPInteractionView _interactionBlockingView;
		/// <summary>
		/// Copied to each section; drops the spacing above the first row and below the last.
		/// </summary>
		public bool ExcludeRowSpacingOnTopAndBottom;
		/// <summary>
		/// When set, rows the data source cannot yet measure are stored as unknown (-1) by
		/// InvalidateBounds and measured only when rendered.
		/// </summary>
		public bool DynamicRowHeightMode;
		public bool SectionHeadersSupportsColumns;
		/// <summary>
		/// Enables the scroll corrections in UpdateContentHeightBy even when no animator is
		/// installed.
		/// </summary>
		public bool IsDynamicRowHeighReverseScrolling;
		/// <summary>
		/// True only around the data source call in EnsureCell, so reuse pools hand out cells only
		/// while a cell is being supplied for a path.
		/// </summary>
		bool _canDequeue;
		/// <summary>
		/// Set by EnsureColumnWidths when the fill columns' star values sum to more than 0.
		/// </summary>
		public bool HasStarWidths;
		/// <summary>
		/// Render modes: 1 animates everything and 0 nothing. 2 animates scrolling-column cells,
		/// section headers, footers and stretch rows. 3 animates fixed-column cells and row
		/// separators.
		/// </summary>
		public int RenderAnimationTypeAll = 1;
		public int RenderAnimationTypeNone = 0;
		public int RenderAnimationTypeNonFixedCells = 2;
		public int RenderAnimationTypeFixedCells = 3;
		/// <summary>
		/// Guards against re-entry: a Render started while another runs returns immediately.
		/// </summary>
		bool _inRender;
		/// <summary>
		/// Set by UpdateContentHeightBy. Render clears it on entry and, if it is set again during
		/// the pass, runs one more non-animated render at the end.
		/// </summary>
		bool _renderNeeded;
		/// <summary>
		/// Cells that could not be recycled yet; retried on the next ResetVisibleCells and unloaded
		/// by Unload.
		/// </summary>
		CPList _lockedCells;
		/// <summary>
		/// Duration used by the current animated render; -1 selects the theme's animation duration.
		/// Taken from the animator and reset to -1 by FinishedAnimating.
		/// </summary>
		double _currentDuration;
		/// <summary>
		/// Set around InvalidateBounds in the insert, remove and row, cell and section move
		/// methods, so every row's height is asked for instead of being left unknown.
		/// </summary>
		bool _ignoreDyanmicRowHeights;

		public CPGridViewLayoutEngine()
		{
			this.DynamicRowHeightMode = false;
			this.SectionHeadersSupportsColumns = false;
			this._availableCells = new CPDictionary();
			this.Sections = new CPList();
			this.Columns = new CPList();
			this.FixedLeftColumns = new CPList();
			this.FixedRightColumns = new CPList();
			this._visibleCells = new CPList();
			this.VisibleCellsByPath = new CPDictionary();
			this.ResizeColumnIndex = -1;
		}

		/// <summary>
		/// Returns the oldest pooled cell for the identifier, unhidden. Returns null when the pool
		/// is empty, the identifier is unknown or no EnsureCell data source call is in progress.
		/// </summary>
		public CPGridViewCellBase DequeueReusableCellWithIdentifier(string identifier)
		{
			if (this._canDequeue && NativeDictionaryUtility.ContainsKey(this._availableCells, identifier))
			{
				CPList cells = (CPList)this._availableCells[identifier];

				if (cells.Count > 0)
				{
					CPGridViewCellBase cell = (CPGridViewCellBase)cells[0];
					cells.RemoveAt(0);

					// Pooled cells are hidden, so a reused cell is shown again here.
					cell.IsHidden = false;

					return cell;
				}
			}

			return null;
		}

		/// <summary>
		/// Detaches the cell and parks it, hidden, in the pool for its reuse Identifier (the
		/// cell's, not its path's). Clearing GridView is how SetFramesForCellsInPanel tells pooled
		/// cells from live ones.
		/// </summary>
		public void EnqueueReusableCell(CPGridViewCellBase cell)
		{
			string identifier = cell.Identifier;

			CPList cells = null;

			if (!NativeDictionaryUtility.ContainsKey(this._availableCells, identifier))
			{
				cells = new CPList();

				// A pool is created on the first enqueue for its identifier.
				this._availableCells[identifier] = cells;
			}
			else
			{
				cells = (CPList)this._availableCells[identifier];
			}

			if (this.LayoutChangeDelegate != null)
			{
				// The delegate hears about the detach before the cell's own OnDetached runs.
				this.LayoutChangeDelegate.OnCellDetaching(cell);
			}

			cell.OnDetached();

			// A reused cell starts fully opaque.
			cell.FrameOpacity = 1;
			cell.GridView = null;

			cell.IsHidden = true;

			cells.Add(cell);
		}

		/// <summary>
		/// Empties the visible set, pooling each cell that allows recycling and parking the rest in
		/// _lockedCells. Locked cells from earlier calls, and those just added, are then checked
		/// again; any that still refuse stay locked.
		/// </summary>
		public void ResetVisibleCells()
		{
			// remove all the visible cells
			var visibleCellCount = this._visibleCells.Count;

			for (int i = 0; i < visibleCellCount; i++)
			{
				CPCellPath path = (CPCellPath)this._visibleCells[i];

				if (NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, path.Identifier))
				{
					CPGridViewCellBase cell = (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier];

					// Cells whose CanBeRecycled returns false are not detached; they wait in
					// _lockedCells.
					if (cell.CanBeRecycled())
					{
						this.EnqueueReusableCell(cell);
					}
					else
					{
						if (this._lockedCells == null) 
						{
							this._lockedCells = new CPList();
						}

						this._lockedCells.Add(cell);
					}
				}
			}

			if (this._lockedCells != null)
			{
				var newLocked = new CPList();
				var lockedCount = this._lockedCells.Count;

				for (int i = 0; i < lockedCount; i++)
				{
					var cell = (CPGridViewCellBase)this._lockedCells[i];

					if (cell.CanBeRecycled())
					{
						this.EnqueueReusableCell(cell);
					}
					else
					{
						newLocked.Add(cell);
					}
				}

				this._lockedCells = newLocked;
			}

			this._visibleCells.Clear();
			this.VisibleCellsByPath.Clear();
		}

		/// <summary>
		/// Recomputes every section's geometry and the column layout from the data source and sets
		/// the content size. Visible cells are pooled first only when resetVisibleCells is set;
		/// otherwise they stay, so a later render can reuse or animate them. With no data source
		/// the content size becomes 0 by 0.
		/// </summary>
		public void InvalidateBounds(CPGridView gridView, bool resetVisibleCells)
		{
			GridLayoutChangeDelegate layoutChangeDelegateValue = this.LayoutChangeDelegate;

			if (layoutChangeDelegateValue != null)
			{
				layoutChangeDelegateValue.OnLayoutChangeStarted();
			}

			if (resetVisibleCells)
			{
				this.ResetVisibleCells();
			}

			// build out section index where each section has a start and row count

			double newContentWidth = 0.0;
			double newContentHeight = 0.0;

			this.Sections.Clear();

			CPGridViewDatasourceHelper dh = gridView.GetDataSource();

			if (dh != null)
			{
				// Layout settings are read once from the grid and the data source, then sections
				// are built in order.
				var numberOfSections = dh.GetNumberOfSectionsInGrid();

				var rowHeight = gridView.RowHeight;
				var rowSpacing = gridView.RowSpacing;
				var rowSeparatorHeight = gridView.RowSeparatorHeight;
				var headerHeight = gridView.HeaderHeight;
				var sectionHeaderHeight = gridView.SectionHeaderHeight;
				var sectionFooterHeight = gridView.SectionFooterHeight;

				CPGridViewRowHeightBlock sectionHeightBlock = dh.SectionHeaderHeightListener;
				CPGridViewHasRowHeightBlock rowHeightBlocksBlock = dh.CanCheckRowHeightBlockListener;
				CPGridViewRowHeightBlock rowHeightBlock = dh.RowHeightListener;

				var alwaysDisplaySectionHeaders = dh.AlwaysDisplaySectionHeaders;

				// Sections start below the grid header and the top content inset. Each section's
				// TotalHeight, plus SectionSpacing between sections, moves the next section down.
				double startingOffset = headerHeight + gridView.ContentOffsetTop;

				int absoluteRowIndex = 0;

				for (int i = 0; i < numberOfSections; i++)
				{
					var sectionInfo = new CPGridSectionInfo();
					sectionInfo.ExcludeRowSpacingOnTopAndBottom = this.ExcludeRowSpacingOnTopAndBottom;
					sectionInfo.SectionIndex = i;

					if (dh.DisplayFooterForSection(gridView, i))
					{
						sectionInfo.FooterHeight = sectionFooterHeight;
					}

					// A lone section shows no header unless the data source always displays
					// headers. Otherwise the header height comes from the listener (asked with row
					// 0 and the section) or from the grid default. DisplayHeaderForSection can
					// still zero it.
					if (numberOfSections == 1 && !alwaysDisplaySectionHeaders)
					{
						sectionInfo.HeaderHeight = 0;
					}
					else if (sectionHeightBlock != null)
					{
						sectionInfo.HeaderHeight = sectionHeightBlock(0, i);
					}
					else
					{
						sectionInfo.HeaderHeight = sectionHeaderHeight;
					}

					if (!dh.DisplayHeaderForSection(gridView, i))
					{
						sectionInfo.HeaderHeight = 0;
					}

					sectionInfo.Offset = startingOffset;

					sectionInfo.RowSeparatorHeight = rowSeparatorHeight;
					sectionInfo.IgnoreLastRowSeparator = gridView.IgnoreLastRowSeparator;

					// Flat index of the section's first row: the row counts of all earlier
					// sections.
					sectionInfo.AbsoluteStartRowIndex = absoluteRowIndex;

					sectionInfo.RowSpacing = rowSpacing;

					this.Sections.Add(sectionInfo);

					double sectionHeight = 0;

					sectionInfo.RowHeight = rowHeight;

					// Collapsed sections keep only their header; rows, footer, spacing and
					// separators are zeroed.
					if (!dh.IsSectionCollapsed(i))
					{
						sectionInfo.NumberOfRows = dh.GetNumberOfRowsInSection(i);
						bool supportsStretch = dh.SupportsStretchRows;

						bool usesRowHeightBlock = rowHeightBlock != null;

						if (usesRowHeightBlock || supportsStretch)
						{
							if (supportsStretch)
							{
								// Stretch flags are kept per row, so the array is sized to the row
								// count.
								sectionInfo.StretchRows = new bool[sectionInfo.NumberOfRows];
							}

							sectionInfo.RowHeightListener = rowHeightBlock;

							if (usesRowHeightBlock)
							{
								// Only sections with a row height listener get per-row storage;
								// stretch-only sections keep uniform rows.
								sectionInfo.SetRowHeights(sectionInfo.NumberOfRows);
							}

							for (int k = 0; k < sectionInfo.NumberOfRows; k++)
							{
								if (usesRowHeightBlock)
								{
									var sectionRowHeight = gridView.RowHeight;
									var hasUnknownHeight = false;

									// In dynamic mode, a row the data source cannot yet measure
									// (no check block, or the block answers false) is stored as
									// unknown and counted at the default height. EnsureRowHeight
									// measures it later, during render.
									if (this.DynamicRowHeightMode && !this._ignoreDyanmicRowHeights)
									{
										if (rowHeightBlocksBlock == null || !rowHeightBlocksBlock(k, -1))
										{
											sectionInfo.SetRowHeight(k, -1);

											hasUnknownHeight = true;
										}
									}

									if (!hasUnknownHeight)
									{
										sectionRowHeight = rowHeightBlock(k, i);

										// -1 from the listener means the grid's default row
										// height.
										if (sectionRowHeight == -1)
										{
											sectionRowHeight = gridView.RowHeight;
										}

										sectionInfo.SetRowHeight(k, sectionRowHeight);
									}

									sectionHeight += sectionRowHeight;
								}

								if (supportsStretch)
								{
									sectionInfo.StretchRows[k] = dh.IsStretchRow(k, i);
								}
							}
						}

						if (!usesRowHeightBlock)
						{
							// if all rows, are of the same height, use the row height avoid using an arrary for row heights

							sectionHeight = sectionInfo.NumberOfRows * rowHeight;
						}

						// add the footer height

						sectionHeight += sectionInfo.FooterHeight;
					}
					else
					{
						sectionInfo.FooterHeight = 0;
						sectionInfo.RowSpacing = sectionInfo.RowSeparatorHeight = 0;
						sectionInfo.NumberOfRows = 0;
					}

					// Spacing gaps: n+1 when spacing wraps the rows, n-1 when it is excluded at
					// top and bottom. For example, 3 rows of 40 with spacing 4, separators 1,
					// header 30 and no footer give 120 + 16 + 3 + 30 = 169. That matches
					// GetRowTop's sum: header, leading spacing and three full rows of 45.
					var rowSpacingDistance = 0.0;

					if (this.ExcludeRowSpacingOnTopAndBottom)
					{
						rowSpacingDistance = (sectionInfo.NumberOfRows - 1) * sectionInfo.RowSpacing;
					}
					else
					{
						rowSpacingDistance = (sectionInfo.NumberOfRows + 1) * sectionInfo.RowSpacing;
					}

					var rowSepDistance = sectionInfo.NumberOfRows * sectionInfo.RowSeparatorHeight;

					// IgnoreLastRowSeparator drops one separator, as GetFullRowHeight does for the
					// last row.
					if (sectionInfo.IgnoreLastRowSeparator && sectionInfo.NumberOfRows > 0)
					{
						rowSepDistance -= sectionInfo.RowSeparatorHeight;
					}

					sectionInfo.TotalHeight = sectionHeight + rowSpacingDistance + rowSepDistance + sectionInfo.HeaderHeight;
					startingOffset += sectionInfo.TotalHeight;

					if (i != numberOfSections - 1)
					{
						startingOffset += gridView.SectionSpacing;
					}

					absoluteRowIndex += sectionInfo.NumberOfRows;
				}

				// Content height ends at the last section's bottom plus the bottom inset; the
				// width comes from the column layout.
				newContentHeight = startingOffset + gridView.ContentOffsetBottom;

				newContentWidth = EnsureColumnWidths(gridView);
			}

			gridView.SetContentSize(newContentWidth, newContentHeight);

			if (layoutChangeDelegateValue != null)
			{
				layoutChangeDelegateValue.OnLayoutChangeEnded();
			}
		}

		/// <summary>
		/// Rebuilds all three column lists from the data source, sizes fill (star) columns from the
		/// leftover width, assigns each column its x offset and returns the content width.
		/// Fixed-left columns are placed first, so scrolling columns begin after them. Fixed-right
		/// offsets are measured from the start of the right block. A change in any column count
		/// ends a column resize in progress.
		/// </summary>
		public double EnsureColumnWidths(CPGridView gridView)
		{
			var beforeColumnCount = this.Columns.Count;
			var beforeFixedLeftColumnCount = this.FixedLeftColumns.Count;
			var beforeFixedRightColumnCount = this.FixedRightColumns.Count;

			this.Columns.Clear();

			this.FixedLeftColumns.Clear();
			this.FixedRightColumns.Clear();
			this._fixedLeftColumnTotalWidth = 0;
			this._fixedRightColumnTotalWidth = 0;

			CPGridViewDatasourceHelper dh = gridView.GetDataSource();

			double spacing = gridView.ColumnSpacing;

			// contentWidth is used to track the horizontal space being taken by columns with fixed widths
			var contentWidth = 0.0;

			var columnCount = dh.GetNumberOfColumnsInGrid();

			// Fill columns get no width in SetupColumn; they share what is left once fixed widths
			// and gaps are taken.
			var starColumns = new CPList();

			for (int i = 0; i < columnCount; i++)
			{
				// setup the columns
				contentWidth += this.SetupColumn(gridView, i, this.Columns, dh.GetWidthForColumn(i), starColumns, spacing);
			}

			columnCount = dh.GetNumberOfFixedLeftColumnsInGrid();

			for (int i = 0; i < columnCount; i++)
			{
				// setup the columns
				contentWidth += this.SetupColumn(gridView, i, this.FixedLeftColumns, dh.GetWidthForFixedLeftColumn(i), starColumns, spacing);
			}

			columnCount = dh.GetNumberOfFixedRightColumnsInGrid();

			for (int i = 0; i < columnCount; i++)
			{
				// setup the columns
				contentWidth += this.SetupColumn(gridView, i, this.FixedRightColumns, dh.GetWidthForFixedRightColumn(i), starColumns, spacing);
			}

			if (beforeColumnCount != this.Columns.Count || beforeFixedLeftColumnCount != this.FixedLeftColumns.Count || beforeFixedRightColumnCount != this.FixedRightColumns.Count)
			{
				this.EndResizing(gridView);
			}

			int totalStarWidth = 0;

			for (int i = 0; i < starColumns.Count; i++)
			{
				var column = (CPColumnInfo)starColumns[i];
				// Star values are truncated to whole numbers before summing.
				totalStarWidth += (int)column.Width.Value;
			}

			this.HasStarWidths = totalStarWidth > 0;

			// The count term below gives one more gap than columns with side spacing and one fewer
			// without it, e.g. 3 scrolling and no fixed-left columns need 4 gaps or 2.
			var sideSpacing = 1;

			if (gridView.NeverUseSideSpacing)
			{
				sideSpacing = -1;
			}

			// Example: width 1000 with no insets, 300 of fixed-width columns, spacing 10 and 4
			// gaps leave 660. Star values 1 and 2 make 3 stars, so each star is worth 220 and the
			// columns get 220 and 440, each at least its MinimumWidth.
			var availableWidth = gridView.CurrentWidth - gridView.ContentOffsetLeft - gridView.ContentOffsetRight - contentWidth - (this.Columns.Count + this.FixedLeftColumns.Count + sideSpacing) * spacing;

			var minimumWidth = (int)((float)availableWidth / totalStarWidth); // each star will get at least this much

			// A single fill column with a star value of 0 takes all of the leftover width; the
			// loops below keep it because they only size columns with a positive value.
			if (availableWidth > 0 && totalStarWidth == 0 && starColumns.Count == 1)
			{
				((CPColumnInfo)starColumns[0]).ActualWidth = availableWidth;
			}

			// The first column starts after the left content inset, plus one column spacing unless
			// side spacing is turned off.
			var columnOffset = gridView.ContentOffsetLeft;

			if (!gridView.NeverUseSideSpacing)
			{
				columnOffset += spacing;
			}

			// measure the left columns

			for (int i = 0; i < this.FixedLeftColumns.Count; i++)
			{
				var columnInfo = (CPColumnInfo)this.FixedLeftColumns[i];

				columnInfo.Offset = columnOffset;

				if (columnInfo.Width.FillEmptySpace && columnInfo.Width.Value > 0)
				{
					columnInfo.ActualWidth = Math.Max(columnInfo.Width.Value * minimumWidth, columnInfo.Width.MinimumWidth);
				}

				// Every column, fixed-width or fill, advances the next offset by its width and one
				// spacing.
				columnOffset += columnInfo.ActualWidth + spacing;
			}

			// Recorded before the scrolling columns are placed, so it is the right edge of the
			// fixed-left block.
			this._fixedLeftColumnTotalWidth = columnOffset;

			// measure the main columns

			for (int i = 0; i < this.Columns.Count; i++)
			{
				var columnInfo = (CPColumnInfo)this.Columns[i];

				columnInfo.Offset = columnOffset;

				if (columnInfo.Width.FillEmptySpace && columnInfo.Width.Value > 0)
				{
					columnInfo.ActualWidth = Math.Max(columnInfo.Width.Value * minimumWidth, columnInfo.Width.MinimumWidth);
				}

				columnOffset += columnInfo.ActualWidth + spacing;
			}

			// measure the right columns

			for (int i = 0; i < this.FixedRightColumns.Count; i++)
			{
				var columnInfo = (CPColumnInfo)this.FixedRightColumns[i];

				// Fixed-right offsets count from the start of the right block; Render and
				// UpdateAdorners add the block's viewport position. columnOffset still grows, so
				// the returned width covers these columns.
				columnInfo.Offset = -gridView.ContentOffsetRight + this._fixedRightColumnTotalWidth;

				if (columnInfo.Width.FillEmptySpace && columnInfo.Width.Value > 0)
				{
					columnInfo.ActualWidth = Math.Max(columnInfo.Width.Value * minimumWidth, columnInfo.Width.MinimumWidth);
				}

				this._fixedRightColumnTotalWidth = this._fixedRightColumnTotalWidth + columnInfo.ActualWidth;

				columnOffset += columnInfo.ActualWidth + spacing;
			}

			// Without side spacing, the trailing gap after the last column is removed.
			if (gridView.NeverUseSideSpacing)
			{
				columnOffset -= spacing;
			}

			// account for the fixed columns, because when we call layout on the gridView, we don't know how much room they are taking
			return columnOffset + gridView.ContentOffsetRight;
		}

		/// <summary>
		/// Creates a column info, falling back to the grid's ColumnWidth when the data source gives
		/// no width. Fixed-width columns take their Value as ActualWidth; fill columns are
		/// collected for later sizing. Returns the width taken now, which is 0 for fill columns.
		/// </summary>
		double SetupColumn(CPGridView gridView, int index, CPList cols, CPColumnWidth width, CPList starColumns, double spacing)
		{
			var columnInfo = new CPColumnInfo();

			columnInfo.Index = index;
			columnInfo.Width = width == null ? gridView.ColumnWidth : width;
			columnInfo.Spacing = spacing;

			if (!columnInfo.Width.FillEmptySpace)
			{
				columnInfo.ActualWidth = columnInfo.Width.Value;
			}
			else
			{
				starColumns.Add(columnInfo);
			}

			cols.Add(columnInfo);

			return columnInfo.ActualWidth;
		}

		int GetNumberOfColumns()
		{
			var count = this.Columns.Count + this.FixedLeftColumns.Count + this.FixedRightColumns.Count;

			return count;
		}

		/// <summary>
		/// Renders with all cells animated, or with none.
		/// </summary>
		public void Render(CPGridView gridView, bool animate)
		{
			this.RenderForAnimationType(gridView, animate ? this.RenderAnimationTypeAll : this.RenderAnimationTypeNone);
		}

		/// <summary>
		/// Brings the on-screen cells in line with the scroll position and layout. It finds the
		/// visible section, row and column ranges, then loads or reuses a cell for each visible
		/// slot. Cells no longer needed are recycled or animated out, and any row height growth
		/// found while rendering is applied at the end.
		/// </summary>
		public void RenderForAnimationType(CPGridView gridView, int animateType)
		{
			if (this._inRender)
			{
				// we are already in render right now, so abort this one
				return;
			}

			// Cleared on every entry, including calls that _ignoreRender then cancels.
			this._renderNeeded = false;

			if (this._ignoreRender)
			{
				return;
			}

			GridLayoutChangeDelegate layoutChangeDelegateValue = this.LayoutChangeDelegate;

			if (layoutChangeDelegateValue != null)
			{
				layoutChangeDelegateValue.OnLayoutStarting();
			}

			if (animateType == this.RenderAnimationTypeNone)
			{
				// A non-animated render with no layout yet runs InvalidateBounds first, and gives
				// up if there are still no sections or columns.
				if (this.Sections.Count == 0 || this.GetNumberOfColumns() == 0)
				{
					// the sections aren't setup at all,because the layout was done upon loading...we should layout, since load just defer the layout in some cases, and bail
					this.InvalidateBounds(gridView, true);

					if (this.Sections.Count == 0 || this.GetNumberOfColumns() == 0)
					{
						// we still don't have anything don't do this layout
						if (layoutChangeDelegateValue != null)
						{
							layoutChangeDelegateValue.OnLayoutEnded();
						}

						return;
					}
				}
			}

			// did we get here before we knew we had sections?
			if (gridView.GetDataSource() == null)
			{
				if (layoutChangeDelegateValue != null)
				{
					layoutChangeDelegateValue.OnLayoutEnded();
				}

				return;
			}

			if (layoutChangeDelegateValue != null)
			{
				layoutChangeDelegateValue.OnLayoutChangeStarted();
			}

			this._inRender = true;

			var yOffset = gridView.GetContentOffsetY();
			var viewHeight = gridView.CurrentHeight;

			// Visible band in content coordinates. top skips the grid header, which is pinned at
			// contentTop, and is clamped at 0 when the view is scrolled above the content.
			var contentTop = Math.Max(yOffset + gridView.ContentOffsetTop, 0);
			var top = contentTop + gridView.HeaderHeight;
			var bottom = yOffset + viewHeight;

			var sectionStart = -1;
			var sectionEnd = -1;

			var rowStart = 0;
			var rowEnd = 0;

			for (int i = 0; i < this.Sections.Count; i++)
			{
				// figure out the section sectionStart and section end for the rows
				CPGridSectionInfo info = (CPGridSectionInfo)this.Sections[i];

				var sectionTop = info.GetSectionTop();
				var sectionBot = info.GetSectionBottom();

				// The section holding top gives the first row; -1 (inside its header) maps to row
				// 0 and -2 (below its rows) to its last row.
				if (top >= sectionTop && top <= sectionBot)
				{
					sectionStart = info.SectionIndex;
					rowStart = info.GetRowIndexForLocation(top);

					if (rowStart == -1)
					{
						rowStart = 0;
					}
					else if (rowStart == -2)
					{
						rowStart = info.NumberOfRows - 1;
					}
				}

				// The section holding bottom gives the last row. If a section starts below bottom,
				// the scan ends with row 0 of that section.
				if (sectionTop <= bottom && sectionBot >= bottom)
				{
					sectionEnd = info.SectionIndex;

					rowEnd = info.GetRowIndexForLocation(bottom);

					if (rowEnd == -1)
					{
						rowEnd = 0;
						break;
					}
					else if (rowEnd == -2)
					{
						rowEnd = info.NumberOfRows - 1;
						break;
					}
					else
					{
						break;
					}
				}
				else if (sectionTop > bottom)
				{
					sectionEnd = info.SectionIndex;
					rowEnd = 0;

					break;
				}
			}

			// If nothing matched, rendering starts at the first row and ends at the last row of
			// the last section.
			if (sectionStart == -1)
			{
				sectionStart = 0;
				rowStart = 0;
			}

			if (sectionEnd == -1 && this.Sections.Count > 0)
			{
				sectionEnd = this.Sections.Count - 1;
				rowEnd = ((CPGridSectionInfo)this.Sections[sectionEnd]).NumberOfRows - 1;
			}

			var xOffset = gridView.GetContentOffsetX();
			var contentWidth = gridView.GetContentWidth();
			var viewWidth = gridView.CurrentWidth;

			// Scrolling columns are searched only to the right of the fixed-left block, which
			// covers the left part of the viewport.
			var left = xOffset + this._fixedLeftColumnTotalWidth;
			var right = xOffset + viewWidth;

			var colStart = -1;
			var colEnd = -1;

			// Only scrolling columns are searched; fixed columns are rendered in every pass.
			for (int i = 0; i < this.Columns.Count; i++)
			{
				// figure out the section sectionStart and section end for the rows
				CPColumnInfo info = (CPColumnInfo)this.Columns[i];

				var colLeft = info.Offset;
				// A column's hit range includes its trailing spacing, so an x in a gap still
				// belongs to the column before it.
				var colRight = colLeft + info.ActualWidth + info.Spacing;

				if (left >= colLeft && left <= colRight)
				{
					colStart = info.Index;
				}

				if (colLeft <= right && colRight >= right)
				{
					colEnd = info.Index;
					break;
				}
			}

			if (colStart == -1)
			{
				colStart = 0;
			}

			if (colEnd == -1)
			{
				colEnd = this.Columns.Count - 1;
			}

			// now clear out the visible cells array
			var currentlyVisibleCells = new CPList();

			// Identifiers of the cells shown before this pass. EnsureCell takes out each one it
			// reuses, so what remains afterwards has left the viewport.
			var visibleCellCount = this._visibleCells.Count;

			for (int i = 0; i < visibleCellCount; i++)
			{
				CPCellPath path = (CPCellPath)this._visibleCells[i];
				currentlyVisibleCells.Add(path.Identifier);
			}

			this._visibleCells.Clear();

			// Fixed-column cells and row separators follow isAnimatingHeaders; scrolling-column
			// cells, section headers, footers and stretch rows follow isAnimatingNonHeaders.
			var isAnimatingHeaders = animateType == this.RenderAnimationTypeAll || animateType == this.RenderAnimationTypeFixedCells;
			var isAnimatingNonHeaders = animateType == this.RenderAnimationTypeAll || animateType == this.RenderAnimationTypeNonFixedCells;

			// load in the cells for the header

			var p = new CPCellPath(-1, -1, -1, CPGridViewFixedColumnDirection.None);

			// One path object is reused for every slot; EnsureCell refreshes its Identifier and
			// copies it into the cell, so p itself is never stored. The grid header row is drawn
			// at contentTop, so it stays at the top while scrolling.
			if (gridView.HeaderHeight > 0)
			{
				p.FixedColumnDirection = CPGridViewFixedColumnDirection.Left;

				// fixed left header cells
				p.RowIndex = CPGridView.CPGRIDVIEWCELL_HEADER_ROW_INDEX;
				p.SectionIndex = CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;

				for (int i = 0; i < this.FixedLeftColumns.Count; i++)
				{
					p.ColumnIndex = i;

					var columnInfo = (CPColumnInfo)this.FixedLeftColumns[i];

					// Fixed-left cells sit at Offset plus max(0, xOffset): they stay at the
					// viewport's left edge while scrolling right, but do not move when
					// overscrolled to the left.
					var xval = Math.Max(0 + columnInfo.Offset, xOffset + columnInfo.Offset);

					this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.FixedLeftHeaderCell, xval, contentTop, columnInfo.ActualWidth, gridView.HeaderHeight, isAnimatingHeaders);
				}

				p.FixedColumnDirection = CPGridViewFixedColumnDirection.Right;

				for (int i = 0; i < this.FixedRightColumns.Count; i++)
				{
					p.ColumnIndex = i;

					var columnInfo = (CPColumnInfo)this.FixedRightColumns[i];

					// Fixed-right cells are pinned to the viewport's right edge, but never placed
					// past the content's right end.
					var xval = Math.Min(viewWidth + xOffset - this._fixedRightColumnTotalWidth + columnInfo.Offset, gridView.ActualContentWidth - this._fixedRightColumnTotalWidth + columnInfo.Offset);

					this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.FixedRightHeaderCell, xval, contentTop, columnInfo.ActualWidth, gridView.HeaderHeight, isAnimatingHeaders);
				}

				p.FixedColumnDirection = CPGridViewFixedColumnDirection.None;

				for (int i = colStart; i <= colEnd; i++)
				{
					p.ColumnIndex = i;

					var columnInfo = (CPColumnInfo)this.Columns[i];

					this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.HeaderCell, columnInfo.Offset, contentTop, columnInfo.ActualWidth, gridView.HeaderHeight, isAnimatingNonHeaders);
				}
			}

			var cumulativeRowHeight = 0.0;
			var firstCumulativeRowHeight = 0.0;

			// now iterate over every cell between sectionStart and end, rowStart and end, and colStart and end

			for (int i = sectionStart; i <= sectionEnd; i++)
			{
				var sectionInfo = (CPGridSectionInfo)this.Sections[i];

				// Only the first and last sections are clipped to the visible row range; sections
				// between them render all their rows.
				var sectionStartRow = i == sectionStart ? rowStart : 0;
				var sectionEndRow = i == sectionEnd ? rowEnd : sectionInfo.NumberOfRows - 1;

				p.SectionIndex = i;

				if (sectionInfo.HeaderHeight > 0)
				{
					// section header rendering

					p.RowIndex = CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
					// The first visible section's header sticks at the top until the section's
					// rows end. For example, a section at 0 with TotalHeight 500, header 40 and no
					// footer puts it at 300 when top is 300, but at 460 when top is 480. Other
					// sections draw it at their Offset.
					var newY = sectionInfo.SectionIndex == sectionStart ? Math.Min(top, sectionInfo.GetSectionBottom() - sectionInfo.HeaderHeight - sectionInfo.FooterHeight) : sectionInfo.Offset;

					if (!this.SectionHeadersSupportsColumns)
					{
						// only render one cell

						p.ColumnIndex = 0;
						// Without column support, the section header is one cell spanning the
						// viewport, inset by the column spacing when configured and, unless told
						// to ignore them, by the side content offsets.
						var sectionHeaderX = gridView.SectionHeaderUsesColumnSpacing ? xOffset + gridView.ColumnSpacing : xOffset;
						var sectionHeaderWidth = gridView.SectionHeaderUsesColumnSpacing ? viewWidth - (gridView.ColumnSpacing * 2) : viewWidth;

						if (!gridView.SectionHeaderShouldIgnoreContentOffset)
						{
							sectionHeaderX += gridView.ContentOffsetLeft;
							sectionHeaderWidth -= gridView.ContentOffsetLeft + gridView.ContentOffsetRight;
						}

						this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.SectionHeaderCell, sectionHeaderX, newY, sectionHeaderWidth, sectionInfo.HeaderHeight, isAnimatingNonHeaders);
					}
					else
					{
						// render each section header cell

						p.FixedColumnDirection = CPGridViewFixedColumnDirection.Left;

						for (int ii = 0; ii < this.FixedLeftColumns.Count; ii++)
						{
							p.ColumnIndex = ii;

							var columnInfo = (CPColumnInfo)this.FixedLeftColumns[ii];

							var xval = Math.Max(0 + columnInfo.Offset, xOffset + columnInfo.Offset);

							this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.FixedLeftHeaderCell, xval, newY, columnInfo.ActualWidth, sectionInfo.HeaderHeight, isAnimatingHeaders);
						}

						p.FixedColumnDirection = CPGridViewFixedColumnDirection.Right;

						for (int ii = 0; ii < this.FixedRightColumns.Count; ii++)
						{
							p.ColumnIndex = ii;

							var columnInfo = (CPColumnInfo)this.FixedRightColumns[ii];

							var xval = Math.Min(viewWidth + xOffset - this._fixedRightColumnTotalWidth + columnInfo.Offset, gridView.ActualContentWidth - this._fixedRightColumnTotalWidth + columnInfo.Offset);

							this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.FixedRightHeaderCell, xval, newY, columnInfo.ActualWidth, sectionInfo.HeaderHeight, isAnimatingHeaders);
						}

						p.FixedColumnDirection = CPGridViewFixedColumnDirection.None;

						for (int ii = colStart; ii <= colEnd; ii++)
						{
							p.ColumnIndex = ii;

							var columnInfo = (CPColumnInfo)this.Columns[ii];

							this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.HeaderCell, columnInfo.Offset, newY, columnInfo.ActualWidth, sectionInfo.HeaderHeight, isAnimatingNonHeaders);
						}
					}
				}

				if (sectionInfo.FooterHeight > 0)
				{
					// footer rendering

					p.RowIndex = CPGridView.CPGRIDVIEWCELL_SECTION_FOOTER_ROW_INDEX;
					p.ColumnIndex = 0;

					var defaultTop = sectionInfo.GetRowTop(p.RowIndex);
					// The footer sits at the section bottom, but when that is below the viewport
					// it rises to the viewport's bottom edge, never above the section header. For
					// example, bottom 800, footer 40 and a default top of 900 place it at 760.
					var newY = bottom < defaultTop + sectionInfo.FooterHeight ? Math.Max(bottom - sectionInfo.FooterHeight, sectionInfo.GetSectionTop() + sectionInfo.HeaderHeight) : defaultTop;

					var footerX = gridView.SectionHeaderUsesColumnSpacing ? xOffset + gridView.ColumnSpacing : xOffset;
					var footerWidth = gridView.SectionHeaderUsesColumnSpacing ? viewWidth - (gridView.ColumnSpacing * 2) : viewWidth;

					if (!gridView.SectionHeaderShouldIgnoreContentOffset)
					{
						footerX += gridView.ContentOffsetLeft;
						footerWidth -= gridView.ContentOffsetLeft + gridView.ContentOffsetRight;
					}

					this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.SectionFooterCell, footerX, newY, footerWidth, sectionInfo.FooterHeight, isAnimatingNonHeaders);
				}

				if (sectionInfo.NumberOfRows > 0)
				{
					// Each row is rendered in turn: its unknown height first, then all fixed-left,
					// fixed-right and in-view scrolling columns, then its separator.
					for (int u = sectionStartRow; u <= sectionEndRow; u++)
					{
						// read rows

						cumulativeRowHeight += sectionInfo.EnsureRowHeight(u);

						// The change found at the first rendered row of a section is kept
						// separately; UpdateContentHeightBy uses it to keep the top visible
						// content in place.
						if (firstCumulativeRowHeight == 0 && cumulativeRowHeight != 0 && u == sectionStartRow)
						{
							firstCumulativeRowHeight = cumulativeRowHeight;
						}

						var newRowY = sectionInfo.GetRowTop(u);
						var newRowH = sectionInfo.GetRowHeight(u);

						var currentRowWidth = 0.0;

						p.RowIndex = u;

						// A stretch row is a single cell spanning the viewport, drawn in place of
						// all of the row's column cells.
						if (sectionInfo.IsStretchRow(u))
						{
							// unlike header cells, you can not currently render the same stretch row twice (only a left portion and a right portion)

							p.FixedColumnDirection = CPGridViewFixedColumnDirection.None;
							p.ColumnIndex = 0;

							var stretchRowX = gridView.SectionHeaderUsesColumnSpacing ? xOffset + gridView.ColumnSpacing : xOffset;
							var stretchRowWidth = gridView.SectionHeaderUsesColumnSpacing ? viewWidth - (gridView.ColumnSpacing * 2) : viewWidth;

							this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.StretchRowCell, stretchRowX, newRowY, stretchRowWidth, newRowH, isAnimatingNonHeaders);
						}
						else
						{
							// fixed left columns rendering

							p.FixedColumnDirection = CPGridViewFixedColumnDirection.Left;

							for (int c = 0; c < this.FixedLeftColumns.Count; c++)
							{
								p.ColumnIndex = c;

								var columnInfo = (CPColumnInfo)this.FixedLeftColumns[c];

								currentRowWidth = currentRowWidth + columnInfo.ActualWidth;

								var xval = Math.Max(0 + columnInfo.Offset, xOffset + columnInfo.Offset);

								this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.FixedLeftCell, xval, newRowY, columnInfo.ActualWidth, newRowH, isAnimatingHeaders);
							}

							// fixed right columns rendering

							p.FixedColumnDirection = CPGridViewFixedColumnDirection.Right;

							for (int d = 0; d < this.FixedRightColumns.Count; d++)
							{
								p.ColumnIndex = d;

								var columnInfo = (CPColumnInfo)this.FixedRightColumns[d];

								currentRowWidth = currentRowWidth + columnInfo.ActualWidth;

								var xval = Math.Min(viewWidth + xOffset - this._fixedRightColumnTotalWidth + columnInfo.Offset, gridView.ActualContentWidth - this._fixedRightColumnTotalWidth + columnInfo.Offset);

								this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.FixedRightCell, xval, newRowY, columnInfo.ActualWidth, newRowH, isAnimatingHeaders);
							}

							p.FixedColumnDirection = CPGridViewFixedColumnDirection.None;

							// the normal columns rendering

							for (int j = colStart; j <= colEnd; j++)
							{
								p.ColumnIndex = j;

								var columnInfo = (CPColumnInfo)this.Columns[j];

								currentRowWidth = currentRowWidth + columnInfo.ActualWidth;

								this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.Cell, columnInfo.Offset, newRowY, columnInfo.ActualWidth, newRowH, isAnimatingNonHeaders);
							}
						}

						// The separator spans the rendered column widths from the viewport's left
						// edge (at least 0), trimmed when the viewport runs past the content's
						// right end. For example, xOffset 500, view 600 and content 1000 give a
						// width of 500.
						if (sectionInfo.RowSeparatorHeight > 0)
						{
							// add a row separator

							p.ColumnIndex = CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX;

							if (xOffset + viewWidth > contentWidth)
							{
								currentRowWidth = viewWidth - ((xOffset + viewWidth) - contentWidth);
							}
							
							this.LoadCell(gridView, currentlyVisibleCells, p, CPCellType.RowSeparatorCell, Math.Max(0, xOffset), newRowY + newRowH, currentRowWidth, sectionInfo.GetRowSepHeightForRow(p.RowIndex), isAnimatingHeaders);
						}
					}
				}
			}

			// Cells left in the list are out of view. Recyclable ones go to the animator when one
			// is installed and the render animates, otherwise straight to the pool, and they leave
			// the dictionary. Cells that refuse recycling stay listed as visible and have their
			// vertical frame realigned with their path.
			for (int i = 0; i < currentlyVisibleCells.Count; i++)
			{
				var identifier = (string)currentlyVisibleCells[i];

				if (NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, identifier))
				{
					CPGridViewCellBase cell = (CPGridViewCellBase)this.VisibleCellsByPath[identifier];

					if (cell.CanBeRecycled())
					{
						// Cells handed to the animator are recycled in FinishedAnimating.
						if (animateType != this.RenderAnimationTypeNone && this._animator != null)
						{
							this._animator.AddCellBeingRemoved(this, cell);
						}
						else
						{
							this.EnqueueReusableCell(cell);
						}

						this.VisibleCellsByPath.Remove(identifier);
					}
					else
					{
						this._visibleCells.Add(cell.Path);
						this.UpdateFrameBasedOnPath(cell);
					}
				}
				else
				{
					Console.WriteLine("Bad state");
				}
			}

			this.UpdateAdorners(gridView);

			// Only one panel carries the finish and start blocks, so FinishedAnimating runs once:
			// the section footer panel when fixed cells animate, otherwise the header panel.
			if (animateType != this.RenderAnimationTypeNone)
			{
				// A duration of 0 makes AnimateCellsInPanel set frames at once and fire the blocks
				// synchronously.
				var duration = this._currentDuration == -1 ? ThemeManager.Theme(gridView.ContextId).AnimationDuration : this._currentDuration;

				if (layoutChangeDelegateValue != null)
				{
					layoutChangeDelegateValue.OnAnimationStarting(duration);
				}

				// Runs after the last panel's animation: recycles the animator's cells and tells
				// the delegate the animation ended.
				var animationFinishBlock = new ExecutionBoolBlock((bool f) =>
				{
					this.FinishedAnimating(gridView);

					if (layoutChangeDelegateValue != null)
					{
						layoutChangeDelegateValue.OnAnimationEnding();
					}
				}
				);

				// Reports OnAnimationStarted once the new frames have been set inside the
				// animation block.
				var animationStart = new ExecutionBlock(() =>

				{
					if (layoutChangeDelegateValue != null)
					{
						layoutChangeDelegateValue.OnAnimationStarted();
					}
				}
				);

				// content cells

				if (isAnimatingNonHeaders)
				{
					this.AnimateCellsInPanel(duration, gridView._cellPanel, null, null);

					// even if there are no cell headers, the panel has the animation block on it, so we need to call it anyways
					if (isAnimatingHeaders)
					{
						this.AnimateCellsInPanel(duration, gridView._headerPanel, null, null);
					}
					else
					{
						this.AnimateCellsInPanel(duration, gridView._headerPanel, animationFinishBlock, animationStart);
					}
				}

				if (isAnimatingHeaders)
				{
					this.AnimateCellsInPanel(duration, gridView._sectionPanel, null, null);
					this.AnimateCellsInPanel(duration, gridView._fixedCellPanel, null, null);
					this.AnimateCellsInPanel(duration, gridView._fixedHeaderPanel, null, null);
					//  section footer must be last in this list because it will have the block for cleanup after the animation
					this.AnimateCellsInPanel(duration, gridView._sectionFooterPanel, animationFinishBlock, animationStart);
				}
			}

			this._inRender = false;

			// An update requested during the render runs now that _inRender is clear.
			if (gridView.NeedsUpdate)
			{
				gridView.NeedsUpdate = false;
				gridView.UpdateData(false);
			}

			if (cumulativeRowHeight != 0)
			{
				// the animated updateContentHeight has priority over renderneeded, since its handling all that can be handled for this layout pass already, and at the end of the update content height animaiton it will rerender automatically
				this.UpdateContentHeightBy(gridView, cumulativeRowHeight, false, true, firstCumulativeRowHeight);
			}

			if (layoutChangeDelegateValue != null)
			{
				layoutChangeDelegateValue.OnLayoutChangeEnded();
			}

			// A non-animated render is repeated if UpdateContentHeightBy asked for one.
			if (this._renderNeeded)
			{
				this.Render(gridView, false);
			}

			if (layoutChangeDelegateValue != null)
			{
				layoutChangeDelegateValue.OnLayoutEnded();
			}
		}

		/// <summary>
		/// Grows or shrinks the content height by udpateAmount after row heights change, then
		/// decides whether to render and where to scroll. With canRender, section offsets are
		/// rebuilt. When reverse scrolling or animating, a view at the bottom stays pinned there;
		/// otherwise it scrolls down by topOffsetAdjustment, so rows that grew above the view do
		/// not push visible content down. Without canRender only the size changes.
		/// </summary>
		void UpdateContentHeightBy(CPGridView gridView, double udpateAmount, bool canAnimate, bool canRender, double topOffsetAdjustment)
		{
			// Taken before the size changes, so it reflects where the user was.
			var wasAtUsedToBeInBottomBeforeSizeUpdated = gridView.IsCurrentlyScrolledToBottom && gridView.SupportsAutoScrollToBottom;

			// During a size change no top adjustment is made.
			if (gridView.IsInSizeChanged)
			{
				topOffsetAdjustment = 0;
			}

			if (canRender)
			{
				// Rendering is suppressed while the content size changes when a scroll correction
				// follows, so no pass draws the intermediate offset.
				if (wasAtUsedToBeInBottomBeforeSizeUpdated || topOffsetAdjustment != 0)
				{
					this._ignoreRender = true;
				}

				this._renderNeeded = true;

				// Section offsets are rebuilt in sequence because a height change in one section
				// shifts every section after it. Section 0 keeps its offset, and the gridView's
				// SectionSpacing is added between sections.
				for (int i = 1; i < this.Sections.Count; i++)
				{
					// the content offset is the important part, we need to layout things correctly
					CPGridSectionInfo info = (CPGridSectionInfo)this.Sections[i - 1];
					((CPGridSectionInfo)this.Sections[i]).Offset = info.Offset + info.TotalHeight + gridView.SectionSpacing;
				}

				var before = gridView.GetContentOffsetY();
				gridView.UpdateContentSize(gridView.ActualContentWidth, gridView.ActualContentHeight + udpateAmount);
				this._ignoreRender = false;

				// Scroll corrections apply only in reverse-scrolling mode or while an animator is
				// installed.
				if (this.IsDynamicRowHeighReverseScrolling || this.IsAnimating)
				{
					if (wasAtUsedToBeInBottomBeforeSizeUpdated)
					{
						if (!this._inRender)
						{
							gridView.ScrollToBottom(canAnimate);
						}
					}
					else if (topOffsetAdjustment != 0)
					{// the goal of this code is to keep the user's "content position" at the top, so don't let added rows push everything down
						var afterContentOffsetY = gridView.GetContentOffsetY();
						var diff = before - afterContentOffsetY;
						// diff is any offset shift the size update made by itself. For example,
						// before 200, after 200 and an adjustment of 30 scroll to 230, limited to
						// content height minus view height.
						var newAfter = afterContentOffsetY + (topOffsetAdjustment + diff);

						// it's possible we can't scroll down, because we hit the bottom of the content
						var maxOffset = gridView.GetContentHeight() - gridView.CurrentHeight;

						if (newAfter > maxOffset)
						{
							newAfter = maxOffset;
						}

						// When no scroll happens (same offset or a negative target), the grid
						// renders directly so the new heights show.
						if (newAfter != afterContentOffsetY && newAfter >= 0)
						{
							gridView.ScrollTo(gridView.GetContentOffsetX(), newAfter);
						}
						else
						{
							this.Render(gridView, false);
						}
					}
					else if (this._renderNeeded)
					{
						this.Render(gridView, false);
					}
				}
				else if (this._renderNeeded)
				{
					this.Render(gridView, false);
				}
			}
			else
			{
				// Without canRender only the content is resized, with rendering suppressed during
				// the change; callers render themselves.
				this._ignoreRender = true;
				gridView.UpdateContentSize(gridView.ActualContentWidth, gridView.ActualContentHeight + udpateAmount);

				if (wasAtUsedToBeInBottomBeforeSizeUpdated && gridView.SupportsAutoScrollToBottom)
				{
					gridView.ScrollToBottom(canAnimate);
				}

				this._ignoreRender = false;
			}
		}

		/// <summary>
		/// Moves a cell that could not be recycled to the top and height its path now has, keeping
		/// x and width. Paths with a negative section are left alone.
		/// </summary>
		void UpdateFrameBasedOnPath(CPGridViewCellBase cell)
		{
			// re-align the cell's frame measurements based on how the row and section heights have changed
			if (cell.Path.SectionIndex >= 0)
			{
				CPGridSectionInfo info = (CPGridSectionInfo)this.Sections[cell.Path.SectionIndex];

				if (info != null)
				{
					// StoreFrame updates the stored frame, and MeasureCell applies it at once.
					cell.StoreFrame(cell.FrameX, info.GetRowTop(cell.Path.RowIndex), cell.FrameW, info.GetRowHeight(cell.Path.RowIndex));
					this.MeasureCell(cell, cell.FrameX, cell.FrameY, cell.FrameW, cell.FrameH);
				}
			}
		}

		/// <summary>
		/// Leaves column-resize mode and hides the adorner panel.
		/// </summary>
		void EndResizing(CPGridView gridView)
		{
			if (this.ResizeColumnIndex >= 0)
			{
				this.ResizeColumnIndex = -1;

				gridView._adornerPanel.IsHidden = true;
			}
		}

		/// <summary>
		/// While a column is being resized, shows a border around it, a drag handle on each edge
		/// and a transparent capture view over the content that ends the resize on click. The
		/// adorners are created once and measured again on every render.
		/// </summary>
		void UpdateAdorners(CPGridView gridView)
		{
			var context = gridView.ContextId;

			// adorner panel
			CPViewBase adornerPanel = gridView._adornerPanel;

			// adorners for column resize

			if (this.ResizeColumnIndex > -1)
			{
				if (this._borderView == null)
				{
					var borderSize = ThemeManager.Theme(context).BorderWidth2;

					// A click outside the handles reports the current width through
					// ColumnWidthChangedBlock and ends resizing.
					var clickBlock = new PointExecutionBlock((double x1, double y1) =>
					{
						if (gridView.ColumnWidthChangedBlock != null)
						{
							gridView.ColumnWidthChangedBlock(this.ResizeColumnIndex, this.GetColumnWidth(gridView.GetDataSource(), this.ResizeColumnIndex));
						}

						this.EndResizing(gridView);
					}
					);

					// allow the user to cancel the resize with clicking outside
					this._interactionBlockingView = new CPInteractionView(context);
					// The capture view is transparent, so it catches clicks without hiding the
					// grid.
					this._interactionBlockingView.IsCaptureView = true;
					this._interactionBlockingView.SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
					this._interactionBlockingView.AddClickHandler(clickBlock);
					adornerPanel.AddSubview(this._interactionBlockingView);

					this._borderView = new CPView(context);

					var selectionColor = ColorUtility.ConvertToNative(ColorUtility.LightenColor(ThemeManager.Theme(context).AccentColor.Color, 0.1));

					this._borderView.SetBorderWidth(borderSize);
					this._borderView.SetBorderColor(selectionColor);
					adornerPanel.AddSubview(this._borderView);

					// Shared by both handles: reports the new width when a drag ends, without
					// leaving resize mode.
					ExecutionBlock resizeComplete = new ExecutionBlock(() =>
					{
						if (gridView.ColumnWidthChangedBlock != null)
						{
							gridView.ColumnWidthChangedBlock(this.ResizeColumnIndex, this.GetColumnWidth(gridView.GetDataSource(), this.ResizeColumnIndex));
						}
					}
					);

					this._leftResizeHandle = new GridColumnResizeHandle(context, true);
					this._leftResizeHandle.SetColor(selectionColor);
					this._leftResizeHandle.Offset = (borderSize / 2);
					this._leftResizeHandle.SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
					this._leftResizeHandle.AddResizeCompleteHandler(resizeComplete);
					this._leftResizeHandle.AddResizeHandler(new PointExecutionBlock((double leftResizeX, double leftResizeY) =>
						{
							// Dragging the left edge to the left (negative x) widens the column,
							// so the drag is subtracted. The width is clamped to MinimumWidth and
							// written into the column definition, then bounds are recomputed
							// without dropping visible cells.
							var columnDef = gridView.GetDataSource().GetColumnDefinitionForIndex(this.ResizeColumnIndex);
							var xConstraint = columnDef.Width.Value - leftResizeX;

							columnDef.Width.Value = Math.Max(xConstraint, columnDef.Width.MinimumWidth);

							this.InvalidateBounds(gridView, false);

							// Scrolls by the drag, so the column edge stays under the pointer when
							// the handle says the grid will scroll.
							if (((leftResizeX < 0 && this._leftResizeHandle.WillGridScrollWhenColResizedLeft) || (gridView.GetContentOffsetX() != 0 && gridView.ActualContentWidth != gridView.CurrentWidth + gridView.GetContentOffsetX() && this._leftResizeHandle.WillGridScrollWhenColResizedRight)))
							{
								gridView.ScrollTo(gridView.GetContentOffsetX() - leftResizeX, gridView.GetContentOffsetY());
							}

							this.Render(gridView, false);
						}
					));

					adornerPanel.AddSubview(this._leftResizeHandle);

					this._rightResizeHandle = new GridColumnResizeHandle(context, false);
					this._rightResizeHandle.SetColor(selectionColor);
					this._rightResizeHandle.Offset = borderSize / 2;
					this._rightResizeHandle.SetBackgroundColor(ColorUtility.CreateNativeColor(0, 0, 0, 0));
					this._rightResizeHandle.AddResizeCompleteHandler(resizeComplete);
					this._rightResizeHandle.AddResizeHandler(new PointExecutionBlock((double rightResizeX, double rightResizeY) =>
						{
							var columnDef = gridView.GetDataSource().GetColumnDefinitionForIndex(this.ResizeColumnIndex);
							// The right edge widens with a positive drag.
							var xConstraint = columnDef.Width.Value + rightResizeX;

							columnDef.Width.Value = Math.Max(xConstraint, columnDef.Width.MinimumWidth);

							this.InvalidateBounds(gridView, false);
							this.Render(gridView, false);
						}
					));

					adornerPanel.AddSubview(this._rightResizeHandle);
				}

				var isLeft = false;
				var isRight = false;

				CPColumnInfo colInfo;

				// ResizeColumnIndex is flat across the three lists; with 2 fixed-left and 5
				// scrolling columns, index 4 is scrolling column 2 and index 7 is fixed-right
				// column 0.
				if (this.FixedLeftColumns.Count > this.ResizeColumnIndex)
				{
					colInfo = (CPColumnInfo)this.FixedLeftColumns[this.ResizeColumnIndex];
					isLeft = true;
				}
				else if (this.FixedLeftColumns.Count + this.Columns.Count > this.ResizeColumnIndex)
				{
					colInfo = (CPColumnInfo)this.Columns[this.ResizeColumnIndex - this.FixedLeftColumns.Count];
				}
				else
				{
					colInfo = (CPColumnInfo)this.FixedRightColumns[this.ResizeColumnIndex - this.FixedLeftColumns.Count - this.Columns.Count];
					isRight = true;
				}

				// Content at least as wide as the view can scroll horizontally.
				var isGridCurrentlyBiggerThanWidth = gridView.ActualContentWidth >= gridView.CurrentWidth;

				var isRightMostColumn = this.ResizeColumnIndex + 1 == this.FixedLeftColumns.Count + this.Columns.Count + this.FixedRightColumns.Count;
				var isLeftMostColumn = this.ResizeColumnIndex == 0;
				var isGridScrolledToEnd = gridView.CurrentWidth + gridView.GetContentOffsetX() == gridView.ActualContentWidth;
				var isGridScrolledToStart = gridView.GetContentOffsetX() == 0;

				// The right handle expects scrolling in both directions unless the grid is at its
				// right end. The left handle expects it on a rightward drag unless the grid is at
				// its start, and on a leftward drag when the content is at least as wide as the
				// view.
				this._rightResizeHandle.WillGridScrollWhenColResizedRight = !isGridScrolledToEnd;
				this._rightResizeHandle.WillGridScrollWhenColResizedLeft = !isGridScrolledToEnd;
				
				// if we are not at the end of the grid, and the column we're resizing is "off screen" when we drag right, the grid will scroll and give the column more room, but move the column under the finger
				this._leftResizeHandle.WillGridScrollWhenColResizedRight = !isGridScrolledToStart;
				this._leftResizeHandle.WillGridScrollWhenColResizedLeft = isGridCurrentlyBiggerThanWidth ;

				gridView._adornerPanel.IsHidden = false;

				// No left handle on the first column, and no right handle on the last column once
				// the content fills the view.
				this._leftResizeHandle.IsHidden = isLeftMostColumn;
				this._rightResizeHandle.IsHidden = isRightMostColumn && isGridCurrentlyBiggerThanWidth;

				// The adorners start at the visible content top, clamped at 0.
				var top = Math.Max(gridView.GetContentOffsetY() + gridView.ContentOffsetTop, 0);
				var height = 0.0;

				// Vertically the adorners cover only the visible part of the content.
				if (gridView.CurrentHeight < gridView.ActualContentHeight - gridView.GetContentOffsetY())
				{
					height = gridView.CurrentHeight + Math.Min(0, gridView.GetContentOffsetY());
				}
				else
				{
					height = gridView.ActualContentHeight - Math.Max(0, gridView.GetContentOffsetY());
				}

				var left = colInfo.Offset;

				// left limit left so that scrolling can't goto -inf.
				if (isLeft)
				{
					// Fixed-left columns follow horizontal scrolling as their cells do, and their
					// left handle never scrolls the grid.
					var offsetX = gridView.GetContentOffsetX();

					if (offsetX > 0)
					{
						left += offsetX;
					}

					this._leftResizeHandle.WillGridScrollWhenColResizedLeft = false;
				}
				else if (isRight)
				{
					// if the gridview is wide, and the rightmost column is horizontally scrolled, the border adorner should adjust accordingly
					left = Math.Min(gridView.CurrentWidth + gridView.GetContentOffsetX() - this._fixedRightColumnTotalWidth + colInfo.Offset, gridView.ActualContentWidth - this._fixedRightColumnTotalWidth + colInfo.Offset);
				}

				adornerPanel.MeasureView(this._borderView, left, top, colInfo.ActualWidth, height, 1);

				// Handles are 80 units wide, scaled by Densify, and centered on the column's left
				// and right edges.
				var handleWidth = NativeUIUtility.Utility().Densify(80);
				var right = left + colInfo.ActualWidth - (handleWidth / 2);
				var leftHandleLeft = left - (handleWidth / 2);

				adornerPanel.MeasureView(this._leftResizeHandle, leftHandleLeft, top, handleWidth, height, 1);
				adornerPanel.MeasureView(this._rightResizeHandle, right, top, handleWidth, height, 1);

				// The capture view covers the whole content, so any click outside the handles ends
				// the resize.
				adornerPanel.MeasureView(this._interactionBlockingView, 0, 0, gridView.ActualContentWidth, gridView.ActualContentHeight, 1);
			}
		}

		/// <summary>
		/// Reads the width value from the data source's column definition, which the resize
		/// handlers edit.
		/// </summary>
		public double GetColumnWidth(CPGridViewDatasourceHelper dsh, int colIndex)
		{
			return dsh.GetColumnDefinitionForIndex(colIndex).Width.Value;
		}

		/// <summary>
		/// Stops every cell panel, passing moveToFinalPosition through, and runs the animation
		/// clean-up. Acts only when an animator is installed or the cell panel is still animating;
		/// the panel check covers animated renders that run without an animator, as in the move
		/// methods.
		/// </summary>
		public void StopAnimating(CPGridView gridView, bool moveToFinalPosition)
		{
			if (this.IsAnimating || gridView._cellPanel.IsCurrentlyAnimating)
			{
				this.StopAnimationForCellsInPanel(gridView._cellPanel, moveToFinalPosition);
				this.StopAnimationForCellsInPanel(gridView._fixedHeaderPanel, moveToFinalPosition);
				this.StopAnimationForCellsInPanel(gridView._headerPanel, moveToFinalPosition);
				this.StopAnimationForCellsInPanel(gridView._sectionPanel, moveToFinalPosition);
				this.StopAnimationForCellsInPanel(gridView._sectionFooterPanel, moveToFinalPosition);
				this.StopAnimationForCellsInPanel(gridView._fixedCellPanel, moveToFinalPosition);

				this.FinishedAnimating(gridView);
			}
		}

		void StopAnimationForCellsInPanel(CPGridViewCellsPanel panel, bool moveToFinalPosition)
		{
			panel.StopAnimation(moveToFinalPosition);
		}

		public bool IsAnimating
		{
			get { return (this._animator != null); }
		}

		public void ResetLockedCells()
		{
			if (this._lockedCells != null)
			{
				this._lockedCells.Clear();
			}
		}

		/// <summary>
		/// Recycles the cells the animator collected, clears the animator, optionally reloads or
		/// refreshes the grid, and then calls the animator's Finished. Cells that refuse recycling
		/// go to _lockedCells and are moved to -1000, -1000, out of sight.
		/// </summary>
		void FinishedAnimating(CPGridView gridView)
		{
			if (this._animator != null)
			{
				if (this._animator.CellsBeingRemoved != null)
				{
					var cellsBeingReomvedCount = this._animator.CellsBeingRemoved.Count;

					for (int i = 0; i < cellsBeingReomvedCount; i++)
					{
						var cell = (CPGridViewCellBase)this._animator.CellsBeingRemoved[i];

						if (cell.CanBeRecycled())
						{
							this.EnqueueReusableCell(cell);
						}
						else
						{
							if (this._lockedCells == null) 
							{
								this._lockedCells = new CPList();
							}

							this._lockedCells.Add(cell);

							cell.FrameX = cell.FrameY = -1000;

							this.MeasureCell(cell, cell.FrameX, cell.FrameY, cell.FrameW, cell.FrameH);
						}
					}

					this._animator.CellsBeingRemoved = null;
				}

				var theAnimator = this._animator;
				// Cleared before the follow-up layout, so that layout runs as if no animation were
				// active.
				this._animator = null;

				// NeedsFullLayoutAfterAnimating takes precedence over
				// RefreshVisibleCellsAfterAnimation.
				if (gridView.NeedsFullLayoutAfterAnimating)
				{
					gridView.UpdateData(true);
				}
				else if (theAnimator.RefreshVisibleCellsAfterAnimation)
				{
					gridView.RefreshVisibleCells(true);
				}

				theAnimator.Finished();
			}

			this._currentDuration = -1;
		}

		/// <summary>
		/// Moves every cell in the panel to its stored frame, inside the panel's animation when
		/// duration is non-zero. With a zero duration, frames are set and both blocks fire at once,
		/// the finish block with true.
		/// </summary>
		void AnimateCellsInPanel(double duration, CPGridViewCellsPanel panel, ExecutionBoolBlock finishBlock, ExecutionBlock afterSetFramesBlock)
		{
			if (duration == 0)
			{
				this.SetFramesForCellsInPanel(panel);

				if (afterSetFramesBlock != null)
				{
					afterSetFramesBlock();
				}

				if (finishBlock != null)
				{
					finishBlock(true);
				}

				return;
			}

			panel.Animate(duration, new ExecutionBlock(() =>
				{
					this.SetFramesForCellsInPanel(panel);

					if (afterSetFramesBlock != null)
					{
						afterSetFramesBlock();
					}
				}
				), finishBlock);
		}

		/// <summary>
		/// Applies each attached cell's stored frame; pooled cells (GridView null) are hidden
		/// instead.
		/// </summary>
		void SetFramesForCellsInPanel(CPGridViewCellsPanel panel)
		{
			var cells = panel.GetCells();

			var count = cells.Count;

			for (int i = 0; i < count; i++)
			{
				var cell = (CPGridViewCellBase)cells[i];

				if (cell.GridView != null)
				{
					this.MeasureCell(cell, cell.FrameX, cell.FrameY, cell.FrameW, cell.FrameH);
				}
				else if (!cell.IsHidden)
				{
					cell.IsHidden = true;
				}
			}
		}

		/// <summary>
		/// Makes sure a cell is registered for the path and type, and returns whether it was
		/// already visible. A visible cell of the same type is reused as is. One whose type changed
		/// is moved under its identifier plus "_removed" and left in previouslyUsedCells, so the
		/// end of Render removes it, and a new cell is requested. A null from the data source
		/// registers nothing.
		/// </summary>
		bool EnsureCell(CPGridView gridView, CPList previouslyUsedCells, CPCellPath path, CPCellType type)
		{
			var existing = false;

			CPGridViewCellBase cell = null;
			CPGridViewCellsPanel panel = null;

			// don't allow the identifier to change out from under users
			path.Update();

			// The lookup uses the identifier just refreshed from the path's indices.
			if (NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, path.Identifier))
			{
				cell = (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier];

				if (cell.CellType == type)
				{
					// we're about to update this cell, so we don't need to
					// remove it, and they already have the correct data, which saves 
					// the datasource time

					panel = (CPGridViewCellsPanel)cell.GetParent();
					previouslyUsedCells.Remove(cell.Path.Identifier);
					existing = true;
				}
				else
				{
					// the cell type has changed, which means that this cell can no longer 
					// be displayed for this spot, so we need to force get the data again
					// this happens when render occurs, but we change the rows and columns
					// to something different (it happens with the cell move animation we do
					// is used as an example

					// keep the cell because its still visible on the gird, but don't allow
					// us to find it again!
					string removedIdentifier = cell.Path.Identifier + "_removed";
					// The "_removed" key keeps the old cell reachable for the end-of-render sweep
					// while the original key is freed for the new cell.
					previouslyUsedCells.Remove(cell.Path.Identifier);
					previouslyUsedCells.Add(removedIdentifier);
					this.VisibleCellsByPath[removedIdentifier] = cell;
					// we need to get this path again loaded as dictionaries don't like broken items
					cell = null;

					// note this situation is caused by deleting a row
				}
			}

			if (cell == null)
			{
				// Reuse pools are open only during this call, so data source code that dequeues
				// receives recycled cells here.
				this._canDequeue = true;
				CPGridViewDatasourceHelper dh = gridView.GetDataSource();

				switch (type)
				{
					case CPCellType.Cell:
						panel = gridView._cellPanel;
						cell = dh.GetCell(gridView, path);
						break;
					case CPCellType.StretchRowCell:
						panel = gridView._cellPanel;
						cell = dh.GetCell(gridView, path);
						break;
					case CPCellType.FixedLeftCell:
						panel = gridView._fixedCellPanel;
						cell = dh.GetFixedLeftCell(gridView, path);
						break;
					case CPCellType.HeaderCell:
						panel = gridView._headerPanel;
						cell = dh.GetHeaderCell(gridView, path);
						break;
					case CPCellType.FixedLeftHeaderCell:
						panel = gridView._fixedHeaderPanel;
						cell = dh.GetFixedLeftHeaderCell(gridView, path);
						break;
					case CPCellType.RowSeparatorCell:
						panel = gridView._cellPanel;
						cell = dh.GetRowSeparatorCell(gridView, path.RowIndex, path.SectionIndex);
						break;
					case CPCellType.SectionHeaderCell:
						panel = gridView._sectionPanel;
						cell = dh.GetSectionHeaderCell(gridView, path.SectionIndex);
						break;
					case CPCellType.SectionFooterCell:
						panel = gridView._sectionFooterPanel;
						cell = dh.GetSectionFooterCell(gridView, path.SectionIndex);
						break;
					case CPCellType.FixedRightCell:
						panel = gridView._fixedCellPanel;
						cell = dh.GetFixedRightCell(gridView, path);
						break;
					case CPCellType.FixedRightHeaderCell:
						panel = gridView._fixedHeaderPanel;
						cell = dh.GetFixedRightHeaderCell(gridView, path);
						break;
				}

				this._canDequeue = false;

				// A null cell leaves the slot empty; LoadCell then finds no entry and lays nothing
				// out.
				if (cell == null)
				{
					return existing;
				}

				// A cell with no path is new: it gets a copy of the path and is added to its
				// panel. A reused cell already has a path, which is updated in place.
				if (cell.Path == null)
				{
					cell.Path = path.Copy();

					panel.AddCell(cell);
				}
				else
				{
					cell.Path.Update(path);
				}

				// Attached cells carry their grid; EnqueueReusableCell clears it again.
				cell.GridView = gridView;
				cell.OnAttached();

				// Registered under its own path's identifier, which matches path after the copy or
				// update.
				this.VisibleCellsByPath[cell.Path.Identifier] = cell;

				if (this.LayoutChangeDelegate != null)
				{
					this.LayoutChangeDelegate.OnCellAttached(cell);
				}
			}

			cell.CellType = type;
			cell.GridView = gridView;

			return existing;
		}

		/// <summary>
		/// Ensures a cell exists for the slot and, if one was registered, lays it out at the given
		/// frame; cells EnsureCell did not find visible count as new.
		/// </summary>
		void LoadCell(CPGridView gridView, CPList previouslyUsedCells, CPCellPath path, CPCellType type, double x, double y, double w, double h, bool animate)
		{
			var existing = this.EnsureCell(gridView, previouslyUsedCells, path, type);

			if (NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, path.Identifier))
			{
				CPGridViewCellBase cell = (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier];
				CPGridViewCellsPanel panel = (CPGridViewCellsPanel)cell.GetParent();

				this.LayoutCell(gridView, cell, panel, x, y, w, h, !existing, animate);
			}
		}

		/// <summary>
		/// Stores the target frame first, then sets where the cell appears now. Without animation
		/// it goes straight to the target; with an animator it goes to the animator's chosen start;
		/// an existing cell animating without an animator stays where it was.
		/// SetFramesForCellsInPanel later moves cells to the stored frame inside the panel
		/// animation.
		/// </summary>
		void LayoutCell(CPGridView gridView, CPGridViewCellBase cell, CPGridViewCellsPanel panel, double x, double y, double w, double h, bool newCell, bool animate)
		{
			// remember the old frame so we can animate correctly
			double oldTop = cell.FrameY;
			double oldLeft = cell.FrameX;
			double oldWidth = cell.FrameW;
			double oldHeight = cell.FrameH;

			// set the new frame
			cell.StoreFrame(x, y, w, h);

			if (!animate)
			{
				this.MeasureCell(cell, x, y, w, h);
			}
			else if (this._animator != null)
			{
				// let the animator animate the frame change how it wants
				if (newCell)
				{
					// The target frame is already stored, so the animator only chooses where the
					// cell appears before the animation moves it there.
					this._animator.MeasureNewCellToLocation(this, cell);
				}
				else
				{
					this._animator.AdjustExistingCellBeingLayedOut(this, cell, oldLeft, oldTop, oldWidth, oldHeight);
				}
			}
			else if (newCell)
			{
				this.MeasureCell(cell, x, y, w, h);
			}

			// Every laid-out cell is listed as visible, whether new or reused.
			this._visibleCells.Add(cell.Path);

			if (newCell)
			{
				cell.WasMarkedVisible();
			}
		}

		/// <summary>
		/// Places the cell in its parent panel and reports it to the layout delegate, unless the
		/// cell handles the position itself through CellLocationChangedInViewport.
		/// </summary>
		public void MeasureCell(CPGridViewCellBase cell, double x, double y, double w, double h)
		{
			bool wasAdjusted = this.AdjustCellLocation(cell, x, y, w, h);

			if (!wasAdjusted)
			{
				CPGridViewCellsPanelBase parent = (CPGridViewCellsPanelBase)cell.GetParent();

				if (parent != null)
				{
					parent.MeasureView(cell, x, y, w, h, cell.FrameOpacity);

					if (this.LayoutChangeDelegate != null)
					{
						this.LayoutChangeDelegate.OnCellMeasured(cell, x, y, w, h, cell.FrameOpacity);
					}
				}
			}
		}

		/// <summary>
		/// Passes the cell its position as fractions of the content size, measured from the scroll
		/// offset plus one column or row spacing. For example, x 510, column spacing 10, scroll 0
		/// and content width 1000 give 0.5.
		/// </summary>
		public bool AdjustCellLocation(CPGridViewCellBase cell, double x, double y, double w, double h)
		{
			// compute x and y to be in 0, 1 space 
			var gridView = cell.GridView;

			var horizontalSpaceMinusCell = gridView.GetContentWidth();
			var verticalSpaceMinusCell = gridView.GetContentHeight();

			double rightX, topY;

			rightX = (x - gridView.ColumnSpacing - gridView.GetContentOffsetX()) / horizontalSpaceMinusCell;
			topY = (y - gridView.RowSpacing - gridView.GetContentOffsetY()) / verticalSpaceMinusCell;

			return cell.CellLocationChangedInViewport(rightX, topY, x, y, w, h);
		}

		/// <summary>
		/// Shifts the visible cells after each inserted cell one slot forward in row-major order,
		/// then renders animated so they slide into place. Bounds are recomputed and the scroll
		/// adjusted with rendering suppressed, and any running animation is stopped before the new
		/// animator is installed.
		/// </summary>
		public void InsertCells(CPGridView gridView, CPList paths, CPGridViewCellAnimator animator)
		{
			if (paths.Count == 0) return;

			var currentOffset = gridView.GetContentOffsetY();
			var currentOffsetX = gridView.GetContentOffsetX();
			var beforeSectionCount = this.Sections.Count;

			// Rendering stays off until the scroll position is set, so no pass draws the new
			// bounds at the old offset.
			this._ignoreRender = true;

			this._ignoreDyanmicRowHeights = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreDyanmicRowHeights = false;

			var newSectionCount = this.Sections.Count;

			// The animator picks the new scroll position; the distance moved is kept on the
			// animator for its own measurements.
			var newPositon = animator.AdjustVerticalScrollPosition(this, gridView, currentOffset);
			animator.DifferenceInVerticalScrollPosition = currentOffset - newPositon;

			var newPositonX = animator.AdjustHorizontalScrollPosition(this, gridView, currentOffsetX);
			animator.DifferenceInHorizontalScrollPosition = currentOffsetX - newPositonX;

			gridView.ScrollTo(newPositonX, newPositon);

			this._ignoreRender = false;

			// Stopping the previous animation first lets it recycle its cells before this animator
			// is installed.
			this.StopAnimating(gridView, false);

			this._animator = animator;
			this._currentDuration = this._animator.Duration;

			CPDictionary newVisibleCellsByPath = null;

			var pathCount = paths.Count;

			var sectionIndexOfHigherSections = -1000;

			if (newSectionCount != beforeSectionCount)
			{
				sectionIndexOfHigherSections = ((CPRowPath)paths[0]).SectionIndex;
			}

			// With row separators, each inserted path also gets a separator path for its row.
			if (gridView.RowSeparatorHeight > 0)
			{
				// we just*doubled the number of paths to insert because we insert the separators as well
				// but we iterate over the original count below, so we don't do the work twice
				for (int i = 0; i < pathCount; i++)
				{
					var rowPath = (CPCellPath)paths[i];

					paths.Add(new CPCellPath(rowPath.RowIndex, rowPath.SectionIndex, CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX));
				}

				// refresh the count
				pathCount = paths.Count;
			}

			for (int i = 0; i < pathCount; i++)
			{
				var rowPath = (CPCellPath)paths[i];
				// Each pass renames cells, so the next pass looks them up in the dictionary the
				// previous pass built.
				var visibleCells = newVisibleCellsByPath == null ? this.VisibleCellsByPath : newVisibleCellsByPath;

				// Each pass builds a fresh dictionary because shifted paths change their
				// identifiers.
				newVisibleCellsByPath = new CPDictionary();

				var visibleCellCount = this._visibleCells.Count;

				for (int j = 0; j < visibleCellCount; j++)
				{
					var path = (CPCellPath)this._visibleCells[j];
					var visibleCell = (CPGridViewCellBase)visibleCells[path.Identifier];

					if (path.SectionIndex <= sectionIndexOfHigherSections)
					{
						path.SectionIndex += 1;
						path.Update();
					}

					if (path.SectionIndex == rowPath.SectionIndex && path.RowIndex >= rowPath.RowIndex)
					{
						// Row-major shift: with 3 columns and an insert at row 2, column 1, (2,1)
						// becomes (2,2), (2,2) wraps to (3,0) and (4,0) becomes (4,1).
						if (path.RowIndex != rowPath.RowIndex || path.ColumnIndex >= rowPath.ColumnIndex)
						{
							var cols = this.Columns.Count;

							path.ColumnIndex += 1;

							if (path.ColumnIndex >= cols)
							{
								path.ColumnIndex = 0;
								path.RowIndex += 1;
							}

							path.Update();
						}
					}

					newVisibleCellsByPath[path.Identifier] = visibleCell;
				}
			}

			// The last pass's dictionary becomes the visible set; Render then finds each cell
			// under its new path.
			this.VisibleCellsByPath = newVisibleCellsByPath;

			this.Render(gridView, true);
		}

		/// <summary>
		/// Like InsertCells, but by whole rows: visible rows at or after each inserted row move
		/// down one, except section header and footer pseudo-rows. Each inserted path is reported
		/// to the animator.
		/// </summary>
		public void InsertRows(CPGridView gridView, CPList paths, CPGridViewCellAnimator animator)
		{
			if (paths.Count == 0) return;

			var currentOffset = gridView.GetContentOffsetY();
			var currentOffsetX = gridView.GetContentOffsetX();
			var beforeSectionCount = this.Sections.Count;

			this._ignoreRender = true;
			this._ignoreDyanmicRowHeights = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreDyanmicRowHeights = false;

			var newSectionCount = this.Sections.Count;

			var newPositon = animator.AdjustVerticalScrollPosition(this, gridView, currentOffset);
			animator.DifferenceInVerticalScrollPosition = currentOffset - newPositon;

			var newPositonX = animator.AdjustHorizontalScrollPosition(this, gridView, currentOffsetX);
			animator.DifferenceInHorizontalScrollPosition = currentOffsetX - newPositonX;

			gridView.ScrollTo(newPositonX, newPositon);

			this._ignoreRender = false;

			this.StopAnimating(gridView, false);

			this._animator = animator;
			this._currentDuration = this._animator.Duration;

			CPDictionary newVisibleCellsByPath = null;

			var pathCount = paths.Count;

			// Defaults to the section count, which no visible path reaches. When the section count
			// changed, the first path's section is taken, and visible sections from it on move up
			// one index.
			var sectionIndexOfHigherSections = this.Sections.Count;

			if (newSectionCount != beforeSectionCount)
			{
				sectionIndexOfHigherSections = ((CPRowPath)paths[0]).SectionIndex;
			}

			for (int i = 0; i < pathCount; i++)
			{
				var rowPath = (CPRowPath)paths[i];

				animator.AddPathBeingInserted(this, rowPath);

				var visibleCells = newVisibleCellsByPath == null ? this.VisibleCellsByPath : newVisibleCellsByPath;

				newVisibleCellsByPath = new CPDictionary();

				var visibleCellCount = this._visibleCells.Count;

				for (int j = 0; j < visibleCellCount; j++)
				{
					var path = (CPCellPath)this._visibleCells[j];
					var visibleCell = (CPGridViewCellBase)visibleCells[path.Identifier];

					if (path.SectionIndex >= sectionIndexOfHigherSections)
					{
						path.SectionIndex += 1;
						path.Update();
					}

					// Paths are applied in list order, so with ascending rows each shift includes
					// the earlier ones; inserting rows 5 and 6 moves old row 5 to 6 and then to 7.
					if (path.SectionIndex == rowPath.SectionIndex && path.RowIndex >= rowPath.RowIndex && path.RowIndex != CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX && path.RowIndex != CPGridView.CPGRIDVIEWCELL_SECTION_FOOTER_ROW_INDEX)
					{
						path.RowIndex += 1;
						path.Update();
					}

					newVisibleCellsByPath[path.Identifier] = visibleCell;
				}
			}

			this.VisibleCellsByPath = newVisibleCellsByPath;

			this.Render(gridView, true);
		}

		/// <summary>
		/// Hands the removed cells to the animator, shifts the remaining visible cells back one
		/// slot in row-major order, rebuilds the visible lists and renders animated.
		/// </summary>
		public void RemoveCells(CPGridView gridView, CPList paths, CPGridViewCellAnimator animator)
		{
			if (paths.Count == 0) return;

			var currentOffset = gridView.GetContentOffsetY();
			var currentOffsetX = gridView.GetContentOffsetX();

			this._ignoreRender = true;
			var beforeSectionCount = this.Sections.Count;

			this._ignoreDyanmicRowHeights = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreDyanmicRowHeights = false;

			var newSectionCount = this.Sections.Count;

			var newPositon = animator.AdjustVerticalScrollPosition(this, gridView, currentOffset);
			animator.DifferenceInVerticalScrollPosition = currentOffset - newPositon;

			var newPositonX = animator.AdjustHorizontalScrollPosition(this, gridView, currentOffsetX);
			animator.DifferenceInHorizontalScrollPosition = currentOffsetX - newPositonX;

			gridView.ScrollTo(newPositonX, newPositon);

			this._ignoreRender = false;

			this.StopAnimating(gridView, false);

			this._animator = animator;
			this._currentDuration = this._animator.Duration;

			var sectionIndexOfHigherSections = this.Sections.Count;

			if (newSectionCount != beforeSectionCount)
			{
				sectionIndexOfHigherSections = ((CPRowPath)paths[0]).SectionIndex;
			}

			var pathCount = paths.Count;

			if (gridView.RowSeparatorHeight > 0)
			{
				// we just*doubled the number of paths to remove because we remove the
				//  separators as well, but we iterate over the original count below,
				//  so we don't do the work twice

				for (int i = 0; i < pathCount; i++)
				{
					var rowPath = (CPCellPath)paths[i];

					paths.Add(new CPCellPath(rowPath.RowIndex, rowPath.SectionIndex, CPGridView.CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX));
				}

				// refresh the count
				pathCount = paths.Count;
			}

			// Only removed cells that are currently visible are animated out.
			for (int i = 0; i < pathCount; i++)
			{
				var rowPath = (CPCellPath)paths[i];
				var visibleCell = gridView.CellAtPath(rowPath);

				if (visibleCell != null)
				{
					// it's possible the cell is not currently visible (if we are inserting rows way below where we are scrolled to, and there are no new visible rows).

					animator.AddCellBeingRemoved(this, visibleCell);

					// Removed cells leave the dictionary, so the sweep below keeps only the cells
					// still present.
					this.VisibleCellsByPath.Remove(rowPath.Identifier);
				}
			}

			var visibleCellCount = this._visibleCells.Count;

			// we have to put some position/z on the cells still around so that they animate "behind" the removed cells animating
			var visibleCellsToKeep = new CPList();

			// this list will be packed with the adjusted visible cells path at the end
			for (int i = 0; i < visibleCellCount; i++)
			{
				var path = (CPCellPath)this._visibleCells[i];

				if (NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, path.Identifier))
				{
					// When a section disappeared, its remaining visible cells are removed too, and
					// later sections move down one index.
					if (path.SectionIndex == sectionIndexOfHigherSections)
					{
						// remove stragglers,

						animator.AddCellBeingRemoved(this, (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier]);
						this.VisibleCellsByPath.Remove(path.Identifier);
					}
					else
					{
						// Kept cells are collected so the visible lists can be rebuilt from their
						// updated paths.
						visibleCellsToKeep.Add(this.VisibleCellsByPath[path.Identifier]);

						if (path.SectionIndex > sectionIndexOfHigherSections)
						{
							path.SectionIndex -= 1;
							path.Update();
						}

						for (int j = 0; j < pathCount; j++)
						{
							var rowPath = (CPCellPath)paths[j];

							if (path.SectionIndex == rowPath.SectionIndex && path.SectionIndex != sectionIndexOfHigherSections && path.RowIndex >= rowPath.RowIndex)
							{
								// Row-major shift back: with 3 columns and cell (2,1) removed,
								// (2,2) becomes (2,1) and (3,0) wraps to (2,2).
								if (path.RowIndex != rowPath.RowIndex || path.ColumnIndex > rowPath.ColumnIndex)
								{
									// NOTE: this can make the grid "jump" a few pixels because the header will render at a slightly higher content offset than desired, but that will be updated at the end of the render when we recalc the location of header cells

									if (path.SectionIndex < this.Sections.Count)
									{
										var cols = this.Columns.Count;

										path.ColumnIndex -= 1;

										if (path.ColumnIndex < 0)
										{
											path.ColumnIndex = cols - 1;
											path.RowIndex -= 1;
										}

										path.Update();
									}
								}
							}
						}
					}
				}
			}

			// Rebuilt from the kept cells' own paths; when two end up with the same identifier,
			// the later one is left out of both lists.
			this._visibleCells = new CPList();
			this.VisibleCellsByPath.Clear();

			var c = visibleCellsToKeep.Count;

			for (int i = 0; i < c; i++)
			{
				CPGridViewCellBase cell = (CPGridViewCellBase)visibleCellsToKeep[i];
				CPCellPath path = cell.Path;

				if (!NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, path.Identifier))
				{
					this.VisibleCellsByPath[path.Identifier] = cell;
					this._visibleCells.Add(cell.Path);
				}
			}

			this.Render(gridView, true);
		}

		/// <summary>
		/// Animates out every visible cell of each removed row, moves later rows up, rebuilds the
		/// visible lists and renders animated.
		/// </summary>
		public void RemoveRows(CPGridView gridView, CPList paths, CPGridViewCellAnimator animator)
		{
			if (paths.Count == 0) return;

			var currentOffset = gridView.GetContentOffsetY();
			var currentOffsetX = gridView.GetContentOffsetX();

			this._ignoreRender = true;
			var beforeSectionCount = this.Sections.Count;

			this._ignoreDyanmicRowHeights = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreDyanmicRowHeights = false;

			var newSectionCount = this.Sections.Count;

			var newPositon = animator.AdjustVerticalScrollPosition(this, gridView, currentOffset);
			animator.DifferenceInVerticalScrollPosition = currentOffset - newPositon;

			var newPositonX = animator.AdjustHorizontalScrollPosition(this, gridView, currentOffsetX);
			animator.DifferenceInHorizontalScrollPosition = currentOffsetX - newPositonX;

			gridView.ScrollTo(newPositonX, newPositon);

			this._ignoreRender = false;

			this.StopAnimating(gridView, false);

			this._animator = animator;
			this._currentDuration = this._animator.Duration;

			var sectionIndexOfHigherSections = this.Sections.Count;

			if (newSectionCount != beforeSectionCount)
			{
				sectionIndexOfHigherSections = ((CPRowPath)paths[0]).SectionIndex;
			}

			var pathCount = paths.Count;
			var visibleCellCount = this._visibleCells.Count;

			for (int i = 0; i < pathCount; i++)
			{
				var rowPath = (CPRowPath)paths[i];

				for (int j = 0; j < visibleCellCount; j++)
				{
					var path = (CPCellPath)this._visibleCells[j];

					// Matches every column of the row, so separator and fixed cells leave too.
					if (path.RowIndex == rowPath.RowIndex && path.SectionIndex == rowPath.SectionIndex)
					{
						var visibleCell = gridView.CellAtPath(path);

						animator.AddCellBeingRemoved(this, visibleCell);
						this.VisibleCellsByPath.Remove(path.Identifier);
					}
				}
			}

			// we have to put some position/z on the cells still around so that they animate "behind" the removed cells animating
			var visibleCellsToKeep = new CPList();

			// this list will be packed with the adjusted visible cells path at the end
			for (int i = 0; i < visibleCellCount; i++)
			{
				var path = (CPCellPath)this._visibleCells[i];

				if (NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, path.Identifier))
				{
					visibleCellsToKeep.Add(this.VisibleCellsByPath[path.Identifier]);

					var newSection = path.SectionIndex;

					if (path.SectionIndex >= sectionIndexOfHigherSections)
					{
						path.SectionIndex -= 1;
						path.Update();
					}

					// Compared with the section and row the cell had before this call, so each
					// removed row at or above it counts once whatever the path order. Removing
					// rows 2 and 4 moves row 5 to 3 and row 3 to 2.
					var newRow = path.RowIndex;

					for (int j = 0; j < pathCount; j++)
					{
						var rowPath = (CPRowPath)paths[j];

						if (newSection == rowPath.SectionIndex && newRow >= rowPath.RowIndex && path.RowIndex != CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX && path.RowIndex != CPGridView.CPGRIDVIEWCELL_SECTION_FOOTER_ROW_INDEX)
						{
							path.RowIndex -= 1;
							path.Update();
						}
					}
				}
			}

			this._visibleCells = new CPList();
			this.VisibleCellsByPath.Clear();

			var c = visibleCellsToKeep.Count;

			for (int i = 0; i < c; i++)
			{
				CPGridViewCellBase cell = (CPGridViewCellBase)visibleCellsToKeep[i];
				CPCellPath path = cell.Path;

				if (!NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, path.Identifier))
				{
					this.VisibleCellsByPath[path.Identifier] = cell;
					this._visibleCells.Add(cell.Path);
				}
			}

			this.Render(gridView, true);
		}

		/// <summary>
		/// Finds the row and column under a viewport point, in the first section only, for
		/// fixed-left or scrolling columns. Fixed-right columns and any miss give the invalid path
		/// (-1, -1, -1). Scrolling columns add the horizontal scroll to x. The row search starts at
		/// the first rendered row, and a row not found stays -1.
		/// </summary>
		public CPCellPath VisibleCellAtPoint(CPGridView gridView, double x, double y, CPGridViewFixedColumnDirection direction, int maxColumns)
		{
			CPList columns;

			if (direction == CPGridViewFixedColumnDirection.Left)
			{
				columns = this.FixedLeftColumns;
			}
			else if (direction == CPGridViewFixedColumnDirection.None)
			{
				columns = this.Columns;
				x += gridView.GetContentOffsetX();
			}
			else
			{
				return CPCellPath.CreateInvalidCellPath();
			}

			var columnIndex = ColumnIndex(columns, x, maxColumns);

			// ColumnIndex returns the column count when x is past the last column.
			if (columnIndex == -1 || columnIndex == Math.Min(columns.Count, maxColumns))
			{
				return CPCellPath.CreateInvalidCellPath();
			}

			if (this.Sections.Count == 0) 
			{
				return CPCellPath.CreateInvalidCellPath();
			}

			CPGridSectionInfo sectionInfo = (CPGridSectionInfo)this.Sections[0];

			if (y < sectionInfo.GetSectionTop())
			{
				return CPCellPath.CreateInvalidCellPath();
			}

			var numberOfRows = sectionInfo.NumberOfRows;

			if (numberOfRows == 0)
			{
				return CPCellPath.CreateInvalidCellPath();
			}

			// Row tops are in content coordinates, so the vertical scroll is added to y.
			var top = y + gridView.GetContentOffsetY();
			// A point below the bottom of the last row gives the invalid path.
			var totalHeight = sectionInfo.GetRowTop(numberOfRows - 1) + sectionInfo.GetFullRowHeight(numberOfRows - 1);

			if (top > totalHeight)
			{
				return CPCellPath.CreateInvalidCellPath();
			}


			// there might be a header and footer to skip
			var first = this.GetFirstNonHeaderRow();

			var rowIndex = -1;

			for (int i = first; i < sectionInfo.NumberOfRows; i++)
			{
				var rowTop = sectionInfo.GetRowTop(i);
				var rowHeight = sectionInfo.GetFullRowHeight(i);

				if (top >= rowTop && top <= rowTop + rowHeight)
				{
					rowIndex = i;
					break;
				}
			}

			return new CPCellPath(rowIndex, 0, columnIndex, direction);
		}

		/// <summary>
		/// First non-negative row in _visibleCells, which after a render is the topmost rendered
		/// row; 0 when there is none.
		/// </summary>
		int GetFirstNonHeaderRow()
		{
			var visibleCellCount = this._visibleCells.Count;

			for (int i = 0; i < visibleCellCount; i++)
			{
				var path = (CPCellPath)this._visibleCells[i];

				if (path.RowIndex >= 0)
				{
					return path.RowIndex;
				}
			}

			return 0;
		}

		/// <summary>
		/// Returns the last of the first maxColumns columns whose Offset is at or before x, so an x
		/// in a gap belongs to the column before it. Gives -1 for no columns or x before the first
		/// column, and the count for x past the last column's right edge. With offsets 0, 100, 200
		/// and width 90: x 150 → 1, x 95 → 0, x 300 → 3.
		/// </summary>
		static int ColumnIndex(CPList cols, double x, int maxColumns)
		{
			var count = Math.Min(cols.Count, maxColumns);

			if (count == 0)
			{
				return -1;
			}

			var columnInfo = (CPColumnInfo)cols[count - 1];
		
			// see if we're past the right side...if so return the difference
			if (x > columnInfo.Offset + columnInfo.ActualWidth)
			{
				return count;
			}

			var i = 0;

			// loop through the columns looking for it
			for (i = 0; i < count; i++)
			{
				columnInfo = (CPColumnInfo)cols[i];

				if (x < columnInfo.Offset)
				{
					break;
				}
			}

			return i - 1;
		}

		/// <summary>
		/// Maps a content point to the nearest cell path, starting from (0, 0, 0). It takes the
		/// last section starting at or above y; within it, the last row starting at or above y, or
		/// the header row when y is in the header; and the last column starting at or left of x. A
		/// y below a section gives that section's last row.
		/// </summary>
		public CPCellPath CellAtPoint(double x, double y)
		{
			var s = 0;
			var r = 0;
			var c = 0;

			var count = this.Sections.Count;

			for (int i = 0; i < count; i++)
			{
				r = 0;
				CPGridSectionInfo info = (CPGridSectionInfo)this.Sections[i];

				// Sections are in offset order, so the first one starting below y ends the search.
				if (y < info.GetSectionTop()) break;

				s = i;

				if (y <= info.GetSectionBottom())
				{
					if (info.HeaderHeight > 0)
					{
						r = CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
					}

					for (int j = 0; j < info.NumberOfRows; j++)
					{
						double rowTop = info.GetRowTop(j);
						double rowHeight = info.GetFullRowHeight(j);

						if (y < rowTop) break;
						r = j;
						if (y <= rowTop + rowHeight) break;
					}

					break;
				}
				else
				{
					r = info.NumberOfRows - 1;
				}
			}

			count = this.Columns.Count;

			for (int i = 0; i < count; i++)
			{
				CPColumnInfo info = (CPColumnInfo)this.Columns[i];

				if (x < info.Offset) break;

				c = i;

				if (x <= info.Offset + info.ActualWidth) break;
			}

			return new CPCellPath(r, s, c);
		}

		/// <summary>
		/// Offset of a scrolling column; 0 when the index is out of range.
		/// </summary>
		public double GetXForCell(int col)
		{
			if (this.Columns.Count > col)
			{
				return ((CPColumnInfo)this.Columns[col]).Offset;
			}

			return 0;
		}

		public double GetYForCell(int row, int section)
		{
			return ((CPGridSectionInfo)this.Sections[section]).GetRowTop(row);
		}

		/// <summary>
		/// Reorders visible cells within one section as a list move in the data source's normalized
		/// order, then rebuilds the visible lists and renders animated. Moving 2 to 5: the moved
		/// cell becomes 5, and 3, 4, 5 slide back to 2, 3, 4. Moving 5 to 2: 2, 3, 4 slide forward
		/// to 3, 4, 5.
		/// </summary>
		public void MoveCell(CPGridView gridView, int fromSection, int fromRow, int fromColumn, int toSection, int toRow, int toColumn)
		{
			this._ignoreRender = true;

			this._ignoreDyanmicRowHeights = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreDyanmicRowHeights = false;

			this._ignoreRender = false;

			this.StopAnimating(gridView, false);

			// cells that our going to change need to be removed
		
			var visibleCellCount = this._visibleCells.Count;
			var pathsAfter = new CPList();
			var cellsAfter = new CPList();

			CPGridViewDatasourceHelper dh = gridView.GetDataSource();

			var from = dh.NormalizePath(new CPCellPath(fromRow, fromSection, fromColumn));
			var to = dh.NormalizePath(new CPCellPath(toRow, toSection, toColumn));

			for (int i = 0; i < visibleCellCount; i++)
			{
				var path = (CPCellPath)this._visibleCells[i];

				pathsAfter.Add(path);

				var cellAfter = (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier];

				cellsAfter.Add(cellAfter);

				// Paths with any negative index are left as they are.
				if (path.RowIndex >= 0 && path.SectionIndex >= 0 && path.ColumnIndex >= 0)
				{
					var normalized = dh.NormalizePath(path);

					if (normalized != null && fromSection == toSection && path.SectionIndex == fromSection)
					{
						// if the cell we're moving is before the path we're checking remove this path
						var adjusted = false;

						// is it the cell we moved?
						if (normalized.RowIndex == from.RowIndex)
						{
							// yes, move it to the new row
							normalized.RowIndex = to.RowIndex;
							adjusted = true;
						}
							// cell moved before to (early)
						else if (from.RowIndex < to.RowIndex)
						{
							// moved cells are  those "after" the moved cell but still less than the drop location
							if (normalized.RowIndex > from.RowIndex && normalized.RowIndex <= to.RowIndex)
							{
								// pull these back to fill the hole left by the moved cell, but don't change the length of the section
								normalized.RowIndex -= 1;
								adjusted = true;
							}
						}
							// cell moved after to (later)
						else if (to.RowIndex < from.RowIndex)
						{
							// set the insert cell one more than it
							if (normalized.RowIndex < from.RowIndex && normalized.RowIndex >= to.RowIndex)
							{
								// they need to slide down
								normalized.RowIndex += 1;
								adjusted = true;
							}
						}
						
						if (adjusted)
						{
							// The move is computed on the normalized path and converted back with
							// DeNormalizePath before the identifier is refreshed.
							CPCellPath denormalized = dh.DeNormalizePath(normalized);

							path.RowIndex = denormalized.RowIndex;
							path.ColumnIndex = denormalized.ColumnIndex;
							path.SectionIndex = denormalized.SectionIndex;

							// paths are identity based on the section, row, and column, etc because the cells are stores in a dictionary by identity
							path.Update();
						}
					}
				}
			}

			// Cells are re-keyed from their updated paths; cellsAfter holds the same cells in the
			// same order as pathsAfter.
			this.VisibleCellsByPath.Clear();

			var c = pathsAfter.Count;

			for (int i = 0; i < c; i++)
			{
				var cell = (CPGridViewCellBase)cellsAfter[i];
				this.VisibleCellsByPath[cell.Path.Identifier] = cell;
			}

			this._visibleCells = pathsAfter;

			this.Render(gridView, true);
		}

		/// <summary>
		/// Renumbers visible rows for a row move. Within one section it is a list move. Across
		/// sections the moved row takes its new section and row, later rows in the old section move
		/// up, and rows at or after the target in the new section move down; section header rows
		/// are excepted.
		/// </summary>
		public void MoveRow(CPGridView gridView, int fromSection, int from, int toSection, int to)
		{
			this._ignoreRender = true;
            this._ignoreDyanmicRowHeights = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreDyanmicRowHeights = false;
			this._ignoreRender = false;

			this.StopAnimating(gridView, false);

			// cells that our going to change need to be removed

			var visibleCellCount = this._visibleCells.Count;
			var pathsAfter = new CPList();
			var cellsAfter = new CPList();

			for (int i = 0; i < visibleCellCount; i++)
			{
				var path = (CPCellPath)this._visibleCells[i];

				pathsAfter.Add(path);

				var cellAfter = (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier];

				cellsAfter.Add(cellAfter);

				if (fromSection == toSection)
				{
					// if the cell we're moving is before the path we're checking remove this path
					if (path.SectionIndex == fromSection)
					{
						// is it the cell we moved?
						if (path.RowIndex == from)
						{
							// yes, move it to the new row
							path.RowIndex = to;
						}
							// cell moved before to (early)
						else if (from < to)
						{
							// moved cells are  those "after" the moved cell but still less than the drop location
							if (path.RowIndex > from && path.RowIndex <= to)
							{
								// pull these back to fill the hole left by the moved cell
								path.RowIndex -= 1;
							}
						}
							// cell moved after to (later)
						else if (to < from)
						{
							// set the insert cell one more than it
							if (path.RowIndex < from && path.RowIndex >= to)
							{
								// they need to slide down
								path.RowIndex += 1;
							}
						}

						// this keeps the identifier updated which allows the dictionary to function
						path.Update();
					}
				}
				else
				{
					// sections are the same and we're not a header cell
					// don't adjust header cells, header cell paths don't change here

					if (path.RowIndex == from && path.SectionIndex == fromSection)
					{
						// For example, moving row 3 of section 0 to row 1 of section 1 turns
						// section 0's row 4 into 3 and section 1's row 1 into 2.
						path.RowIndex = to;
						path.SectionIndex = toSection;

						path.Update();
					}
					else if (path.RowIndex != CPGridView.CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
					{
						if (path.SectionIndex == fromSection && path.RowIndex > from)
						{
							path.RowIndex -= 1;
							path.Update();
						}
						else if (path.SectionIndex == toSection && path.RowIndex >= to)
						{
							path.RowIndex += 1;
							path.Update();
						}
					}
				}
			}

			this.VisibleCellsByPath.Clear();

			var c = pathsAfter.Count;

			for (int i = 0; i < c; i++)
			{
				CPGridViewCellBase cell = (CPGridViewCellBase)cellsAfter[i];
				this.VisibleCellsByPath[cell.Path.Identifier] = cell;
			}

			this._visibleCells = pathsAfter;

			this.Render(gridView, true);
		}

		/// <summary>
		/// Renumbers the visible cells of one column group (fixed-left, scrolling or fixed-right)
		/// as a list move, lays the columns out again and animates only that group.
		/// </summary>
		public void MoveColumn(CPGridView gridView, CPGridViewFixedColumnDirection direction, int from, int to)
		{
			this._ignoreRender = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreRender = false;

			this.StopAnimating(gridView, false);

			// cells that our going to change need to be removed

			var visibleCellCount = this._visibleCells.Count;
			var pathsAfter = new CPList();
			var cellsAfter = new CPList();

			for (int i = 0; i < visibleCellCount; i++)
			{
				var path = (CPCellPath)this._visibleCells[i];

				pathsAfter.Add(path);

				var cellAfter = (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier];

				cellsAfter.Add(cellAfter);

				if (path.FixedColumnDirection == direction)
				{
					// if the cell we're moving is before the path we're checking remove this path
					// is it the cell we moved?
					if (path.ColumnIndex == from)
					{
						// yes, move it to the new row
						path.ColumnIndex = to;
					}
						// cell moved before to (early)
					else if (from < to)
					{
						// moved cells are  those "after" the moved cell but still less than the drop location
						if (path.ColumnIndex > from && path.ColumnIndex <= to)
						{
							// pull these back to fill the hole left by the moved cell
							path.ColumnIndex -= 1;
						}
					}
						// cell moved after to (later)
					else if (to < from)
					{
						if (path.ColumnIndex < from && path.ColumnIndex >= to)
						{
							// they need to slide down
							path.ColumnIndex += 1;
						}
					}

					path.Update();
				}
			}

			this.VisibleCellsByPath.Clear();

			var c = pathsAfter.Count;

			for (int i = 0; i < c; i++)
			{
				var cell = (CPGridViewCellBase)cellsAfter[i];
				this.VisibleCellsByPath[cell.Path.Identifier] = cell;
			}

			this._visibleCells = pathsAfter;

			this.EnsureColumnWidths(gridView);

			// Scrolling-column moves animate the scrolling cells; fixed-column moves animate the
			// fixed cells and separators.
			var animationType = this.RenderAnimationTypeNonFixedCells;

			if (direction != CPGridViewFixedColumnDirection.None)
			{
				animationType = this.RenderAnimationTypeFixedCells;
			}

			this.RenderForAnimationType(gridView, animationType);
		}

		/// <summary>
		/// Renumbers every visible path, headers included, for a section list move, then renders
		/// animated.
		/// </summary>
		public void MoveSection(CPGridView gridView, int from, int to)
		{
			this._ignoreRender = true;
            this._ignoreDyanmicRowHeights = true;
			this.InvalidateBounds(gridView, false);
			this._ignoreDyanmicRowHeights = false;

			this._ignoreRender = false;

			this.StopAnimating(gridView, false);

			// cells that our going to change need to be removed

			var visibleCellCount = this._visibleCells.Count;
			var pathsAfter = new CPList();
			var cellsAfter = new CPList();

			for (int i = 0; i < visibleCellCount; i++)
			{
				var path = (CPCellPath)this._visibleCells[i];

				pathsAfter.Add(path);

				var cellAfter = (CPGridViewCellBase)this.VisibleCellsByPath[path.Identifier];

				cellsAfter.Add(cellAfter);

				// if the cell we're moving is before the path we're checking remove this path
				// is it the cell we moved?
				if (path.SectionIndex == from)
				{
					// yes, move it to the new row
					path.SectionIndex = to;
				}
					// cell moved before to (early)
				else if (from < to)
				{
					// moved cells are  those "after" the moved cell but still less than the drop location
					if (path.SectionIndex > from && path.SectionIndex <= to)
					{
						// pull these back to fill the hole left by the moved cell
						path.SectionIndex -= 1;
					}
				}
					// cell moved after to (later)
				else if (to < from)
				{
					// set the insert cell one more than it
					if (path.SectionIndex < from && path.SectionIndex >= to)
					{
						// they need to slide down
						path.SectionIndex += 1;
					}
				}

				path.Update();
			}

			this.VisibleCellsByPath.Clear();

			var c = pathsAfter.Count;

			for (int i = 0; i < c; i++)
			{
				var cell = (CPGridViewCellBase)cellsAfter[i];
				this.VisibleCellsByPath[cell.Path.Identifier] = cell;
			}

			this._visibleCells = pathsAfter;

			this.Render(gridView, true);
		}

		/// <summary>
		/// Appends a row to the end of a section without reloading. The row's height is loaded only
		/// when the grid is scrolled to the bottom; otherwise it stays unknown until rendered. The
		/// added height then grows the content, which may scroll a bottom-pinned view down.
		/// </summary>
		public void AddRowQuielty(CPGridView grid, int sectionIndex)
		{
			// add a row height
			var addedHeight = ((CPGridSectionInfo)this.Sections[sectionIndex]).AddRow(grid.IsCurrentlyScrolledToBottom);
			this.UpdateContentHeightBy(grid, addedHeight, true, true, 0);
		}

		/// <summary>
		/// Marks a row's height unknown so the next render measures it again, applying the height
		/// change at once; out-of-range sections are ignored.
		/// </summary>
		public void MarkRowDirty(CPGridView grid, int sectionIndex, int rowIndex)
		{
			if (this.Sections.Count > sectionIndex)
			{
				var heightDelta = ((CPGridSectionInfo)this.Sections[sectionIndex]).MarkRowHeightDirty(rowIndex);

				// Only a real change resizes the content and renders.
				if (heightDelta != 0)
				{
					this.UpdateContentHeightBy(grid, heightDelta, false, true, 0);
				}
			}
		}

		/// <summary>
		/// True when any scrolling-column cell of the row is on screen; with
		/// shouldUpdateDataInCell, each visible one also gets fresh data from the data source.
		/// </summary>
		public bool AreCellsInRowVisible(CPGridView grid, int sectionIndex, int rowIndex, bool shouldUpdateDataInCell)
		{
			var isVisible = false;
			var cols = this.Columns.Count;

			for (int j = 0; j < cols; j++)
			{
				// check if any column cells for this row are visible
				var cell = new CPCellPath(rowIndex, sectionIndex, j);
				var cellVisible = grid.CellAtPath(cell);

				if (cellVisible != null)
				{
					// update the data is is so it won't have to be repulled later
					if (shouldUpdateDataInCell) // only bother during animations (we need the data to pull the new height, but only know after though)
					{
						cellVisible.Data = grid.GetDataSource().ResolveDataObjectForRow(cell);
					}

					isVisible = true;
				}
			}

			return isVisible;
		}

		/// <summary>
		/// Measures one row again and applies the height change. A visible row with animate set
		/// grows through a CPGridViewUpdateCellAnimator: the content is resized without rendering,
		/// then one animated render follows. Otherwise the content is resized and rendered at once.
		/// Any running animation is first stopped at its final positions.
		/// </summary>
		public void UpdateRowAtIndex(CPGridView grid, int sectionIndex, int rowIndex, bool animate)
		{
			if (this.Sections.Count > sectionIndex)
			{
				// update the row's height, and hold on the height difference

				var change = ((CPGridSectionInfo)this.Sections[sectionIndex]).UpdateRowAtIndex(rowIndex);

				// is the cell even visble?

				bool cellsInRowAreVisible = this.AreCellsInRowVisible(grid, sectionIndex, rowIndex, change == 0 || !animate);

				// if we animate a row height change, and we're already animating ("going down" between them), if the user hits an animated row while already animating, it will "snap" to the final state because we can not break the stop animating block
				// we should WARN if user got a block, because if the height size isn't right it won't get corrected until the next form of the grid is synchonized to match the datasource. one way this could happen is if the user uses an add/remove animation/block that does the updated height differently from the "row is updated" method

				this.StopAnimating(grid, true);

				if (change != 0)
				{
					if (cellsInRowAreVisible && animate)
					{
						var restore = grid.GetContentOffsetY();

						// The content is resized without rendering, so the animator's render is
						// the one that shows the change.
						this.UpdateContentHeightBy(grid, change, false, false, 0);

						this._animator = new CPGridViewUpdateCellAnimator(rowIndex, sectionIndex, change);
						this._currentDuration = this._animator.Duration;

						// The animator may keep or move the scroll position captured before
						// resizing; the difference is stored for it.
						double newOffset = this._animator.AdjustVerticalScrollPosition(this, grid, restore);

						this._animator.DifferenceInVerticalScrollPosition = restore - newOffset;

						this.Render(grid, true);
					}
					else
					{
						this.UpdateContentHeightBy(grid, change, false, true, 0);
					}
				}
			}
		}

		/// <summary>
		/// Unloads every visible, pooled and locked cell, and clears the visible and locked lists.
		/// </summary>
		public void Unload()
		{
			// could have cells that need to be recycled still
			int cellCount = this._visibleCells.Count;

			for (int i = 0; i < cellCount; i++)
			{
                var key = ((CPCellPath)this._visibleCells[i]).Identifier;

                if (NativeDictionaryUtility.ContainsKey(this.VisibleCellsByPath, key))
                {
                    CPGridViewCellBase cell = (CPGridViewCellBase)this.VisibleCellsByPath[key];
                    cell.Unload();
                }
                else
                {
                    Console.WriteLine("Bad state");
                }
			}

			this._visibleCells.Clear();
			this.VisibleCellsByPath.Clear();

			var keys = NativeDictionaryUtility.GetKeys(this._availableCells);
			var availableCellKeysCount = keys.Count;

			for (int i = 0; i < availableCellKeysCount; i++)
			{
				var key = (string)keys[i];
				CPList cells = (CPList)this._availableCells[key];

				// unload the cells that are available for reuse

				var availableCellCount = cells.Count;

				for (int j = 0; j < availableCellCount; j++)
				{
					CPGridViewCellBase cell = (CPGridViewCellBase)cells[j];
					cell.Unload();
				}
			}

			// Locked cells are unloaded as well, then dropped from the list.
			if (this._lockedCells != null) 
			{
				cellCount = this._lockedCells.Count;

				for (int i = 0; i < cellCount; i++)
				{
					var cell = (CPGridViewCellBase)this._lockedCells[i];
					cell.Unload();
				}

				this._lockedCells.Clear();
			}
		}
	}
}
