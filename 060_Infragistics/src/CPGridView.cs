using System;
using System.Collections.Generic;
using System.Windows.Media;
using System.Windows.Input;
using Infragistics;
using CefSharp;
using System.Windows.Controls;
using System.Windows;

namespace Infragistics  { //CPGridView


	public class CPGridView : CPScrollView, DynamicFocusableContainer
	{

		/////////  FIELDS  /////////

		private CPGridViewLayoutEngine 			 		_engine;							    // layout engine
		private CPGridViewDatasourceHelper		 		_dsh;								    // datasource helper
		private bool							 		_dataSourceSet;						    // datasource is set

		private double						      		_prevWidth;							    // last known width
		private double						      		_prevHeight;							// last known height

		public CPGridViewCellsPanel				_fixedHeaderPanel;						// container for fixed header cells (those that do not scroll)
		public CPGridViewCellsPanel				_headerPanel;							// container for header 
		public CPGridViewCellsPanel				_sectionPanel;							// container for section headers
		public CPGridViewCellsPanel				_sectionFooterPanel;					// container for section footers
		public CPGridViewCellsPanel				_fixedCellPanel;						// container for fixed cells (those that do not scroll)
		public CPGridViewCellsPanel				_cellPanel;								// container for cells		
		public CPGridViewCellsPanel				_cellAdornerPanel;						// container for cell adorners (currently used for selected rows and slid over actions)
		public CPGridViewCellsPanel				_adornerPanel;							// container for adorners; currently used for line adorner for section re-ordering when collapsed

		private CPList							_cellPanels;							// cell panels


		private CPKeyedRegistrationManager		_registeredListeners;					// registered listeners


		public double							GridBottomInset;						// bottom inset for the main panel. This is used for add bar, etc
		public double							AdditionalContentHeight;				// inset that is not calculated  (overflows)
		public double							AdditionalContentWidth;					// inset that is not calculated  (overflows)

		private CPRowPath						_selectedRowPath;						// selected row path
		private CPCellPath						_editCellPath;							// path of cell in edit mode
		private CPCellPath						_selectedCellPath;						// selected cell path
		private CPList							_selectedCellPaths;						// selected cell paths
		private CPList							_selectedRowPaths;						// selected row paths

		private CPTimer							_scrollTimer;							// used for animated scrolling

		public double							RowHeight;								// default row height
		public double							RowSeparatorHeight;						// default grid separator height
		public double							RowSpacing;								// default row spacing
		public double							ColumnSpacing;							// default column spacing
		public double							SectionHeaderHeight;					// default section header height
		public double							SectionFooterHeight;					// default section footer height
		public double							HeaderHeight;							// height of header
		public double							ContentOffsetTop;						// content offset top
		public double							ContentOffsetBottom;					// content offset bottom
		public double							ContentOffsetLeft;						// content offset Left
		public double							ContentOffsetRight;						// content offset right
		public double							SectionSpacing;							// section spacing
		public Color							RowSeparatorColor;						// row separator color

		public CPColumnWidth					ColumnWidth;							// default column width
		public bool								AllowsMultipleSelection;				// flag determining whether mutliple selection is allowed
		public CPGridViewSelectionType			SelectionType;							// type of selection
		public ItemValueChangedBlock			ColumnWidthChangedBlock;				// if columns are resized, this gets executed
		public bool								NeedsUpdate;							// flag denoting when table needs to update on next sizeChanged occurence
		public bool								SectionHeaderUsesColumnSpacing;			// flag denoting if header row sections should use colum spacing as they are rows in most ways 
		public bool								SectionHeaderShouldIgnoreContentOffset;	// flag denoting if section header should not respect content offsets
		public bool								IgnoreLastRowSeparator;					// flag denoting if last row separator should be rendered or not
		public bool 							ArrowNavigationCausesAction;			// flag denoting if arrow navigation should trigger the tap action or not
		public ExecutionBlock					LostFocusBlock;							// execution block to be hit when the element looses focus
		public bool								NeverUseSideSpacing;					// flag denoting that this view should never use side spacing, even if the default view state does


		private CPGridViewCellBase				_currentFocusCell;						// current cell with focus
		private bool							_hasFocusCellRefreshed;					// indicates whether the focus cell has been refreshed or not
		public bool								UpdateDataOnSizeChanged;				// flag denoting if the data for the gridview should be updated immediately on sizeChanged	
		public bool								NeedsUpdateOnNextSizeChanged;			// flag denoting that the data for the grid view needs updated on next sizeChanged
		public bool								IsInSizeChanged;						// flag denoting that this view is in a sizeChanged method

		private bool							_layoutSkipped;							// denotes that the layout has been skipped due to an invalid width/height
		private bool							_needsFullLayoutAfterAnimating;			// flag denoting that layout is needed once the current animation(s) complete

		private CPDictionary					_cellGenerators;						// generators for cells

		public double							ActualContentWidth;				// ActualContentWidth of grid
		public double							ActualContentHeight;			// ActualContentHeight of grid
		public bool								SupportsAutoScrollToBottom;				// flag denoting if native auto scroll to bottom behavior iOS and Android is supported

		private bool							_scrollToBottomNeeded;					// flag denoting that we need to scroll to the bottom of the grid
		private bool							_isScrollingToBottom;					// flag denoting that we are currently scrolling to the bottom of the grid

		private CPAutoScrollHelper				_autoScrollHelper;						// helper for when auto scroll events are needed

		private bool							_hasFocusLooped;						// flag denoting that focus has looped around grid to get a focusable element
		private bool							_hasTriedToGiveFocus;					// flag denoting that we attempted to give an object focus at least once

		private CPCellPath						_currentFocusCellPath;					// current focus cell path
		private CPCellPath						_initialFocusCellPath;					// intitial focus cell path

		public PointExecutionBlock				MouseMovedWhileNotDownBlock;			// Event for mouse moved while it's not down for the cell.



		/////////  INIT  ///////////

		public CPGridView(string contextId): base(contextId)
		{
			// The grid itself must be focusable so that its key commands run. Focus is shown on
			// the individual cells.
			IsFocusable = true; //cell could have focus even though grid does not
		}

		/////////  STATIC HELPERS  /////////

		/// <summary>Magic Number for Section Cell Header Index</summary>
		public static int CPGRIDVIEWCELL_HEADER_SECTION_INDEX
		{
			get
			{
				return -100;
			}
		}

		public static int CPGRIDVIEWCELL_HEADER_ROW_INDEX
		{
			get
			{
				return -100;
			}
		}
		
		public static int CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX
		{
			get
			{
				return -200;
			}
		}

		public static int CPGRIDVIEWCELL_SECTION_FOOTER_ROW_INDEX
		{
			get
			{
				return -300;
			}
		}

		public static int CPGRIDVIEWCELL_ROW_SEPARATOR_COLUMN_INDEX
		{
			get
			{
				return -300;
			}
		}

		/////////  METHODS  /////////

		/// <summary>called from other projects to set identifier, since the cell panel hijacks the default accessibility name</summary>
		public void SetTestingIdentifier(string identifier)
		{
			// The cell panel gets the identifier as well, because otherwise its own accessibility
			// name would be the one exposed.
			UIUtility.SetAccessibilityName(_cellPanel, identifier, "_cellPanel");
			UIUtility.SetAccessibilityName(this, identifier);
		}

		/// <inheritdoc />
		public override void Setup()
		{
			base.Setup(); //super
			_registeredListeners 	= new CPKeyedRegistrationManager();
			_registeredListeners.CallbacksAreBlocks	= true;
			UpdateDataOnSizeChanged	= true;
			SetBackgroundColor(ColorUtility.ConvertToNative(0));

			AllowsMultipleSelection				= false;
			_selectedRowPaths					= new CPList();
			_selectedCellPaths					= new CPList();

			_cellPanels							= new CPList();
			// Panels are added in this order and later ones draw on top. Cells sit at the bottom,
			// then the adorners, section footers and headers, the header and fixed header, and
			// finally the adorner panel. GetPanel indices follow this order.
			_cellPanel							= CreateCellPanel();
			_fixedCellPanel						= CreateCellPanel();
			_cellAdornerPanel					= CreateCellPanel();
			_sectionFooterPanel					= CreateCellPanel();
			_sectionPanel						= CreateCellPanel();
			_headerPanel						= CreateCellPanel();
			_fixedHeaderPanel					= CreateCellPanel();
			_adornerPanel						= CreateCellPanel();

			CPItemLayoutGuide guide = CurrentTheme.ResolveItemGuide(CPTheme.ItemGuideStyleLarge);
			RowHeight							= guide.Height;
			RowSeparatorHeight					= CurrentTheme.BorderWidth1;
			RowSpacing							= 0;
			ColumnSpacing						= 0;
			SectionHeaderHeight					= guide.Height;
			SectionFooterHeight					= 0;
			HeaderHeight						= guide.Height;
			// By default there is one column that takes the full width.
			ColumnWidth							= CPColumnWidth.CreateWithPercentWidth(1, 0);
			PinchGestureEnabled					= false;
			RowSeparatorColor = CurrentTheme.MainBackgroundColor.Native;
			// The engine is created only in Setup. Members that use it depend on Setup having run
			// first.
			_engine								= new CPGridViewLayoutEngine();
			SelectionType = CPGridViewSelectionType.None;
			this.ClipToBounds = true;
		}

		public CPViewBase CellAdornerPanel
		{
			get
			{
				return _cellAdornerPanel;
			}
		}

		public CPViewBase AdornerPanel
		{
			get
			{
				return _adornerPanel;
			}
		}
		

		

		public void SetSectionHeadersSupportColumns(bool val)
		{
			_engine.SectionHeadersSupportsColumns = val;
		}

		/// <summary>gets the panel at the index specified</summary>
		public CPGridViewCellsPanel GetPanel(int index)
		{
			return (CPGridViewCellsPanel) _cellPanels[index];
		}

		private CPGridViewCellsPanel CreateCellPanel()
		{				
			CPGridViewCellsPanel p = new CPGridViewCellsPanel(ContextId);
			_cellPanels.Add(p);
			AddSubview(p);
			return p;
		}

		public bool NeverUseTopAndBottomSpacing
		{
			get
			{
				return _engine.ExcludeRowSpacingOnTopAndBottom;
			}
			set
			{
				_engine.ExcludeRowSpacingOnTopAndBottom = value;
			}
		}

		/// <inheritdoc />
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			// Set while the size change is being handled so that callers reached from here can
			// tell a resize from other updates. It is cleared at the end of this method.
			IsInSizeChanged = true;

			if (_dsh != null)
			{
				_dsh.OnSizeChanged(this, w, h); // denote that the size changed
			}


			// only update on size changed if flag set and width or height changed has changed
			if (NeedsUpdateOnNextSizeChanged || (UpdateDataOnSizeChanged && (w != _prevWidth || h != _prevHeight)))
			{
				NeedsUpdateOnNextSizeChanged = false;
				_prevWidth = w;
				_prevHeight = h;
				// Passing IsAnimating as layoutChanged means a resize during an animation asks for
				// a full layout. InvalidateBounds then defers it until the animation completes.
				UpdateData(_engine.IsAnimating);
			}
			else
			{
				double width = ActualContentWidth; // maintain current width

				// if width and height changed then may need to update column widths
				if (w != _prevWidth && _engine.HasStarWidths)
				{
					_prevWidth = w;
					// update widths in columns and get the updated content width
					width = _engine.EnsureColumnWidths(this);
				}

					
				// At height 0 the sections may not exist yet, so sizing content now could read
				// stale layout.
				if (h > 0) // don't update content size if height is 0, since we probably don't have sections etc yet
				{
					UpdateContentSize(width, this.ActualContentHeight);
					ForceRender(); // re-render grid to adjust positions of cells
				}
				
			
			}
			IsInSizeChanged = false;
		}

		/// <summary>
		/// returns a reference to the current datasource helper
		/// <para>Returns : <c>CPGridViewDatasourceHelper</c> instance of datasource helper</para>
		/// </summary>
		public CPGridViewDatasourceHelper GetDataSource()
		{
			return _dsh;
		}

		/// <summary>
		/// flag denoting that element can cycle focus. 
		/// <para>If can cycle focus is true and element is logically the last element to have focus, focus will cycle back to top of list and visa versa </para>
		/// </summary>
		protected virtual bool CanFocusCycle()
		{
			return false;
		}

		/// <summary>
		/// set the datasource that this view uses. When the data source is set, the grid is updated
		/// </summary>
		public void SetDataSource(CPGridViewDatasourceHelper dsh)
		{

			if (_dsh != dsh)
			{
				_dsh = dsh;
				// call sizeChanged as if we are being notified about a sizeChanged event
				if (_dsh != null && CurrentWidth > 0 && CurrentHeight > 0)
				{
					_dsh.OnSizeChanged(this, CurrentWidth, CurrentHeight);
				}

				// update data if we haven't already done initial layout
				// we need the below test since we don't know in what order setDatasource and sizeChanged are called from native
				// if we didn't have the below test datasource could reference an invalid array (sections & column widths)
				if (!_dataSourceSet && CurrentWidth != 0 && CurrentHeight != 0 && GetParent() != null)
				{
					ReloadDataAndResetScrollPosition(true, true);
				}

				_dataSourceSet = true;
			}
		}

		/// <summary>
		/// stop animating the grids
		/// </summary>
		public void StopAnimating()
		{
			_engine.StopAnimating(this,  true);
		}

		/// <summary>
		/// reload the grid, resetting the scroll position
		/// </summary>
		public void ReloadData()
		{
			ReloadDataAndResetScrollPosition(true, true);
		}

		/// <summary>
		/// reload the grid but don't reset scroll position
		/// </summary>
		public void UpdateData(bool layoutChanged)
		{
			ReloadDataAndResetScrollPosition(false, layoutChanged);
		}

		/// <summary>
		/// private initial data/layout setup
		/// </summary>
		private void ReloadDataAndResetScrollPosition(bool resetScrollPosition, bool layoutChanged)
		{ 
			// The layout delegate is always told both start and end, even when InvalidateBounds
			// skips or defers the layout.
			GridLayoutChangeDelegate del = _engine.LayoutChangeDelegate;
			// notify about layout change (this can happen as a result of reloading data). Probably a better way of doing this should be investigated
			if (del != null)
			{
				del.OnLayoutStarting();
			}

			// do the layout
			if (InvalidateBounds(layoutChanged))
			{ 
				// After a layout the visible cell objects may map to different paths. This flag
				// makes focus tracking trust the stored path over the cached cell.
				_hasFocusCellRefreshed = true;
				// the below should only occur when a grid is given no initial data and then data is added. At this point there is no scrollbar
				// so we need to tell the scrollview that there WILL be scroll content, so that ScrollTo can be called
				// note that we need to do this after we set the content height so that the scroll view doesn't constrain scrolling based on the previous height
				if (_scrollToBottomNeeded)
				{
					_scrollToBottomNeeded = false;
					ScrollToBottom(false);
				}
				else if (resetScrollPosition)
				{               
					ScrollTo(0, 0, 0, null);
				}
				else
				{
					ForceRender();
				}
					
						
			}
			if (del != null)
			{
				del.OnLayoutEnded();
			}

		}

		/// <summary>renders the grid without calling initial layout </summary>
		public virtual void ForceRender()
		{
			_engine.Render(this, false);
			ForceMeasureAndLayout();
		}

		/// <summary>
		/// try to mark bounds invalid so that next call to update will render grid. Also should be called in SizeChanged
		/// </summary>
		public bool InvalidateBounds(bool layoutChanged)
		{
			// do not render grid if we don't have any sizing information yet
			if (CurrentWidth == 0 || CurrentHeight == 0)
			{
				// set layout to be skipped, so that we know to layout when we actually have some dimensions
				_layoutSkipped = _layoutSkipped || layoutChanged;
				return false;
			}
			// if layout was skipped then we need to update it now since we have something we can layout with
			if (_layoutSkipped)
			{               
				_layoutSkipped = false;
				layoutChanged = true;
			}
			
			// now check to see if we are animating or not
			if (!_engine.IsAnimating)
			{
				_needsFullLayoutAfterAnimating = false; // we are rendering so obviously don't need full layout afterwards
				_engine.InvalidateBounds(this, layoutChanged);
				return true;
			}
			// else mark that we would like to render last layout soon
			else
			{
				// Once a full layout has been requested during an animation, a later partial
				// request does not downgrade it.
				if (!_needsFullLayoutAfterAnimating)
				{
					_needsFullLayoutAfterAnimating = layoutChanged;
				}
			}
			// Returns true only when the engine actually laid out. Callers then scroll or render.
			// A false result means the layout was skipped or deferred.
			return false;                     
		}

		/// <summary>
		/// flag denoting if we need a full layout once any current animation(s) have completed
		/// </summary>
		public bool NeedsFullLayoutAfterAnimating
		{
			get
			{
				return _needsFullLayoutAfterAnimating;
			}
		}

		/// <summary>
		/// Register a cell type for a reuse identifier
		/// </summary>
		/// <param name="key">key for the cell type (reuse identifier)</param>
		/// <param name="block">The execution block that is called when a new cell needs to be generated.</param>
		public void RegisterCellGenerator(string key, CreateNewCellBlock block)
		{
			if (_cellGenerators == null)
			{
				_cellGenerators = new CPDictionary();
			}
			_cellGenerators[key] = block; // store a block which generates a cell for a cell type which is mapped from a key
		}

		/// <summary>
		/// gets a reusable cell from the cache of hidden cells or more likely the registered cells
		/// </summary>
		/// <param name="identifier">the cell identifier</param>
		/// <returns>cell for the identifier otherwise null</returns>
		public CPGridViewCellBase DequeueReusableCellWithIdentifier(string identifier)
		{
			// we will first try to get a reusable cell from the layout engine
			CPGridViewCellBase cell = _engine.DequeueReusableCellWithIdentifier(identifier); // try to get re-usable cell first

			// if we have no cell, then look for a registered cell
			if (cell == null && _cellGenerators != null && _cellGenerators.ContainsKey(identifier))
			{
				cell = (CPGridViewCellBase) ((CreateNewCellBlock) _cellGenerators[identifier])(identifier); // generate a cell if no re-usable cell found
			}
			return cell;
		}

		/// <summary>
		/// Gets the cell at the specified path (must be visible cell)
		/// <para>path : <c>CPCellPath</c> path of cell</para>
		/// <para>Returns : <c>CPGridViewCellBase</c></para>
		/// </summary>
		public CPGridViewCellBase CellAtPath(CPCellPath path)
		{
			if (_engine.VisibleCellsByPath.ContainsKey(path.Identifier))
			{
				return (CPGridViewCellBase) _engine.VisibleCellsByPath[path.Identifier];
			}
			return null;
		}

		/// <summary>
		/// scroll the path of the cell into view
		/// </summary>
		public void ScrollCellIntoView(CPCellPath path, ObjectBlock finished)
		{
			ScrollCellIntoView(path, true, finished);
		}

		/// <summary>
		/// scroll the path of the cell into view
		/// </summary>
		public void ScrollCellIntoView(CPCellPath path, bool animate, ObjectBlock finished)
		{
			// -1 means no scroll is needed on that axis. The current offset is then kept when
			// ScrollTo is called.
			double x		= -1;
			double y		= -1;
			// determine the x scroll needed
			if (path.ColumnIndex >= 0 && path.ColumnIndex < _engine.Columns.Count)
			{
				// calculate fixed left column width
				double fixedLeftWidth	= 0;
				double fixedRightWidth	= 0;
				for (int i = 0; i < _engine.FixedLeftColumns.Count; i++)
				{
					CPColumnInfo info = (CPColumnInfo) _engine.FixedLeftColumns[i];
					fixedLeftWidth		+= (info.ActualWidth + info.Spacing);
				}
				for (int i = 0; i < _engine.FixedRightColumns.Count; i++)
				{
					CPColumnInfo info = (CPColumnInfo) _engine.FixedRightColumns[i];
					fixedRightWidth		+= (info.ActualWidth + info.Spacing);
				}
				
				
				// ok, now decide what scroll position we should have
				CPColumnInfo c			= (CPColumnInfo) _engine.Columns[path.ColumnIndex];
				double offset			= c.Offset;
				double width			= c.ActualWidth;
				// The scrollable viewport excludes the fixed columns. For a view 800 wide with
				// fixed left 100 and right 50, 650 remains.
				double widthMinusFixed	= CurrentWidth - fixedRightWidth - fixedLeftWidth;
				double start			= GetContentOffsetX() + fixedLeftWidth;
				bool tooFarRight = offset + width > start + widthMinusFixed;
				if (offset < start)
				{
					// This aligns the column just right of the fixed left columns. For a column at
					// offset 300 with fixed left 100, the x offset becomes 200.
					x	= offset - fixedLeftWidth;
				}
				else if (tooFarRight)
				{
					// This aligns the column's right edge with the viewport's right edge. For
					// offset 900, width 100, viewport 650 and fixed left 100, x = 900 + 100 - 650
					// - 100 = 250.
					x	= offset + width - widthMinusFixed - fixedLeftWidth;
				}
				
			}
			// determine the y scroll needed
			if (path.SectionIndex < _engine.Sections.Count)
			{
				CPGridSectionInfo sectionInfo	= (CPGridSectionInfo) _engine.Sections[path.SectionIndex];
				if (path.RowIndex < sectionInfo.NumberOfRows)
				{
					double offset		= sectionInfo.GetRowTop(path.RowIndex);
					double height		= sectionInfo.GetRowHeight(path.RowIndex);
					double start		= GetContentOffsetY();
					// The section footer can cover the bottom of the view, so its height is
					// removed from the usable area.
					double viewHeight	= CurrentHeight - sectionInfo.FooterHeight;
					bool tooFarBelow = offset + height > start + viewHeight;
					if (offset < start)
					{                        
						// The header height and row spacing are subtracted so that the row shows
						// below the section header rather than under it.
						y = offset - (sectionInfo.HeaderHeight + sectionInfo.RowSpacing); // scroll to the top of the row, subtracting the header height and the row spacing
					}
					else if (tooFarBelow)
					{                       
								y = offset + height - viewHeight;						
					}
				}
			}

			double dur	= 0;
			if (animate)
			{
				dur	= CurrentTheme.AnimationDuration;
			}
			
			if (x != -1 || y != -1)
			{
				// The finished block runs with the path whether or not a scroll happened. Focus
				// code relies on this to continue after scrolling.
				ScrollTo(x == -1? GetContentOffsetX():x, y == -1? GetContentOffsetY() : y, dur, new ExecutionBlock(() =>
				{
					if (finished != null)
					{
						finished(path);
					}
				}));
			}
			else
			{
				if (finished != null)
				{
					finished(path);
				}
			}
		}

		/// <summary>
		/// register for scroll events
		/// </summary>
		public string RegisterScrollChanged(PointExecutionBlock action)
		{
			string key = NativeStringUtility.GenerateUID();
			_registeredListeners.Register(key, "scroll", action);
			return key; 
		}
		/// <summary>
		/// unregister scroll events
		/// </summary>
		public void UnregisterScrollChanged(string key)
		{
			_registeredListeners.Unregister(key, "scroll");
		}

		/// <inheritdoc />
		public override void OnScrollChanged(double x, double y)
		{
			ForceRender(); // re-render grid to adjust positions of cells
			CPList blocks = _registeredListeners.GetCallbackObjectsToNotify("scroll");
			for (int i = 0; i < blocks.Count; i++)
			{
				((PointExecutionBlock) blocks[i])(x, y);
			}
		}

		/// <summary>
		/// update the content size based on the size of the widest row and the total height.<para> Triggers notifications </para>
		/// </summary>
		public void UpdateContentSize(double width, double height)
		{
			// SetContentSize adds these insets back. Subtracting them here keeps them from being
			// counted twice.
			SetContentSize(width - AdditionalContentWidth, height - GridBottomInset - AdditionalContentHeight);
		}

		/// <summary>
		/// register for content size events
		/// </summary>
		public string RegisterContentSizeChanged(SizeChangeBlock action)
		{
			string key = NativeStringUtility.GenerateUID();
			_registeredListeners.Register(key, "contentSize", action);
			return key; 
		}
		/// <summary>
		/// unregister content size events
		/// </summary>
		public void UnregisterContentSizeChanged(string key)
		{
			_registeredListeners.Unregister(key, "contentSize");
		}
		/// <inheritdoc />
		public override void SetContentSize(double width, double height)
		{
			// ActualContentWidth and ActualContentHeight hold the real content size including
			// insets. Only the size passed on is clamped up to the view size.
			height += GridBottomInset + AdditionalContentHeight;
			width += AdditionalContentWidth;
			
			ActualContentWidth = width;
			ActualContentHeight = height;
			// ensure never smaller than the dimensions of this widget
			if (CurrentHeight > height)
			{
				height = CurrentHeight;
			}
			if (CurrentWidth > width)
			{
				width = CurrentWidth;
			}
			base.SetContentSize(width, height); // we can notify here since dispatching will establish that the scrolling information has changed			
			CPList blocks = _registeredListeners.GetCallbackObjectsToNotify("contentSize");
			for (int i = 0; i < blocks.Count; i++)
			{
				((SizeChangeBlock) blocks[i])(width, height);
			}
		}

		/// <summary>
		/// scroll to the specified (x, y) position. If animated, scroll there over the interval specified. Call the call back method, when done 
		/// </summary>
		public bool ScrollTo(double x, double y, double duration, ExecutionBlock finishedBlock)
		{
			// stop any current scrolling
			double fx 		= GetContentOffsetX();
			double fy		= GetContentOffsetY();
			// A newer scroll cancels any running animation. Its finished block is then never
			// called, and the scrolling-to-bottom state is dropped.
			if (_scrollTimer != null)
			{
				if (_scrollTimer.IsActive)
				{
					_isScrollingToBottom = false;
				}
				_scrollTimer.Stop();
				_scrollTimer = null;
			}

			// if the position does differ, do scrolling
			if (x != fx || y != fy)
			{
				// continue to render/layout as the cells roll in so as we are rendered correctly in our current position				
				if (duration > 0)
				{
					_scrollTimer = new CPTimer(ContextId);
					_scrollTimer.StartAnimationTimer(duration, new AnimationTickBlock((double percent) => {
													ScrollTick(fx, fy, x, y, percent, finishedBlock);
													}));
				}
				else
				// otherwise scroll immediately
				{
					ScrollTo(x, y);
					if (finishedBlock != null)
					{
						finishedBlock();
					}
				}
				return true;
			}
			// no need to do anything
			ForceRender();
			if (finishedBlock != null)
			{
				finishedBlock();
			}
			return false;
		}
        
		/// <summary>
		/// called on each iteration of the scrolling up mechanism if we are scrolling and not jumping
		/// </summary>
		private void ScrollTick(double fx, double fy, double tx, double ty, double p, ExecutionBlock finishBlock)
		{
			ScrollTo(CPMathUtility.TransitionDouble(fx, tx, p), CPMathUtility.TransitionDouble(fy, ty, p));
			// The timer reports p == 1 on the final tick. Only then are the timer released and the
			// completion run.
			if (p == 1) // if we are complete then kill the timer
			{
				if (_scrollTimer != null)
				{
					_scrollTimer.Stop();
					_scrollTimer = null;
				}
				if (finishBlock != null)
				{
					finishBlock();
				}
			}
		}

		/// <summary>
		/// scrolls the grid to the bottom of the content
		/// </summary>
		public void ScrollToBottom(bool animated)
		{
			ScrollToBottom(animated, null);
		}

		/// <summary>
		/// scrolls the grid to the bottom of the content, and calls the finished block once complete
		/// </summary>
		public void ScrollToBottom(bool animated, ExecutionBlock finished)
		{
			// With no height or datasource, the scroll is deferred.
			// ReloadDataAndResetScrollPosition does it after the next successful layout.
			if (CurrentHeight == 0 || _dsh == null)
			{
				_scrollToBottomNeeded = true; // flag if we have no height yet
			}
			else
			{
				_isScrollingToBottom = true;
				double t = animated? CurrentTheme.AnimationDuration : 0;
				ScrollTo(0, GetContentHeight() - CurrentHeight, t, new ExecutionBlock(() => {
				   FinishedScrollingToBottom();
					if (finished != null)
					{
						finished();
					}
				  }));
				if (t != 0 && _scrollTimer != null)
				{
					_isScrollingToBottom = true;
				}
			}
			
		}

		/// <summary>
		/// called when we are done scrolling to the bottom
		/// </summary>
		private void FinishedScrollingToBottom()
		{
			_isScrollingToBottom = false;
		}

		/// <summary>
		/// returns true if the view is scrolled to the bottom
		/// </summary>
		public bool IsCurrentlyScrolledToBottom
		{
			get
			{
				// While an animated scroll to the bottom is running, the view already counts as at
				// the bottom. Callers that add rows then keep following the end.
				if (_isScrollingToBottom)
				{
					return true;
				}
				//compare our content height and the scroll offset. Unfortunately we can't compare the scrollviews contentsize, because
				// due to dynamic row heights the contentsize of the gridview won't change while the list is scrolling
				double czHeight = GetContentHeight() - CurrentHeight;
				double offset	= GetContentOffsetY();
				if (czHeight == offset)
				{
					return true;
				}
				// account for dynamic rows modifying our content size until we have reached the bottom
				else if (_engine.Sections.Count > 0)
				{
					CPGridSectionInfo section = (CPGridSectionInfo) _engine.Sections[_engine.Sections.Count - 1];
					// Within one full last row of the bottom also counts. For a last row 44 high,
					// being 30 short of the bottom returns true.
					double rowHeight = section.GetFullRowHeight(section.NumberOfRows -1); // don't insist that we be 100% at the bottom...
					return czHeight - offset < rowHeight;
				}
				return false;
			}
		}

		/// <summary>
		/// returns true if the view is scrolled to the top
		/// </summary>
		public bool IsCurrentlyScrolledToTop
		{
			get
			{
				return GetContentOffsetY() == 0;
			}
		}


		/////////  SELECTION  /////////

		/// <summary>
		/// deselect all paths
		/// </summary>
		public void DeselectAll()
		{
			if (_selectedRowPath != null)
			{
				FindVisibleRowAndSetSelection(_selectedRowPath, false, false);			
				_selectedRowPath	= null;
			}
			// cache paths count before we start doing removals
			if (_selectedRowPaths.Count > 0)
			{
				int count	= _selectedRowPaths.Count;
				for	(int i = 0; i < count; i++)
				{
					CPRowPath p = (CPRowPath) _selectedRowPaths[i];
					FindVisibleRowAndSetSelection(p, false, false);
				}
				_selectedRowPaths.Clear();
			}
			if (_selectedCellPath != null)
			{
				FindVisibleCellAndSetSelection(_selectedCellPath, false, false);
				_selectedCellPath	= null;
			}
			// cache paths count before we start doing removals
			if (_selectedCellPaths.Count > 0)
			{
				int count	= _selectedCellPaths.Count;
				for	(int i = 0; i < count; i++)
				{
					CPCellPath p = (CPCellPath) _selectedCellPaths[i];
					FindVisibleCellAndSetSelection(p, false, false);
				}
				_selectedCellPaths.Clear();
			}
		}


		private void FindVisibleRowAndSetSelection(CPRowPath path, bool selected, bool animate)
		{
			// Row selection is shown on each visible cell in the row. Columns that are off screen
			// are skipped and pick up their state when rendered.
			int count = _engine.Columns.Count;
			for (int index = 0; index < count; index++)
			{
				CPCellPath p = new CPCellPath(path.RowIndex, path.SectionIndex, index);
				if (_engine.VisibleCellsByPath.ContainsKey(p.Identifier))
				{
					CPGridViewCellBase cell	= (CPGridViewCellBase) _engine.VisibleCellsByPath[p.Identifier];
					cell.SetSelected(selected, animate);
				}
			}
		}

		private void FindVisibleCellAndSetSelection(CPCellPath path, bool selected, bool animate)
		{
			if (_engine.VisibleCellsByPath.ContainsKey(path.Identifier))
			{
				CPGridViewCellBase cell	= (CPGridViewCellBase) _engine.VisibleCellsByPath[path.Identifier];
				cell.SetSelected(selected, animate);
			}
		}

		/////////  SELECT QUERY/ UPDATE  /////////

		/// <summary>
		/// returns true if path is selected
		/// </summary>
		public bool IsCellSelected(CPCellPath path)
		{
			if (AllowsMultipleSelection)
			{
				int count = _selectedCellPaths.Count;
				for (int i = 0; i < count; i++)
				{
					if (((CPCellPath) _selectedCellPaths[i]).IsCellEqual(path))
					{
						return true;
					}
				}
				return false;
			}
			else
			{
				if (_selectedCellPath == null)
				{
					return false;
				}
				return _selectedCellPath.IsCellEqual(path);
			}
		}

		/// <summary>
		/// returns true if related paths are selected
		/// </summary>
		private bool IsRowSelected(CPRowPath path)
		{
			if (AllowsMultipleSelection)
			{
				int count = _selectedRowPaths.Count;
				for (int i = 0; i < count; i++)
				{
					if (((CPRowPath) _selectedRowPaths[i]).IsRowEqual(path))
					{
						return true;
					}
				}
				return false;
			}
			else
			{
				if (_selectedRowPath == null)
				{
					return false;
				}
				return _selectedRowPath.IsRowEqual(path);
			}
		}

		/// <summary>
		/// deselect related paths
		/// </summary>
		private void DeselectRow(CPRowPath path, bool animate, bool silent)
		{
			FindVisibleRowAndSetSelection(path, false, animate);
			if (path != null)
			{
				if (AllowsMultipleSelection)
				{
					_selectedRowPaths.Remove(path);
				}
				else
				{
					_selectedRowPath = null;
				}
			}
		}
		/// <summary>
		/// select related paths
		/// </summary>
		private void SelectRow(CPRowPath path, bool animate, bool silent)
		{
			FindVisibleRowAndSetSelection(path, true, animate);
			if (path != null)
			{
				if (AllowsMultipleSelection)
				{
					_selectedRowPaths.Add(path);
				}
				else
				{
					_selectedRowPath = path;
				}
			}
		}

		/// <summary>
		/// deselect path
		/// </summary>
		private void DeselectCell(CPCellPath path, bool animate, bool silent)
		{
			FindVisibleCellAndSetSelection(path, false, animate);
			if (path != null)
			{
				if (AllowsMultipleSelection)
				{
					_selectedCellPaths.Remove(path);
				}
				else
				{
					_selectedCellPath = null;
				}
			}
		}
		/// <summary>
		/// select path
		/// </summary>
		private void SelectCell(CPCellPath path, bool animate, bool silent)
		{
			FindVisibleCellAndSetSelection(path, true, animate);
			if (path != null)
			{
				if (AllowsMultipleSelection)
				{
					_selectedCellPaths.Add(path);
				}
				else
				{
					// A copy is kept so that later changes to the caller's path do not move the
					// selection.
					_selectedCellPath = path.Copy();
				}
			}
		}


		/// <summary>
		/// toggle for path
		/// </summary>
		public void ToggleSelectionForPath(CPCellPath path)
		{
			if (SelectionType == CPGridViewSelectionType.Row)
			{
				CPRowPath rowPath = new CPRowPath(path.RowIndex, path.SectionIndex);
				// non multiple cell selection, select a cell
				if (!AllowsMultipleSelection)
				{
					// In single selection, tapping the selected row again leaves it selected. Only
					// tapping another row moves the selection.
					if (_selectedRowPath != null)
					{
						if (IsRowSelected(rowPath))
						{
							return;
						}
						DeselectRow(_selectedRowPath, true, false);
					}

					SelectRow(rowPath, true, false);
				}
				else
				{
					// if selected, then deselect
					if (IsRowSelected(rowPath))
					{
						DeselectRow(rowPath, true, false);
					}
					else
					{
						SelectRow(rowPath, true, false);
					}
				}
			}
			
			else if (SelectionType == CPGridViewSelectionType.Cell)
			{
				// non multiple cell selection, select a cell
				if (!AllowsMultipleSelection)
				{
					if (_selectedCellPath != null)
					{					
						if (IsCellSelected(path))
						{
							return;
						}
						DeselectCell(_selectedCellPath, true, false);
					}
					SelectCell(path, true, false);
				}
				else
				{
					// if selected, then deselect
					if (IsCellSelected(path))
					{
						DeselectCell(path, true, false);
					}
					else
					{
						SelectCell(path, true, false);
					}
				}
			}
		}

		//---------------------------
		// Edit mode
		//---------------------------

		public CPCellPath EditCellPath
		{
			get
			{
				return _editCellPath; 
			}
		}

		public void SetEditCellPath(CPCellPath editCellPath)
		{
			// if they are pointing to the same object skip out
			if (editCellPath == _editCellPath)
			{
				return;
			}

			// if they are not pointing to the same object, but the same data, skip out
			if (_editCellPath != null && editCellPath != null && _editCellPath.IsCellEqual(editCellPath))
			{
				return;
			}

			// if we had a cell we should force a render on our current path
			if (_editCellPath != null)
			{
				CellAtPath(_editCellPath);
			}

			_editCellPath = editCellPath != null ? editCellPath.Copy() : null;

			// refresh the cell based on our new path
			if (_editCellPath != null)
			{
				CellAtPath(_editCellPath);

				// scroll the path iuntil view so that editor can be visible.
				ScrollCellIntoView(_editCellPath, true, null);
			}
		}

		public bool IsInEditMode(CPCellPath path)
		{
			return path != null && _editCellPath != null && _editCellPath.IsCellEqual(path);
		}

		public bool EnterEditMode(CPGridViewCellBase cell)
		{
			if (cell == null)
			{
				return false;
			}

			// if the cell is already in edit mode return immediately
			if (IsInEditMode(cell.Path))
			{
				return true;
			}

			// attempt to exit any other editing cells
			if (!ExitEditMode(false, true))
			{
				return false;
			}

			// attempt to enter edit mode on this cell
			return cell.EnterEditMode();
		}

		public bool ExitEditMode(bool cancel, bool canStayInEditMode)
		{
			if (_editCellPath == null)
			{
				return true;
			}

			// get the cell who is in edit mode
			CPGridViewCellBase cell = CellAtPath(_editCellPath);

			// if the cell exists ask it to exit edit mode
			if (cell != null && !cell.ExitEditMode(cancel, canStayInEditMode))
			{
				return false;
			}
			
			_editCellPath = null;
			return true;
		}

		/////////  SELECTED PATHS ////////	

		/// <summary>
		/// get the first selected path. If there are no paths selected, <c>null</c> is returned
		/// </summary>
		public CPCellPath PathForSelectedCell()
		{
			if (!AllowsMultipleSelection)
			{
				return _selectedCellPath;
			}
			else
			{
				int count = _selectedCellPaths.Count;
				if (count == 0)
				{
					return null;
				}
				else
				{
					CPCellPath first = (CPCellPath) _selectedCellPaths[0];					
					// Returns the earliest selected path by section, then row, then column. For
					// (1,2,0) and (0,5,3), the latter wins.
					for (int i = 0; i < count; i++)
					{
						CPCellPath p = (CPCellPath) _selectedCellPaths[i];
						if (p.SectionIndex < first.SectionIndex)
						{
							first = p;
						}
						else if (p.SectionIndex == first.SectionIndex)
						{
							if (p.RowIndex < first.RowIndex)
							{
								first = p;
							}
							else if (p.RowIndex == first.RowIndex)
							{
								if (p.ColumnIndex < first.ColumnIndex)
								{
									first = p;
								}
							}
						}
					}
					return first;
				}
			}
		}

		/// <summary>
		/// get the first selected path. If there are no paths selected, <c>null</c> is returned
		/// </summary>
		public CPRowPath PathForSelectedRow()
		{
			if (!AllowsMultipleSelection)
			{
				return _selectedRowPath;
			}
			else
			{
				int count = _selectedRowPaths.Count;
				if (count == 0)
				{
					return null;
				}
				else
				{
					CPRowPath first = (CPRowPath) _selectedRowPaths[0];
					int count2 = _selectedRowPaths.Count;
					for (int i = 0; i < count2; i++)
					{
						CPRowPath p = (CPRowPath) _selectedRowPaths[i];
						if (p.SectionIndex < first.SectionIndex)
						{
							first = p;
						}
						else if (p.SectionIndex == first.SectionIndex)
						{
							if (p.RowIndex < first.RowIndex)
							{
								first = p;
							}
						}
					}
					return first;
				}
			}
		}
		

		/////////  SECTION EXPANSION  /////////

		/// <summary>
		/// expand or collapse a section in this grid. Any number of rows in the datasource for the table must not differ from the # of rows in the section vs. count of results from the dataSource query for that sectionNumber or there will be bad layout
		/// <para>section : <c>int</c> section to expand/collapse</para>
		/// <para>expand : <c>bool</c> # if true expand the section. Else collapse it</para>
		/// </summary>
		public void ExpandCollapseSection(int section, bool expand, bool adjustScrollPositions, double duration, ExecutionBlock finished)
		{
			StopAnimating();
			// The datasource must already reflect the expanded or collapsed state. Row paths are
			// built from its current row count.
			CPGridViewDatasourceHelper dsh		= GetDataSource();
			int rows							= dsh.GetNumberOfRowsInSection(section);
			int cols							= dsh.GetNumberOfColumnsInGrid();
			
			CPList paths			= new CPList();
			int index;
			for (index = 0; index < rows; index++)
			{
				paths.Add(new CPRowPath(index, section));
			}
			// if we have a footer, there will be more rows than actual rows
			if (SectionFooterHeight > 0)
			{
				paths.Add(new CPRowPath(CPGRIDVIEWCELL_SECTION_FOOTER_ROW_INDEX, section));
			}
			CPGridViewCellAnimator animator;
			// if expanding we want to expand all of the sections
			if (expand)
			{
				animator		= new CPGridViewCellSectionExpansionAnimator();
				animator.Duration			= duration;
				animator.DontAjustScrollPositions = !adjustScrollPositions;
				animator.CompletionBlock = finished;
				InsertRows(paths, animator);
			}
			// otherwise we are collapsing, so we want to collapse the defined section
			else
			{
				animator		= new CPGridViewCellSectionCollapseAnimator(section);
				animator.Duration			= duration;
				animator.DontAjustScrollPositions = !adjustScrollPositions;
				animator.CompletionBlock = finished;
				RemoveRows(paths, animator);
			}			
		}

		public void CollapseAllSectionsThatNeedCollapsing(ExecutionBlock complete)
		{
			StopAnimating();
			CPList collapse		= new CPList();
			CPList expand		= new CPList();
			int count				= _dsh.GetNumberOfSectionsInGrid();
			for (int i = 0; i < count; i++)
			{
				int rows						= _dsh.GetNumberOfRowsInSection(i);
				CPGridSectionInfo info			= (CPGridSectionInfo) Engine.Sections[i];
				// need to collapse
				if (_dsh.IsSectionCollapsed(i))
				{
					// we need to collapse, but we can end up in a state where the section has 0 rows but we need to collapse
					if (info.NumberOfRows > 0)
					{
						for (int j = 0; j < rows; j++)
						{
							collapse.Add(new CPRowPath(j, i));
						}
					}
				}
				// true if we need to expand the section
				else if (info.NumberOfRows == 0)
				{
					for (int j = 0; j < rows; j++)
					{
						expand.Add(new CPRowPath(j, i));
					}
				}
			}
			// collapse anything that needs collapsing
			if (collapse.Count > 0)
			{
				CPGridViewCellAnimator animator		= new CPGridViewCellSectionCollapseAnimator(-1);
				animator.CompletionBlock	= complete;
				RemoveRows(collapse, animator);
			}
			// or expand anything that needs expanding
			else if (expand.Count > 0)
			{
				CPGridViewCellAnimator animator		= new CPGridViewCellSectionExpansionAnimator();
				animator.CompletionBlock	= complete;
				InsertRows(expand, animator);
			}
			// don't need to do anything
			else
			{
				// With nothing to animate, the layout is still refreshed and the completion is
				// called at once.
				UpdateData(false);
				if (complete != null)
				{
					complete();
				}
			}

		}

		/// <summary>
		/// expands the sections that need expanding, otherwise collapses the sections that need collapsing
		/// </summary>
		public void ExpandAllSectionsThatNeedExpanding(ExecutionBlock complete, int scrollToSection)
		{
			StopAnimating();
			CPList collapse		= new CPList();
			CPList expand		= new CPList();
			int count				= _dsh.GetNumberOfSectionsInGrid();
			for (int i = 0; i < count; i++)
			{
				int rows = _dsh.GetNumberOfRowsInSection(i);
				CPGridSectionInfo info = (CPGridSectionInfo) Engine.Sections[i];
				// we need to expand, but we can end up in a state where the section has 0 rows but we think we are expanded
				if (!_dsh.IsSectionCollapsed(i) && info.NumberOfRows == 0)
				{
					for (int j = 0; j < rows; j++)
					{
						expand.Add(new CPRowPath(j, i));
					}
				}
				// true if we need to collapse the section
				else if (_dsh.IsSectionCollapsed(i) && info.NumberOfRows > 0)
				{
					for (int j = 0; j < rows; j++)
					{
						collapse.Add(new CPRowPath(j, i));
					}
				}
			}
			// expand anything that needs expanding
			if (expand.Count > 0)
			{
				CPGridViewCellSectionExpansionAnimator animator		= new CPGridViewCellSectionExpansionAnimator();
				animator.ScrollToSection	= scrollToSection;
				animator.CompletionBlock	= complete;
				InsertRows(expand, animator);
			}
			// or collapse anything that needs collapsing
			else if (collapse.Count > 0)
			{
				CPGridViewCellAnimator animator		= new CPGridViewCellSectionCollapseAnimator(-1);
				animator.CompletionBlock	= complete;
				RemoveRows(collapse, animator);
			}
			// nothing to expand or collapse, just update
			else
			{
				UpdateData(false);
				if (complete != null)
				{
					complete();
				}
			}
		}


		//---------------------------
		// Batch selection calls
		//---------------------------

		/// <summary>
		/// returns a reference to all paths selected
		/// </summary>
		public CPList PathsForSelectedCells()
		{
			if (AllowsMultipleSelection)
			{
				return _selectedCellPaths;
			}
			else
			{
				// In single selection this list holds one entry, which is null when nothing is
				// selected.
				CPList list	= new CPList();
				list.Add(_selectedCellPath);
				return list;
			}
		}
		/// <summary>
		/// returns a reference to all paths selected
		/// </summary>
		public CPList PathsForSelectedRows()
		{
			if (AllowsMultipleSelection)
			{
				return _selectedRowPaths;
			}
			else
			{
				CPList list	= new CPList();
				list.Add(_selectedRowPath);
				return list;
			}
		}

		/// <summary>
		/// deselect path
		/// </summary>
		public void DeselectCellAtPath(CPCellPath path, bool animated)
		{
			DeselectCell(path, animated, true);
		}
		/// <summary>
		/// deselect path
		/// </summary>
		public void DeselectRowAtPath(CPRowPath path, bool animated)
		{
			DeselectRow(path, animated, true);
		}
		/// <summary>
		/// selects the path specified and deselects all upon doing so
		/// </summary>
		public void SelectCellAtPath(CPCellPath path, bool animated)
		{
			if (!AllowsMultipleSelection)
			{
				DeselectAll();
			}
			// The path is deselected first so that, in multiple selection, it is never added to
			// the list twice.
			DeselectCell(path, false, false);
			SelectCell(path, animated, true);
		}
		/// <summary>
		/// selects the path specified and deselects all upon doing so
		/// </summary>
		public void SelectRowAtPath(CPRowPath path, bool animated)
		{
			if (!AllowsMultipleSelection)
			{
				DeselectAll();
			}
			// A fresh row path is used so that the stored selection is not tied to the caller's
			// object.
			path = new CPRowPath(path.RowIndex, path.SectionIndex);
			DeselectRow(path, false, true);
			SelectRow(path, animated, true);
		}
		/////////  API  /////////

		public CPList VisibleCellsPaths { get { return _engine._visibleCells; } }

		/// <summary>
		/// purge the data for the cell for the cached path(s) and use the datasource for more specific information
		/// </summary>
		public void RefreshVisibleCells(bool hardRefresh)
		{
			CPGridViewDatasourceHelper dsh	= GetDataSource();
			for (int i = 0; i < VisibleCellsPaths.Count; i++)
			{
				CPCellPath p = (CPCellPath) VisibleCellsPaths[i];
				CPGridViewCellBase cell	= CellAtPath(p);
				if (cell != null)
				{
					if (hardRefresh)
					{
						cell.Data = dsh.ResolveDataObjectForRow(p);
					}
					else
					{
						// Reassigning the same data makes the cell redraw without a datasource
						// lookup.
						cell.Data = cell.Data;
					}
				}
			}
		}

		/// <summary>
		/// insert a cell into the grid
		/// </summary>
		public void InsertCell(CPCellPath path, CPGridViewCellAnimator animator)
		{
			CPList paths	= new CPList();
			paths.Add(path);
			InsertCells(paths, animator);
		}
		/// <summary>
		/// insert cell(s) into the grid
		/// </summary>
		public void InsertCells(CPList paths, CPGridViewCellAnimator animator)
		{
			_engine.InsertCells(this, paths, animator);
		}

		/// <summary>
		/// inserts or removes rows for the sake of expanding and collapsing rows
		/// <para>parentRowPath : <c>CPRowPath</c> parent row path</para>
		/// <para>childrenCount : <c>int</c> children count</para>
		/// <para>isExpanded : <c>bool</c> is expanded, if <c>true</c> we are inserting expanding rows, otherwise we are removing expanded rows</para>
		/// </summary>
		public void ToggleRowExpansion(CPRowPath parentRowPath, int childrenCount, bool isExpanded)
		{
			int parentRow = parentRowPath.RowIndex;
			int section = parentRowPath.SectionIndex;
			CPList rowPaths = new CPList();
			for (int i = 0; i < childrenCount; i++)
			{
				// Child rows follow the parent directly. For a parent at row 4 with 3 children,
				// rows 5, 6 and 7 are used.
				rowPaths.Add(new CPRowPath(parentRow + i + 1, section));
			}
			
			if (!isExpanded)
			{
				RemoveRows(rowPaths, new CPGridRowCollapseAnimator(parentRow));
			}
			else
			{
				InsertRows(rowPaths, new CPGridRowExpansionAnimator(parentRow));
			}
		}


		/// <summary>
		/// insert row(s) into the grid
		/// </summary>
		public void InsertRows(CPList paths, CPGridViewCellAnimator animator)
		{
			_engine.InsertRows(this, paths, animator);
		}

		/// <summary>
		/// remove a cell from the grid
		/// </summary>
		public void RemoveCell(CPCellPath path, CPGridViewCellAnimator animator)
		{
			CPList paths	= new CPList();
			paths.Add(path);
			RemoveCells(paths, animator);
		}
		/// <summary>
		/// remove cell(s) from the grid
		/// </summary>
		public void RemoveCells(CPList paths, CPGridViewCellAnimator animator)
		{
			_engine.RemoveCells(this, paths, animator);
		}
		/// <summary>
		/// remove row(s) from the grid
		/// </summary>
		public void RemoveRows(CPList paths, CPGridViewCellAnimator animator)
		{
			_engine.RemoveRows(this, paths, animator);
		}
		

		/// <summary>
		/// gets the column width at the specified index
		/// </summary>
		public double ResolveActualColumnWith(int column, CPGridViewFixedColumnDirection direction)
		{
			double width	= 0;
			if (direction == CPGridViewFixedColumnDirection.None && column < _engine.Columns.Count)
			{
				width	= ((CPColumnInfo) _engine.Columns[column]).ActualWidth;
			}
			else if (direction == CPGridViewFixedColumnDirection.Left && column < _engine.FixedLeftColumns.Count)
			{
				width	= ((CPColumnInfo)_engine.FixedLeftColumns[column]).ActualWidth;
			}
			else if (direction == CPGridViewFixedColumnDirection.Right && column < _engine.FixedRightColumns.Count)
			{
				width	= ((CPColumnInfo)_engine.FixedRightColumns[column]).ActualWidth;
			}
			return width;
		}
        
		/// <summary>
		/// resize the column at the index specified
		/// </summary>
		/// <param name="columnIndex">index of column to resize, otherwise -1 to end resize</param>
		public void ResizeColumnAtIndex(int columnIndex)
		{
			// Passing -1 ends a resize. The width change is reported only if a resize was actually
			// in progress.
			if (_engine.ResizeColumnIndex != -1 && columnIndex == -1 && ColumnWidthChangedBlock != null)
			{
				ColumnWidthChangedBlock(_engine.ResizeColumnIndex, _engine.GetColumnWidth(_dsh, _engine.ResizeColumnIndex));
			}
			_engine.ResizeColumnIndex = columnIndex;
			if (columnIndex == -1)
			{
				_adornerPanel.IsHidden	= true;
			}
			else
			{
				ForceRender();
			}

		}


		/// <summary>
		/// returns true if the grid has fixed left columns
		/// </summary>
		public bool HasFixedLeftColumns
		{
			get
			{
				return _engine.FixedLeftColumns.Count > 0;
			}
		}

		/// <summary>
		/// tries to find the path of the visible cell at the point specified
		/// </summary>
		public CPCellPath VisibleCellAtPoint(double x, double y, CPGridViewFixedColumnDirection direction, int maxColumns)
		{		
			return _engine.VisibleCellAtPoint(this, x, y, direction, maxColumns);
		}

		/// <summary>
		/// tries to find the path of the hidden cell at the point specified
		/// </summary>
		public CPCellPath CellAtPoint(double x, double y)
		{
			return _engine.CellAtPoint(x, y);
		}

		/// <summary>
		/// gets the x offset for a cell
		/// </summary>
		public double GetXForCell(int col)
		{
			return _engine.GetXForCell(col);
		}

		/// <summary>
		/// gets the y offset for a cell
		/// <para>The y is the offset relative to the contentOffset</para>
		/// </summary>
		public double GetYForCell(int row, int section)
		{
			return _engine.GetYForCell(row, section);
		}

		/// <summary>
		/// move row, the DSH will be update if updateDSH is true
		/// <para>section : <c>int</c> section index</para>
		/// <para>from : <c>int</c> from path</para>
		/// <para>to : <c>int</c> to path</para>
		/// <para>updatedDSH : <c>bool</c> boolean to denote if DSH should update</para>
		/// </summary>
		public void MoveRow(int section, int from, int to, bool updatedDSH)
		{
			CPCellPath mapped;
			if (updatedDSH)
			{
				 mapped = _dsh.MoveItem(new CPCellPath(from, section, 0), new CPCellPath(to, section, 0));
			}
			else
			{
				mapped = new CPCellPath(to, section, 0);
			}
			// The datasource may place the item somewhere other than requested. The engine moves
			// to the mapped row and skips the move when it maps back to the start.
			if (mapped.RowIndex != from)
			{
				_engine.MoveRow(this, section, from, section, mapped.RowIndex);
			}
		}
        
		/// <summary>
		/// move row, the DSH will be update if updateDSH is true
		/// </summary>
		public void MoveRow(int fromSection, int from, int toSection, int to, bool updatedDSH)
		{
			CPCellPath mapped;
			if (updatedDSH)
			{
				mapped = _dsh.MoveItem(new CPCellPath(from, fromSection, 0), new CPCellPath(to, toSection, 0));
			}
			else
			{
				mapped = new CPCellPath(to, toSection, 0);
			}
			if (mapped.RowIndex != from || mapped.SectionIndex != fromSection)
			{
				_engine.MoveRow(this, fromSection, from, mapped.SectionIndex, mapped.RowIndex);
			}
		}

		/// <summary>
		/// move column, the DSH will be update if updateDSH is true
		/// </summary>
		public void MoveColumn(CPGridViewFixedColumnDirection direction, int section, int from, int to, bool updatedDSH)
		{
			CPCellPath mapped;
			if (updatedDSH)
			{
				mapped = _dsh.MoveItem(new CPCellPath(0, section, from, direction), new CPCellPath(0, section, to, direction));
			}
			else
			{
				mapped = new CPCellPath(0, section, to, direction);
			}
			
			if (mapped.ColumnIndex != from)
			{
				_engine.MoveColumn(this, direction, from, mapped.ColumnIndex);
			}
		}

		/// <summary>
		/// move section, the DSH will be update if updateDSH is true
		/// </summary>
		public void MoveSection(int from, int to, bool updateDSH)
		{
			int mappedTo;
			if (updateDSH)
			{
				mappedTo = _dsh.MoveSection(from, to);
			}
			else
			{
				mappedTo = to;
			}
			if (mappedTo != from)
			{
				_engine.MoveSection(this, from, mappedTo);
			}
		}

		/// <summary>
		/// add an adorner to the adorner panel
		/// <para>view : <c>UIView</c></para> 
		/// </summary>
		public void AddAdorner(CPViewBase view)
		{
			// Adding an adorner shows the adorner panel. Ending a column resize hides it again.
			_adornerPanel.IsHidden	= false;
			_adornerPanel.AddSubview(view);
		}

		/// <summary>
		/// resolve total width of the left fixed columns, not including side spacing
		/// </summary>
		public double ResolveTotalFixedLeftColumnWidth()
		{
			double total		= 0;
			CPList left 		= _engine.FixedLeftColumns;
			if (left != null)
			{
				int count	= left.Count;
				
				for (int i = 0; i < count; i++)
				{
					CPColumnInfo info = (CPColumnInfo) left[i];
					total += (info.ActualWidth + info.Spacing);
				}
			}
			return total;
		}
		/// <summary>
		/// resolve total width of the right fixed columns, not including side spacing
		/// </summary>
		public double ResolveTotalFixedRightColumnWidth()
		{
			double total		= 0;
			CPList right 		= _engine.FixedRightColumns;
			if (right != null)
			{
				int count	= right.Count;				
				for (int i = 0; i < count; i++)
				{
					CPColumnInfo info = (CPColumnInfo) right[i];
					total += (info.ActualWidth + info.Spacing);
				}
			}
			return total;
		}

		/// <summary>
		/// For auto scrolling horizontally
		/// check to see if the point falls into an area to figure out if we should automatically scroll.
		/// <para>Returns : <c>bool</c> if true we did need to scroll</para>
		/// <para>x : <c>double</c> x position</para>
		/// </summary>
		public bool CheckForHorizontalAutoScroll(double x)
		{
			//create timer if we don't have one yet
			if (_autoScrollHelper == null)
			{
				_autoScrollHelper	= new CPAutoScrollHelper(this);
			}
			return _autoScrollHelper.CheckForHorizontalAutoScroll(x, ResolveTotalFixedLeftColumnWidth(), ResolveTotalFixedRightColumnWidth());
		}

		/// <summary>
		/// for auto scrolling vertically
		/// <para>Returns : <c>bool</c> if we did autoscroll or not</para>
		/// </summary>
		public bool CheckForVerticalAutoScroll(double y)
		{
			//create timer if we don't have one yet
			if (_autoScrollHelper == null)
			{
				_autoScrollHelper	= new CPAutoScrollHelper(this);
			}
			return _autoScrollHelper.CheckForVerticalAutoScroll(y);
		}
        
		/// <summary>
		/// stop auto scrolling
		/// </summary>
		public void StopAutoScroll()
		{
			if (_autoScrollHelper != null)
			{
				_autoScrollHelper.StopAutoScroll();
			}
		}

	
        public override void Unload()
        {
            base.Unload();

            // The helpers and timer are stopped before the engine unloads, so no tick can reach a
            // released engine. The listeners are then reset.
            if(_autoScrollHelper != null)
            {
                _autoScrollHelper.Unload();
                _autoScrollHelper = null;
            }

            if(_scrollTimer != null)
            {
                _scrollTimer.Stop();
                _scrollTimer = null;
            }

            _engine.Unload();
            _registeredListeners.Reset();
        }
        

		////////////////////////////
		////	FOCUS - PRIVATE FUNCTIONS
		////////////////////////////

		private void EnsureFocusCellPath()
		{
			//	To make sure that the grid has a current focus Cell Path
			if (_currentFocusCellPath == null)
			{
				// With no focus yet, navigation starts from row 0, section 0, column 0.
				_currentFocusCellPath = new CPCellPath(0,0,0);
			}
			// The live cell's path wins over the stored path unless a reload has happened since
			// focus was set. After a reload the cell object may have been reused for another path,
			// so only the stored path is trusted.
			if (_currentFocusCell != null && !_hasFocusCellRefreshed)
			{
				_currentFocusCellPath = _currentFocusCell.Path.Copy();
			}
			// Remember where navigation started so that a failed search can restore it. Clearing
			// the loop and tried flags means each key press gets at most one wrap-around and one
			// first attempt.
			_initialFocusCellPath = _currentFocusCellPath;
			_hasFocusLooped = false;
			_hasTriedToGiveFocus = false;
		}

		private void GetNextAvailableColumn(int startingColumn)
		{
			// The search runs from startingColumn down to 0. If no column in the row has data, the
			// column index is left unchanged.
			for (int i = startingColumn; i >= 0; i--)
			{
				if (_dsh.ResolveDataObjectForRow(new CPCellPath(_currentFocusCellPath.RowIndex, _currentFocusCellPath.SectionIndex, i)) != null)
				{
					_currentFocusCellPath.ColumnIndex = i;
					return;
				}
			}
		}

		protected virtual void FocusCellMoved(CPCellPath currentFocusCellPath, CPKeyCombo keyCombo)
		{
			
		}

		private void MoveFocusCellDown()
		{
			// On the very first attempt there is no focused cell and nothing has been tried yet.
			// In that case the stored path itself is offered to MoveFocus before any stepping, so
			// the starting cell gets a chance to take focus.
			if (_currentFocusCell != null || _hasTriedToGiveFocus)
			{
				CPGridSectionInfo info = (CPGridSectionInfo)_engine.Sections[_currentFocusCellPath.SectionIndex];

				if (_currentFocusCellPath.RowIndex < info.NumberOfRows - 1)
				{
					// The section header row uses a negative marker index, so it is always below
					// NumberOfRows - 1 and lands here. Stepping down from a header goes to row 0
					// rather than incrementing the marker.
					if (_currentFocusCellPath.RowIndex == CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
					{
						_currentFocusCellPath.RowIndex = 0;
					}
					else
					{
						_currentFocusCellPath.RowIndex++;
					}
					
					// Rows can be shorter than the column count. This walks left from the current
					// column until the datasource has an object, so focus never lands on an empty
					// column.
					GetNextAvailableColumn(_currentFocusCellPath.ColumnIndex);
				}
				else if (_currentFocusCellPath.SectionIndex < _engine.Sections.Count - 1)
				{
					// When moving into the next section, focus lands on that section's header row
					// first, at column 0.
					_currentFocusCellPath.RowIndex = CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
					_currentFocusCellPath.ColumnIndex = 0;
					_currentFocusCellPath.SectionIndex += 1;
				}
				else if (CanFocusCycle() && !_hasFocusLooped)
				{
					_hasFocusLooped = true;
					_currentFocusCellPath = new CPCellPath(0,0,0);
				}
				else
				{
					// No further cell exists in this direction and wrapping is either off or
					// already used. Restoring the initial path and stopping here ends the
					// recursive search instead of looping forever.
					_currentFocusCellPath = _initialFocusCellPath;
					return;
				}
			}
			// MoveFocus reports false when the target cannot take focus. The step is then retried
			// from the new path, so non-focusable cells are skipped one at a time until one
			// accepts or the search runs out.
			MoveFocus(_currentFocusCellPath, new ExecutionBoolBlock((o) => {				
				if (!o)
				{
					MoveFocusCellDown();
				}
			}));
		}

		public void SetFocusToCell(CPCellPath path)
		{
			MoveFocus(path, new ExecutionBoolBlock((o) => {
			}));
		}

		private void MoveFocusCellUp()
		{
			if (_currentFocusCell != null || _hasTriedToGiveFocus)
			{
				CPGridSectionInfo info = (CPGridSectionInfo)_engine.Sections[_currentFocusCellPath.SectionIndex];

				// Header rows have a negative index, so this test only matches data rows. The next
				// branch catches row 0 and moves it up onto the section header.
				if (_currentFocusCellPath.RowIndex > 0)
				{
					_currentFocusCellPath.RowIndex -= 1;
				}
				else if (_currentFocusCellPath.RowIndex == 0)
				{
					_currentFocusCellPath.RowIndex = CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
					_currentFocusCellPath.ColumnIndex = 0;
				}
				else if (_currentFocusCellPath.SectionIndex > 0)
				{
					_currentFocusCellPath.SectionIndex -= 1;
					CPGridSectionInfo sectionInfo = (CPGridSectionInfo)_engine.Sections[_currentFocusCellPath.SectionIndex];
					if (sectionInfo.NumberOfRows > 0)
					{
						_currentFocusCellPath.RowIndex = sectionInfo.NumberOfRows - 1;
						GetNextAvailableColumn(_currentFocusCellPath.ColumnIndex);
					}
					else
					{
						_currentFocusCellPath.RowIndex = CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
						_currentFocusCellPath.ColumnIndex = 0;
					}
				}
				else if (CanFocusCycle() && !_hasFocusLooped)
				{
					_hasFocusLooped = true;
					CPGridSectionInfo sectionInfo = (CPGridSectionInfo)_engine.Sections[_engine.Sections.Count - 1];
					// Wrapping upward targets the last row and last column of the final section.
					// For a final section with 3 rows and 4 columns, that is row 2, column 3.
					_currentFocusCellPath = new CPCellPath(sectionInfo.NumberOfRows - 1, sectionInfo.SectionIndex, _engine.Columns.Count - 1);
				}
				else
				{
					_currentFocusCellPath = _initialFocusCellPath;
					return;
				}
			}
			MoveFocus(_currentFocusCellPath, new ExecutionBoolBlock((o) => {				
				if (!o)
				{
					MoveFocusCellUp();
				}
			}));

		}

		private void MoveFocusCellLeft()
		{
			if (_currentFocusCell != null || _hasTriedToGiveFocus)
			{
				if (_currentFocusCellPath.ColumnIndex > 0)
				{
					_currentFocusCellPath.ColumnIndex -= 1;
				}
				else if (_currentFocusCellPath.ColumnIndex == 0 && _currentFocusCellPath.RowIndex != CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
				{
					if (_currentFocusCellPath.RowIndex > 0)
					{
						_currentFocusCellPath.RowIndex -= 1;
						_currentFocusCellPath.ColumnIndex = _engine.Columns.Count - 1;
					}
					else if (_currentFocusCellPath.RowIndex == 0)
					{
						_currentFocusCellPath.RowIndex = CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
						_currentFocusCellPath.ColumnIndex = 0;
					}
					else if (_currentFocusCellPath.SectionIndex > 0)
					{
						_currentFocusCellPath.SectionIndex -= 1;
						CPGridSectionInfo sectionInfo = (CPGridSectionInfo)_engine.Sections[_currentFocusCellPath.SectionIndex];
						if (sectionInfo.NumberOfRows > 0)
						{
							_currentFocusCellPath.RowIndex = sectionInfo.NumberOfRows - 1;
							// Entering the previous section from the left starts the column search
							// at the rightmost column, so focus lands on that row's last populated
							// column.
							GetNextAvailableColumn(_engine.Columns.Count - 1);
						}
						else
						{
							_currentFocusCellPath.RowIndex = CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
							_currentFocusCellPath.ColumnIndex = 0;
						}
					}
				}
				else
				{
					_currentFocusCellPath = _initialFocusCellPath;
					return;
				}
			}
			MoveFocus(_currentFocusCellPath, new ExecutionBoolBlock((o) => {				
				if (!o)
				{
					MoveFocusCellLeft();
				}
			}));
		}

		private void MoveFocusCellRight()
		{
			if (_currentFocusCell != null || _hasTriedToGiveFocus)
			{
				CPGridSectionInfo info = (CPGridSectionInfo)_engine.Sections[_currentFocusCellPath.SectionIndex];

				// From a section header, moving right enters row 0 of the same section and keeps
				// the header's column, which is 0.
				if (_currentFocusCellPath.RowIndex == CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
				{
					_currentFocusCellPath.RowIndex = 0;
				}
				else if (_currentFocusCellPath.ColumnIndex < _engine.Columns.Count - 1)
				{
					// The next column is used only if the datasource has an object for it.
					// Otherwise focus jumps to the next section's header. In the last section the
					// path is left as is and the same cell is offered again.
					if (_dsh.ResolveDataObjectForRow(new CPCellPath(_currentFocusCellPath.RowIndex, _currentFocusCellPath.SectionIndex, _currentFocusCellPath.ColumnIndex + 1)) != null)
					{
						_currentFocusCellPath.ColumnIndex += 1;
					}
					else if (_currentFocusCellPath.SectionIndex < _engine.Sections.Count - 1)
					{
						_currentFocusCellPath.RowIndex = CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
						_currentFocusCellPath.ColumnIndex = 0;
						_currentFocusCellPath.SectionIndex += 1;
					}					
				}
				else if (_currentFocusCellPath.ColumnIndex == _engine.Columns.Count - 1)
				{
					// After the last column, focus wraps to column 0 of the next row. If this was
					// the last row, it moves to the next section's header, and after the last
					// section the search ends.
					_currentFocusCellPath.ColumnIndex = 0;
					if (_currentFocusCellPath.RowIndex < info.NumberOfRows - 1)
					{
						_currentFocusCellPath.RowIndex++;
					}
					else if (_currentFocusCellPath.SectionIndex < _engine.Sections.Count - 1)
					{
						_currentFocusCellPath.RowIndex = CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX;
						_currentFocusCellPath.ColumnIndex = 0;
						_currentFocusCellPath.SectionIndex += 1;
					}
					else
					{
						_currentFocusCellPath = _initialFocusCellPath;
						return;
					}
				}
				else
				{
					_currentFocusCellPath = _initialFocusCellPath;
					return;
				}
			}
			MoveFocus(_currentFocusCellPath, new ExecutionBoolBlock((o) => {				
				if (!o)
				{
					MoveFocusCellRight();
				}
			}));
		}


		////////////////////////////
		////	FOCUS -FUNCTIONS
		////////////////////////////

		public override void ElementLostFocus()
		{
			base.ElementLostFocus();
			if (_currentFocusCell != null)
			{
				_currentFocusCell.ElementLostFocus();

				// Leaving the grid from the very last cell (last column, last row, last section)
				// forgets the focus cell. The next forward entry then starts over from the first
				// visible cell instead of the end.
				if (_currentFocusCellPath.ColumnIndex == _engine.Columns.Count - 1 && _currentFocusCellPath.SectionIndex == _engine.Sections.Count - 1)
				{
					CPGridSectionInfo info = (CPGridSectionInfo)_engine.Sections[_currentFocusCellPath.SectionIndex];

					if (_currentFocusCellPath.RowIndex == info.NumberOfRows - 1)
					{
						_currentFocusCell = null;
						_currentFocusCellPath = null;
					}
				}
			}
			if (LostFocusBlock != null)
			{
				LostFocusBlock();
			}
		}

		public void ContainerGotForwardFocus()
		{
			if (VisibleCellsPaths.Count > 0)
			{
				SetForwardFocusElement(false);
				// The focus path is scrolled into view before the cell is looked up, because
				// CellAtPath only finds cells that are currently visible. If the cell there cannot
				// take focus, the search moves down from it.
				ScrollCellIntoView(_currentFocusCellPath, new ObjectBlock((p) => {
					SetFocusCell((CPCellPath)p);
					if (_currentFocusCell.IsFocusable)
					{
						_currentFocusCell.ElementGotFocus();
					}
					else
					{
						EnsureFocusCellPath();
						MoveFocusCellDown();
					}
				}));
			}
		}

		private void SetForwardFocusElement(bool setCell)
		{
			if (VisibleCellsPaths.Count > 0)
			{
				// The previous focus path is kept if it still exists. Otherwise focus resets to
				// the first visible cell that is a data row or section header with a real column.
				if (_currentFocusCellPath == null || !DoesCellPathExist(_currentFocusCellPath))
				{
					ClearFocusCell();
					// GetVisibleCellIndex returns -1 if no visible path qualifies. This index
					// relies on at least one such path being present.
					_currentFocusCellPath = (CPCellPath)VisibleCellsPaths[GetVisibleCellIndex(0, false)];
					
					if (setCell)
					{
						SetFocusCell(_currentFocusCellPath);
					}
				}
			}
		}

		private void SetFocusCell(CPCellPath path)
		{
			_hasFocusCellRefreshed = false;
			_currentFocusCell = CellAtPath(path);
		}

		public void ClearFocusCell()
		{
			if (_currentFocusCell != null)
			{
				_currentFocusCell.ElementLostFocus();
				_currentFocusCell = null;
				_currentFocusCellPath = null;
			}
		}

		private int GetVisibleCellIndex(int startingIndex, bool moveBackwards)
		{
			if (!moveBackwards)
			{
				for (int i = startingIndex; i < VisibleCellsPaths.Count; i++)
				{
					CPCellPath path = (CPCellPath)VisibleCellsPaths[i];
					if (path.ColumnIndex >= 0)
					{
						// Only real columns (index zero or above) qualify, together with either
						// data rows or section headers. Footers, separators and the grid header
						// use other negative markers and are skipped.
						if (path.RowIndex >= 0 || path.RowIndex == CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
						{
							return i;
						}
					}
				}
			} 
			else
			{
				for (int i = startingIndex; i >= 0; i--)
				{
					CPCellPath path = (CPCellPath)VisibleCellsPaths[i];
					if (path.ColumnIndex >= 0)
					{
						if (path.RowIndex >= 0 || path.RowIndex == CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
						{
							return i;
						}
					}
				}
			}
			return -1;
		}

		private void SetBackwardFocusElement()
		{
			if (VisibleCellsPaths.Count > 0)
			{		
				if (_currentFocusCellPath == null)
				{
					// Backward entry with no prior path starts from the last qualifying visible
					// cell, searching back from the end of the list.
					_currentFocusCellPath = (CPCellPath)VisibleCellsPaths[GetVisibleCellIndex(VisibleCellsPaths.Count - 1, true)];
				}
				else if (!DoesCellPathExist(_currentFocusCellPath))
				{
					ClearFocusCell();
					_currentFocusCellPath = (CPCellPath)VisibleCellsPaths[0];
				}
			}
		}

		
		public void ContainerGotBackwardFocus()
		{
			if (VisibleCellsPaths.Count > 0)
			{
				SetBackwardFocusElement();
				ScrollCellIntoView(_currentFocusCellPath, new ObjectBlock((p) => {
					SetFocusCell((CPCellPath)p);
					// If the entry cell cannot take focus, the search moves up, the mirror of
					// forward entry moving down.
					if (_currentFocusCell.IsFocusable)
					{
						_currentFocusCell.ElementGotFocus();
					}
					else
					{
						EnsureFocusCellPath();
						MoveFocusCellUp();
					}
				}));
			}

		}

		private bool DoesCellPathExist(CPCellPath path)
		{
			// A path counts as existing only if it is a data row (row index zero or above, so
			// section headers are excluded), the datasource resolves an object for it, and the
			// engine currently has a visible cell for it. All three must hold before a stored
			// focus path is reused.
			return path.RowIndex >= 0 && _dsh.ResolveDataObjectForRow(path) != null && _engine.VisibleCellsByPath.ContainsKey(path.Identifier);
		}

		public bool ContainerHasFocusableElements()
		{
			if (VisibleCellsPaths != null && IsFocusable && !IsHidden && !IsDisabled())
			{
				for (int i = 0; i < VisibleCellsPaths.Count; i++)
				{
					CPCellPath path = (CPCellPath)VisibleCellsPaths[i];
					if (path.RowIndex >= 0 || path.RowIndex == CPGRIDVIEWCELL_SECTION_HEADER_ROW_INDEX)
					{
						if (path.ColumnIndex >= 0)
						{
							return true;
						}
					}
				}
			}
			return false;
		}

		public void ElementInContainerGotManualFocus(CPViewBase element)
		{
			if (element is CPGridViewCellBase)
			{
				// The previously focused cell is told it lost focus only when it is a different
				// cell and is still showing focus. This keeps two cells from showing the focus
				// visual at once.
				if (_currentFocusCell != null && _currentFocusCell != element && _currentFocusCell.IsDisplayingFocus())
				{
					_currentFocusCell.ElementLostFocus();
				}

				CPGridViewCellBase cell = (CPGridViewCellBase)element;
				// Header, footer and separator cells carry negative indices. Clicking them updates
				// no focus tracking, so keyboard navigation continues from the last data cell.
				if (cell.Path.RowIndex >= 0 && cell.Path.ColumnIndex >= 0 && cell.Path.SectionIndex >= 0)
				{
					_currentFocusCell = cell;
					_hasFocusCellRefreshed = false;
					_currentFocusCellPath = cell.Path.Copy();
				}
			}
		}

		public override CPList GetSupportedKeyCommands()
		{
			CPList ret = base.GetSupportedKeyCommands();
			// Tab and Shift+Tab are captured only when the focused cell asks for it. Otherwise
			// they pass through to the surrounding focus manager.
			bool capturesTabFocus = _currentFocusCell != null ? _currentFocusCell.CapturesTabFocus : false;
			bool gridViewCapturedTab = false;
			bool movedToPrevSection = false;
			if (_currentFocusCell != null)
			{
				ArrayUtility.AddToCPReadOnlyList(ret, _currentFocusCell.GetSupportedKeyCommands());
			}
			if (_engine != null)
			{
				if (capturesTabFocus && _currentFocusCellPath != null)
				{
					// On the last cell of the grid, only Shift+Tab is bound, stepping focus
					// backward inside the grid. gridViewCapturedTab stops the later blocks from
					// binding plain Tab, so Tab leaves the grid.
					if (_currentFocusCellPath.ColumnIndex == _engine.Columns.Count - 1 && _currentFocusCellPath.SectionIndex == _engine.Sections.Count - 1)
					{
						CPGridSectionInfo info = (CPGridSectionInfo)_engine.Sections[_currentFocusCellPath.SectionIndex];

						if (_currentFocusCellPath.RowIndex == info.NumberOfRows - 1)
						{
							ret.Add(new CPKeyCommand(new CPKeyCombo("Move Focus Back", Key.Tab, false, true, false), new CPKeyboardCommandBlock((k) => {
								EnsureFocusCellPath();
								MoveFocusCellLeft();
							})));
							gridViewCapturedTab = true;
						}
					}
					// On the first cell, Shift+Tab hands focus to the previous element outside the
					// grid instead of moving within it.
					if (_currentFocusCellPath.ColumnIndex == 0 && _currentFocusCellPath.SectionIndex == 0 && _currentFocusCellPath.RowIndex == 0)
					{
						ret.Add(new CPKeyCommand(new CPKeyCombo("Previous Section", Key.Tab, false, true, false), new CPKeyboardCommandBlock((k) => {
							CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().MoveFocusBackward();
						})));
						movedToPrevSection = true;
					}
				}
				// With more than one column, Tab moves right through cells. movedToPrevSection
				// stops Shift+Tab from being bound a second time.
				if ((_engine.Columns.Count > 1 && _engine.Sections.Count > 0) && capturesTabFocus && !gridViewCapturedTab)
				{
					ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Tab),  new CPKeyboardCommandBlock((k) => {
						EnsureFocusCellPath();
						MoveFocusCellRight();
					})));
					gridViewCapturedTab = true;
					if (!movedToPrevSection)
					{
						ret.Add(new CPKeyCommand(new CPKeyCombo("Previous Section", Key.Tab, false, true, false), new CPKeyboardCommandBlock((k) => {
							EnsureFocusCellPath();
							MoveFocusCellLeft();
						})));
						movedToPrevSection = true;
					}
				}
				if (_engine.Columns.Count > 1)
				{
					ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Left), new CPKeyboardCommandBlock((k) => {
						EnsureFocusCellPath();
						MoveFocusCellLeft();
					})));
					ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Right), new CPKeyboardCommandBlock((k) => {
						EnsureFocusCellPath();
						MoveFocusCellRight();
					})));
					if (capturesTabFocus && !gridViewCapturedTab)
					{
						ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Tab), new CPKeyboardCommandBlock((k) => {
							EnsureFocusCellPath();
							MoveFocusCellRight();
						})));
						gridViewCapturedTab = true;
						if (!movedToPrevSection)
						{
							ret.Add(new CPKeyCommand(new CPKeyCombo("Previous Section", Key.Tab, false, true, false), new CPKeyboardCommandBlock((k) => {
								EnsureFocusCellPath();
								MoveFocusCellLeft();
							})));
							movedToPrevSection = true;
						}
					}
				}
				if (_engine.Sections.Count > 0)
				{
					// Up and Down are skipped only when there is a single section with no rows,
					// the one case where vertical movement has nothing to reach.
					if (_engine.Sections.Count != 1 || ((CPGridSectionInfo)_engine.Sections[0]).NumberOfRows != 0)
					{
						ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Up), new CPKeyboardCommandBlock((k) => {
							EnsureFocusCellPath();
							MoveFocusCellUp();
							this.FocusCellMoved(_currentFocusCellPath, k);
						})));
						ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Down), new CPKeyboardCommandBlock((k) => {
							EnsureFocusCellPath();
							MoveFocusCellDown();
							this.FocusCellMoved(_currentFocusCellPath, k);
						})));
					}
					// Home and End drop the current focus, jump to the top or bottom, and then
					// enter focus as if arriving forward or backward.
					ret.Add(new CPKeyCommand(CPKeyCombo.Home, new CPKeyboardCommandBlock((k) => {
						ClearFocusCell();
						ScrollTo(0, 0);
						ContainerGotForwardFocus();
					})));
					ret.Add(new CPKeyCommand(CPKeyCombo.End, new CPKeyboardCommandBlock((k) => {
						ClearFocusCell();
						ScrollTo(0, GetContentHeight() - CurrentHeight);
						ContainerGotBackwardFocus();
					})));
					ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Prior), new CPKeyboardCommandBlock((k) => {
						ClearFocusCell();
						// Page Up scrolls one viewport height, clamped at 0, then focuses the
						// first qualifying visible cell once the animation ends. Page Down does
						// the same, clamped at content height minus view height.
						ScrollTo(0, Math.Max(0, GetContentOffsetY() - CurrentHeight), CurrentTheme.AnimationDuration, new ExecutionBlock(() => {
							SetForwardFocusElement(true);
							if (_currentFocusCell != null)
							{
								_currentFocusCell.ElementGotFocus();
							}
						}));
					})));
					ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Next), new CPKeyboardCommandBlock((k) => {
						ClearFocusCell();
						ScrollTo(0, Math.Min(GetContentHeight() - CurrentHeight, GetContentOffsetY() + CurrentHeight), CurrentTheme.AnimationDuration, new ExecutionBlock(() => {
							SetForwardFocusElement(true);
							if (_currentFocusCell != null)
							{
								_currentFocusCell.ElementGotFocus();
							}
						}));
					})));
					// Tab steps down by row only when neither the column rule nor the last-cell
					// rule has already bound it.
					if (capturesTabFocus && !gridViewCapturedTab)
					{
						ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Tab), new CPKeyboardCommandBlock((k) => {
							EnsureFocusCellPath();
							MoveFocusCellDown();
						})));
						gridViewCapturedTab = true;
						if (!movedToPrevSection)
						{
							ret.Add(new CPKeyCommand(new CPKeyCombo("Previous Section", Key.Tab, false, true, false), new CPKeyboardCommandBlock((k) => {
								EnsureFocusCellPath();
								MoveFocusCellUp();
							})));
							movedToPrevSection = true;
						}
					}
				}
				if (_currentFocusCell != null && !_currentFocusCell.IsHidden && !_currentFocusCell.IsDisabled())
				{
					// The key handlers check the focus cell again, because it may have changed
					// between building the command list and the key press.
					ret.Add(new CPKeyCommand(new CPKeyCombo(Key.Return), new CPKeyboardCommandBlock((k) => {
						if (_currentFocusCell != null)
						{
							_currentFocusCell.EnterKeyPressed();
						}
					})));
					if (_currentFocusCell.SupportsOverflow())
					{
						ret.Add(new CPKeyCommand(CPKeyCombo.Option, new CPKeyboardCommandBlock((k) => {
							if (_currentFocusCell != null)
							{
								_currentFocusCell.TriggerOverflow();
							}
						})));
					}
				}
			}
			return ret;
		}

		public override bool SupportsSectionKeyCommands()
		{
			if (_currentFocusCell != null && _currentFocusCell.SupportsSectionKeyCommands())
			{
				return true;
			}
			return false;
		}

		public override CPList GetSupportedSectionKeyCommands()
		{
			// Called only when SupportsSectionKeyCommands returned true, which guarantees a
			// focused cell.
			return _currentFocusCell.GetSupportedSectionKeyCommands();
		}

		private void MoveFocus(CPCellPath cellPath, ExecutionBoolBlock cellFoundBlock)
		{
			if (cellPath != null)
			{
				// A copy is stored so that later in-place index changes during navigation do not
				// alter the caller's path object.
				_currentFocusCellPath = cellPath.Copy();
				ScrollCellIntoView(_currentFocusCellPath, new ObjectBlock((p) => {
					_hasTriedToGiveFocus = true;
					CPGridViewCellBase cell = CellAtPath((CPCellPath)p);
					if (cell != null && cell.IsFocusable && cell.CapturesFocus())
					{
						// When arrow navigation also triggers the cell action, disabled cells are
						// treated as not focusable. The search then continues past them instead of
						// activating them.
						if (ArrowNavigationCausesAction && cell.IsDisabled())
						{
							cellFoundBlock(false);
							return;
						}
						if (_currentFocusCell != null)
						{
							_currentFocusCell.ElementLostFocus();
						}
						_currentFocusCell = cell;
						_hasFocusCellRefreshed = false;
						_currentFocusCell.ElementGotFocus();
						if (ArrowNavigationCausesAction)
						{
							_currentFocusCell.TriggerClick();
						}
					}
					// True only if this cell actually took focus. The navigation callbacks use a
					// false result to step on to the next candidate.
					cellFoundBlock(cell != null && cell.IsFocusable && cell.CapturesFocus());
				}));
			}
		}

		////////////////////////////
		////	EXPAND/COLLAPSE
		////////////////////////////
		/// <summary>
		/// should the grid include dynamic height when needed
		/// </summary>
		public bool DynamicRowHeightMode
		{
			get
			{
				return _engine.DynamicRowHeightMode;
			}
			set
			{
				_engine.DynamicRowHeightMode = value;
			}
		}

		/// <summary>
		/// Should the grid compute the height of the items as if it had to render
		/// the list from the bottom (reverse scrolling)
		/// </summary>
		public bool IsDynamicRowHeighReverseScrolling
		{
			get
			{
				return _engine.IsDynamicRowHeighReverseScrolling;
			}
			set
			{
				_engine.IsDynamicRowHeighReverseScrolling = value;
			}
		}

		public CPGridViewLayoutEngine Engine
		{
			get
			{
				return _engine;
			}
		}

		/// <summary>
		/// add a row quietly
		/// </summary>
		public void AddRowQueitly(int section)
		{
			_engine.AddRowQuielty(this, section);
		}


		/// <summary>
		/// update a row at the index specifed
		/// </summary>
		public void UpdateRowAtIndex(int section, int rowIndex, bool canAnimate)
		{
			_engine.UpdateRowAtIndex(this, section, rowIndex, canAnimate);
		}


		/// <summary>
		/// signal that a row is dirty, and to calculate the height so that it is accurate
		/// </summary>
		public void MarkRowDirty(int sectionIndex, int rowIndex)
		{
			_engine.MarkRowDirty(this, sectionIndex, rowIndex);
		}

		/// <summary>
		/// Returns the data of the cell that has focus, otherwise null
		/// </summary>
		public object GetCurrentFocusCellData()
		{
			if (_currentFocusCell == null)
			{
				return null;
			}
			return _currentFocusCell.Data;
		}

		protected override void HandleMouseMoveWhileNotDown(double x, double y)
		{
			base.HandleMouseMoveWhileNotDown(x, y);
			if (MouseMovedWhileNotDownBlock != null)
			{
				MouseMovedWhileNotDownBlock(x, y);
			}
		}
	}

} //CPGridView
