/*
 * Prints a gantt view across paper pages. BeginPrint builds an off-screen print control that hosts
 * a gantt view and sizes it to the printable page body. It then measures the legend and splits the
 * visible grid columns, the timeline range and the grid rows into horizontal and vertical page
 * infos, which it stores in a PrintInfo. For each page, PrintPage sets up the hosted gantt view
 * for the current logical page and paints the print control and any placeholder-hosted control
 * into the page graphics, and PrintPageEnd moves to the next logical page. The nested PrintCache
 * creates the controls, measurement graphics and base font on demand and owns them; EndPrint or
 * disposal releases them and drops the PrintInfo. BeginPrint must run before the page methods,
 * because they read the PrintInfo it creates.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using Infragistics.Win.Printing;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win;
using Infragistics.Win.Layout;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGanttView.Internal;


namespace Infragistics.Win.UltraWinGanttView.Printing
{
	/// <summary>
	/// Holds the print state for one UltraGanttViewPrintDocument across a print job and across the
	/// document's page events.
	/// </summary>
	internal class PrintManager : DisposableObject
	{
		/// <summary>
		/// Supplies page settings, legend settings, filters and the placeholder control; it is set
		/// once in the constructor.
		/// </summary>
		private UltraGanttViewPrintDocument			printDocument;

		/// <summary>
		/// Created on first access through PrintCacheInstance and disposed and cleared by
		/// FreeState, so each print job after EndPrint starts with new controls.
		/// </summary>
		private PrintCache							printCache;

		/// <summary>
		/// Created by BeginPrint and cleared by FreeState; the page number properties report null
		/// while it is null.
		/// </summary>
		private PrintInfo printInfo;

		/// <summary>
		/// Set by CalculateAvailablePageBodySize and then assigned as the print control's size in
		/// BeginPrint.
		/// </summary>
		private Size availablePageBodySize;

		internal PrintManager ( UltraGanttViewPrintDocument printDocument )
		{
			this.printDocument = printDocument;
		}

		/// <summary>
		/// Null outside a print job, meaning before BeginPrint or after EndPrint.
		/// </summary>
		internal int? CurrentHorizontalPageNumber
		{
			get
			{
				if ( this.printInfo == null )
					return null;

				return this.printInfo.CurrentHorizontalPageNumber;
			}
		}

		internal int? CurrentVerticalPageNumber
		{
			get
			{
				if ( this.printInfo == null )
					return null;

				return this.printInfo.CurrentVerticalPageNumber;
			}
		}

		/// <summary>
		/// Reading this creates the cache, and through it the print control, if they don't exist
		/// yet, because PrintCacheInstance always returns an instance.
		/// </summary>
		internal UltraGanttViewPrintControl PrintControl
		{
			get
			{
				this.VerifyNotDisposed();

				if ( this.PrintCacheInstance != null )
					return this.printCache.PrintControl;

				return null;
			}
		}

		/// <summary>
		/// Creating the gantt view through the cache also creates the print control, because the
		/// new gantt view is added to the print control's Controls.
		/// </summary>
		internal UltraGanttView GanttView
		{
			get
			{
				this.VerifyNotDisposed();

				if ( this.PrintCacheInstance != null )
					return this.printCache.GanttView;

				return null;
			}
		}

		/// <summary>
		/// Checks the gantt view attached to the print document, not the off-screen copy the cache
		/// creates.
		/// </summary>
		internal bool HasGanttView
		{
			get
			{
				return printDocument != null && printDocument.GanttView != null;
			}
		}

		internal PrintCache PrintCacheInstance
		{
			get
			{
				this.VerifyNotDisposed();

				if ( this.printCache == null )
					this.printCache = new PrintCache( this );

				return this.printCache;
			}
		}

		internal UltraGanttViewPrintDocument PrintDocument
		{
			get
			{
				return this.printDocument;
			}
		}

		internal int? TotalNumberOfPages
		{
			get
			{
				if ( this.printInfo == null )
					return null;

				return this.printInfo.TotalNumberOfPages;
			}
		}

		/// <summary>
		/// The order of steps matters. Each later step reads layout or metrics that an earlier step
		/// produced. Returns false with errorText set when a page calculation fails or when there
		/// is nothing to print.
		/// </summary>
		internal bool BeginPrint ( out string errorText )
		{
			UltraGanttView gv = this.GanttView;
			UltraGanttViewPrintDocument printDocument = this.PrintDocument;

			// Created first because the page calculations below read its ShowGrid, ShowTimeline,
			// FullVisibleColumns and FullTimelineRange.
			this.printInfo = new PrintInfo( printDocument, gv );

			if ( !this.PrintControl.Created )
				this.PrintControl.CreateControl( );

			this.PrintControl.Font = this.printCache.BaseFont;

			// Dirties the elements so the new font is used the next time the layout is verified.
			this.DirtyPrintControlElements( );

			this.CalculateAvailablePageBodySize( );

			this.PrintControl.Size = this.availablePageBodySize;
			
			// Sizes the hosted gantt view to the placeholder area inside the newly sized print
			// control. The column and row calculations read the gantt view's RectInsideBorders, so
			// this must come before them.
			this.VerifyControlSize( );

			// Must come before CalculateVerticalPageInfo, which subtracts
			// LegendMetrics.RequiredHeight from the page height. The elements are dirtied again
			// afterwards so they are rebuilt against the new metrics.
			this.CalculateLegendMetrics( );

			this.DirtyPrintControlElements( );

			// Horizontal pages are calculated before vertical pages. Any error text stops the job
			// before PrintInfo is marked as calculated.
			this.CalculateHorizontalPageInfos( out errorText );
			
			if ( !string.IsNullOrEmpty( errorText ) )
				return false;

			this.CalculateVerticalPageInfo( out errorText );
			
			if ( !string.IsNullOrEmpty( errorText ) )
				return false;

			this.printInfo.ShowLegend	= printDocument.LegendSettings.ShowLegend;
			this.printInfo.LogicalPageInfoCalculated = true;
			
			// A layout that yields no logical page is reported as an error, and false is returned.
			if ( ! this.printInfo.HasMorePagesToPrint )
				errorText = SR.GetString( "UltraGantViewPrintDocument_Error_NothingToPrint" );

			return this.printInfo.HasMorePagesToPrint;
		}

		/// <summary>
		/// PaperSize and Margins are in hundredths of an inch. For example, 850x1100 paper in
		/// landscape becomes 1100x850; if CalculateAvailablePageSize returns it unchanged, 100-unit
		/// margins on all sides leave 900x650.
		/// </summary>
		private void CalculateAvailablePageBodySize ( )
		{
			PaperSize paperSize = printDocument.DefaultPageSettings.PaperSize;

			this.availablePageBodySize = new		Size( paperSize.Width, paperSize.Height );

			// Landscape swaps width and height before the document's adjustment and the margin
			// subtraction.
			if ( 
				( null != printDocument ) && 
				( null != printDocument.DefaultPageSettings ) &&
				( printDocument.DefaultPageSettings.Landscape )
				)
			{
				this.availablePageBodySize = new	Size( paperSize.Height, paperSize.Width );
			}

			this.availablePageBodySize				= printDocument.CalculateAvailablePageSize( this.availablePageBodySize );

			this.availablePageBodySize.Width		-= printDocument.DefaultPageSettings.Margins.Right + printDocument.DefaultPageSettings.Margins.Left;
			this.availablePageBodySize.Height		-= printDocument.DefaultPageSettings.Margins.Bottom + printDocument.DefaultPageSettings.Margins.Top;
		}

		internal void PrintPageStart ( PagePrintingEventArgs e )
		{
		}

		/// <summary>
		/// Sets the hosted controls up for the current logical page, then paints into the margin
		/// bounds of the page.
		/// </summary>
		internal void PrintPage ( PrintPageEventArgs e )
		{
			this.InitializeForPrintPage( e.MarginBounds );

			this.Print( e );
		}

		/// <summary>
		/// A reprinted page keeps the current logical page. HasMorePages is only ever set to true
		/// here and is never cleared, so it keeps whatever the event args started with when no
		/// pages remain.
		/// </summary>
		internal void PrintPageEnd ( PagePrintedEventArgs e )
		{
			if ( !e.ReprintPage )
				printInfo.AdvanceToNextLogicalPage( );

			if ( printInfo.HasMorePagesToPrint )
				e.HasMorePages = true;
		}

		/// <summary>
		/// Disposes the cached controls and clears PrintInfo, so page numbers read null again
		/// afterwards.
		/// </summary>
		internal void EndPrint ( )
		{
			this.FreeState( );
		}

		/// <summary>
		/// The graphics is created from the printer settings on first use and kept until the cache
		/// is disposed.
		/// </summary>
		internal Graphics GetMeasurementGraphics ( )
		{
			this.VerifyNotDisposed( );

			return this.PrintCacheInstance.MeasurementGraphics;
		}

		private void FreeState ( )
		{
			if ( null != this.printCache )
			{
				this.printCache.Dispose( );
				this.printCache = null;
			}

			if ( this.printInfo != null )
				this.printInfo = null;
		}

		/// <summary>
		/// Sets the off-screen gantt view to the size of the placeholder element. It becomes
		/// Size.Empty when the print control has no main element or no placeholder.
		/// </summary>
		private void VerifyControlSize()
		{
			Size placeHolderSize = GetPlaceHolderSize();
			Control ctrl = this.GanttView;
			if (ctrl != null)
				ctrl.Size = placeHolderSize;
		}

		/// <summary>
		/// Returns without creating the print control when it doesn't exist yet, although reading
		/// PrintCacheInstance still creates the cache.
		/// </summary>
		private void DirtyPrintControlElements ( )
		{
			if ( ! this.PrintCacheInstance.WasPrintControlCreated )
				return;

			UIElement mainElement = this.PrintControl.MainUIElement;

			if ( null != mainElement )
				mainElement.DirtyChildElements( false );
		}

		private Size GetPlaceHolderSize ( )
		{
			UIElement mainElement = this.PrintControl.MainUIElement;
			if ( mainElement != null )
			{
				// Verifies the child elements first so that the placeholder's Rect reflects the
				// current control size.
				mainElement.VerifyChildElements( true );

				UIElement placeHolder = GetPlaceHolderElement( mainElement );
				if ( placeHolder != null )
					return placeHolder.Rect.Size;
			}

			return Size.Empty;
		}

		/// <summary>
		/// Searches depth-first in child order and returns the first
		/// GanttViewControlPlaceHolderUIElement it finds, or null.
		/// </summary>
		private static UIElement GetPlaceHolderElement( UIElement element )
		{
			if (element.HasChildElements)
			{
				foreach (UIElement ci in element.ChildElements)
				{
					if (ci is GanttViewControlPlaceHolderUIElement)
						return ci;
					if (ci.HasChildElements)
					{
						UIElement placeHolder = GetPlaceHolderElement(ci);
						if (placeHolder != null)
							return placeHolder;
					}
				}
			}
			
			return null;
		}

		/// <summary>
		/// Called by PrintCache right after it creates a control. The print control gets the base
		/// font, a white background and the document's draw and creation filters. A gantt view is
		/// handed to the document so it can be set up.
		/// </summary>
		private void OnControlCreated ( UltraControlBase control )
		{
			control.BeginUpdate( );

			if ( control is UltraGanttViewPrintControl )
			{
				control.Font					= this.printCache.BaseFont;
				control.BackColor				= Color.White;
				control.DrawFilter				= printDocument.DrawFilter;
				control.CreationFilter			= printDocument.CreationFilter;
				return;
			}

			if ( control is UltraGanttView )
				this.printDocument.OnGanttViewControlCreated( (UltraGanttView)control );
		}

		/// <summary>
		/// Builds the horizontal pages in three passes: the repeating columns, then every visible
		/// grid column, then the timeline columns merged into those pages. When Optimized
		/// autosizing is on, the timeline column width is then tuned.
		/// </summary>
		private void CalculateHorizontalPageInfos ( out string errorText )
		{
			UltraGanttView ganttView = GanttView;
			List<UltraGridColumn> fullVisibleColumns = printInfo.FullVisibleColumns;

			bool showGrid = printInfo.ShowGrid;

			HorizontalPrintPageInfo repeatingPageInfo = null;

			bool repeatColumnsOnEveryPage = false;
			UltraGridBand gridBand = ganttView.Grid.DisplayLayout.Bands[0];
			// The row selector width is the gap between where the row selector starts and where
			// the cells start, clamped to zero. Any positive gap means the band shows row
			// selectors.
			int rowSelectorExtent = Math.Max(gridBand.GetExtent(BandOrigin.RowSelector) - gridBand.GetExtent(BandOrigin.RowCellArea), 0);
			bool hasRowSelector = rowSelectorExtent > 0;
			if ( showGrid )
			{
				UltraGanttViewPrintDocument printDocument = PrintDocument;

				int xColumnsOnEveryPage = printDocument.PrintXColumnsOnEveryPage;

				// The row selector repeats on every page only when it exists and at least one
				// column is asked to repeat.
				repeatColumnsOnEveryPage = hasRowSelector && xColumnsOnEveryPage > 0;

				int columnCount = xColumnsOnEveryPage;

				// The row selector counts as one of the X repeating items. For example, X = 3 with
				// row selectors repeats two columns plus the selector, while X = 3 without row
				// selectors repeats three columns.
				if ( repeatColumnsOnEveryPage )
					columnCount--;

				// Clamped to the number of visible columns; X = 0 gives an empty repeating list.
				columnCount = Math.Min( columnCount, fullVisibleColumns.Count );

				List<UltraGridColumn> repeatingColumns = new List<UltraGridColumn>( columnCount );

				for ( int i = 0; i < columnCount; i++ )
					repeatingColumns.Add( fullVisibleColumns[ i ] );
				
				// Repeating content that needs more than one page can't be printed on every page,
				// so that case is reported as an error.
				List<HorizontalPrintPageInfo> repeatingPageInfos = this.CalculateGridHorizontalPageInfos( repeatingColumns, rowSelectorExtent, repeatColumnsOnEveryPage, true, null, out errorText );
		
				if ( ! string.IsNullOrEmpty( errorText ) )
					return;

				if ( null != repeatingPageInfos )
				{
					if ( repeatingPageInfos.Count > 1 )
					{
						errorText = SR.GetString( "UltraGantViewPrintDocument_Error_RepeatingColumnsAreTooWide", 
							xColumnsOnEveryPage );
						return;
					}

					if ( repeatingPageInfos.Count > 0 )
						repeatingPageInfo = repeatingPageInfos[ 0 ];
				}
			}

			List<HorizontalPrintPageInfo> gridPageInfos = null;
			
			// Fills the pages with all visible columns, with the repeating info copied to the
			// front of each page.
			gridPageInfos = this.CalculateGridHorizontalPageInfos( fullVisibleColumns, rowSelectorExtent, repeatColumnsOnEveryPage, false, repeatingPageInfo, out errorText);
			if ( ! string.IsNullOrEmpty( errorText ) )
				return;


			// Copies each grid page and fills its leftover width with timeline columns, then adds
			// timeline-only pages for the rest of the range.
			List<HorizontalPrintPageInfo> timelineHorzPrintPageInfos = this.CalculateTimelineHorizontalPageInfos( gridPageInfos, repeatingPageInfo, out errorText );

			if ( ! string.IsNullOrEmpty( errorText ) )
				return;


			// Optimized mode spreads the spare width of all pages across the timeline columns. For
			// example, 300 spare pixels over 60 columns widens each column by 5.
			if (PrintDocument.AutoSizeTimelineColumns == AutoSizeTimelineColumns.Optimized)
			{
				//Auto Size Timeline columns for fewer pages
				int tlColWidth = ganttView.TimelineSettings.ColumnWidthResolved;
				// The number of pages before widening is the limit the loop below must not exceed.
				int desiredPageCount = timelineHorzPrintPageInfos.Count;
				HorizontalPageInfoHolder holder = new HorizontalPageInfoHolder(timelineHorzPrintPageInfos);

				int numTlCols = CalculateTimelineColumnCount();

				// Calculate Timeline Column Increase per col ADD to current size
				int tlColWidthDelta = holder.TotalRemainingPageWidth / numTlCols;

				// Set Timeline Column Width
				ganttView.TimelineSettings.ColumnWidth = tlColWidth + tlColWidthDelta;

				// Recalculate Timeline horiz page infos
				List<HorizontalPrintPageInfo> timelineHorzPrintPageInfosModified
					= this.CalculateTimelineHorizontalPageInfos(gridPageInfos, repeatingPageInfo, out errorText);
				
				// Refind the remaining page width
				HorizontalPageInfoHolder holder2 = new HorizontalPageInfoHolder(timelineHorzPrintPageInfosModified);

								
				// Shrinks the width one pixel at a time until the page count is no higher than
				// before and the last page still has room for at least one full column.
				while (holder2.PageCount > desiredPageCount 
					|| holder2.LastPage.RemainingPageWidth < ganttView.TimelineSettings.ColumnWidth)
				{
					//Reset Timeline Column Width to really make sure its not larger than the page width
					ganttView.TimelineSettings.ColumnWidth -= 1;
					
					// Recalculate Timeline horiz page infos
					timelineHorzPrintPageInfosModified
						= this.CalculateTimelineHorizontalPageInfos(gridPageInfos, repeatingPageInfo, out errorText);

					// Refind the remaining page width
					holder2 = new HorizontalPageInfoHolder(timelineHorzPrintPageInfosModified);
				}
						
				printInfo.HorizontalPrintPageInfos = holder2.HorizontalPageInfos;

			}
			else
			{
				// Auto sizing off - Don't modify TL Cols
				printInfo.HorizontalPrintPageInfos = timelineHorzPrintPageInfos;
			}
		}



		#region CalculateGridHorizontalPageInfos

		/// <summary>
		/// Splits the given columns into pages of the gantt view's inside width. Returns null when
		/// the grid is hidden. When a column is too wide even for an empty page, it returns the
		/// pages built so far and sets errorText.
		/// </summary>
		private List<HorizontalPrintPageInfo> CalculateGridHorizontalPageInfos ( 
			List<UltraGridColumn>	fullVisibleColumns, 
			int						rowSelectorExtent,
			bool					rowSelectorOnEveryPage,
			bool					isCalculatingRepeatingContent,
			HorizontalPrintPageInfo repeatingPageInfo,
			out string				errorText
			)
		{
			UltraGanttView ganttView = GanttView;
			Rectangle availableRect = ganttView.UIElement.RectInsideBorders;
			int	splitterWidth = ganttView.ResizeManager.SplitterWidth;
			int availableWidth = availableRect.Width;
			int columnIndex = 0;
			bool showGrid = printInfo.ShowGrid;
			if (false == showGrid)
			{
				errorText = null;
				return null;
			}

			List<HorizontalPrintPageInfo> horizontalPrintPageInfos = new List<HorizontalPrintPageInfo>();
			bool calculateMorePageInfos = true;
			while (calculateMorePageInfos)
			{
				HorizontalPrintPageInfo pageInfo = new HorizontalPrintPageInfo( availableWidth );

				// A page starts in one of three ways: the repeating pass adds only the row
				// selector; later pages copy the repeating info; without repeating info, only the
				// first page gets the row selector.
				if ( isCalculatingRepeatingContent )
				{
					if (rowSelectorOnEveryPage && rowSelectorExtent <= pageInfo.RemainingPageWidth)
						pageInfo.SetRowSelectorExtent( rowSelectorExtent, isCalculatingRepeatingContent );
				}
				else if ( null != repeatingPageInfo )
				{
					repeatingPageInfo.CopyTo( pageInfo, false );

					// The repeating columns are the first entries of fullVisibleColumns, so on the
					// first page the index skips past them to avoid printing them twice.
					if ( 0 == columnIndex )
						columnIndex += repeatingPageInfo.GridColumnCount;
				}
				else if ( 0 == horizontalPrintPageInfos.Count && rowSelectorExtent <= pageInfo.RemainingPageWidth )
					pageInfo.SetRowSelectorExtent( rowSelectorExtent, !isCalculatingRepeatingContent );
				
				while ( pageInfo.RemainingPageWidth > 0 )
				{
					if ( columnIndex < fullVisibleColumns.Count )
					{
						bool isLastColumn	= columnIndex == ( fullVisibleColumns.Count - 1 );
						UltraGridColumn column	= fullVisibleColumns[ columnIndex ];
						// Each column takes one pixel less than its resolved cell width. For
						// example, a 101-pixel cell needs 100 pixels of remaining width.
						int columnCellWidth = column.CellSizeResolved.Width - 1;
						if ( columnCellWidth <= pageInfo.RemainingPageWidth )
						{
							pageInfo.AddGridColumn( column, true );
						
							columnIndex++;

							if ( ! isLastColumn )
								continue;

							// After the last column, a splitter is added when it fits. The
							// repeating pass never adds one.
							if ( splitterWidth <= pageInfo.RemainingPageWidth && !isCalculatingRepeatingContent )
								pageInfo.AddSplitter( splitterWidth );

							calculateMorePageInfos = false;
							break;
						}

						// Not enough room for this column
						if ( pageInfo.HasAnyContent )
							break;

						// If the column can't fit on a single page, then report an error
						errorText = SR.GetString( "UltraGantViewPrintDocument_Error_ColumnIsTooWide",
							column.Header.Caption );
						return horizontalPrintPageInfos;
					}
					else
					{
						// Make sure we don't add an empty pageinfo below
						// when there are no more columns.
						//
						calculateMorePageInfos = false;
						break;
					}
				}

				// Pages with no content are not added, so an empty pass at the end adds nothing.
				if (pageInfo.HasAnyContent)
					horizontalPrintPageInfos.Add( pageInfo );
			}

			// Every grid page except the last has its remaining width locked. The last page is
			// left as it is before CalculateTimelineHorizontalPageInfos fills leftover width with
			// timeline columns.
			if ( ! isCalculatingRepeatingContent )
			{
				for ( int i = horizontalPrintPageInfos.Count - 2;
					i >= 0;
					i-- )
				{
					horizontalPrintPageInfos[ i ].LockRemainingPageWidth( );
				}
			}

			errorText = null;
			return horizontalPrintPageInfos;
		}

		#endregion //CalculateGridHorizontalPageInfos

		#region CalculateTimelineHorizontalPageInfos

		/// <summary>
		/// Returns the grid pages unchanged when the timeline is hidden. Otherwise each pass starts
		/// from the next grid page, or from the repeating info, or empty, and fills its remaining
		/// width with whole primary-interval columns from columnDateTime onward.
		/// </summary>
		private List<HorizontalPrintPageInfo> CalculateTimelineHorizontalPageInfos ( 
			List<HorizontalPrintPageInfo>	gridOnlyHorizontalPrintInfos,
			HorizontalPrintPageInfo			repeatingPageInfo,
			out string						errorText
			)
		{
			bool showTimeline = printInfo.ShowTimeline;
			if (false == showTimeline)
			{
				errorText = null;
				return gridOnlyHorizontalPrintInfos;
			}

			UltraGanttView ganttView = GanttView;
			Rectangle availableRect = ganttView.UIElement.RectInsideBorders;
			int availableWidth = availableRect.Width;
			DateTimeRange timelineFullRange = printInfo.FullTimelineRange;
			int columnWidth = ganttView.TimelineSettings.ColumnWidthResolved;
			DateTimeInterval primaryInterval = ganttView.TimelineSettings.PrimaryInterval;

			DateTime columnDateTime = timelineFullRange.StartDateTime;
			List<HorizontalPrintPageInfo> horizontalPrintPageInfos = new List<HorizontalPrintPageInfo>();
			
			int gridOnlyPageInfoIndex = 0;

			bool calculateMorePageInfos = true;
			while (calculateMorePageInfos)
			{
				HorizontalPrintPageInfo pageInfo = new HorizontalPrintPageInfo( availableWidth );
				
				bool hasGridOnlyHorizontalPrintInfo = ( null != gridOnlyHorizontalPrintInfos &&
					( gridOnlyHorizontalPrintInfos.Count > gridOnlyPageInfoIndex ) );
				
				if ( hasGridOnlyHorizontalPrintInfo )
				{
					HorizontalPrintPageInfo gridOnlyHorizontalPrintInfo = gridOnlyHorizontalPrintInfos[ gridOnlyPageInfoIndex ];
					gridOnlyHorizontalPrintInfo.CopyTo( pageInfo, true );
				}
				else if ( null != repeatingPageInfo )
					repeatingPageInfo.CopyTo( pageInfo, false );

				while (pageInfo.RemainingPageWidth > 0)
				{
					// Because && binds tighter than ||, a pass goes on while grid pages remain, or
					// while columnDateTime is inside the range and not at its end.
					if ( hasGridOnlyHorizontalPrintInfo ||
						timelineFullRange.Contains( columnDateTime ) && 
						( timelineFullRange.EndDateTime != columnDateTime ) )
					{
						// For example, 250 pixels left with 60-pixel columns gives 4 columns and
						// 10 extra pixels.
						int totalColumnCount				= pageInfo.RemainingPageWidth / columnWidth;
						int extraPixels						= pageInfo.RemainingPageWidth % columnWidth;

						// Only a page with no grid content reports an error when a single column
						// is wider than the page.
						if ( ! hasGridOnlyHorizontalPrintInfo && columnWidth > pageInfo.RemainingPageWidth )
						{
							errorText = SR.GetString( "UltraGantViewPrintDocument_Error_TimelineColumnsAreTooWide" );
							return null;
						}

						DateTime startDate		= columnDateTime;
						DateTime endDate		= startDate;
						
						int totalTimelinePixels = 0;
						for ( int i = 0; i < totalColumnCount; i++ )
						{
							endDate = primaryInterval.GetNextDate( endDate, true );
				
							// Don't assume we'll be able to fit a line in for the full 
							// range when autosizing is enabled.
							//
							if (timelineFullRange.Contains(endDate))
								totalTimelinePixels += columnWidth;
						}

						// With extra pixels, the next page starts at this page's end date.
						// Otherwise it starts at GetNextDate(endDate, false).
						if ( extraPixels > 0 )
							columnDateTime = endDate;
						else
							columnDateTime = primaryInterval.GetNextDate( endDate, false );
						
						DateTimeRange dateTimeRangeForPageInfo = new DateTimeRange( startDate, endDate );
						
						pageInfo.SetDateTimeRange( dateTimeRangeForPageInfo, totalTimelinePixels, true );
						break;
					}
					else
					{
						calculateMorePageInfos = false;
						break;
					}
				}

				if ( pageInfo.HasAnyContent )
					horizontalPrintPageInfos.Add( pageInfo );

				// Advances on every pass, so each grid page is used exactly once, in order.
				gridOnlyPageInfoIndex += 1;
			}
			
			errorText = null;
			return horizontalPrintPageInfos;
		}

		#endregion //CalculateTimelineHorizontalPageInfos

		#region CalculateVerticalPageInfo

		/// <summary>
		/// Splits the visible grid rows into pages whose height is the gantt view's inside height
		/// less the column header area, and less the legend when it is shown on every page. It then
		/// adds a legend-only page when needed.
		/// </summary>
		private void CalculateVerticalPageInfo ( out string errorText )
		{
			UltraGanttView ganttView = this.GanttView;
			Rectangle availableRect = ganttView.UIElement.RectInsideBorders;

			int remainingAvailableHeight = availableRect.Height;
			int columnHeaderAreaHeight = ganttView.Metrics.ColumnHeaderAreaHeight;
			remainingAvailableHeight -= columnHeaderAreaHeight;
			LegendSettings legendSettings = this.PrintDocument.LegendSettings;

			ShowLegend showLegend = legendSettings.ShowLegend;
			int legendRequiredHeight = this.PrintControl.LegendMetrics.RequiredHeight;
			if ( showLegend == ShowLegend.OnEveryPage )
				remainingAvailableHeight -= legendRequiredHeight;

			int rowHeight;
			bool calculateMorePageInfos = true;
			int rowIndex = 0;
			RowsCollection rows = ganttView.Grid.Rows;
			while ( calculateMorePageInfos )
			{
				rowHeight = remainingAvailableHeight;
				VerticalPrintPageInfo pageInfo = new VerticalPrintPageInfo();
				// OnBottomOfLastVerticalPage and OnTheLegendPage leave ShowLegend at its default
				// here; they are handled when the rows run out.
				switch ( showLegend )
				{
					case ShowLegend.OnEveryPage:
						pageInfo.ShowLegend = true;
						break;
					case ShowLegend.Never:
						pageInfo.ShowLegend = false;
						break;
				}

				// Starts with one more pixel than the header height and adds each row's height
				// minus one. For example, a 40-pixel header with two 21-pixel rows gives 81.
				int contentHeightForVerticalPage = columnHeaderAreaHeight + 1;
				while ( rowHeight > 0 )
				{
					UltraGridRow row = null;

					// Skips hidden rows; row is null once the index passes the last row.
					do
					{
						row = rowIndex < rows.Count ? rows[ rowIndex ] : null;
						if ( null == row )
							break;

						if ( row.HiddenResolved )
							rowIndex++;

					} while ( row.HiddenResolved );

					if ( null != row )
					{
						int rowCellHeight = row.Height - 1;
						
						// A row taller than a whole empty page can never fit, so the job stops
						// with the task's name in the error.
						if ( rowCellHeight > remainingAvailableHeight )
						{
							Task task = GanttViewUtilities.GetTaskFromGridRow( row );
							errorText = SR.GetString( "UltraGantViewPrintDocument_Error_TaskRowIsTooTall",
								task.Name );

							return;
						}

						if ( rowCellHeight <= rowHeight )
						{
							pageInfo.GridRows.Add( row );

							rowHeight -= rowCellHeight;

							rowIndex++;

							contentHeightForVerticalPage += rowCellHeight;
						}
						else
							rowHeight = 0;
					}
					else
					{
						// When the rows run out, the legend goes under the last rows if it fits.
						// Otherwise the mode switches so that a separate legend page is added
						// below.
						if ( ShowLegend.OnBottomOfLastVerticalPage == showLegend )
						{
							if ( legendRequiredHeight <= rowHeight )
								pageInfo.ShowLegend = true;
							else
								showLegend = ShowLegend.OnTheLegendPage;
						}

						rowHeight = 0;
						calculateMorePageInfos = false;
					}
				}

				// Only pages with rows are kept, so the final pass that only finds the end of the
				// rows adds nothing.
				if ( pageInfo.HasGridRows )
				{
					pageInfo.TotalContentHeight = contentHeightForVerticalPage;
					this.printInfo.VerticalPrintPageInfos.Add( pageInfo );
				}
			}

			if ( showLegend == ShowLegend.OnTheLegendPage )
			{
				// The legend page is added only when at least one row page exists.
				if ( this.printInfo.VerticalPrintPageInfos.Count > 0)
				{
					VerticalPrintPageInfo pageInfo = new VerticalPrintPageInfo();
					pageInfo.ShowLegend = true;
					this.printInfo.VerticalPrintPageInfos.Add( pageInfo );
				}
			}

			errorText = null;
		}

		#endregion //CalculateVerticalPageInfo

		#region CalculateLegendMetrics

		/// <summary>
		/// Works out the legend layout: the details area width, the widest and tallest key text,
		/// and a key bar one inch wide and as tall as that text. It then fits as many key columns
		/// across the print control as possible and derives the row count.
		/// </summary>
		private void CalculateLegendMetrics ( )
		{
			LegendMetrics legendMetrics = this.PrintControl.LegendMetrics;

			float detailsAreaWidthInInches = this.printDocument.LegendSettings.DetailsAreaWidth;
			legendMetrics.DetailsAreaWidth = DrawUtility.InchesToPixels( detailsAreaWidthInInches, true );
			
			Font keyAppearanceFont = null;
			Graphics graphics = null;

			try
			{
				AppearanceData appearanceData = new AppearanceData( );
				AppearancePropFlags minimalImplicitKeyAppearancePropFlags = GanttViewUtilities.DefaultNotSetPropFlags;
				this.printDocument.ResolveLegendKeyAppearance( ref appearanceData, ref minimalImplicitKeyAppearancePropFlags );
				
				Font baseFont										= this.PrintControl.Font;
				// The key appearance font is created here and disposed in the finally block. The
				// graphics comes from a shared cache and is not disposed here.
				keyAppearanceFont									= appearanceData.CreateFont( baseFont );
				Font font											= keyAppearanceFont != null ? keyAppearanceFont : baseFont;
				graphics											= DrawUtility.GetCachedGraphics( this.PrintControl );
				Size maxKeyTextSize									= Size.Empty;
				foreach ( LegendSettings.KeyType keyType in LegendSettings.KeyTypes )
				{
					string keyText = LegendSettings.GetKeyText( keyType );
					SizeF legendKeyTextSize = DrawUtility.MeasureString( graphics, keyText, font );
					
					// Keeps the largest height and width of all key texts, rounded up to whole
					// pixels. The width then gets 5 extra pixels.
					maxKeyTextSize.Height	= (int)Math.Ceiling( (double)Math.Max( (float)maxKeyTextSize.Height, legendKeyTextSize.Height ) );
					maxKeyTextSize.Width	= (int)Math.Ceiling( (double)Math.Max( (float)maxKeyTextSize.Width, legendKeyTextSize.Width ) );
				}

				maxKeyTextSize.Width		+= 5;
				legendMetrics.KeyTextSize	= maxKeyTextSize;
			}
			finally
			{
				if ( null != keyAppearanceFont )
				{
					keyAppearanceFont.Dispose();
					keyAppearanceFont = null;
				}
			}

			int keyBarWidthInPixels = DrawUtility.InchesToPixels( 1.0f, true );
			int keyBarHeightInPixels = legendMetrics.KeyTextSize.Height;
			legendMetrics.KeyBarSize = new Size( keyBarWidthInPixels, keyBarHeightInPixels );

			int keyCount = LegendSettings.KeyTypes.Length;
			
			int printControlWidth = this.PrintControl.UIElement.RectInsideBorders.Width;
			int availableWidthForKeyArea = printControlWidth - legendMetrics.DetailsAreaWidth;
			availableWidthForKeyArea -= KeyAreaSettings.leftRightMargin * 2;
			int keyWidth = legendMetrics.KeyTextSize.Width + KeyAreaSettings.leftRightMargin + legendMetrics.KeyBarSize.Width;

			// Tries the most columns first. i keys need i key widths plus i - 1 gaps. For example,
			// 7 keys of 150 pixels with 10-pixel gaps fit 3 columns (470) in 500 pixels but not 4
			// (630).
			for ( int i = keyCount; i >= 1; i-- )
			{
				int keyAreaRequiredWidth = keyWidth * i + KeyAreaSettings.leftRightMargin * ( i - 1 );
				if ( keyAreaRequiredWidth <= availableWidthForKeyArea )
				{
					legendMetrics.KeyColumnCount = i;
					break;
				}
			}
			
			// At least one column, which also keeps the division below from being by zero.
			legendMetrics.KeyColumnCount	= Math.Max( 1, legendMetrics.KeyColumnCount );
			legendMetrics.KeyRowCount		= ( keyCount / legendMetrics.KeyColumnCount );

			// Rounds the row count up. For example, 7 keys in 3 columns give 2 full rows plus one
			// more, so 3 rows.
			if ( ( keyCount % legendMetrics.KeyColumnCount ) > 0 )
				legendMetrics.KeyRowCount += 1;

			legendMetrics.HasCalculated		= true;
		}

		#endregion //CalculateLegendMetrics

		/// <summary>
		/// Counts primary-interval steps from the range start, using the same stop test as the
		/// timeline page loop: leaving the range or reaching its end date.
		/// </summary>
		private int CalculateTimelineColumnCount()
		{
			// Find the size of the Timeline if no pages are printed to start with
			//
			UltraGanttView gv = this.GanttView;
			DateTimeInterval primaryInterval = gv.TimelineSettings.PrimaryInterval;

			DateTimeRange timelineFullRange = printInfo.FullTimelineRange;
			DateTime startDate = timelineFullRange.StartDateTime;
			DateTime endDate = timelineFullRange.EndDateTime;
			int totalColumnCount = 0;
			DateTime columnDateTime = startDate;
			while ( timelineFullRange.Contains( columnDateTime ) && 
				( timelineFullRange.EndDateTime != columnDateTime ) )
			{
				totalColumnCount += 1;
				columnDateTime = primaryInterval.GetNextDate( columnDateTime, true );
			}
			return totalColumnCount;
		}


		/// <summary>
		/// Sets the hosted gantt view to show only the current logical page's grid columns,
		/// timeline range and rows. It does nothing once no pages remain.
		/// </summary>
		private void InitializeForPrintPage ( Rectangle pageBodyRect )
		{
			if ( false == this.printInfo.HasMorePagesToPrint )
				return;

			UltraGanttView gv = this.GanttView;

			LogicalPrintPageInfo logicalPrintPageInfo = this.printInfo.GetCurrentLogicalPrintPageInfo();

			// A legend-only vertical page has no rows, so the gantt view is hidden and only the
			// legend prints.
			this.PrintControl.ShowGanttView = ( logicalPrintPageInfo.VerticalPrintPageInfo.GridRows.Count > 0 );

			this.PrintControl.ShowLegend	= logicalPrintPageInfo.VerticalPrintPageInfo.ShowLegend;
			this.PrintControl.GanttViewHeight = logicalPrintPageInfo.VerticalPrintPageInfo.TotalContentHeight;

			if ( this.PrintControl.ShowGanttView )
			{
				HorizontalPrintPageInfo horizontalPrintPageInfo = logicalPrintPageInfo.HorizontalPrintPageInfo;

				// The grid area counts as present when the page has columns or just a row
				// selector. The timeline area is present when the page has a date range.
				bool hGrid	= horizontalPrintPageInfo.HasGridColumns || horizontalPrintPageInfo.RowSelectorExtent > 0;
				bool hTime	= horizontalPrintPageInfo.HasDateTimeRange;

				if ( hGrid && hTime )
					gv.DisplayAreas		= DisplayAreas.GridAndTimeLine;
				else if ( hGrid )
					gv.DisplayAreas		= DisplayAreas.GridOnly;
				else
					gv.DisplayAreas		= DisplayAreas.TimelineOnly;

				if ( hGrid )
				{
					gv.GridAreaWidth				= logicalPrintPageInfo.HorizontalPrintPageInfo.IdealGridAreaWidth;
					bool showRowSelector			= ( horizontalPrintPageInfo.RowSelectorExtent > 0 );
					this.GanttView.Grid.DisplayLayout.Override.RowSelectors = showRowSelector ? DefaultableBoolean.True : DefaultableBoolean.False;

					// Hides every full visible column first, so that only this page's columns are
					// shown again by ShowGridColumns.
					foreach ( UltraGridColumn column in this.printInfo.FullVisibleColumns )
						column.Hidden				= true;

					horizontalPrintPageInfo.ShowGridColumns();
				}

				if ( hTime )
				{
					gv.EnsureDateTimeVisible( logicalPrintPageInfo.HorizontalPrintPageInfo.TimelineStartingDate, true );
				}

				// Indexing is valid here because ShowGanttView was set from GridRows.Count > 0.
				UltraGridRow firstRow			= logicalPrintPageInfo.VerticalPrintPageInfo.GridRows[ 0 ];
				gv.ScrollManager.VerifyFirstRow( firstRow );
			}
			
			// Dirties the elements so the print call verifies a layout built from these settings.
			this.DirtyPrintControlElements();
		}

		private void Print ( PrintPageEventArgs e )
		{
			this.PrintControlHelper( PrintControl, e.MarginBounds, e );
			this.PrintPlaceHolders( PrintControl.MainUIElement, e );
		}

		/// <summary>
		/// Sizes the control to rect and verifies its layout. It moves the graphics origin to the
		/// rect, prints, and moves the origin back, then restores PageScale if printing changed it.
		/// </summary>
		private void PrintControlHelper ( UltraControlBase control, Rectangle rect, PrintPageEventArgs e )
		{
			if ( ! control.Created )
				control.CreateControl();

			Rectangle bounds = rect;
			float saveScale = e.Graphics.PageScale;

			control.Size = bounds.Size;
			control.Location = Point.Empty;

			UIElement mainElement = control.MainUIElement;

			mainElement.VerifyChildElements( true );

			e.Graphics.TranslateTransform( bounds.X, bounds.Y );
			mainElement.Print( e.Graphics, this.printDocument.ClipText );
			e.Graphics.TranslateTransform( -bounds.X, -bounds.Y );

			// Restore the print scale
			if (saveScale != e.Graphics.PageScale)
				e.Graphics.PageScale = saveScale;
		}

		/// <summary>
		/// Recurses through the element tree. Each placeholder's rect is in print control
		/// coordinates and is shifted by the margin origin, because the print control was painted
		/// at the margin bounds. The search doesn't descend into placeholders.
		/// </summary>
		private void PrintPlaceHolders ( UIElement element, PrintPageEventArgs e )
		{
			if ( !element.HasChildElements )
				return;

			foreach ( UIElement ci in element.ChildElements )
			{
				if ( ci is GanttViewControlPlaceHolderUIElement )
				{
					Rectangle rect = ci.Rect;
					rect.Offset( e.MarginBounds.Left, e.MarginBounds.Top );

					this.PrintControlHelper( this.printDocument.GetPlaceHolderControl(), rect, e );
				}
				else
					this.PrintPlaceHolders( ci, e );
			}
		}

	
		protected override void OnDispose ( )
		{
			this.FreeState();
		}

		#region PrintCache

		/// <summary>
		/// Creates the print control, the gantt view, the measurement graphics and the base font on
		/// demand and owns them. It listens to the document's PropertyChanged from construction
		/// until OnDispose.
		/// </summary>
		internal class PrintCache : DisposableObject
		{
			private UltraGanttViewPrintControl printControl;

			private UltraGanttViewPrintDocument printDocument;

			private Graphics measurementGraphics;

			private PrintManager printManager;

			private Font baseFont;
			/// <summary>
			/// Starts as true so that the first BaseFont read resolves the font.
			/// </summary>
			private bool isBaseFontDirty = true;

			private UltraGanttView ganttView;

			internal PrintCache ( PrintManager printManager )
			{
				this.printManager = printManager;

				this.printDocument = printManager.printDocument;

				this.printDocument.PropertyChanged += new PropertyChangedEventHandler( OnPrintDocumentChanged );
			}

			/// <summary>
			/// First access creates the control and runs PrintManager.OnControlCreated on it.
			/// </summary>
			internal UltraGanttViewPrintControl PrintControl
			{
				get
				{
					this.VerifyNotDisposed();
					if ( null == this.printControl )
					{
						this.printControl = new UltraGanttViewPrintControl( printDocument );
						this.printManager.OnControlCreated( printControl );
					}
					return this.printControl;
				}
			}

			internal UltraGanttView GanttView
			{
				get
				{
					this.VerifyNotDisposed();
					if ( null == this.ganttView )
					{
						this.ganttView = new UltraGanttView();
						this.OnScheduleControlCreatedHelper( this.ganttView );
					}
					return this.ganttView;
				}
			}

			/// <summary>
			/// Unlike PrintControl, this check never creates the control.
			/// </summary>
			internal bool WasPrintControlCreated
			{
				get
				{
					return null != this.printControl;
				}
			}

			internal Graphics MeasurementGraphics
			{
				get 
				{ 
					this.VerifyNotDisposed();
					if ( measurementGraphics == null )
						measurementGraphics = printDocument.PrinterSettings.CreateMeasurementGraphics( );
					return measurementGraphics; 
				}
			}

			private Font DefaultFont
			{
				get
				{
					return Control.DefaultFont;
				}
			}

			/// <summary>
			/// When dirty, disposes the old font and resolves the page body appearance. It creates
			/// a font only if the appearance has font data. Otherwise it returns
			/// Control.DefaultFont, which is not stored, so it is never disposed here.
			/// </summary>
			internal Font BaseFont
			{
				get
				{
					if ( this.isBaseFontDirty )
					{
						this.isBaseFontDirty = false;

						this.DisposeFont( ref this.baseFont );
						
						AppearanceData appData = new AppearanceData( );
						AppearancePropFlags minimalImplicitAppearancePropFlags = GanttViewUtilities.DefaultNotSetPropFlags;
						this.printDocument.ResolvePageBodyAppearance( ref appData, ref minimalImplicitAppearancePropFlags );
						if (appData.HasFontData)
						{
							this.baseFont = appData.CreateFont( this.DefaultFont );
						}
					}

					if ( this.baseFont != null )
						return this.baseFont;

					return this.DefaultFont;

				}
			}

			/// <summary>
			/// Adds the gantt view as a child of the print control between BeginInit and EndInit,
			/// then lets PrintManager set it up.
			/// </summary>
			private void OnScheduleControlCreatedHelper ( UltraScheduleControlBase control )
			{
				control.BeginInit( );
				this.PrintControl.Controls.Add( control );
				control.EndInit( );

				this.printManager.OnControlCreated( control );
			}

			private void DisposeFont(ref Font font)
			{
				if ( null != font )
				{
					font.Dispose();
					font = null;
				}
			}

			/// <summary>
			/// Marks the base font dirty only for font changes to the page body, header or footer
			/// appearance. Changes identified by GanttViewPropertyIds are ignored. The new font
			/// reaches the print control the next time BeginPrint assigns BaseFont.
			/// </summary>
			private void OnPrintDocumentChanged ( object sender, PropertyChangedEventArgs e ) 
			{
				if ( !IsFontDataChange(e.ChangeInfo) )
					return;

				if ( e.ChangeInfo.PropId is GanttViewPropertyIds )						// attached to a control so don't need to check for propId == null.
				{
					return;
				}
				else if ( e.ChangeInfo.PropId is UltraPrintDocumentPropertyIds )			// attached to UltraPrintDocument so don't need to check for propId == null.
				{
					UltraPrintDocumentPropertyIds propId = (UltraPrintDocumentPropertyIds)e.ChangeInfo.PropId;

					switch ( propId )
					{
						case UltraPrintDocumentPropertyIds.PageBodyAppearance:
						case UltraPrintDocumentPropertyIds.PageHeaderAppearance:
						case UltraPrintDocumentPropertyIds.PageFooterAppearance:
							this.DirtyBaseFont();
							break;
					}
				}
			}

			/// <summary>
			/// Follows the Trigger chain through appearance sources until it finds a font-related
			/// property id. A null change info counts as no font change.
			/// </summary>
			private static bool IsFontDataChange ( PropChangeInfo propChangeInfo )
			{
				if ( propChangeInfo == null )
					return false;
				else if ( propChangeInfo.PropId is FontDataPropIds )
					return true;
				else if ( propChangeInfo.Source is AppearanceBase && propChangeInfo.Trigger != null )
					return IsFontDataChange( propChangeInfo.Trigger );
				else if ( propChangeInfo.PropId is AppearancePropIds )
				{
					AppearancePropIds propId = (AppearancePropIds)propChangeInfo.PropId;
					switch ( propId )
					{
						case AppearancePropIds.Font:
						case AppearancePropIds.FontData:
							return true;
					}
				}
				return false;
			}

			private void DirtyBaseFont()
			{
				this.isBaseFontDirty = true;
			}

			/// <summary>
			/// Unhooks the document's PropertyChanged event, then disposes and clears the gantt
			/// view, the print control, the measurement graphics and the base font.
			/// </summary>
			protected override void OnDispose ( )
			{
				if (null != printDocument)
				{
					printDocument.PropertyChanged -= new PropertyChangedEventHandler( OnPrintDocumentChanged );
				}

				if ( null != ganttView )
				{
					ganttView.Dispose();
					ganttView = null;
				}

				if ( null != printControl )
				{
					printControl.Dispose();
					printControl = null;
				}

				if ( null != measurementGraphics )
				{
					measurementGraphics.Dispose( );
					measurementGraphics = null;
				}

				this.DisposeFont( ref baseFont );
			}
		}
		#endregion //PrintCache
	}
}
