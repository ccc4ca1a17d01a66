/*
 * Lays out and sizes the tiles of a tile panel during each measure pass. Each pass calls
 * BeginGeneration, then GenerateElements, then EndGeneration, all with the same generation cache.
 * BeginGeneration refreshes cached panel settings, shifts remembered tile rectangles when the
 * maximized state changes, and records which containers were arranged last time. GenerateElements
 * regenerates the tiles that are still on screen and then runs either the maximized/minimized pass
 * or the normal pass. EndGeneration runs the overall grid-bag layout, moves tiles in and out of
 * view so a scroll can animate, updates scrolling info and returns the desired size. The _genCache
 * field and the "_last…" per-element fields are only valid between BeginGeneration and
 * EndGeneration.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Automation.Provider;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Controls.Converters;
using Infragistics.Reveal.Windows;
using Infragistics.Reveal.Windows.Helpers;
using Infragistics.Reveal.Windows.Notification;
using Infragistics.Reveal.Windows.Selection;
using Infragistics.Reveal.Windows.Tiles;
using Infragistics.Windows.Themes;
using Infragistics.Reveal.Controls.Layouts.Primitives;
using Infragistics.Windows.Shared;

namespace Infragistics.Reveal.Windows.Internal
{
	/// <summary>
	/// This class handles all of the tile placement and tile sizing within a <see cref="TilesPanelBase"/> control.
	/// </summary>
	public partial class TileManager : ILayoutContainer
	{
		#region Member Variables

		/// <summary>
		/// Panel whose children are being laid out; Items falls back to this panel's Children when
		/// no ItemsControl is set.
		/// </summary>
		private TilesPanelBase						_panel;
		private ItemsControl						_itemsControl;
		/// <summary>
		/// Grid-bag managers are created lazily by their properties. BeginGeneration clears the
		/// normal, maximized and minimized ones on every pass, but hands the normal-mode overall
		/// one to the generation cache and nulls it.
		/// </summary>
		private GridBagLayoutManager				_gridBagLayoutNormal;
		private GridBagLayoutManager				_gridBagLayoutMaximized;
		private GridBagLayoutManager				_gridBagLayoutMinimized;
		private GridBagLayoutManager				_gridBagLayoutMaximizedModeOverall;
		private GridBagLayoutManager				_gridBagLayoutNormalModeOverall;
		/// <summary>
		/// Layout items standing for the whole maximized and minimized regions; they are the two
		/// entries of the maximized-mode overall layout.
		/// </summary>
		private TileAreaLayoutItem					_maximizedTileArea;
		private TileAreaLayoutItem					_minimizedTileArea;

		private ArrayList							_itemsInOriginalOrder;
		/// <summary>
		/// Per-element values cached during generation; EndGeneration resets all four so nothing
		/// carries over into the next pass.
		/// </summary>
		private DependencyObject					_lastElement;
		private ITileConstraints					_lastElementConstraints;
		private ITileConstraints					_lastElementDefaultConstraints;
		private Nullable<TileState>					_lastElementState;
		private MaximizedTileLocation				_maximizedTileLocation;
		private MaximizedTileLayoutOrder			_maximizedTileLayoutOrder;
		private TileLayoutOrder						_tileLayoutOrder;
		private ExplicitLayoutTileSizeBehavior		_explicitTileSizeBehavior;
		/// <summary>
		/// Holds no NaN or infinite component after BeginGeneration, because those are replaced
		/// with 0 there.
		/// </summary>
		private Nullable<Size>						_synchronizedSize;
		private HorizontalAlignment					_lastHorizontalTileAreaAlignment;
		private VerticalAlignment					_lastVerticalTileAreaAlignment;
		private double								_explicitMinimizedAreaExtent;
		private bool								_isInMaximizedMode;
		private bool								_lastShowAllTiles;
		/// <summary>
		/// Reset in BeginGeneration and again before the minimized pass, so each generation pass
		/// tracks this on its own.
		/// </summary>
		private bool								_wasLastScrollableItemGened;
		
		/// <summary>
		/// Scroll index and logical offset of the first and last arranged items;
		/// ScrollIndexOfFirstArrangedItem and ScrollIndexOfLastArrangedItem expose them.
		/// </summary>
		private int									_scrollPosition;
		private int									_scrollPositionOfLastArrangedItem;
		private int									_scrollLogicalOffset;
		private int									_scrollLogicalOffsetOfLastArrangedItem;

		/// <summary>
		/// Values from the previous pass; they are compared with the current ones to pick the
		/// scroll direction and to decide whether tiles must be shifted to animate a scroll.
		/// </summary>
		private int									_lastScrollPosition;
		private int									_lastScrollLogicalOffset;
		private int									_lastNormalModeItemsPerRowColumn;
		private int									_normalModeItemsPerRowColumn;
		private int									_normalModeItemsPerRowColumnActual;
		private int									_normalModeRowColumnsInView;
		private int									_normalModeRowColumnsInViewActual;
		private int									_totalMaximizedColumns;
		private int									_totalMaximizedRows;
		private int									_variableTotalRowColmuns;
		private double								_variableAvgItemsPerRowColumn;
		private int									_totalColumnsDisplayed;
		private int									_totalRowsDisplayed;

		private bool								_scrollTilesVertically;
		private bool								_scrollTilesHorizontally;
		private Vector								_scrollSmallChange;
		private Vector								_scrollLargeChange;
		private Vector								_scrollMaxOffset;
		private Vector								_arrangeOffset;
		private Vector								_arrangeOffsetForMaxmizedTiles;
		/// <summary>
		/// Reset to 0 in EndGeneration just before LayoutContainer, so that layout call can store
		/// the extent it actually used.
		/// </summary>
		private double								_minimizedAreaActualExtent;
		private	Size								_defaultMinimunItemSize;
		private Size								_lastMeasureDesiredSize;

		/// <summary>
		/// Pending dispatcher call to SynchLastScrollPosition; EndGeneration schedules a new one
		/// only while this is null, so at most one is queued at a time.
		/// </summary>
		private DispatcherOperation					_synchLastScrollPosOperation;
		/// <summary>
		/// Rectangles and maximized state of items from an earlier pass, used to shift tiles when
		/// the maximized mode or the scroll position changes.
		/// </summary>
		private List<ItemRowColumnSizeInfo>			_lastItemLocations;
		/// <summary>
		/// Generation cache for the pass in progress; set in BeginGeneration and cleared at the end
		/// of EndGeneration.
		/// </summary>
		private TilesPanelBase.GenerationCache		_genCache;
		
		private const int							NON_TILE_SCROLL_SMALL_CHANGE = 10;

		#endregion //Member Variables

		#region Infrastructure

		#region Non-Public

		#region Properties

			#region ScrollManagerSparseArray

		/// <summary>
		/// Backing store that SortItems reorders after forcing every item to be created.
		/// </summary>
		internal ScrollManagerSparseArray SparseArray
		{
			get { return _sparseArray; }
		}

			#endregion //ScrollManagerSparseArray

			#region Panel

		/// <summary>
		/// Returns the panel whose children are being arranged.
		/// </summary>
		public TilesPanelBase Panel
		{
			get { return _panel; }
		}

			#endregion //Panel

			#region ArrangeOffset

		/// <summary>
		/// A vector used to adjust the Left and Top values in the ArrangeOverride
		/// </summary>
		internal Vector ArrangeOffset
		{
			get { return _arrangeOffset; }
		}

			#endregion //ArrangeOffset	
    
			#region ArrangeOffsetForMaxmizedTiles

		/// <summary>
		/// A vector used to adjust the Left and Top values in the ArrangeOverride for maximized tiles.
		/// </summary>
		internal Vector ArrangeOffsetForMaxmizedTiles
		{
			get { return _arrangeOffsetForMaxmizedTiles; }
		} 
    
			#endregion //ArrangeOffsetForMaxmizedTiles	
    
			#region CountOfItemsToBeArranged

		internal int CountOfItemsToBeArranged
		{
			get { return _itemsToBeArranged.Count; }
		}

			#endregion //CountOfItemsToBeArranged	
    	
			#region ScrollIndexOfFirstArrangedItem

		internal int ScrollIndexOfFirstArrangedItem
		{
			get { return _scrollPosition; }
		}

			#endregion //ScrollIndexOfFirstArrangedItem	
    
			#region Items

		/// <summary>
		/// The ItemsControl's Items when the panel is items-hosted; otherwise the panel's own
		/// Children.
		/// </summary>
		internal IList Items
		{
			get
			{
				if (_itemsControl != null)
				{
					return _itemsControl.Items;
				}

				return _panel.Children;
			}
		}

			#endregion //Items	
    
			#region MinimizedAreaActualExtent

		internal double MinimizedAreaActualExtent
		{
			get { return _minimizedAreaActualExtent; }
		}

			#endregion //MinimizedAreaActualExtent	
    
			#region ScrollIndexOfLastArrangedItem

		internal int ScrollIndexOfLastArrangedItem
		{
			get { return _scrollPositionOfLastArrangedItem; }
		}

			#endregion //ScrollIndexOfLastArrangedItem

			#region ScrollLargeChange

		internal Vector ScrollLargeChange
		{
			get { return _scrollLargeChange; }
		}

			#endregion //ScrollLargeChange	
    
			#region ScrollMaxOffset

		internal Vector ScrollMaxOffset
		{
			get { return _scrollMaxOffset; }
		}

			#endregion //ScrollMaxOffset	
    
			#region ScrollPosition

		internal int ScrollPosition
		{
			get { return _scrollPosition; }
			// Setting the current value does nothing. Any other value is turned into a pixel
			// offset and written into the horizontal component when tiles scroll horizontally, and
			// into the vertical one in every other case.
			set
			{
				if (value != _scrollPosition)
				{
					double offset = this.GetOffsetFromScrollPosition(value);

					TilesPanelBase.ScrollData scrollData = this.Panel.ScrollDataInfo;

					if (_scrollTilesHorizontally)
					{
						scrollData._offset = new Vector(offset, scrollData._offset.Y);
					}
					else
					{
						scrollData._offset = new Vector(scrollData._offset.X, offset);
					}

					// Re-validates the new offset against the existing viewport and extent before
					// the new layout runs.
					scrollData.VerifyScrollData(scrollData._viewport, scrollData._extent);

					// The new position only takes effect on the next measure, which regenerates
					// the tiles for it.
					this.Panel.InvalidateMeasure();
				}
			}
		}

			#endregion //ScrollPosition

			#region ScrollSmallChange

		internal Vector ScrollSmallChange
		{
			get { return _scrollSmallChange; }
		}

			#endregion //ScrollSmallChange	
    
			#region ScrollTilesHorizontally

		internal bool ScrollTilesHorizontally
		{
			get { return _scrollTilesHorizontally; }
		}

			#endregion //ScrollTilesHorizontally	
    
			#region ScrollTilesVertically

		internal bool ScrollTilesVertically
		{
			get { return _scrollTilesVertically; }
		}

			#endregion //ScrollTilesVertically	
    
			#region TotalColumnsDisplayed

		internal int TotalColumnsDisplayed
		{
			get { return _totalColumnsDisplayed; }
		}

			#endregion //TotalColumnsDisplayed	
    
			#region TotalRowsDisplayed

		internal int TotalRowsDisplayed
		{
			get { return _totalRowsDisplayed; }
		}

			#endregion //TotalRowsDisplayed	
    
			#region GridBagLayoutNormal

		private GridBagLayoutManager GridBagLayoutNormal
		{
			get
			{
				if (_gridBagLayoutNormal == null)
				{
					_gridBagLayoutNormal = new GridBagLayoutManager();
				}

				return _gridBagLayoutNormal;
			}
		}
    
			#endregion //GridBagLayoutNormal	
    
			#region GridBagLayoutNormalModeOverall

		private GridBagLayoutManager GridBagLayoutNormalModeOverall
		{
			get
			{
				if (_gridBagLayoutNormalModeOverall == null)
				{
					_gridBagLayoutNormalModeOverall = new GridBagLayoutManager();
				}

				return _gridBagLayoutNormalModeOverall;
			}
		}
    
			#endregion //GridBagLayoutNormalModeOverall	
    
			#region GridBagLayoutMaximized

		/// <summary>
		/// Expands to fill the available width and height, unlike the normal and minimized
		/// managers.
		/// </summary>
		private GridBagLayoutManager GridBagLayoutMaximized
		{
			get
			{
				if (_gridBagLayoutMaximized == null)
				{
					_gridBagLayoutMaximized = new GridBagLayoutManager();
					_gridBagLayoutMaximized.ExpandToFitHeight = true;
					_gridBagLayoutMaximized.ExpandToFitWidth = true;
				}

				return _gridBagLayoutMaximized;
			}
		}
    
			#endregion //GridBagLayoutMaximized	
    
			#region GridBagLayoutMinimized

		private GridBagLayoutManager GridBagLayoutMinimized
		{
			get
			{
				if (_gridBagLayoutMinimized == null)
				{
					_gridBagLayoutMinimized = new GridBagLayoutManager();
				}

				return _gridBagLayoutMinimized;
			}
		}

			#endregion //GridBagLayoutMinimized	
    
			#region GridBagLayoutMaximizedModeOverall

		/// <summary>
		/// Created once with its two tile-area items and then reused. BeginGeneration never
		/// discards it, so GetOverallGridBagLayout invalidates it on each pass instead.
		/// </summary>
		private GridBagLayoutManager GridBagLayoutMaximizedModeOverall
		{
			get
			{
				if (_gridBagLayoutMaximizedModeOverall == null)
				{
					_gridBagLayoutMaximizedModeOverall = new GridBagLayoutManager();
					_gridBagLayoutMaximizedModeOverall.ExpandToFitHeight = true;
					_gridBagLayoutMaximizedModeOverall.ExpandToFitWidth = true;

					// Add the LayoutItems
					_gridBagLayoutMaximizedModeOverall.LayoutItems.Add(this.MaximizedTileArea, this.MaximizedTileArea);
					_gridBagLayoutMaximizedModeOverall.LayoutItems.Add(this.MinimizedTileArea, this.MinimizedTileArea);
				}

				return _gridBagLayoutMaximizedModeOverall;
			}
		}
		
			#endregion //GridBagLayoutMaximizedModeOverall	
	    
			#region IsMaximizedAreaLeftOrRight

		/// <summary>
		/// True for Left and Right. In maximized mode GetOverallGridBagLayout uses this as the
		/// scrolls-vertically flag.
		/// </summary>
		internal bool IsMaximizedAreaLeftOrRight
		{
			get
			{
				switch (_maximizedTileLocation)
				{
					case MaximizedTileLocation.Left:
					case MaximizedTileLocation.Right:
						return true;
					default:
						return false;
   				}
			}
		}
		#endregion //IsMaximizedAreaLeftOrRight

			#region MaximizedTileArea

		/// <summary>
		/// Created lazily for the MaximizedTiles area and kept for the life of the manager.
		/// </summary>
		private TileAreaLayoutItem MaximizedTileArea
		{
			get 
			{
				if (_maximizedTileArea == null)
				{
					_maximizedTileArea = new TileAreaLayoutItem(this, TileArea.MaximizedTiles);
				}
				return _maximizedTileArea; 
			}
		}
    
			#endregion //MaximizedTileArea

			#region MinimizedTileArea

		private TileAreaLayoutItem MinimizedTileArea
		{
			get 
			{
				if (_minimizedTileArea == null)
				{
					_minimizedTileArea = new TileAreaLayoutItem(this, TileArea.MinimizedTiles);
				}
				return _minimizedTileArea; 
			}
		}
    
			#endregion //MinimizedTileArea

			#region NormalModeItemsPerRowColumn

		private int NormalModeItemsPerRowColumn
		{
			get { return _normalModeItemsPerRowColumn; }
		}

			#endregion //NormalModeItemsPerRowColumn

		#endregion //Properties

			#region LastElementDefaultConstraints

		private ITileConstraints LastElementDefaultConstraints
		{
			get { return _lastElementDefaultConstraints; }
		}

			#endregion //LastElementDefaultConstraints	
    	
		#endregion //Non-Public

		#region Public

		#region Methods

			#region GetItemInfo

		/// <summary>
		/// Returns the <see cref="ItemInfoBase"/> for the specified item
		/// </summary>
		/// <param name="item">The item (typically a data item from the Items collection)</param>
		/// <returns>The <see cref="ItemInfoBase"/> for the specified item</returns>
		/// <see cref="ItemInfoBase"/>
		public ItemInfoBase GetItemInfo(object item)
		{
			// Creates the info when it is missing; -1 passes no known index on to VerifyItemSlot.
			return this.GetItemInfo(item, true, -1);
		}

		/// <summary>
		/// Returns the <see cref="ItemInfoBase"/> for the specified item. Callers may also request that one be created if it's not found.
		/// </summary>
		/// <param name="item">The item (typically a data item from the Items collection)</param>
		/// <param name="createIfNotFound">True to create it if not found and false to just return null if not found.</param>
		/// <param name="originalItemIndex">If createIfNotFound is true, the specified original item index will be passed to the <see cref="CreateItemInfo"/> method.</param>
		/// <returns>The <see cref="ItemInfoBase"/> for the specified item or null if not found (and <paramref name="createIfNotFound"/> is false).</returns>
		/// <see cref="ItemInfoBase"/>
		public ItemInfoBase GetItemInfo(object item, bool createIfNotFound, int originalItemIndex)
		{
			ItemInfoBase result;
			// Returns the cached info when the map has one. Otherwise it creates one unless told
			// not to.
			if (_itemInfoMap.TryGetValue(item, out result) == false)
			{
				if (false == createIfNotFound)
					return null;

				// VerifyItemSlot can change originalItemIndex through the ref parameter before it
				// is passed to CreateItemInfo.
				VerifyItemSlot(item, ref originalItemIndex);            

				result = CreateItemInfo(item, originalItemIndex);
				// Storing the new info in the map means later calls return this same instance.
				_itemInfoMap.Add(item, result);
			}

			return result;
		}
		#endregion //GetItemInfo

			#region SortItems

		/// <summary>
		/// Allows for sorting of the data
		/// </summary>
		/// <param name="comparer">The comparer</param>
		public void SortItems(IComparer<ItemInfoBase> comparer)
		{
			// A null comparer throws before any work is done.
			Utilities.ThrowIfNull(comparer, "comparer");

			this.EnsureItemArrayIsAllocated();

			// Force all of the items to be allocated (bad for very large ranges, but necessary unless we want to write our own sorting algorithm)
			object itemForceCreation;
			int count = this.Items.Count;

			// With zero or one item there is nothing to reorder; the item array has still been
			// allocated by this point.
			if (count < 2)
				return;

			// Fetching each index forces every entry into the sparse array, so the sort sees all
			// items, not only those created so far.
			for (int i = 0; i < count; i++)
				itemForceCreation = GetItem(i, false);

			this.SparseArray.SortGeneric(comparer);
		}
    
			#endregion //SortItems	

			#region CreateItemInfo

		/// <summary>
		/// Creates a new <see cref="ItemInfoBase"/> for the specified item at the specified index
		/// </summary>
		/// <param name="item">The item (typically a data item from the Items collection)</param>
		/// <param name="index">The index of the item in the current order</param>
		/// <returns>A newly created <see cref="ItemInfoBase"/> for the specified item.</returns>
		/// <remarks>
		/// <p class="body">
		/// Derived classes can override this method and return a custom <see cref="ItemInfoBase"/> as necessary.
		/// </p>
		/// </remarks>
		/// <see cref="ItemInfoBase"/>
		protected virtual ItemInfoBase CreateItemInfo(object item, int index)
		{
			// Default implementation; derived managers return their own info type here.
			return new ItemInfoBase(this, item, index);
		}

			#endregion //CreateItemInfo	

		#endregion //Methods

		#endregion //Public

		#region Private/Internal

		#region Methods

			#region AreClose

		/// <summary>
		/// The equality test comes first because for two equal infinities the subtraction gives
		/// NaN, and the tolerance check would then return false. Example: 0.1 + 0.2 and 0.3 differ
		/// by about 5.5e-17, so they count as close.
		/// </summary>
		internal static bool AreClose(double value1, double value2)
		{
			if (value1 == value2)
				return true;

			return Math.Abs(value1 - value2) < 1e-10;
		}

			#endregion //AreClose	

			#region BeginGeneration

		/// <summary>
		/// Starts a generation pass. It resets per-pass state, re-reads panel settings, snapshots
		/// the containers arranged last time, and returns the scroll direction relative to the
		/// previous pass.
		/// </summary>
		internal ScrollDirection BeginGeneration(TilesPanelBase.GenerationCache genCache)
		{
			_genCache = genCache;
			_itemsInView.Clear();

			_wasLastScrollableItemGened = false;

			_defaultMinimunItemSize = _panel.GetDefaultMinimumItemSize();

			// When switching between maximize/non-maximized modes, we need to clear any arrange offset.
			//
			bool wasMaximizedMode = _isInMaximizedMode;
			// When the maximized mode flips, both arrange offsets go back to zero. Their old
			// values are kept so each remembered item location can work out how far it moved.
			_isInMaximizedMode = _panel.GetIsInMaximizedMode();
			// cache and reset if in maximized mode
			//
			Vector oldOffset = _arrangeOffset;
			Vector oldOffsetMax = _arrangeOffsetForMaxmizedTiles;
			if (_isInMaximizedMode != wasMaximizedMode)
			{
				_arrangeOffset = new Vector();
				_arrangeOffsetForMaxmizedTiles = new Vector();
			}

			if (_lastItemLocations != null)
			{
				// For each remembered location, VerifyMaximizeState returns how far the item moved
				// and updates its maximized flag. Items that moved or changed maximized state get
				// all their layout rectangles shifted by that delta.
				int count = _lastItemLocations.Count;
				for (int i = 0; i < count; i++)
				{
					ItemRowColumnSizeInfo info = _lastItemLocations[i];
					bool wasMaximized = info.WasMaximized;

					Vector deltaOffset = info.VerifyMaximizeState(oldOffset, oldOffsetMax);
					bool isMaximized = info.WasMaximized;

					if (deltaOffset.X != 0 || deltaOffset.Y != 0 || wasMaximized != isMaximized)
					{
						object item = info.Info.Item;
                        
						LayoutItem layoutItem = this.GetLayoutItem(item);

						if (layoutItem != null)
						{
							layoutItem.OffsetAllRects(deltaOffset);

							// A tile that is no longer maximized has its ZIndex cleared, so it
							// stops being drawn above the others.
							if (wasMaximized && isMaximized == false && null != layoutItem.Container)
							{
								layoutItem.Container.ClearValue(System.Windows.Controls.Panel.ZIndexProperty);
							}
						}
					}
				}
			}

			// Now cache off the current state.
			//
			if (_isInMaximizedMode)
			{
				_maximizedTileLocation = _panel.GetMaximizedTileLocation();
				_maximizedTileLayoutOrder = _panel.GetMaximizedTileLayoutOrder();
				_explicitMinimizedAreaExtent = _panel.GetExplicitMinimizedAreaExtent();
			}
			else
			{
				_tileLayoutOrder = _panel.GetTileLayoutOrder();
				_explicitTileSizeBehavior = _panel.GetExplicitLayoutTileSizeBehavior();

				// If either value is NaN or Infinity then get rid of it, so its the same as null for the Size.
				this._synchronizedSize = _panel.GetSynchronizedSize();

				if (this._synchronizedSize.HasValue)
				{
					// Size is a value type, so the cleaned copy must be written back. Example:
					// (NaN, 50) becomes (0, 50).
					Size testSize = this._synchronizedSize.Value;

					if (double.IsNaN(testSize.Width) || double.IsInfinity(testSize.Width))
						testSize.Width = 0;
					
					if (double.IsNaN(testSize.Height) || double.IsInfinity(testSize.Height))
						testSize.Height = 0;

					this._synchronizedSize = testSize;
				}

			}

			// The item array must exist before the expected-items list is built from it.
			this.EnsureItemArrayIsAllocated();

			// Create the list of items we expect to generate.
			this.CreateExpectedItemsList(genCache);

			// cache off the list of items generated - we'll use this later to clean up items that weren't used
			genCache._previousItemsToBeArrangedTempCache = new Dictionary<DependencyObject, LayoutItem>( );
			// Keyed by container, so items without a container are skipped. Dictionary.Add throws
			// if two arranged items share a container.
			foreach ( LayoutItem item in _itemsToBeArranged )
			{
				DependencyObject container = item.Container;
				if ( container != null ) {
					genCache._previousItemsToBeArrangedTempCache.Add( container, item );
				}
			}
			
			// Filled during generation with newly arranged items; EndGeneration gives them
			// starting rectangles so they can animate in.
			genCache._newItemsToBeArrangedTempCache = new HashSet();
			
			if (_gridBagLayoutNormal != null)
				_gridBagLayoutNormal.LayoutItems.Clear();
			if (_gridBagLayoutNormalModeOverall != null)
			{
                // The old normal-mode overall layout is kept in the cache for this pass, and
                // nulling the field makes the next property access build a new one.
                _genCache._previousGridBagLayoutNormalModeOverall = _gridBagLayoutNormalModeOverall;
                _gridBagLayoutNormalModeOverall = null;
			}
			if (_gridBagLayoutMaximized != null)
				_gridBagLayoutMaximized.LayoutItems.Clear();
			if (_gridBagLayoutMinimized != null)
				_gridBagLayoutMinimized.LayoutItems.Clear();

			// Equal positions count as Increment.
			if (_scrollPosition < _lastScrollPosition)
			{
				return ScrollDirection.Decrement;
			}

			return ScrollDirection.Increment;
		}

			#endregion //BeginGeneration	

			#region BringIndexIntoView
		/// <summary>
		/// Makes the container for the specified index in view
		/// </summary>
		/// <param name="index">The index</param>
		internal void BringIndexIntoView(int index)
		{
			// An index outside the Items range throws. A null item, a missing info or a closed
			// tile returns with nothing done.
			IList items = this.Items;

			if (index < 0 || index >= items.Count)
			{
				throw new ArgumentOutOfRangeException("index");
			}

			object item = items[index];

			if (null == item)
				return;

			ItemInfoBase info = this.GetItemInfo(item, true, index);

			if (null == info)
				return;

			if (info.GetIsClosed())	
				return;

			LayoutItem li = this.GetLayoutItem(item, null, false, false);

			if (null != li)
			{
				Rect area = new Rect(this._panel.TileAreaSize);

				// If the tile is already generated and in view, only its container is scrolled
				// into visibility.
				if (_itemsInView.Contains(info))
				{
					FrameworkElement fe = li.Container as FrameworkElement;

					if (fe != null)
					{
						MakeVisible(fe, Rect.Empty);

						return;
					}
				}
			}

			// Otherwise, when the tile has a scroll position and the panel scrolls tiles, the
			// panel is scrolled on the axis in use. A measure with the last measure size is then
			// forced so the tile is generated right away.
			if (info.OccupiesScrollPosition)
			{
				if (_scrollTilesVertically || _scrollTilesHorizontally)
				{
					double offset = this.GetOffsetFromScrollPosition(info.ScrollPosition);

					if (_scrollTilesHorizontally)
					{
						((IScrollInfo)_panel).SetHorizontalOffset(offset);
					}
					else if (_scrollTilesVertically)
					{
						((IScrollInfo)_panel).SetVerticalOffset(offset);
					}

					_panel.Measure(_panel.LastMeasureSize);
				}
			}
		}

			#endregion //BringIndexIntoView

			#region EndGeneration
		/// <summary>
		/// Finishes a generation pass. It lays out the overall grid, works out a scroll delta,
		/// moves new and previous tiles so scrolling animates, adds visible children that are not
		/// yet arranged, updates scrolling info, and returns the desired size.
		/// </summary>
		internal Size EndGeneration(TilesPanelBase.GenerationCache genCache)
		{
			// Set up a method to get the last scroll position and scroll logical offset 
			// synchronized.
			//
			if (_synchLastScrollPosOperation == null)
			{
				// Only scheduled when the last and current scroll values differ, at Send priority,
				// so they are brought back in sync soon after this pass.
				if (_lastScrollPosition != _scrollPosition || _lastScrollLogicalOffset != _scrollLogicalOffset)
				{
					_synchLastScrollPosOperation = _panel.Dispatcher.
						BeginInvoke(DispatcherPriority.Send, new Utilities.MethodDelegate(SynchLastScrollPosition));
				}
			}

			bool isScrollingVertically;
			// Picks the overall layout for the current mode and reports which axis scrolls.
			GridBagLayoutManager gridLayout = GetOverallGridBagLayout(out isScrollingVertically);
			_minimizedAreaActualExtent = 0; // set to 0 so the LayoutContainer call will update its value
			Rect desiredRect;
			// Lays out every layout item and returns the bounding rectangle the layout wants.
			gridLayout.LayoutContainer(this, gridLayout, out desiredRect);

			Size lastMeasureSize = _panel.LastMeasureSize;
			Rect measureRect; 

			// An infinite measure size is replaced by the panel's desired size when that is
			// positive; otherwise it stays infinite, and each later branch checks for that.
			if (Double.IsInfinity(lastMeasureSize.Height))
			{
				double height = _panel.DesiredSize.Height;	
				if (height > 0)
				{
					lastMeasureSize.Height = height;
				}
			}
			if (Double.IsInfinity(lastMeasureSize.Width))
			{
				double width = _panel.DesiredSize.Width;
				if (width > 0)
				{
					lastMeasureSize.Width = width;
				}
			}
            
			measureRect = new Rect(lastMeasureSize);

			double? targetRectBasedDelta = null;

			// A delta is only computed when the scroll position changed and locations from an
			// earlier pass exist. The first non-maximized item that is both arranged and in view
			// gives the delta between its old and new target rect. Example: old top 300, new top
			// 100, delta 200.
			if (_lastScrollPosition != _scrollPosition && null != _lastItemLocations)
			{
				bool wasLocationBasedDelta = false;

				for (int i = 0, locationCount = _lastItemLocations.Count; i < locationCount; i++)
				{
					ItemRowColumnSizeInfo info = _lastItemLocations[i];

					ItemInfoBase iib = info.Info;

					// don't process items that were or are maximized
					if (null != iib && false == iib.GetIsMaximized())
					{
						LayoutItem item = this.GetLayoutItem(iib.Item);

						if (null != item)
						{
							if (_itemsToBeArranged.Exists(item))
							{
								int indexInView = _itemsInView.IndexOf(iib);
								
								if (indexInView >= 0)
								{
									// The offset is only calculated from the first item that is in view.
									if (!wasLocationBasedDelta)
									{
										Rect rect1 = info.TargetRect;
										Rect rect2 = item.TargetRect;

										if (isScrollingVertically)
										{
											targetRectBasedDelta = rect1.Top - rect2.Top;
										}
										else
										{
											targetRectBasedDelta = rect1.Left - rect2.Left;
										}

										// A delta that is about 0 is dropped, so nothing gets
										// shifted.
										if (CoreUtilities.AreClose(targetRectBasedDelta.Value, 0))
											targetRectBasedDelta = null;

										wasLocationBasedDelta = true;
									}
								}
								else
								{
									// Items that are arranged but not in view, or not arranged at
									// all, get their earlier target rect back.
									item.SetTargetRect(info.TargetRect, false);
								}
							}
							else
							{
								item.SetTargetRect(info.TargetRect, false);
							}

							// The starting rect for animation is the item's current rect if it has
							// one, otherwise its earlier target.
							if (item.CurrentRectInternal.HasValue)
								item.SetOriginalRect(item.CurrentRectInternal.Value, false);
							else
								item.SetOriginalRect(info.TargetRect, false);
						}
					}
				}

				// if we could not get a delta from the item locations then offset by a whole page
				if (false == targetRectBasedDelta.HasValue && false == wasLocationBasedDelta)
				{
					if (isScrollingVertically)
					{
						if (false == double.IsInfinity(lastMeasureSize.Height))
						{
							if (_lastScrollPosition < _scrollPosition)
								targetRectBasedDelta = lastMeasureSize.Height;
							else
								targetRectBasedDelta = -lastMeasureSize.Height;
						}

					}
					else if (false == double.IsInfinity(lastMeasureSize.Width))
					{
						if (_lastScrollPosition < _scrollPosition)
							targetRectBasedDelta = lastMeasureSize.Width;
						else
							targetRectBasedDelta = -lastMeasureSize.Width;
					}
				}
			}

			if (targetRectBasedDelta.HasValue)
			{
				// New items begin at their target shifted by the delta, so they slide in from
				// where they would have been. Example: target top 20, delta 200, start top 220.
				foreach (LayoutItem item in genCache._newItemsToBeArrangedTempCache)
				{
					Rect r = item.TargetRect;

					// A zero-size target is first given a placeholder far off-screen, so the
					// shifted start is not at the origin.
					if (r.Width == 0 && r.Height == 0)
					{
						r = new Rect(-10000, -10000, 100, 100);
						item.SetTargetRect(r, false);
					}

					if (isScrollingVertically)
						r.Offset(0, targetRectBasedDelta.Value);
					else
						r.Offset(targetRectBasedDelta.Value, 0);

					item.SetOriginalRect(r, false);
				}
			}

			// Arranged items from the previous pass that now have a zero-width target are dropped
			// from the arranged and in-view lists. The others are moved out of the visible area.
			foreach ( LayoutItem item in genCache._previousItemsToBeArrangedTempCache.Values )
			{
				ItemInfoBase info = this.GetItemInfo(item.Item);

				Rect r = item.TargetRect;
				if (r.Width == 0)
				{
					if (_itemsToBeArranged.Exists(item))
					{
						// remove this item from the recycling area since it has since been recycled
						_itemsToBeArranged.Remove(item);
					}

					int inView = _itemsInView.IndexOf(info);
					if (inView >= 0)
					{
						_itemsInView.RemoveAt(inView);
					}
				}
				else
				{
					// The target is shifted against the delta. While it still overlaps the
					// measured area it is stepped one pixel at a time, in the direction opposite
					// to the delta's sign.
					if (targetRectBasedDelta.HasValue)
					{
						if (isScrollingVertically)
							r.Offset(0, -targetRectBasedDelta.Value);
						else
							r.Offset(-targetRectBasedDelta.Value, 0);

						item.SetTargetRect(r, true);
						double direction = targetRectBasedDelta.Value > 0 ? 1 : -1;

						// offset the tile so as to avoid collision with new tiles
						while (r.IntersectsWith(measureRect))
						{
							if (isScrollingVertically)
								r.Offset(0, -direction);
							else
								r.Offset(-direction, 0);

							item.SetTargetRect(r, true);
						}
					}

					// A tile only needs to be moved off-screen if it still intersects with the panel.
					if ( r.IntersectsWith( measureRect ) )
					{
						if ( null != info && info.ScrollPosition < _scrollPosition)
						{
							if (isScrollingVertically)
							{
								if (false == double.IsInfinity(lastMeasureSize.Height))
								{
									r.Y = -(Math.Min(Math.Abs(r.Bottom), lastMeasureSize.Height) + 1);
								}
							}
							else
							{
								if (false == double.IsInfinity(lastMeasureSize.Width))
								{
									r.X = -(Math.Min(Math.Abs(r.Right), lastMeasureSize.Width) + 1);
								}
							}
						}
						else
						{
							// if this item is still visible then place a new position 
							// at the opposite side of the display
							//
							if (isScrollingVertically)
							{
								if (double.IsInfinity(lastMeasureSize.Height) == false)
								{
									r.Y = Math.Max(Math.Abs(r.Top), 0) + lastMeasureSize.Height + 1;
								}
							}
							else
							{
								if (double.IsInfinity(lastMeasureSize.Width) == false)
								{
									r.X = Math.Max(Math.Abs(r.Left), 0) + lastMeasureSize.Width + 1;
								}
							}
						}

						// If the tile still overlaps, it is moved across the other axis, to the
						// right or below when its position is past the midpoint, and otherwise to
						// the left or above.
						if (r.IntersectsWith(measureRect))
						{
							// if that is still visible then put it just to the other side
							if (isScrollingVertically)
							{
								if (double.IsInfinity(lastMeasureSize.Width) == false)
								{
									if (r.X > measureRect.Width / 2)
									{
										r.X = measureRect.Right + 1;
									}
									else
									{
										r.X = -(r.Width + 1);
									}
								}
							}
							else
							{
								if (double.IsInfinity(lastMeasureSize.Height) == false)
								{
									if (r.Y > measureRect.Height / 2)
									{
										r.Y = measureRect.Bottom + 1;
									}
									else
									{
										r.Y = -(r.Height + 1);
									}
								}
							}
						}

						item.SetTargetRect(r, true);
					}
				}
			}

			IList childItems = _panel.ChildElements;
			int count = childItems.Count;

			// When there are more visible children than arranged items, the children are walked
			// from the end. Collapsed and non-UIElement children lower the count, and layout items
			// not already arranged are added until the two counts match.
			if (count > _itemsToBeArranged.Count)
			{
				for (int i = count - 1; i >= 0; i--)
				{
					object child = childItems[i];
					UIElement element = child as UIElement;
					if (null == element || element.Visibility == Visibility.Collapsed)
					{
						count--;
						continue;
					}

					LayoutItem item = this.GetLayoutItem(null, element, false, false);

					if (item != null)
					{
						// if its not in the recycling area
						if (_itemsToBeArranged.Exists(item) == false)
						{
							AddItemToBeArranged(item);

							if (count <= _itemsToBeArranged.Count)
								break;
						}
					}
				}
			}

			Size desiredSize = desiredRect.Size;
			Size tilePanelSize = _panel.TileAreaSize;

			// Expand-to-fit layouts report at least the tile area on each finite axis.
			if (gridLayout.ExpandToFitHeight && !Double.IsPositiveInfinity(tilePanelSize.Height))
			{
				desiredSize.Height = Math.Max(desiredSize.Height, tilePanelSize.Height);
			}
			if (gridLayout.ExpandToFitWidth && !Double.IsPositiveInfinity(tilePanelSize.Width))
			{
				desiredSize.Width = Math.Max(desiredSize.Width, tilePanelSize.Width);
			}
		
			// This size is always at least the tile area on each finite axis. It is the one stored
			// and used for scrolling, while desiredSize is what gets returned.
			Size newMinimumAreaSizeTemp = desiredSize;
			if (!Double.IsPositiveInfinity(tilePanelSize.Height))
			{
				newMinimumAreaSizeTemp.Height = Math.Max(newMinimumAreaSizeTemp.Height, tilePanelSize.Height);
			}
			if (!Double.IsPositiveInfinity(tilePanelSize.Width))
			{
				newMinimumAreaSizeTemp.Width = Math.Max(newMinimumAreaSizeTemp.Width, tilePanelSize.Width);
			}

			_lastMeasureDesiredSize = newMinimumAreaSizeTemp;
			
			// If the scrolling info changed we need another layout pass so more items can be generated.
			if (this.UpdateScrollingInfo(gridLayout, newMinimumAreaSizeTemp, isScrollingVertically, false))
			{
				genCache._requiresAnotherLayoutPass = true;
			}

			_lastElement = null;
			_lastElementConstraints = null;
			_lastElementDefaultConstraints = null;
			_lastElementState = null;
			_genCache = null;

			// In maximized mode with all tiles shown, the axis across the maximized area is capped
			// at the last measure size. Example: tiles above or below the maximized area cap the
			// width.
			if (_isInMaximizedMode && _lastShowAllTiles)
			{
				switch (_maximizedTileLocation)
				{
					case MaximizedTileLocation.Bottom:
					case MaximizedTileLocation.Top:
						{
							// cap the returned size by the last measured size
							desiredSize.Width = Math.Min(desiredSize.Width, _panel.LastMeasureSize.Width);
						}
						break;

					case MaximizedTileLocation.Left:
					case MaximizedTileLocation.Right:
						{
							// cap the returned size by the last measured size
							desiredSize.Height = Math.Min(desiredSize.Height, _panel.LastMeasureSize.Height);
						}
						break;

					default:
						break;
				}
			}
			
			return desiredSize;
		}

			#endregion //EndGeneration

			#region GetOverallGridBagLayout

		/// <summary>
		/// Maximized mode always uses the maximized overall layout. Normal mode uses the
		/// normal-mode overall layout for both variable orders, and for explicit rows and columns
		/// unless the tile size behavior is FixedPixel; every other case uses the plain normal
		/// layout.
		/// </summary>
		private GridBagLayoutManager GetOverallGridBagLayout(out bool isScrollingVertically)
		{
			GridBagLayoutManager overallGridBagLayout;
			
			if (this._isInMaximizedMode)
			{
				overallGridBagLayout = this.GridBagLayoutMaximizedModeOverall;
				// This layout is reused across passes, so it must be invalidated to measure again.
				overallGridBagLayout.InvalidateLayout();

				isScrollingVertically = this.IsMaximizedAreaLeftOrRight;
			}
			else
			{
				switch (_tileLayoutOrder)
				{
					case TileLayoutOrder.VerticalVariable:
						overallGridBagLayout = this.GridBagLayoutNormalModeOverall;
						break;

					case TileLayoutOrder.HorizontalVariable:
						overallGridBagLayout = this.GridBagLayoutNormalModeOverall;
						break;

					case TileLayoutOrder.UseExplicitRowColumnOnTile:
						if (_explicitTileSizeBehavior == ExplicitLayoutTileSizeBehavior.FixedPixel)
						{
							overallGridBagLayout = this.GridBagLayoutNormal;
						}
						else
						{
							overallGridBagLayout = this.GridBagLayoutNormalModeOverall;
						}
						break;

					default:
						overallGridBagLayout = this.GridBagLayoutNormal;
						break;
				}

				// Only the Horizontal and HorizontalVariable orders scroll vertically; every other
				// order, explicit included, is treated as horizontal.
				switch (_tileLayoutOrder)
				{
					case TileLayoutOrder.Horizontal:
					case TileLayoutOrder.HorizontalVariable:
						isScrollingVertically = true;
						break;

					default:
						isScrollingVertically = false;
						break;
				}
			}


			return overallGridBagLayout;
		}

			#endregion //GetOverallGridBagLayout	
    
			#region GenerateElements

		/// <summary>
		/// Regenerates tiles from the previous pass that are still visible, resets the displayed
		/// row and column counts, then runs the generation for the current mode.
		/// </summary>
		internal void GenerateElements(TilesPanelBase.GenerationCache genCache)
		{
			// cache the last elements we generated (we don't want to remove them)                            
			Rect visibleViewRect = new Rect(_panel.TileAreaSize);
			
			foreach ( LayoutItem item in genCache._previousItemsToBeArrangedTempCache.Values )
			{
				ItemInfoBase info = this.GetItemInfo(item.Item);

				if (info != null)
				{
					UIElement element = item.Container as UIElement;

					if (element != null && element.Visibility != Visibility.Collapsed)
					{
						int index = info.Index;

						if (index >= 0)
						{
							Rect itemRect;
							// When a tile is mid-animation, its current rect becomes its original
							// rect. The tile is regenerated if either that rect or its target
							// overlaps the tile area.
							if (item.CurrentRectInternal.HasValue)
							{
								itemRect = item.CurrentRectInternal.Value;
								item.SetOriginalRect(itemRect, false);
							}
							else
							{
								itemRect = item.TargetRect;
							}

							if (visibleViewRect.IntersectsWith(itemRect) || visibleViewRect.IntersectsWith(item.TargetRect))
							{
								genCache.GenerateElement(index);
							}
						}
					}
				}
			}

			_totalColumnsDisplayed = 0;
			_totalRowsDisplayed = 0;
			if (_isInMaximizedMode)
			{
				GridBagLayoutManager maximizedModeOverall = this.GridBagLayoutMaximizedModeOverall;

				// Spacing between the two areas goes only on the axis that separates them. The
				// other axis gets 0.
				switch (_maximizedTileLocation)
				{
					case MaximizedTileLocation.Bottom:
					case MaximizedTileLocation.Top:
						maximizedModeOverall.InterItemSpacingHorizontal = 0;
						maximizedModeOverall.InterItemSpacingVertical = _panel.GetInterTileAreaSpacing();
						break;

					case MaximizedTileLocation.Left:
					case MaximizedTileLocation.Right:
						maximizedModeOverall.InterItemSpacingHorizontal = _panel.GetInterTileAreaSpacing();
						maximizedModeOverall.InterItemSpacingVertical = 0;
						break;
				}

				GenerateMaximizedElements(genCache);

				// The minimized pass starts without the flag left by the maximized pass.
				_wasLastScrollableItemGened = false;
				GenerateMinimizedElements(genCache);
			}
			else
				GenerateNormalElements(genCache);
		}

			#endregion //GenerateElements	
    
			#region GetCurrentColumn

		/// <summary>
		/// Column lookup; GetCurrentRow uses the same helper with false.
		/// </summary>
		internal int GetCurrentColumn(ItemInfoBase info)
		{
			return this.GetCurrenRowColumnHelper(info, true);
		}
    
			#endregion //GetCurrentColumn	
	
			#region GetCurrenRow

		internal int GetCurrentRow(ItemInfoBase info)
		{
			return this.GetCurrenRowColumnHelper(info, false);
		}
    
			#endregion //GetCurrenRow	
	
		#endregion //Methods

		#endregion //Private/Internal
		#endregion //Infrastructure	
    }
}
