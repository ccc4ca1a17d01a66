using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Editors;
using System.Windows.Documents;
using System.Windows.Automation.Peers;
using System.Windows.Automation;
using System.Runtime.InteropServices;
using Infragistics.Reveal.Controls.Layouts.Primitives;
using System.Windows.Media;
using Infragistics.Reveal.Windows.Tiles;
using Infragistics.Reveal.Windows.Internal;
using Infragistics.Reveal.Windows.Selection;
using Infragistics.Reveal.Runtime;
using System.Collections;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Windows.Primitives.Data;
using System.Windows.Automation.Provider;
using Infragistics.Reveal.Windows.Data;
using Infragistics.Reveal.Windows.Primitives.Internal;
using System.Windows.Media.Animation;
using Infragistics.Reveal.Collections;
using PointF = Infragistics.Reveal.Windows.PointF;
using RectangleF = Infragistics.Reveal.Windows.RectangleF;
using SizeF = Infragistics.Reveal.Windows.SizeF;

namespace Infragistics.Reveal.Windows.Internal
{
	// Manages the Layout of TilesPanel.
	public partial class TileManager : ILayoutContainer
	{
		#region ExplicitRowColumnLayoutItem Private Class

		// A LayoutItem which represents an explicit Row/column of items. These items
		// must display in 1 row or 1 column respectively, depending on if they are
		// explicit columns or explicit rows respectively.
		//
		internal partial class ExplicitRowColumnLayoutItem : ILayoutItem, IGridBagConstraint, ITileConstraints
		{
			#region IGridBagConstraint Members

			// IGridBagConstraint properties
			//
			int IGridBagConstraint.RowSpan
			{
				get
				{
					return _rowSpan;
				}
			}

			float IGridBagConstraint.RowWeight
			{
				get
				{
					return _rowWeight;
				}
			}

			VerticalAlignment IGridBagConstraint.VerticalAlignment
			{
				get { return VerticalAlignment.Stretch; }
			}

			#endregion //IGridBagConstraint Members

			#region ITileConstraints Members

			// ITileConstraints properties
			//
			HorizontalAlignment? ITileConstraints.HorizontalAlignment
			{
				get { return ((IGridBagConstraint)this).HorizontalAlignment; }
			}

			Thickness? ITileConstraints.Margin
			{
				get { return ((IGridBagConstraint)this).Margin; }
			}

			double ITileConstraints.MaxHeight
			{
				get { return ((ILayoutItem)this).MaximumSize.Height; }
			}

			double ITileConstraints.MaxWidth
			{
				get { return ((ILayoutItem)this).MaximumSize.Width; }
			}

			double ITileConstraints.MinHeight
			{
				get { return ((ILayoutItem)this).MinimumSize.Height; }
			}

			double ITileConstraints.MinWidth
			{
				get { return ((ILayoutItem)this).MinimumSize.Width; }
			}

			double ITileConstraints.PreferredHeight
			{
				get { return ((ILayoutItem)this).PreferredSize.Height; }
			}

			double ITileConstraints.PreferredWidth
			{
				get { return ((ILayoutItem)this).PreferredSize.Width; }
			}

			VerticalAlignment? ITileConstraints.VerticalAlignment
			{
				get { return ((IGridBagConstraint)this).VerticalAlignment; }
			}

			#endregion  // ITileConstraints Members
		}

		#endregion //ExplicitRowColumnLayoutItem Private Class

		#region ExplicitRowColumnSection Private Class

		// Represents a section of explicit Rows or Columns which intersect each other.
		// We do not allow explicit rows or explicit columns to overlap, but we may have
		// an explicit row or column with a span greater than 1 which would intersect
		// one or more other explicit rows or columns respectively.
		//
		internal class ExplicitRowColumnSection
		{
			internal int _endRowCol;
			internal int _span = 1;
			internal int _startRowCol;
			internal List<IGridBagConstraint> _items = new List<IGridBagConstraint>();

			// Determines if a range of explicit rows or columns interesct this Explicit
			// row or column section.
			//
			internal bool Intersects(int start, int end)
			{
				// Both bounds are inclusive, so a range that only touches _startRowCol or
				// _endRowCol still counts as intersecting.
				if (end < _startRowCol || start > _endRowCol)
					return false;
				else
					return true;
			}

			// Adds an an explicit row(s) or column(s), and is expected to not add any
			// explicit rows or columns which do not interesct this section.
			//
			internal void Add(IGridBagConstraint item, int start, int end)
			{
				// Widens the section to cover the new range. The first range added sets both
				// bounds directly.
				_startRowCol = _items.Count == 0 ? start : Math.Min(start, _startRowCol);
				_endRowCol = _items.Count == 0 ? end : Math.Max(end, _endRowCol);

				// Calculate the span
				_span = (_endRowCol + 1) - _startRowCol;

				// Add the item
				_items.Add(item);
			}
		}

		#endregion // ExplicitRowColumnSection Private Class

		#region TileAreaLayoutItem Internal Class

		// A LayoutItem which represents a TileArea.
		//
		internal class TileAreaLayoutItem : Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem, IGridBagConstraint, ITileConstraints
		{
			private TileManager _manager = null;
			private TileManager.TileArea _area = TileManager.TileArea.MaximizedTile;
			private Rect _rect = new Rect();

			// Cached sizes
			//
			private Size _minSizeContents = new Size();
			private Size _maxSizeContents = new Size();
			private Size _minSizeArea = new Size();
			private Size _maxSizeArea = new Size();
			private Size _preferredSize = new Size();

			#region Constructors //(MaximizedTileLayoutItem, TileManager)

			// Constructor
			internal TileAreaLayoutItem(TileManager manager, TileManager.TileArea area)
			{
				_manager = manager;
				_area = area;
			}

			#endregion // Constructors //(MaximizedTileLayoutItem, TileManager)

			#region Area

			// The TileArea that this LayoutItem represents.
			//
			internal TileManager.TileArea Area
			{
				get { return _area; }
			}

			#endregion // Area

			#region GridBagManager

			// Gets the underlying GridBagManager that manages this item.
			//
			internal GridBagLayoutManager GridBagManager
			{
				get
				{
					if (this._area == TileManager.TileArea.MaximizedTile)
						return _manager.GridBagLayoutMaximized;
					else
						return _manager.GridBagLayoutMinimized;
				}
			}

			#endregion // GridBagManager

			#region Rect

			// The assigned Rect for this TileArea.
			//
			internal Rect Rect
			{
				get
				{
					return _rect;
				}
				set
				{
					_rect = value;

					GridBagLayoutManager gbLayout = this.GridBagManager;
					gbLayout.LayoutContainer(_manager, gbLayout);

					// TFS55301
					// Re-layout if necessary to ensure that the content
					// fills the entire rect.
					bool isMaximizedAreaLeftOrRight = _manager.IsMaximizedAreaLeftOrRight;
					Size tileAreaSize = _manager._panel.TileAreaSize;
					double originalSize;
					double newSize;

					// Clamp the cross-axis extent to at most the tile area and at least the
					// contents' minimum. With a tile area of 500 and a minimum of 600, the result
					// is 600, so the minimum wins over the available space.
					if (isMaximizedAreaLeftOrRight)
					{
						originalSize = _rect.Height;
						_rect.Height = Math.Max(Math.Min(tileAreaSize.Height, _rect.Height), _minSizeContents.Height);
						
						// The maximized area always spans the whole cross axis. With a finite tile
						// area it is pinned to 0 and given the full size. With an infinite one,
						// any positive offset is folded into the height so the far edge stays
						// where it was.
						if (this._area == TileArea.MaximizedTile)
						{
							if (double.IsPositiveInfinity(tileAreaSize.Height))
							{
								_rect.Height += Math.Max(_rect.Y, 0);
								_rect.Y = 0;
							}
							else
							{
								_rect.Y = 0;
								_rect.Height = tileAreaSize.Height;
							}
						}

						newSize = _rect.Height;

						// Cache the initial actual extent
						if (_area == TileArea.MinimizedTiles)
						{
							_manager._minimizedAreaActualExtent = _rect.Width;
						}
					}
					else
					{
						// The same clamping applies as above, on the horizontal axis, for
						// maximized areas placed at the top or bottom.
						originalSize = _rect.Width;
						_rect.Width = Math.Max(Math.Min(tileAreaSize.Width, _rect.Width), _minSizeContents.Width);

						if (this._area == TileArea.MaximizedTile)
						{
							if (double.IsPositiveInfinity(tileAreaSize.Width))
							{
								_rect.Width += Math.Max(_rect.X, 0);
								_rect.X = 0;
							}
							else
							{
								_rect.X = 0;
								_rect.Width = tileAreaSize.Width;
							}
						}

						newSize = _rect.Width;

						// Cache the initial actual extent
						if (_area == TileArea.MinimizedTiles)
						{
							_manager._minimizedAreaActualExtent = _rect.Height;
						}
					}

					// Relayout if necessary
					if (!CoreUtilities.AreClose(originalSize, newSize))
						gbLayout.LayoutContainer(_manager, gbLayout);
				}
			}

			#endregion //Rect

			#region InitializeCachedSizes

			// Initializes cached sizes which come in from parent container.
			//
			internal void InitializeCachedSizes(Infragistics.Reveal.Controls.Layouts.Primitives.GridBagLayoutItemDimensionsCollection dims)
			{
				_minSizeContents = dims.MinimumSize;
				_maxSizeContents = dims.MaximumSize;
				_minSizeArea = _minSizeContents;

				// There is no MaxSizeArea for Maximized because it fills the entire available space.
				// 
				if (_area == TileManager.TileArea.MaximizedTile)
				{
					_maxSizeArea = new Size(Double.PositiveInfinity, Double.PositiveInfinity);
				}
				else
				{
					_maxSizeArea = _maxSizeContents;
				}

				_preferredSize = dims.PreferredSize;

				bool isMaximizedAreaLeftOrRight = _manager.IsMaximizedAreaLeftOrRight;
				// Use the explicit minimized area extent if one was set
				if (_area == TileArea.MinimizedTiles &&
					_manager._explicitMinimizedAreaExtent > 0 &&
					!double.IsPositiveInfinity(_manager._explicitMinimizedAreaExtent) )
				{
					// explicitly set the appropriate dimension
					//
					if (isMaximizedAreaLeftOrRight)
					{
						_minSizeArea.Width = Math.Max(_minSizeArea.Width, _manager._explicitMinimizedAreaExtent);
						_maxSizeArea.Width = _minSizeArea.Width;
					}
					else
					{
						_minSizeArea.Height = Math.Max(_minSizeArea.Height, _manager._explicitMinimizedAreaExtent);
						_maxSizeArea.Height = _minSizeArea.Height;
					}
				}
				Size tileAreaSize = _manager._panel.TileAreaSize;

				// Update PreferredSize to fit within maximized area
				//
				if (isMaximizedAreaLeftOrRight)
				{
					if (!double.IsPositiveInfinity(tileAreaSize.Height))
						_preferredSize.Height = tileAreaSize.Height;
				}
				else
				{
					if (!double.IsPositiveInfinity(tileAreaSize.Width))
						_preferredSize.Width = tileAreaSize.Width;
				}
			}

			#endregion //InitializeCachedSizes

			#region ILayoutItem Members

			// ILayoutitem Properties
			//
			Size Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.MaximumSize
			{
				get { return _maxSizeArea; }
			}

			Size Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.MinimumSize
			{
				get { return _minSizeArea; }
			}

			Size Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.PreferredSize
			{
				get { return _preferredSize; }
			}

			Visibility Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.Visibility
			{
				get
				{
					return Visibility.Visible;
				}
			}

			#endregion //ILayoutItem Members

			#region IGridBagConstraint Members

			// IGridBagConstraint properties
			//
			int IGridBagConstraint.Column
			{
				get 
				{
					// The areas take opposite columns: whichever area the maximized tile location
					// puts on the right gets column 1. With Top or Bottom both stay in column 0
					// and are split by Row.
					if (_area == TileArea.MaximizedTile)
					{
						if (_manager._maximizedTileLocation == MaximizedTileLocation.Right)
							return 1;
						else
							return 0;
					}
					else
					{
						if (_manager._maximizedTileLocation == MaximizedTileLocation.Left)
							return 1;
						else
							return 0;
					}
				}
			}

			int IGridBagConstraint.ColumnSpan
			{
				get { return 1; }
			}

			float IGridBagConstraint.ColumnWeight
			{
				get 
				{
					// Areas take up whatever space there is available in
					// Area. The other area just takes up its specified size
					// since its size is dictated by the item size.
					//
					if (_area == TileManager.TileArea.MaximizedTile)
						return 1;
					else
						return 0;
				}
			}

			HorizontalAlignment IGridBagConstraint.HorizontalAlignment
			{
				get
				{
					// Check the Minimized area alignment if we are not using the actual extent
					if (_area == TileArea.MinimizedTiles && 
						_manager._panel != null && 
						!_manager.IsMaximizedAreaLeftOrRight )
					{
						return _manager._panel.GetHorizontalTileAreaAlignment();
					}
					return HorizontalAlignment.Stretch;
				}
			}

			Thickness IGridBagConstraint.Margin
			{
				get { return new Thickness(); }
			}


			int IGridBagConstraint.Row
			{
				get 
				{
					// As with Column, the areas take opposite rows: whichever area the maximized
					// tile location puts at the bottom gets row 1.
					if (_area == TileArea.MaximizedTile)
					{
						if (_manager._maximizedTileLocation == MaximizedTileLocation.Bottom)
							return 1;
						else
							return 0;
					}
					else
					{
						if (_manager._maximizedTileLocation == MaximizedTileLocation.Top)
							return 1;
						else
							return 0;
					}
				}
			}

			int IGridBagConstraint.RowSpan
			{
				get { return 1; }
			}

			float IGridBagConstraint.RowWeight
			{
				get 
				{
					if (_area == TileManager.TileArea.MaximizedTile)
						return 1;
					else
						return 0;
				}
			}

			VerticalAlignment IGridBagConstraint.VerticalAlignment
			{
				get
				{
					// Check the Minimized area alignment if we are not using the actual extent
					if (_area == TileArea.MinimizedTiles && 
						_manager._panel != null && 
						_manager.IsMaximizedAreaLeftOrRight )
					{
						return _manager._panel.GetVerticalTileAreaAlignment();
					}

					return VerticalAlignment.Stretch;
				}
			}

			#endregion //IGridBagConstraint Members

			#region ITileConstraints Members

			// ITileConstraints properties
			//
			HorizontalAlignment? ITileConstraints.HorizontalAlignment
			{
				get { return ((IGridBagConstraint)this).HorizontalAlignment; }
			}

			Thickness? ITileConstraints.Margin
			{
				get { return ((IGridBagConstraint)this).Margin; }
			}

			/// <summary>
			/// The ITileConstraints sizes report the contents' own limits. The ILayoutItem sizes
			/// report the area limits, which may include the explicit extent or infinity.
			/// </summary>
			double ITileConstraints.MaxHeight
			{
				get { return _maxSizeContents.Height; }
			}

			double ITileConstraints.MaxWidth
			{
				get { return _maxSizeContents.Width; }
			}

			double ITileConstraints.MinHeight
			{
				get { return _minSizeContents.Height; }
			}

			double ITileConstraints.MinWidth
			{
				get { return _minSizeContents.Width; }
			}

			double ITileConstraints.PreferredHeight
			{
				get { return _preferredSize.Height; }
			}

			double ITileConstraints.PreferredWidth
			{
				get { return _preferredSize.Width; }
			}

			VerticalAlignment? ITileConstraints.VerticalAlignment
			{
				get { return ((IGridBagConstraint)this).VerticalAlignment; }
			}

			#endregion //ITileConstraints Members
		}

		#endregion //TileAreaLayoutItem Internal Class

		#region TileRowColumnLayoutItem Internal Class

		// A LayoutItem which represents a TileRowColumn.
		//
		internal class TileRowColumnLayoutItem : ILayoutItem, IGridBagConstraint, ITileConstraints
		{
			private TileManager _manager = null;  // Reference to the TileManager that owns us

			// Index of this TileRowColumn
			private int _rowColumnIndex = -1;

			// The minimum scroll index that can be scrolled to in this TileRowColumn. This might be needed
			// when generating subsequent TileRowColumns.
			//
			private int _scrollOffset = -1;

			// The last scroll position that was processed when generating this tile row/column.
			private int _lastScrollPositionGenerated = -1;

			// Is this a TileRow or TileColumn
			private bool _isTileRow = false;

			// Cached child info
			private GridBagLayoutItemDimensionsCollection _childDimensionsCollection = null;

			// GridBagManager
			private GridBagLayoutManager _gridBagManager = new GridBagLayoutManager();

			private Rect _rect = new Rect();
			private Size _preferredSize = new Size();
			private Size _minSize = new Size();
			private Size _maxSize = new Size(Double.PositiveInfinity, Double.PositiveInfinity);
                        
			#region Constructors

			// Constructor
			internal TileRowColumnLayoutItem(TileManager manager, bool isTileRow, int rowColumnIndex, int scrollOffset)
			{
				_manager = manager;
				_isTileRow = isTileRow;
				_rowColumnIndex = rowColumnIndex;
				_scrollOffset = scrollOffset;
			}

			#endregion // Constructors

			#region FirstChildLayoutItem

			// Child LayoutItem which represents the first LayoutItem in this Tile Row/Column.
			// These can be either data items, or groups of tiles (TileRow/TileColumn)
			internal LayoutItem FirstChildLayoutItem
			{
				get 
				{ 
					if (_gridBagManager.LayoutItems.Count < 1)
						return null;

					return (LayoutItem)_gridBagManager.LayoutItems[0];
				}
			}

			#endregion //FirstChildLayoutItem

			#region GridBagManager

			// Gets the underlying GridBagManager that manages this item.
			//
			internal GridBagLayoutManager GridBagManager
			{
				get
				{
					return _gridBagManager;
				}
			}

			#endregion // GridBagManager

			#region LastChildLayoutItem

			// Child LayoutItem which represents the last LayoutItem in this Tile Row/Column.
			// These can be either data items, or groups of tiles (TileRow/TileColumn)
			internal LayoutItem LastChildLayoutItem
			{
				get
				{
					if (_gridBagManager.LayoutItems.Count < 1)
						return null;

					return (LayoutItem)_gridBagManager.LayoutItems[_gridBagManager.LayoutItems.Count - 1];
				}
			}

			#endregion //LastChildLayoutItem

			#region LastScrollPositionGenerated

			// The last scroll position processed when CalculateAutoLayout was called.
			// Could be a data item, or a tile row/column
			internal int LastScrollPositionGenerated
			{
				get { return _lastScrollPositionGenerated; }
			}

			#endregion // LastScrollPositionGenerated

			#region Rect

			// The assigned Rect which represents this TileRowColumn.
			//
			internal Rect Rect
			{
				get
				{
					return _rect;
				}
				set
				{
					_rect = value;

					// Stretch only grows a row or column, never shrinks it. A rect 300 wide in a
					// 500 wide tile area becomes 500, while one 700 wide stays 700.
					Size renderSize = _manager._panel.TileAreaSize;
					
					// TFS82474
					// TileRows/TileColumns will a stretch alignment depending on the alignments of the areas.
					// First, we have to determine if this is for a TileRow or a TileColumn.
					if (this._isTileRow)
					{
						// If this is for a TileRow, we need check the horizontal alignment of the tile area.
						if (_manager._panel.GetHorizontalTileAreaAlignment() == HorizontalAlignment.Stretch)
						{
							// If they are stretch, we need to grow the width of the tile row to fill the area, but only if they aren't too big.
							_rect.Width = Math.Max(renderSize.Width, _rect.Width);
						}
					}
					else
					{
						// If this is for a TileColumn, we need check the vertical alignment of the tile area.
						if (_manager._panel.GetVerticalTileAreaAlignment() == VerticalAlignment.Stretch)
						{
							// If they are stretch, we need to grow the height of the tile column to fill the area, but only if they aren't too big.
							_rect.Height = Math.Max(renderSize.Height, _rect.Height);
						}
					}

					// Relayout all the time. We can not rely on the sizes to determine 
					// if relayout is nessessary
					_gridBagManager.LayoutContainer(_manager, this);
				}
			}

			#endregion //Rect

			#region ScrollOffset

			// For tile areas, we support an OptimalViewportWidth or OptimalViewportHeight. When this size is 
			// reached, the current TileRow or TileColumn can no longer accept new tiles. In most cases, the 
			// existing tiles just wrap to the next TileRow or TileColumn, BUT when glue interconnectors is 
			// used (tiles that must stay together), it's possible that a currently existing tile will have to 
			// get shifted into the current TileRow or TileColumn that's currently being generated i.e. out of 
			// ScrollOrder. All tiles need to layout in scroll order however, which is why the ScrollOffset 
			// property exists on TileRowColumn objects. The ScrollOffset identifies the minimum index that can 
			// be scrolled to in a TileRowColumn and all future TileRowColumns. This wouldn't be needed except 
			// for glue interconnectors.
			internal int ScrollOffset
			{
				get { return _scrollOffset; }
			}

			#endregion //ScrollOffset

			#region CalculateAutoLayoutHelper

			// This method calls BidManager.CalculateAutoLayout to calculate layout for the items in 
			// child TileRowColumns and TileRows. Since CalculateAutoLayout is generated, it cannot
			// be called in TileManager.AddDimensionsForChildren directly. This method calls BidManager.CalculateAutoLayout
			// and returns the last scroll position generated (to determine where to continue next).
			internal int CalculateAutoLayoutHelper(TilesPanelBase.GenerationCache genCache, IEnumerator<Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem> enumerator, bool autoFitAllItems, Size constraint, int minRows, int minCols, int maxRows, int maxCols, Orientation orientation, ScrollDirection direction, out Size preferredSize)
			{
				// Each pass replaces the cached dimensions. ProcessGeneratedElements later uses
				// them and then clears them.
				_childDimensionsCollection = this.GridBagManager.CalculateAutoLayout(enumerator, orientation, false, constraint, minRows, minCols, maxRows, maxCols, null);

				// TFS63180
				// Update the total # rows/columns generated in the panel. This information will be needed by the panel
				//   during auto-fit and Arrange.
				if (orientation == Orientation.Vertical)
				{
					_manager._totalRowsDisplayed = Math.Max(_childDimensionsCollection.RowDims.Length - 1, _manager._totalRowsDisplayed);
				}
				else
				{
					_manager._totalColumnsDisplayed = Math.Max(_childDimensionsCollection.ColumnDims.Length - 1, _manager._totalColumnsDisplayed);
				}

				// Find the last scroll position processed in this TileRowColumn.
				TileManager.LayoutItem layoutItem = null;
				// Only the last child that is a TileManager.LayoutItem matters here. If there is
				// none, or it has no item info, the previous _lastScrollPositionGenerated is
				// returned unchanged, -1 at first.
				foreach (Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem item in _childDimensionsCollection)
				{
					layoutItem = item as TileManager.LayoutItem;
				}

				if (layoutItem != null)
				{
					var itemInfo = _manager.GetItemInfo(layoutItem.Item);

					if (itemInfo != null)
						_lastScrollPositionGenerated = itemInfo.ScrollPosition;
				}

				// Update cached size
				preferredSize = _childDimensionsCollection.PreferredSize;
				_preferredSize = preferredSize;

				// Return the last scroll position generated
				return _lastScrollPositionGenerated;
			}

			#endregion // CalculateAutoLayoutHelper

			#region GetFirstScrollPosition

			// Returns the first non zero scroll position generated in a TileRowColumn.
			// In most cases, this should be the first item in the TileRowColumn, but there
			// are some exceptions. When glue interconnectors are used, it's possible for the 
			// first item generated to the scroll position -1. One of the next items may have 
			// the a a valid scroll order.
			//
			internal int GetFirstScrollPosition()
			{
				// Children whose item info is null or whose position is negative are skipped. The
				// result is -1 when no child has a non-negative position.
				for (int i = 0; i < this._gridBagManager.LayoutItems.Count; i++)
				{
					var itemInfo = ((TileManager.LayoutItem)this._gridBagManager.LayoutItems[i]).ItemInfo;

					if (itemInfo != null)
					{
						int scrollPosition = itemInfo.ScrollPosition;

						if (scrollPosition >= 0)
							return scrollPosition;
					}
				}

				return -1;
			}

			#endregion //GetFirstScrollPosition

			#region GetLastScrollPosition

			// Returns the last non zero scroll position generated in a TileRowColumn. 
			// In most cases, this should be the last item in the TileRowColumn, but there
			// are some exceptions. When glue interconnectors are used, it's possible for the 
			// last item generated has the scroll position -1. One of the previous items may have 
			// the a a valid scroll order.
			//
			internal int GetLastScrollPosition()
			{
				// Children whose item info is null or whose position is negative are skipped.
				for (int i = this._gridBagManager.LayoutItems.Count - 1; i >= 0; i--)
				{
					var itemInfo = ((TileManager.LayoutItem)this._gridBagManager.LayoutItems[i]).ItemInfo;

					if (itemInfo == null)
						continue;

					int scrollPosition = itemInfo.ScrollPosition;

					if (scrollPosition >= 0)
						return scrollPosition;
				}

				// Couldn't find an item with a valid ScrollPosition
				return -1;
			}

			#endregion //GetLastScrollPosition

			#region ProcessGeneratedElements

			// Processes generated elements from BidManager.CalculateAutoFit.
			// Creates data items and creates either TileRow or TileColumns.
			internal void ProcessGeneratedElements(TilesPanelBase.GenerationCache genCache)
			{
				// If we don't have any dimension info, no items generated. That can happen
				// if a prior call to TileRowColumn.CalculateAutoLayout did not generate items because
				// the size of the passed in area was smaller than the minimum tile size.
				if (_childDimensionsCollection != null)
				{
					// This will create either TileRow or TileColumns
					_manager.ProcessDimensionsCollection(_gridBagManager, genCache, _childDimensionsCollection);
					_preferredSize = _childDimensionsCollection.PreferredSize;
					_minSize = _childDimensionsCollection.MinimumSize;
					_maxSize = _childDimensionsCollection.MaximumSize;
					
					// Clear the dimensions collection out, we don't need it anymore.
					_childDimensionsCollection = null;
				}
			}

			#endregion //ProcessGeneratedElements

			#region ILayoutItem Members

			// ILayoutItem Properties
			//
			Size Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.MaximumSize
			{
				get { return _maxSize; }
			}

			Size Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.MinimumSize
			{
				get { return _minSize; }
			}

			Size Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.PreferredSize
			{
				get 
				{
					return _preferredSize;
				}
			}

			Visibility Infragistics.Reveal.Controls.Layouts.Primitives.ILayoutItem.Visibility
			{
				get 
				{
					// Always visible
					return Visibility.Visible;
				}
			}

			#endregion //ILayoutItem Members

			#region IGridBagConstraint Members

			// IGridBagConstraint Properties
			//
			int IGridBagConstraint.Column
			{
				get
				{
					if (_isTileRow)
						return 0;
					else
						return _rowColumnIndex;
				}
			}

			int IGridBagConstraint.ColumnSpan
			{
				get { return 1; }
			}

			float IGridBagConstraint.ColumnWeight
			{
				get { return 0; }
			}

			HorizontalAlignment IGridBagConstraint.HorizontalAlignment
			{
				get { return HorizontalAlignment.Stretch; }
			}

			Thickness IGridBagConstraint.Margin
			{
				get { return new Thickness(); }
			}

			int IGridBagConstraint.Row
			{
				get
				{
					// An item is in a TileRow if this is a TileColumn, otherwise it's in a TileColumn
					if (_isTileRow)
						return _rowColumnIndex;
					else
						return 0;
				}
			}

			int IGridBagConstraint.RowSpan
			{
				get { return 1; }
			}

			float IGridBagConstraint.RowWeight
			{
				get { return 0; }
			}

			VerticalAlignment IGridBagConstraint.VerticalAlignment
			{
				get { return VerticalAlignment.Stretch; }
			}

			#endregion //IGridBagConstraint Members

			#region ITileConstraints Members

			// ITileConstraints properties
			//
			HorizontalAlignment? ITileConstraints.HorizontalAlignment
			{
				get { return ((IGridBagConstraint)this).HorizontalAlignment; }
			}

			Thickness? ITileConstraints.Margin
			{
				get { return ((IGridBagConstraint)this).Margin; }
			}

			double ITileConstraints.MaxHeight
			{
				get { return ((ILayoutItem)this).MaximumSize.Height; }
			}

			double ITileConstraints.MaxWidth
			{
				get { return ((ILayoutItem)this).MaximumSize.Width; }
			}

			double ITileConstraints.MinHeight
			{
				get { return ((ILayoutItem)this).MinimumSize.Height; }
			}

			double ITileConstraints.MinWidth
			{
				get { return ((ILayoutItem)this).MinimumSize.Width; }
			}

			double ITileConstraints.PreferredHeight
			{
				get { return ((ILayoutItem)this).PreferredSize.Height; }
			}

			double ITileConstraints.PreferredWidth
			{
				get { return ((ILayoutItem)this).PreferredSize.Width; }
			}

			VerticalAlignment? ITileConstraints.VerticalAlignment
			{
				get
				{
					return ((IGridBagConstraint)this).VerticalAlignment;
				}
			}

			#endregion  // ITileConstraints Members
		}

		#endregion //TileRowColumnLayoutItem Internal Class

		#region TileRowColumnGeneratorEnumerator Private Class

		// ILayoutItem enumerator which supports on demand calls to generate TileRows and TileColumns.
		// Each call to MoveNext calls TileRowColumn.CalculateAutoLayout.
		//
		private class TileRowColumnGeneratorEnumerator : IEnumerator<ILayoutItem>, IDisposable, IEnumerator
		{
			private TileManager _manager = null;
			private TilesPanelBase _panel = null;
			private TilesPanelBase.GenerationCache _genCache = null;

			// For optimization.
			private int _scrollCount = 0;

			// This is the current scroll offset.
			private int _currentScrollOffset = 0;

			// Current scroll position being processed. Value is -2 before reset.
			//
			private int _currentScrollPosition = -2;


			// The starting index for generating the row or column.
			private int _startIndex = 0;

			// Current index of _tileRowColumn being generated. Index is needed because
			// TileRow/Columns may be generated in non-linear fashion when glue interconnectors are used.
			private int _currentRowColumnIndex = -1;

			// Calculated needed width/height of row or column.
			private double _extentRemaining = 0;

			// Are we done?
			private bool _isEndReached = false;

			// Array of TileRow/Columns that we've already generated.
			private List<TileRowColumnLayoutItem> _tileRowColumns = new List<TileRowColumnLayoutItem>();

			// Is the TileRowColumn an explicit row, or an explicit column
			private bool _enumerateRows = false;

			// Direction that we are scrolling in for this column/row
			ScrollDirection _direction;

			// Current TileRow or TileColumn being enumerated
			private TileRowColumnLayoutItem _currentTileRowColumn = null;

			// Maximum amount of elements that we will generate for this TileRow or TileColumn. This is only
			// useful in Auto-Fit mode.
			private int _maxElementsToGenerate = 0;
			
			#region Contructors //(TileRowColumnGeneratorEnumerator)

			// Constructor
			//
			internal TileRowColumnGeneratorEnumerator(TileManager manager,
													  TilesPanelBase.GenerationCache genCache,
													  bool enumerateRows,
													  int startIndex,
													  int scrollOffset,
													  ScrollDirection direction)
			{
				_manager = manager;
				_panel = manager._panel;
				_genCache = genCache;
				_enumerateRows = enumerateRows;

				// The scroll count is read once here, so items added afterwards are not seen by
				// this enumerator.
				_scrollCount = _manager.SparseArray.ScrollCount;

				_startIndex = startIndex;
				_currentScrollOffset = scrollOffset;
				_direction = direction;

				// For explicit rows the per-row limit is the panel's maximum column count, and for
				// columns its maximum row count.
				if (enumerateRows)
					_maxElementsToGenerate = _panel.GetMaxColumns();
				else
					_maxElementsToGenerate = _panel.GetMaxRows();

				Reset();
			}

			#endregion //Contructors //(TileRowColumnGeneratorEnumerator)    

			#region Methods
			#region Private Methods

			#region EnsureNotEndReached

			// Ensure that the end hasn't been reached. Throw an exception if
			// it has
			//
			private void EnsureNotEndReached()
			{
				if (_isEndReached)
					throw new InvalidOperationException(SR.GetString("LE_InvalidOperationException_1"));
			}

			#endregion //EnsureNotEndReached

			#region GetNextIndexToGen

			// Returns the next data index to generate.
			//
			private int GetNextIndexToGen()
			{
				// If we are done gennerating, return -1
				if (_extentRemaining <= 0)
					return -1;

				// -2 marks a fresh reset: the first request starts at _startIndex. After that, -1
				// means the previous pass generated nothing, or stepped backward past 0, and it
				// ends generation.
				if (_currentScrollPosition < -1)
					_currentScrollPosition = _startIndex;

				// If we generated up to the last element, there is nothing left to generate
				if (_currentScrollPosition < 0 || _currentScrollPosition >= _scrollCount)
					return -1;

				// Return the index for the next item
				var itemInfo = _manager.GetItemAtScrollIndex(_currentScrollPosition);

				if (itemInfo != null)
					return itemInfo.Index;

				return -1;
			}

			#endregion //GetNextIndexToGen
			#endregion // Private Methods
			#endregion // Methods

			#region Properties
			#region Public Properties

			#region Current

			// IEnumerator ILayoutItem -Returns the LayoutItem for the TileRow or TileColumn that we just
			// pulled off the GridBagLayout. This is hit after we call BidLayout.CalculateAutoLayout.
			//
			public ILayoutItem Current
			{
				get
				{
					EnsureNotEndReached();

					if (_currentTileRowColumn == null)
						throw new InvalidOperationException(SR.GetString("LE_InvalidOperationException_2"));

					return _currentTileRowColumn;
				}
			}

			#endregion // Current
			#endregion // Public Properties
			#endregion // Properties

			#region IEnumerator<TileRowColumnLayoutItem> Members

			// No impl
			//
			public void Dispose()
			{
				// No dispose needed
			}

			#endregion

			#region IEnumerator Members

			//No impl
			//
			object IEnumerator.Current
			{
				get { return this.Current; }
			}

			#region MoveNext

			// IEnumerator - Called by BidManager.CalculateAutoLayout to generate the next TileRow or TileColumn.
			// After calling TileRowColumn.CalculateAutoLayout, Current will then get called to get the Layout
			// item that was generated.
			//
			public bool MoveNext()
			{
				EnsureNotEndReached();

				// Get the next data index to generate
				int index = this.GetNextIndexToGen();

				if (index >= 0)
				{
					_currentRowColumnIndex++;

					// Indices below the count replay rows and columns already built, after Reset.
					// Only a new index triggers generation, so repeated layout passes do not
					// regenerate items.
					if (_currentRowColumnIndex >= _tileRowColumns.Count)
					{
						// Create a new TileRowColumn item. This will return a TileColumn for Column Auto-Fit
						// (since each TileColumn is a row) or TileRow for Row Auto-Fit (since each TileRow is a column).
						// All this is shifted/inverted in Auto-Fit mode. Anyway, we need to know which one to create.
						_currentTileRowColumn = new TileRowColumnLayoutItem(_manager, _enumerateRows, _currentRowColumnIndex, _currentScrollOffset);

						// Update scroll offset
						if (_direction == ScrollDirection.Forward)
							_currentScrollOffset++;
						else
							_currentScrollOffset = Math.Max(_currentScrollOffset - 1, 0);

						var gridBagManager = _currentTileRowColumn.GridBagManager;

						// Cache off settings from the panel.
						gridBagManager.InterItemSpacingHorizontal = _panel.GetInterTileSpacing(false, TileState.Normal);
						gridBagManager.InterItemSpacingVertical = _panel.GetInterTileSpacing(true, TileState.Normal);
						gridBagManager.HorizontalContentAlignment = _panel.GetHorizontalTileAreaAlignment();
						gridBagManager.VerticalContentAlignment = _panel.GetVerticalTileAreaAlignment();
						// Stretch alignment on an axis makes the grid bag expand to fill that
						// axis. Shrinking is always on, so a partly filled row or column can still
						// drop below its preferred size.
						gridBagManager.ExpandToFitHeight = (gridBagManager.VerticalContentAlignment == VerticalAlignment.Stretch);
						gridBagManager.ExpandToFitWidth = (gridBagManager.HorizontalContentAlignment == HorizontalAlignment.Stretch);

						// Always shrink items to fit minimum requirements since count had nothing
						// to do with a column that is partially initialized
						gridBagManager.ShrinkToFitHeight = true;
						gridBagManager.ShrinkToFitWidth = true;

						// An explicit row lays its children out horizontally, limited to 1 row and
						// the panel's maximum column count. An explicit column is the reverse.
						var layoutOrientation = _enumerateRows ? Orientation.Horizontal : Orientation.Vertical;

						// Call TileRowColumn to generate this TileRowColumn. Calls to MoveNext will
						// generate each item via a call to TilesPanel.GenerateNextChild. In Auto-Fit mode,
						// we'll have to specify a column and row count.
						Size preferredSize;
						// The child enumerator starts at _currentScrollPosition, which is -2 on
						// the first pass or the position after the previous row or column. The
						// returned value is the last position placed.
						_currentScrollPosition = _currentTileRowColumn.CalculateAutoLayoutHelper(_genCache,
																								new LayoutItemGeneratorEnumerator(_manager,
																									_genCache,
																									false, 
																									_currentScrollPosition,
																									layoutOrientation,
																									_direction),
																								false,
																								_panel.TileAreaSize,
																								0,
																								0,
																								_enumerateRows ? 1 : _maxElementsToGenerate,
																								_enumerateRows ? _maxElementsToGenerate : 1,
																								layoutOrientation,
																								_direction,
																								out preferredSize);

						// Update space used so far.
						//
						if (_enumerateRows)
						{
							_extentRemaining -= preferredSize.Height;
						}
						else
						{
							_extentRemaining -= preferredSize.Width;
						}
						
						// Only add the item if at least one item was generated.
						if (_currentScrollPosition >= 0)
							_tileRowColumns.Add(_currentTileRowColumn);
						else
							_currentTileRowColumn = null;

						// Update scroll position
						if (_direction == ScrollDirection.Forward)
							_currentScrollPosition++;
						else
							_currentScrollPosition--;
					}
					else
					{
						// We are regenerating a TileRow or TileColumn that we've already generated.
						// since ILayoutItem could not context asynchronous calls to generate.
						//
						_currentTileRowColumn = _tileRowColumns[_currentRowColumnIndex];
					}

					// Return true if this TileRow or TileColumn was generated. We may not have generated it if
					// it had an empty size or because there was no space.
					//
					if (_currentTileRowColumn != null)
						return true;
				}

				// Once the end is reached, Current and MoveNext throw until Reset is called.
				_isEndReached = true;
				_currentTileRowColumn = null;
				return false;
			}

			#endregion //MoveNext

			#region Reset

			// IEnumerator - Called after the extent has grown, and when LayoutContainer is called.
			// Resets current scroll position for both passes.
			//
			public void Reset()
			{
				// Reset keeps _tileRowColumns, so the next pass replays the rows and columns
				// already built, and restores the full extent from the current tile area size.
				_isEndReached = false;

				// Reset current index and scroll positions to start
				_currentScrollPosition = -2;
				_currentRowColumnIndex = -1;
				_currentTileRowColumn = null;

				// Determine how much space we have available.
				//
				// Auto-Fit should fill entire area initially ... not just fullBidsInRow or fullBidsInCol
				if (_enumerateRows)
					_extentRemaining = _panel.TileAreaSize.Height;
				else
					_extentRemaining = _panel.TileAreaSize.Width;
			}

			#endregion //Reset
			#endregion //IEnumerator Members
		}

		#endregion //TileRowColumnGeneratorEnumerator Private Class

		#region ScrollManagerSparseArray Internal Class

		internal partial class ScrollManagerSparseArray : SparseArray
		{
			#region Constructor

			static readonly int DEFAULT_STACK_BINARY_COUNT = 20;
			static readonly float DEFAULT_COMPRESSION_THRESHOLD = 1.0f;
			// Constructor
			internal ScrollManagerSparseArray()
				: base(DEFAULT_STACK_BINARY_COUNT, DEFAULT_COMPRESSION_THRESHOLD, true, true)
			{
			}

			#endregion // Constructor
			
			internal int ScrollCount
			{
				get { return this.GetScrollCount(); }
			}
		}

		#endregion //ScrollManagerSparseArray Internal Class
	}
}
