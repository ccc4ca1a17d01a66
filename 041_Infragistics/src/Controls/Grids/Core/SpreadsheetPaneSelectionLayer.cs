/*
 * Draws the selection overlay for one spreadsheet pane: for each selected cell range clipped to a
 * slightly widened visible area it paints the fill (leaving the active cell out), an inner and an
 * outer border, and, when there is exactly one range, a drag handle, then boxes the pending
 * unselect range. The constructor attaches one listener to the pane, both scroll regions and the
 * row region's active selection. OnSubObjectPropertyChanged filters those notifications and calls
 * InvalidateRender, and OnUnloadedOverride removes the same listener again. Render reads the
 * selection afresh on every call, so the only state kept between calls is the listener and the
 * selection object it is attached to.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Documents.Excel;
using Infragistics.Portable;

namespace Infragistics.Controls.Grids.Core
{
	internal class SpreadsheetPaneSelectionLayer : SpreadsheetRendererElementLayer<SpreadsheetPane>
	{
		#region Private Members

		/// <summary>
		/// One listener shared by every subscription of this layer; it routes notifications through
		/// the static OnSubObjectPropertyChanged with this layer as the target.
		/// </summary>
		private Infragistics.IPropertyChangeListener _listener;
		/// <summary>
		/// The row scroll region's ActiveSelection the listener is currently attached to, kept in
		/// step by ManageListenerHelper here and when ActiveSelection changes, so unloading can
		/// detach from the right object.
		/// </summary>
		private SpreadsheetSelection _selection;

		#endregion // Private Members

		#region Constructor

		public SpreadsheetPaneSelectionLayer( SpreadsheetPane pane, Infragistics.Controls.Primitives.IRendererElementLayerView<SpreadsheetPane, ISpreadsheetGraphics> view )
			: base( pane, view, PredefinedSpreadsheetLayers.Selection )
		{
			_listener = new Infragistics.PropertyChangeListener<SpreadsheetPaneSelectionLayer>(
				 this, OnSubObjectPropertyChanged, false );

			// Listening to the scroll regions as well as the pane lets offset, selection mode and
			// resource changes reach the handler below.
			SpreadsheetUtilities.AddListener( pane, _listener, true );
			SpreadsheetUtilities.AddListener( pane.ColumnScrollRegion, _listener, true );
			SpreadsheetUtilities.AddListener( pane.RowScrollRegion, _listener, true );
			PropertyChangeListenerList.ManageListenerHelper( ref _selection, pane.RowScrollRegion.ActiveSelection, _listener, true );
        }

		#endregion // Constructor

		#region Base Class Overrides

        /// <summary>
        /// Moves the clip rectangle's left and top out by one scroll-region pixel while keeping its
        /// right and bottom edges, e.g. X=10, Width=100, pixel 1 gives X=9, Width=101, right still
        /// 110; Render draws each outer border starting one pixel before the range's left and top
        /// edges.
        /// </summary>
        internal override Rect AdjustRectForClip( Rect elementRect )
        {
            // we need to inflate so the last row/column gets included.
	        SpreadsheetPane pane = this.ViewModel;
			double pixelSizeX = pane.ColumnScrollRegion.PixelSizeX;
			double pixelSizeY = pane.RowScrollRegion.PixelSizeY;

			elementRect.X -= pixelSizeX;
			elementRect.Width += pixelSizeX;
			elementRect.Y -= pixelSizeY;
			elementRect.Height += pixelSizeY;

	        return elementRect;
        }

	    internal override Infragistics.Controls.Primitives.RenderLayerType LayerType { get { return Infragistics.Controls.Primitives.RenderLayerType.Background; } }

		#endregion // Base Class Overrides

		#region Private Methods

		/// <summary>
		/// Detaches from the pane, both of its current scroll regions and the tracked selection;
		/// nothing is detached when ViewModel is already null, and the selection is checked because
		/// it may be null.
		/// </summary>
		protected override void OnUnloadedOverride()
		{
			 base.OnUnloadedOverride();

			 if ( null != this.ViewModel )
			 {
				 SpreadsheetUtilities.RemoveListener( this.ViewModel, _listener );
				 SpreadsheetUtilities.RemoveListener( this.ViewModel.ColumnScrollRegion, _listener );
				 SpreadsheetUtilities.RemoveListener( this.ViewModel.RowScrollRegion, _listener );
				 if ( null != _selection )
					 SpreadsheetUtilities.RemoveListener( _selection, _listener );
			 }
		}

		#endregion // Private Methods

		#region SpreadsheetLayer<SpreadsheetPane> Members

		/// <summary>
		/// Requires ViewModel and its Owner to be set.
		/// </summary>
		internal override SpreadsheetRenderCache RenderCache { get { return this.ViewModel.Owner.RenderCache; } }

		#endregion // SpreadsheetLayer<SpreadsheetPane> Members

		#region Rendering

		/// <summary>
		/// Draws nothing when there are no ranges or the column region's selection mode is DenyAll;
		/// all coordinates are scroll-region offsets times zoom plus the render rect origin,
		/// snapped with SnapUp and shifted by the element DPI offset.
		/// </summary>
		internal override void Render( ISpreadsheetGraphics g, PixelConverter dpi, Rect renderRect, Point elementDpiOffset )
		{
			SpreadsheetPane pane = this.ViewModel;
			// The pane's ActiveSelection wins; the pane's Selection is used only when it is null.
			SpreadsheetSelection selection = pane.ActiveSelection ?? pane.Selection;
			IList<SpreadsheetCellRange> cellRanges = selection.CellRanges;
			int selectionCount = cellRanges.Count;
            if ( selectionCount > 0 && pane.ColumnScrollRegion.SelectionMode != WorksheetProtectedSelectionMode.DenyAll )
            {
	            SpreadsheetColumnScrollRegion colScrollRegion = pane.ColumnScrollRegion;
	            SpreadsheetRowScrollRegion rowScrollRegion = pane.RowScrollRegion;
	            double zoomLevel = rowScrollRegion.ZoomLevel;
                SpreadsheetCellRange paneVisibleRange = pane.VisibleRange;
                // True for exactly one range of any shape; it selects the thicker outer pen, the
                // drag border resource and the handle.
                bool isSingleRowOrColSelection = selectionCount == 1;
	            ISpreadsheetResourceProvider resourceProvider = colScrollRegion.ResourceProvider;
				SpreadsheetResourceId dragBorderOutResourceId = SpreadsheetResourceId.CellSelectionDragBorderInHeader;
                bool isDragBorderOutTransparent = isSingleRowOrColSelection && colScrollRegion.SheetPaneOwner.RenderCache.IsTransparentResource( dragBorderOutResourceId );
                // One transparent-header range gets Medium, one range otherwise Thick, several
                // ranges Thin.
                CellBorderPen outPen = isSingleRowOrColSelection ? ( isDragBorderOutTransparent ? CellBorderPen.Medium : CellBorderPen.Thick ) : CellBorderPen.Thin;
	            SpreadsheetResourceId outBorderResourceId = isSingleRowOrColSelection ? SpreadsheetResourceId.CellSelectionDragBorderOut : SpreadsheetResourceId.CellSelectionOuterBorder;
	            SpreadsheetResourceId innerBorderResourceId = SpreadsheetResourceId.CellSelectionInnerBorder;
	            SpreadsheetResourceId fillResourceId = SpreadsheetResourceId.CellSelectionFill;

				// Half the outer pen's thickness, used below to pull the outer border inward.
				double thickness = SpreadsheetUtilities.GetPenThickness( outPen, colScrollRegion.PixelSizeX ) / 2;

				// All insets are multiples of the device pixel factor, e.g. a factor of 1.25 gives
				// half 0.625, double 2.5, triple 3.75 and offset 1.875.
				double pixelSize = dpi.LogicalToDevicePixelFactor;
				
	            double halfInnerPixelSize = pixelSize / 2;
				double doubleInnerPixelSize = pixelSize * 2;
	            double tripleInnerPixelSize = pixelSize * 3;
				double offsetInnerPixelSize = pixelSize + halfInnerPixelSize;
                double x = -elementDpiOffset.X;
                double y = -elementDpiOffset.Y;

				// Widens the visible range by whatever items lie within 10 screen units beyond
				// each side (divided by zoom, so at zoom 2 the lookup uses 5 unscaled units), so
				// borders of ranges just off screen still show; Min and Max keep it at least as
				// large as VisibleRange.
				SpreadsheetCellRange clippedPaneVisible = new SpreadsheetCellRange( Math.Min( paneVisibleRange.FirstRow, rowScrollRegion.GetItemFromRelativeOffset( -10 / zoomLevel ).Index ), Math.Min( paneVisibleRange.FirstColumn, colScrollRegion.GetItemFromRelativeOffset( -10 / zoomLevel ).Index ), 
                    Math.Max( paneVisibleRange.LastRow, rowScrollRegion.GetItemFromRelativeOffset( ( renderRect.Height + 10 ) / zoomLevel ).Index ), Math.Max( paneVisibleRange.LastColumn, colScrollRegion.GetItemFromRelativeOffset( ( renderRect.Width + 10 ) / zoomLevel ).Index ) );

	            // Inset of the outer border: a third of the half-thickness for a transparent
	            // header border, none for a single range otherwise, the full half-thickness for
	            // several ranges.
	            double borderThicknessDelta;
				if ( isDragBorderOutTransparent )
					borderThicknessDelta = thickness / 3;
				else if ( isSingleRowOrColSelection )
					borderThicknessDelta = 0;
	            else
					borderThicknessDelta = thickness;

				for ( int selectionIndex = 0; selectionIndex < selectionCount; selectionIndex++ )
				{
					SpreadsheetCellRange range = cellRanges[selectionIndex];

                    // Ranges entirely outside the widened visible area draw nothing.
                    range = range.Intersect( clippedPaneVisible );
					if ( range.IsEmpty )
						continue;
					double left = colScrollRegion.GetRelativeOffset( range.FirstColumn, true, true ) * zoomLevel + renderRect.X;
					double right = colScrollRegion.GetRelativeOffset( range.LastColumn, false, true ) * zoomLevel + renderRect.X;
					double top = rowScrollRegion.GetRelativeOffset( range.FirstRow, true, true ) * zoomLevel + renderRect.Y;
					double bottom = rowScrollRegion.GetRelativeOffset( range.LastRow, false, true ) * zoomLevel + renderRect.Y;

		            // For the active range when headers are hidden, a range starting at the
		            // region's first visible item has that edge moved one pixel inward.
		            if (!isDragBorderOutTransparent && selectionIndex == selection.ActiveCellRangeIndex && !colScrollRegion.AreHeadersVisible)
		            {
			            if (range.FirstRow == rowScrollRegion.StartIndex)
							top += pixelSize;

						if (range.FirstColumn == colScrollRegion.StartIndex)
							left += pixelSize;
		            }
		            
					left = dpi.SnapUp( left ) - x;
					right = dpi.SnapUp( right ) - x;
					top = dpi.SnapUp( top ) - y;
					bottom = dpi.SnapUp( bottom ) - y;

					// Moving left and top out one pixel makes the outer box start one pixel before
					// the first cell; AdjustRectForClip widens the clip by the same amount.
					left -= pixelSize;
					top -= pixelSize;

					double outerWidth = right - left;
					double outerHeight = bottom - top;

					// Fill and inner border need both sides wider than two pixels; the fill rect
					// is inset two pixels per side, e.g. outerWidth 20 at factor 1 gives a fill of
					// width 16 starting at left + 2.
					if ( outerWidth > doubleInnerPixelSize && outerHeight > doubleInnerPixelSize )
					{
						Rect rect = new Rect( left + doubleInnerPixelSize, top + doubleInnerPixelSize, Math.Max( outerWidth - ( doubleInnerPixelSize * 2 ), 0 ), Math.Max( outerHeight - ( doubleInnerPixelSize * 2 ), 0 ) );

						if ( selectionIndex == selection.ActiveCellRangeIndex )
						{
                            // produce fill regions for region outside of active cell area within the selected range
							SpreadsheetCellRange active = selection.ActiveCellAsRange;
							// Empty when the active cell lies outside this range, in which case
							// the whole rect is filled below.
							SpreadsheetCellRange union = range.Intersect( active );

							if ( false == union.IsEmpty )
							{
								double activeLeft = colScrollRegion.GetRelativeOffset( union.FirstColumn, true, true ) * zoomLevel + renderRect.X;
								double activeRight = colScrollRegion.GetRelativeOffset( union.LastColumn, false, true ) * zoomLevel + renderRect.X;
								double activeTop = rowScrollRegion.GetRelativeOffset( union.FirstRow, true, true ) * zoomLevel + renderRect.Y;
								double activeBottom = rowScrollRegion.GetRelativeOffset( union.LastRow, false, true ) * zoomLevel + renderRect.Y;
								// The trailing edges are pulled in one pixel before snapping.
								activeBottom -= pixelSize;
								activeRight -= pixelSize;
								
								activeLeft = dpi.SnapUp( activeLeft ) - x;
								activeRight = dpi.SnapUp( activeRight ) - x;
								activeTop = dpi.SnapUp( activeTop ) - y;
								activeBottom = dpi.SnapUp( activeBottom ) - y;

					            // Applies the same one-pixel start-edge nudge to the active cell
					            // box as to the range.
					            if (!isDragBorderOutTransparent && selectionIndex == selection.ActiveCellRangeIndex && !colScrollRegion.AreHeadersVisible)
					            {
						            if (union.FirstRow == rowScrollRegion.StartIndex)
										activeTop += pixelSize;

									if (union.FirstColumn == colScrollRegion.StartIndex)
										activeLeft += pixelSize;
					            }

								// Negative sizes clamp to zero, and the box is limited to the fill
								// rect so the cutout stays inside it.
								Rect activeRect = new Rect( activeLeft, activeTop, Math.Max( activeRight - activeLeft, 0 ), Math.Max( activeBottom - activeTop, 0 ) );
								activeRect.Intersect( rect );

								// The nine-argument overload receives the active cell box as the
								// area to leave out of the fill.
								if ( activeRect.IsEmpty )
									g.FillRectangle( fillResourceId, rect.X, rect.Y, rect.Width, rect.Height );
								else
									g.FillRectangle( fillResourceId, rect.X, rect.Y, rect.Width, rect.Height, activeRect.X, activeRect.Y, activeRect.Width, activeRect.Height );

								// Only with several ranges is the active cell outlined, 1.5 pixels
								// in and 3 pixels smaller than its box.
								if ( false == isSingleRowOrColSelection )
								{
									SpreadsheetResourceId activeCellId = SpreadsheetResourceId.MultiSelectActiveCellBorder;
									g.DrawRectangle( CellBorderPen.Thin, activeCellId, colScrollRegion.PixelSizeX,
										activeLeft + offsetInnerPixelSize,
										activeTop + offsetInnerPixelSize,
										Math.Max( activeRight - activeLeft - tripleInnerPixelSize, 0 ),
										Math.Max( activeBottom - activeTop - tripleInnerPixelSize, 0 ) );
								}

								// Emptying rect keeps the fill below from painting over the
								// cutout.
								rect = Rect.Empty;
							}
						}

						if ( false == rect.IsEmpty )
						{
							// this fills the entire range if the active cell is outside of this range.
							g.FillRectangle( fillResourceId, rect.X, rect.Y, rect.Width, rect.Height );
						}
						
						// The inner border sits 1.5 pixels inside the outer box and is 3 pixels
						// smaller, e.g. outerWidth 20 at factor 1 gives x = left + 1.5 and width
						// 17.
						g.DrawRectangle( CellBorderPen.Thin, innerBorderResourceId, colScrollRegion.PixelSizeX,
							left + offsetInnerPixelSize,
							top + offsetInnerPixelSize,
							Math.Max( outerWidth - tripleInnerPixelSize, 0 ),
							Math.Max( outerHeight - tripleInnerPixelSize, 0 ) );
					}


					// Drawn for every range that survived clipping, even those too small for a
					// fill.
					g.DrawRectangle( outPen, outBorderResourceId, colScrollRegion.PixelSizeX,
		                left + borderThicknessDelta,
		                top + borderThicknessDelta,
		                Math.Max( outerWidth - ( borderThicknessDelta * 2 ), 0 ),
		                Math.Max( outerHeight - ( borderThicknessDelta * 2 ), 0 ) );
                    

					// start: for selected row or column between header / info panes
					if ( isSingleRowOrColSelection )
					{
						SpreadsheetResourceId borderResourceId = SpreadsheetResourceId.CellSelectionHandleBorder;
						Rect handle;

						// The handle is a 5-pixel square placed by the one range's shape: full
						// width puts it at the bottom-left, full height at the top-right, anything
						// else at the bottom-right, starting 3 pixels inside the edge so it sticks
						// out 2 pixels; two thin lines are drawn along the sides that face into
						// the selection.
						if ( cellRanges[0].FirstColumn == 0 && cellRanges[0].LastColumn == colScrollRegion.MaxItemIndex )
						{
							handle = new Rect( left, bottom - tripleInnerPixelSize, 5 * pixelSize, 5 * pixelSize );
							g.DrawLine( CellBorderPen.Thin, borderResourceId, colScrollRegion.PixelSizeX, handle.Right + halfInnerPixelSize, handle.Y - pixelSize, handle.Right + halfInnerPixelSize, handle.Bottom );
							g.DrawLine( CellBorderPen.Thin, borderResourceId, colScrollRegion.PixelSizeX, handle.X - pixelSize, handle.Y - halfInnerPixelSize, handle.Right, handle.Y - halfInnerPixelSize );
						}
						else if ( cellRanges[0].FirstRow == 0 && cellRanges[0].LastRow == rowScrollRegion.MaxItemIndex )
						{
							handle = new Rect( right - tripleInnerPixelSize, top, 5 * pixelSize, 5 * pixelSize );
							g.DrawLine( CellBorderPen.Thin, borderResourceId, colScrollRegion.PixelSizeX, handle.X - halfInnerPixelSize, handle.Y - pixelSize, handle.X - halfInnerPixelSize, handle.Bottom );
							g.DrawLine( CellBorderPen.Thin, borderResourceId, colScrollRegion.PixelSizeX, handle.X - pixelSize, handle.Bottom + halfInnerPixelSize, handle.Right, handle.Bottom + halfInnerPixelSize );
						}
						else
						{
							
							handle = new Rect(right - tripleInnerPixelSize, bottom - tripleInnerPixelSize, 5 * pixelSize, 5 * pixelSize );
							g.DrawLine( CellBorderPen.Thin, borderResourceId, colScrollRegion.PixelSizeX, handle.X - pixelSize, handle.Y - halfInnerPixelSize, handle.Right, handle.Y - halfInnerPixelSize );
							g.DrawLine( CellBorderPen.Thin, borderResourceId, colScrollRegion.PixelSizeX, handle.X - halfInnerPixelSize, handle.Y - pixelSize, handle.X - halfInnerPixelSize, handle.Bottom );
						}

						SpreadsheetResourceId resourceId = SpreadsheetResourceId.CellSelectionHandleFill;
						// Filled after the lines so the handle covers their overlap.
						g.FillRectangle( resourceId, handle.X, handle.Y, handle.Width, handle.Height ); 
					}
					// end: for selected row or column between header / info panes
				}

				// The unselect range gets the same one-pixel left/top widening as selected ranges,
				// a fill, and a border 1.5 pixels in and 3 pixels smaller that is drawn only if
				// its size stays positive.
				if ( false == selection.RangeToUnselect.IsEmpty )
				{
                    SpreadsheetCellRange unselectRange = selection.RangeToUnselect.Intersect( clippedPaneVisible );
                    if ( false == unselectRange.IsEmpty )
					{
						double left = colScrollRegion.GetRelativeOffset( unselectRange.FirstColumn, true, true ) * zoomLevel + renderRect.X;
						double right = colScrollRegion.GetRelativeOffset( unselectRange.LastColumn, false, true ) * zoomLevel + renderRect.X;
						double top = rowScrollRegion.GetRelativeOffset( unselectRange.FirstRow, true, true ) * zoomLevel + renderRect.Y;
						double bottom = rowScrollRegion.GetRelativeOffset( unselectRange.LastRow, false, true ) * zoomLevel + renderRect.Y;
						left = dpi.SnapUp( left ) - x - pixelSize;
						right = dpi.SnapUp( right ) - x;
						top = dpi.SnapUp( top ) - y - pixelSize;
						bottom = dpi.SnapUp( bottom ) - y;

						double width = right - left;
						double height = bottom - top;

						if ( width > 0 && height > 0 )
						{
							g.FillRectangle( SpreadsheetResourceId.UnselectCellsFill, left, top, width, height );
							left += offsetInnerPixelSize;
							top += offsetInnerPixelSize;
							width = width - ( tripleInnerPixelSize );
							height = height - ( tripleInnerPixelSize );
							
							if ( width > 0 && height > 0 )
								g.DrawRectangle( CellBorderPen.Thin, SpreadsheetResourceId.UnselectCellsBorder, colScrollRegion.PixelSizeX, left, top, width, height );
						}
					}
				}
			}
        }

		#endregion // Rendering

		#region Event Handlers

		/// <summary>
		/// Turns notifications into at most one InvalidateRender by matching the property name and
		/// checking which object sent it; names not listed are ignored, and a null name is treated
		/// like an empty one.
		/// </summary>
		private void OnSubObjectPropertyChanged( object sender, string property, object extraInfo )
		{
			bool requestRedraw = false;

			switch ( property ?? "" )
			{
				// An empty name or Offset counts only when it comes from the scroll info of either
				// scroll region.
				case "":
				case "Offset":
					if ( sender == this.ViewModel.RowScrollRegion.ScrollInfo ||
						 sender == this.ViewModel.ColumnScrollRegion.ScrollInfo )
					{
						requestRedraw = true;
					}
					break;

				// Collection change notices redraw when they come from the active selection's cell
				// range source or from a sender whose type equals OCE_WorkItemPos.
				case "Add":
				case "Remove":
				case "Replace":
				case "Move":
				case "Reset":
					if ( this.ViewModel.RowScrollRegion.ActiveSelection != null &&
						 this.ViewModel.RowScrollRegion.ActiveSelection.IsSelectedCellRangesSource( sender ) )
					{
						requestRedraw = true;
					}
					else if ( sender.GetType() == SpreadsheetUtilities.OCE_WorkItemPos )
					{
						requestRedraw = true;
					}
					break;

				// The listener moves to the new active selection before redrawing, so its later
				// changes are heard and unloading detaches from it.
				case "ActiveSelection":
					if ( this.ViewModel.RowScrollRegion == sender )
					{
						PropertyChangeListenerList.ManageListenerHelper( ref _selection, this.ViewModel.RowScrollRegion.ActiveSelection, _listener, true );
						requestRedraw = true;
					}
					break;

				case "SelectionMode":
				case "ResourceProvider":
					if ( this.ViewModel.RowScrollRegion == sender )
					{
						requestRedraw = true;
					}
					break;

				// Only the row region's current active selection counts here.
				case "ActiveCellAsRange":
				case "RangeToUnselect":
					if ( sender == this.ViewModel.RowScrollRegion.ActiveSelection )
					{
						requestRedraw = true;
					}
					break;

				// Only the row region's resource provider counts here.
				case "ResourceVersion":
					if ( sender == this.ViewModel.RowScrollRegion.ResourceProvider )
					{
						requestRedraw = true;
					}
					break;
			}

			if ( requestRedraw )
				this.InvalidateRender();
		}

		/// <summary>
		/// Static entry point given to the listener; it forwards to the instance handler of the
		/// layer passed in.
		/// </summary>
		private static void OnSubObjectPropertyChanged( SpreadsheetPaneSelectionLayer panel, object sender, string property, object extraInfo )
		{
			panel.OnSubObjectPropertyChanged( sender, property, extraInfo );
		}

		#endregion // Event Handlers
	}
}
