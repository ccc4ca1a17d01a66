/*
 * Lays out the parts of a spreadsheet control in a measure pass followed by an arrange pass: cell
 * panes, row and column headers, scroll bars, pane splitters and their drag previews, the sheet
 * tab strip with its splitter, the select-all corner, the in-place cell editor and a validation
 * input message. The abstract hooks create, measure, arrange and remove each platform element,
 * while this base decides which elements exist and where they go. Measure matches layers and
 * scroll bars to the pane manager's row and column scroll regions and records header, scroll-bar
 * and tab extents in two RowColumnInfo records and member fields, and Arrange reads those values
 * back. One listener on the spreadsheet, pane manager and tab manager turns property changes into
 * measure or arrange invalidation. Mouse handlers drive splitter, tab-splitter and input-message
 * drags through a single drag-type field.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

using Infragistics.Controls.Core;
using Infragistics.Controls.Primitives;
using Infragistics.Documents.Excel;

namespace Infragistics.Controls.Grids.Core
{
	/// <summary>
	/// Derived types implement every abstract hook. For most optional elements the base keeps a
	/// _has flag and calls the Create or Remove hook only when that flag flips. Measure and Arrange
	/// hooks run on each pass while the flag is set.
	/// </summary>
	internal abstract class SpreadsheetAreaLayoutManager
	{
		#region Nested Types

		/// <summary>
		/// Holds the layout state for one axis. The row instance covers vertical scroll bars, row
		/// headers and the top/bottom splitter. The column instance covers horizontal scroll bars,
		/// column headers and the left/right splitter. Items are that axis's scroll regions, taken
		/// from the pane manager.
		/// </summary>
		protected class RowColumnInfo
		{
			/// <summary>
			/// Holds one header layer per scroll region, in the same order as Items.
			/// VerifySheetLayerInfos keeps that order, so ArrangeHeaders can index both lists with
			/// the same counter. The list is emptied when the worksheet hides its headers.
			/// </summary>
			internal readonly List<SheetLayerInfo<SpreadsheetScrollRegion>> HeaderLayerInfos = new List<SheetLayerInfo<SpreadsheetScrollRegion>>();
			/// <summary>
			/// Measure sets this equal to HeaderPanelExtent and passes it to the pane manager.
			/// CalculateTabAreaWidth starts from the row value when row regions exist.
			/// </summary>
			internal double HeaderAreaExtent;
			internal double HeaderPanelExtent;
			internal double ScrollBarThickness;
			/// <summary>
			/// Null means this axis shows no scroll bars. MeasureScrollBars creates the coordinator
			/// on demand, and RemoveScrollBars sets it back to null.
			/// </summary>
			internal ScrollBarVisibilityCoordinator ScrollCoordinator;
			/// <summary>
			/// True only for the row instance. It is passed as the isRow argument to the splitter
			/// hooks.
			/// </summary>
			internal readonly bool AreRowHeaders;
			internal IList<SpreadsheetScrollRegion> Items;
			/// <summary>
			/// Set by MeasureSplitter when more than one region exists on this axis.
			/// HasSplitterPreview is true only while a pane-splitter drag is under way on this
			/// axis.
			/// </summary>
			internal bool HasSplitter;
			internal bool HasSplitterPreview;

			internal RowColumnInfo(bool areRowHeaders)
			{
				this.AreRowHeaders = areRowHeaders;
				// Starts as an empty array so that Count and enumeration work before any pane
				// manager is assigned.
				this.Items = new SpreadsheetScrollRegion[] { };
			}
		}

		/// <summary>
		/// Pairs a pane or scroll region with the layer container the derived class created for it.
		/// ArrangePanes stores each pane's placement in ArrangeRect. The in-place editor and input
		/// message placement then read that value.
		/// </summary>
		protected class SheetLayerInfo<T>
			where T : class
		{
			internal readonly T ViewObject;
			internal readonly IElementLayerContainer LayerContainer;
			internal Portable.Rect ArrangeRect;

			internal SheetLayerInfo(T viewObject, IElementLayerContainer layerContainer)
			{
				// A view object is required because layers are matched to items, and found again
				// later, by comparing their view objects.
				CoreUtilities.ValidateNotNull(viewObject, "viewObject");
				this.ViewObject = viewObject;
				this.LayerContainer = layerContainer;
			}
		}

		/// <summary>
		/// Names the element being dragged. Only one drag runs at a time, and None means idle.
		/// </summary>
		protected enum DragType
		{
			None,
			PaneSplitter,
			InputMessage,
			TabItemAreaSplitter,
		}

		#endregion // Nested Types

		#region Member Variables

		private Spreadsheet _spreadsheet;
		private SpreadsheetPaneManager _sheetPaneManager;
		/// <summary>
		/// One listener is shared by the spreadsheet, the pane manager and the tab manager. Every
		/// change it reports goes to OnSubObjectPropertyChanged.
		/// </summary>
		private readonly Infragistics.IPropertyChangeListener _layoutListener;

		/// <summary>
		/// One layer per pane. ArrangePanes treats this list as row-major: index i maps to row i /
		/// columnCount and column i % columnCount.
		/// </summary>
		private readonly List<SheetLayerInfo<SpreadsheetPane>> _paneInfos;
		private readonly RowColumnInfo _rowInfo = new RowColumnInfo(true);
		private readonly RowColumnInfo _columnInfo = new RowColumnInfo(false);
		/// <summary>
		/// Height of the bottom strip that holds the horizontal scroll bars and the tabs. Measure
		/// computes it, and Arrange, CalculateTabAreaWidth callers and GetMinimumSpreadareaHeight
		/// reuse it.
		/// </summary>
		private double _actualHorizontalScrollAreaHeight;
		private SpreadsheetTabManager _tabManager;

		/// <summary>
		/// For a splitter press this holds the pointer position at mouse-down, used for the 16-unit
		/// move threshold. For input-message and tab-splitter drags it holds the pointer's offset
		/// inside the dragged element.
		/// </summary>
		private PointF _initialDragOffset;
		/// <summary>
		/// Width captured when a tab-splitter drag starts. OnElementDragMouseMove divides by it to
		/// map the pointer to a 0-1000 tab width.
		/// </summary>
		private double _availableWidthForTabItemAreaDrag;
		private DragType _dragType;
		/// <summary>
		/// Last pointer position relative to the panel. Splitter previews, the dragged input
		/// message and the splitter drop all read these two fields.
		/// </summary>
		private double _dragPointX;
		private double _dragPointY;
		/// <summary>
		/// Written by Arrange. A splitter drop outside this rectangle, on the axis being dragged,
		/// is discarded.
		/// </summary>
		private Portable.Rect _splitterPreviewValidDragRect;
		/// <summary>
		/// Pane area left after scroll bars, tabs and headers are removed. A stored input-message
		/// position is relative to its top-left corner.
		/// </summary>
		private Portable.Rect _paneAreaRect;
		private PixelConverter _pixelConverter;
		/// <summary>
		/// Lets the parameterless CalculateTabAreaWidth reuse the width from the most recent
		/// measure or arrange.
		/// </summary>
		private double _lastAvailableTabAreaWidth;
		private IPlatformScrollBarAdapter _disabledVerticalScrollBar;
		private IPlatformScrollBarAdapter _disabledHorizontalScrollBar;
		private Portable.Size _lastMeasureSize;
		private Portable.Rect _rectWithinTabsAndScrollbars;
		/// <summary>
		/// Started on a splitter press. The preview drag begins when the timer expires or when the
		/// pointer moves more than 16 units first.
		/// </summary>
		private TimedOperation _splitterDragStartTimer;
		private PaneSplitterType _splitterDragType;

		/// <summary>
		/// Each flag records whether its optional element currently exists, so the Create and
		/// Remove hooks run only when visibility actually changes.
		/// </summary>
		private bool _hasInPlaceEditor;
		private bool _hasInPlaceEditorBackground;
		private bool _hasInputMessageControl;
		private bool _isInputMessageControlVisible;
		private bool _hasSelectAllButton;
		private bool _hasSplitterIntersection;
		private bool _hasTabItemArea;
		private bool _hasTabItemAreaSplitter;
		private bool _hasTabAreaBackground;
		private bool _hasTabAreaBorder;

		#endregion // Member Variables

		#region Constructor

		internal SpreadsheetAreaLayoutManager()
		{
			// The listener only forwards changes here. Sources are attached when the Spreadsheet,
			// SheetPaneManager and TabManager setters pass this listener to ManageListenerHelper.
			this._layoutListener = new PropertyChangeListener<SpreadsheetAreaLayoutManager>(this, OnSubObjectPropertyChanged, false);
			this._paneInfos = new List<SheetLayerInfo<SpreadsheetPane>>();
		}

		#endregion // Constructor

		#region Constants

		/// <summary>
		/// Z-order values from bottom to top: peer canvas 0, header intersection 100, headers 200,
		/// tab background 225, tab border 250, scroll bars 300, tab area 330, tab splitter 370,
		/// splitter 400, splitter intersection 500, splitter preview 600, input message 800, editor
		/// background 900, editor 1000.
		/// </summary>
		protected const int ZIndex_PeerCanvas = 0;
		protected const int ZIndex_HeaderIntersection = 100;
		protected const int ZIndex_Headers = ZIndex_HeaderIntersection + 100;
		protected const int ZIndex_TabAreaBackground = ZIndex_Headers + 25;
		protected const int ZIndex_TabAreaBorder = ZIndex_TabAreaBackground + 25;
		protected const int ZIndex_ScrollBars = ZIndex_TabAreaBorder + 50;
		protected const int ZIndex_TabArea = ZIndex_ScrollBars + 30;
		protected const int ZIndex_TabAreaSplitter = ZIndex_TabArea + 40;
		protected const int ZIndex_Splitter = ZIndex_TabAreaSplitter + 30;
		protected const int ZIndex_SplitterIntersection = ZIndex_Splitter + 100;
		protected const int ZIndex_SplitterPreview = ZIndex_SplitterIntersection + 100;
		protected const int ZIndex_InputMessage = ZIndex_SplitterPreview + 200;
		protected const int ZIndex_InPlaceEditorBackground = ZIndex_InputMessage + 100;
		protected const int ZIndex_InPlaceEditor = ZIndex_InPlaceEditorBackground + 100;

		/// <summary>
		/// Each header layer is arranged one unit longer and one unit earlier than its region. For
		/// rows at y = 50 with extents 100 and 80 and a splitter of 6, the first header spans 49 to
		/// 150 and the second spans 155 to 236.
		/// </summary>
		internal const double HeaderAdjustment = 1d;

		#endregion // Constants

		#region Abstract Methods

		#region Editing

		protected abstract void CreateInPlaceEditor();

		protected abstract void RemoveInPlaceEditor();

		protected abstract void MeasureInPlaceEditor(Portable.Size size);

		/// <summary>
		/// paneAreaClipRect is the edit pane's arranged rectangle, or Rect.Empty when there is no
		/// pane to edit in.
		/// </summary>
		protected abstract void ArrangeInPlaceEditor(Portable.Rect rect, Portable.Rect paneAreaClipRect);

		/// <summary>
		/// Read by ArrangeInPlaceEditorInternal as the minimum editor height from the cell's top
		/// edge.
		/// </summary>
		protected abstract double GetPreferredInPlaceEditorHeight();


		protected abstract void CreateInPlaceEditorBackground();

		protected abstract void RemoveInPlaceEditorBackground();

		protected abstract void MeasureInPlaceEditorBackground(Portable.Size size);

		protected abstract void ArrangeInPlaceEditorBackground(Portable.Rect backgroundRect, Portable.Rect paneAreaClipRect);

		#endregion // Editing

		#region Input Message

		protected abstract void CreateInputMessageControl();

		protected abstract void RemoveInputMessageControl();

		protected abstract void ArrangeInputMessageControl(Portable.Rect rect);

		protected abstract void MeasureInputMessageControl(Portable.Size size);

		protected abstract void HideInputMessageControl();

		protected abstract void ShowInputMessageControl(string message, string title);

		/// <summary>
		/// Read in ArrangeInputMessage, after MeasureInputMessageControl has run during Measure.
		/// </summary>
		protected abstract double PreferredInputMessageControlWidth { get; }

		protected abstract double PreferredInputMessageControlHeight { get; }

		#endregion // Input Message

		#region Layer Containers

		/// <summary>
		/// HitTest checks the panel-relative point against these bounds for each pane and header
		/// layer.
		/// </summary>
		protected abstract Portable.Rect GetRelativeLayerBounds<T>(
			IElementLayerContainer layerContainer)
			where T : class, Infragistics.ISupportPropertyChangeNotifications;

		protected abstract IElementLayerContainer CreateHeaderLayerContainer(
			SpreadsheetScrollRegion scrollRegion);

		protected abstract IElementLayerContainer CreatePaneLayerContainer(
			SpreadsheetPane pane);

		/// <summary>
		/// VerifySheetLayerInfos calls this once for each layer whose item has left the collection,
		/// after the optional removal callback.
		/// </summary>
		protected abstract void OnLayerContainerRemoved<T>(
			IElementLayerContainer layerContainer)
			where T : class, Infragistics.ISupportPropertyChangeNotifications;

		protected abstract void MeasureLayerContainer<T>(
			IElementLayerContainer layerContainer,
			Portable.Size size)
			where T : class, Infragistics.ISupportPropertyChangeNotifications;

		protected abstract void ArrangeLayerContainer<T>(
			IElementLayerContainer layerContainer,
			Portable.Rect rect)
			where T : class, Infragistics.ISupportPropertyChangeNotifications;

		#endregion // Layer Containers

		#region Scroll Bars

		protected abstract IPlatformScrollBarAdapter CreateScrollBar(
			ScrollInfoOrientation orientation);

		protected abstract void RemoveScrollBar(IPlatformScrollBarAdapter scrollBar);

		protected abstract void InitializeScrollBar(
			IPlatformScrollBarAdapter scrollBar,
			SpreadsheetScrollInfo scrollInfo);

		protected abstract void ArrangeScrollBar(
			IPlatformScrollBarAdapter scrollBar,
			Portable.Rect rect);

		protected abstract void MeasureScrollBar(
			IPlatformScrollBarAdapter scrollBar,
			Portable.Size size);

		protected abstract double GetPreferredScrollBarWidth(
			IPlatformScrollBarAdapter scrollBar);

		protected abstract double GetPreferredScrollBarHeight(
			IPlatformScrollBarAdapter scrollBar);

		#endregion // Scroll Bars

		#region Select All Button

		protected abstract void CreateSelectAllButton();

		protected abstract void RemoveSelectAllButton();

		protected abstract void ArrangeSelectAllButton(Portable.Rect rect);

		protected abstract void MeasureSelectAllButton(Portable.Size size);

		protected abstract void InvalidateSelectAllButton();

		#endregion // Select All Button

		#region Splitters

		/// <summary>
		/// isEnabled is true only when the first region's sizing mode is SizeToExtent. The first
		/// two regions are passed in as the regions on either side of the splitter.
		/// </summary>
		protected abstract void InitializeSplitter(
			bool isRow,
			bool isEnabled,
			SpreadsheetScrollRegion regionBefore,
			SpreadsheetScrollRegion regionAfter
			);

		protected abstract void CreateSplitter(bool isRow);

		protected abstract void RemoveSplitter(bool isRow);

		protected abstract void ArrangeSplitter(
			bool isRow,
			Portable.Rect rect);

		protected abstract void MeasureSplitter(
			bool isRow,
			Portable.Size size);

		protected abstract double GetPreferredSplitterThickness(bool isRow);

		protected abstract void CreateSplitterPreview(bool isRow);

		protected abstract void RemoveSplitterPreview(bool isRow);

		protected abstract void ArrangeSplitterPreview(
			bool isRow,
			Portable.Rect rect);

		protected abstract void MeasureSplitterPreview(
			bool isRow,
			Portable.Size size);

		/// <summary>
		/// Receives an 18 by 18 square centred on the point where the splitters cross, or
		/// Rect.Empty. Arrange calls this on every pass.
		/// </summary>
		protected abstract void InitializeSplitterIntersectionRect(
			Portable.Rect intersectionRect);

		protected abstract void CreateSplitterIntersection();

		protected abstract void RemoveSplitterIntersection();

		protected abstract void ArrangeSplitterIntersection(Portable.Rect rect);

		protected abstract void MeasureSplitterIntersection(
			Portable.Size size);

		#endregion // Splitters

		#region TabItemArea

		protected abstract void CreateTabItemArea();

		protected abstract void RemoveTabItemArea();

		protected abstract void ArrangeTabItemArea(Portable.Rect rect);

		protected abstract void MeasureTabItemArea(Portable.Size size);

		/// <summary>
		/// Read after MeasureTabItemArea. Measure takes the larger of this value and the scroll bar
		/// thickness as the strip height.
		/// </summary>
		protected abstract double PreferredTabItemAreaHeight { get; }

		protected abstract double PreferredTabItemAreaWidth { get; }

		#endregion // TabItemArea

		#region TabAreaSplitter

		protected abstract void CreateTabItemAreaSplitter();

		protected abstract void RemoveTabItemAreaSplitter();

		protected abstract void ArrangeTabItemAreaSplitter(Portable.Rect rect);

		protected abstract void MeasureTabItemAreaSplitter(Portable.Size size);

		protected abstract double PreferredTabItemAreaSplitterHeight { get; }

		protected abstract double PreferredTabItemAreaSplitterWidth { get; }

		#endregion // TabAreaSplitter

		#region TabAreaBackground

		// A background area that spans across the entire control with the tab area color,
		// in the region where the tabs and the horizontal scroll bars are displayed.
		// 
		protected abstract void CreateTabAreaBackground();

		protected abstract void RemoveTabAreaBackground();

		protected abstract void ArrangeTabAreaBackground(Portable.Rect rect);

		protected abstract void MeasureTabAreaBackground(Portable.Size size);

		protected abstract void CreateTabAreaBorder();

		protected abstract void RemoveTabAreaBorder();

		protected abstract void ArrangeTabAreaBorder(Portable.Rect rect);

		protected abstract void MeasureTabAreaBorder(Portable.Size size);

		protected abstract double PreferredTabAreaBorderHeight { get; }

		#endregion // TabAreaBackground

		#region SheetManagerChanged

		/// <summary>
		/// Called after the listener has moved to the new tab manager and the field holds newValue.
		/// </summary>
		protected abstract void OnTabManagerChanged(
			SpreadsheetTabManager oldValue,
			SpreadsheetTabManager newValue);

		protected abstract void OnSheetPaneManagerChanged(
			SpreadsheetPaneManager oldValue,
			SpreadsheetPaneManager newValue);

		#endregion // SheetManagerChanged

		#region InvalidateArrange

		protected internal abstract void InvalidateArrange();

		protected internal abstract void InvalidateMeasure();

		#endregion // InvalidateArrange

		#region DragManipulation

		protected abstract void CancelElementDragOverride();

		/// <summary>
		/// Returning false makes StartDragImpl cancel the drag it has just begun.
		/// </summary>
		protected abstract bool StartDragOverride(SpreadsheetCursor cursor);

		#endregion // DragManipulation

		#region HitTesting

		/// <summary>
		/// Convert panel-relative points into a layer's own coordinates and back. HitTest and
		/// input-message placement depend on these conversions.
		/// </summary>
		protected abstract PointF TransformPointFromPanel(
			SheetLayerInfo<SpreadsheetPane> paneLayer, PointF panelPoint);

		protected abstract PointF TransformPointFromPanel(
			SheetLayerInfo<SpreadsheetScrollRegion> paneLayer, PointF panelPoint);

		protected abstract Portable.Rect TransformBoundsToPanel(
			SheetLayerInfo<SpreadsheetPane> paneLayer, Portable.Rect panelBounds);

		protected abstract PointF TransformPointToPanel(
			SheetLayerInfo<SpreadsheetPane> paneLayer, PointF panelPoint);

		protected abstract PointF TransformPointFromControl(PointF controlRelativePoint);

		#endregion // HitTesting

		#endregion // Abstract Methods

		#region Properties

		#region Public Properties

		#region ColumnInfo

		protected RowColumnInfo ColumnInfo { get { return this._columnInfo; } }

		#endregion // ColumnInfo

		#region CurrentDragType

		protected DragType CurrentDragType { get { return _dragType; } }

		#endregion // CurrentDragType

		#region HasTabItemArea

		protected bool HasTabItemArea { get { return this._hasTabItemArea; } }

		#endregion // HasTabItemArea

		#region LastMeasureSize

		/// <summary>
		/// Copy of the availableSize passed to the most recent Measure call.
		/// </summary>
		internal Portable.Size LastMeasureSize { get { return this._lastMeasureSize; } }

		#endregion // LastMeasureSize

		#region PaneInfos

		protected List<SheetLayerInfo<SpreadsheetPane>> PaneInfos { get { return this._paneInfos; } }

		#endregion // PaneInfos

		#region PixelConverter

		internal PixelConverter PixelConverter
		{
			get { return this._pixelConverter; }
			set { this._pixelConverter = value; }
		}

		#endregion // PixelConverter

		#region RectWithinTabsAndScrollbars

		/// <summary>
		/// The bounds left after the vertical scroll bar and the bottom strip are removed, taken
		/// before headers are subtracted.
		/// </summary>
		protected Portable.Rect RectWithinTabsAndScrollbars { get { return this._rectWithinTabsAndScrollbars; } }

		#endregion //RectWithinTabsAndScrollbars

		#region RowInfo

		protected RowColumnInfo RowInfo { get { return this._rowInfo; } }

		#endregion // RowInfo

		#region SheetPaneManager

		internal SpreadsheetPaneManager SheetPaneManager
		{
			get { return _sheetPaneManager; }
			// When the value changes: the listener registration follows the value, both axes pick
			// up the new manager's regions, input-message visibility is refreshed, and then the
			// derived hook runs.
			private set
			{
				if (value != _sheetPaneManager)
				{
					var oldValue = _sheetPaneManager;

					// Stores value into the field through the ref. The lines below read the new
					// manager back from it.
					PropertyChangeListenerList.ManageListenerHelper(
						ref _sheetPaneManager, value, this._layoutListener, true);

					if (_sheetPaneManager != null)
					{
						// A null manager leaves both axes with empty region arrays, so Count and
						// enumeration stay valid.
						_columnInfo.Items = _sheetPaneManager.ColumnItems;
						_rowInfo.Items = _sheetPaneManager.RowItems;
					}
					else
						_rowInfo.Items = _columnInfo.Items = new SpreadsheetScrollRegion[0];

					// Does nothing until Measure has created the input message control, because it
					// checks _hasInputMessageControl first.
					this.InitializeInputMessageControl();

					this.OnSheetPaneManagerChanged(oldValue, value);
				}
			}
		}

		#endregion // SheetPaneManager

		#region Spreadsheet

		internal Spreadsheet Spreadsheet
		{
			get { return _spreadsheet; }
			set
			{
				if (value != _spreadsheet)
				{
					PropertyChangeListenerList.ManageListenerHelper(
						ref _spreadsheet, value, this._layoutListener, true);

					// Assigning a spreadsheet sets the pane manager first and then the tab
					// manager, each from that spreadsheet. A null spreadsheet clears both.
					this.SheetPaneManager = _spreadsheet != null ? _spreadsheet.SheetManager : null;
					this.TabManager = _spreadsheet != null ? _spreadsheet.TabManager : null;
				}
			}
		}

		#endregion // Spreadsheet

		#region TabManager

		internal SpreadsheetTabManager TabManager
		{
			get { return _tabManager; }
			private set
			{
				if (value != _tabManager)
				{
					var oldValue = _tabManager;

					PropertyChangeListenerList.ManageListenerHelper(
						ref _tabManager, value, this._layoutListener, true);

					this.OnTabManagerChanged(oldValue, value);
				}
			}
		}

		#endregion // TabManager

        #region ZoomLevel

        /// <summary>
        /// Returns 1 when there is no pane manager.
        /// </summary>
        internal double ZoomLevel
        {
            get
            {
                if (_sheetPaneManager == null)
                    return 1;

                return _sheetPaneManager.ZoomLevel;
            }
        }

        #endregion // ZoomLevel

		#endregion // Public Properties

		#endregion // Properties

		#region Methods

		#region Private/Internal Methods

		#region AdjustEditorHorizontalForAlignment

        /// <summary>
        /// Widens the editor span [x, xEnd], in unzoomed sheet units, so typed text can run past
        /// the cell according to its horizontal alignment. Each widened edge is then snapped to a
        /// column boundary. availableWidth is in zoomed units, which is why it is divided by zoom.
        /// Wrapped text leaves the span unchanged.
        /// </summary>
        private void AdjustEditorHorizontalForAlignment(
            SpreadsheetPane pane, double zoom, double availableWidth, double preferredWidth,
            double pixelSize, ref double x, ref double xEnd)
		{
            double originalX = x;
			double availableWidth1 = availableWidth / zoom;

			SpreadsheetCellEditInfo editInfo = _spreadsheet.CellEditManager.EditInfo;

            // Distributed alignment uses the raw WrapText flag. Every other alignment uses
            // ComputedWrapText.
            bool wrapText = editInfo.ValueInfo.HorizontalAlignment == HorizontalCellAlignment.Distributed
				? editInfo.ValueInfo.WrapText
				: editInfo.ValueInfo.ComputedWrapText;

			// Wrapped text never extends the editor beyond the cell.
			if (wrapText)
				return;

			switch (editInfo.ValueInfo.HorizontalAlignment)
			{
				case HorizontalCellAlignment.Left:
				case HorizontalCellAlignment.Fill:
					// Left or Fill grows to the right only. For x = 100, xEnd = 164 and a
					// preferred width of 150, xEnd becomes 250 and then moves to the end of the
					// column containing 250.
					if ((x + preferredWidth) > xEnd)
					{
						xEnd = x + preferredWidth;

						// Round to the end of the cell the editor ends in.
						WorksheetItemPosition endPosition = pane.ColumnScrollRegion.GetItemFromRelativeOffset(xEnd);
						// The false argument gives the column's end offset, matching how
						// LastColumn positions are read elsewhere in this class.
						xEnd = pane.ColumnScrollRegion.GetRelativeOffset(endPosition.Index, false, true);
					}
					break;

				case HorizontalCellAlignment.Right:
					// Right alignment grows to the left, never past 0. For x = 300, xEnd = 364 and
					// a preferred width of 150, x becomes 214 and then snaps to the start of the
					// column containing 214.
					x = Math.Max(Math.Min(x, xEnd - preferredWidth), 0.0);

                    if (originalX > x)
					{
						// Round to the start of the cell the editor starts in.
						WorksheetItemPosition startPosition = pane.ColumnScrollRegion.GetItemFromRelativeOffset(x);
						x = Math.Max(pane.ColumnScrollRegion.GetRelativeOffset(startPosition.Index, true, true), 0);
					}
					break;

				case HorizontalCellAlignment.Center:
				case HorizontalCellAlignment.CenterAcrossSelection:
				case HorizontalCellAlignment.Distributed:
					// Centre-style alignments grow in both directions around the cell's midpoint,
					// capped at availableWidth1. For x = 100, xEnd = 164 and a preferred width of
					// 150, midX is 132 and the span becomes 57 to 207 before clamping and
					// snapping.
					if ((xEnd - x) < preferredWidth)
					{
						double midX = ((xEnd - x) / 2d) + x;
						double width1 = Math.Min(preferredWidth, availableWidth1);

						if (x > (midX - width1 / 2d))
						{
							x = midX - width1 / 2d;
							xEnd = midX + width1 / 2d;

							// Whichever side overflows the visible width, or runs below 0, sets
							// the amount that both ends move inward, so the span stays centred.
							// For example, x = -10 with room on the right gives x = 0 and pulls
							// xEnd in by 10.
							double extraSpace = Math.Max(xEnd - availableWidth1, 0d - x);
							if (extraSpace > 0)
							{
								x += extraSpace;
								xEnd -= extraSpace;
							}

							// Keep the editor centered while rounding it to whole cells.
							WorksheetItemPosition startPosition = pane.ColumnScrollRegion.GetItemFromRelativeOffset(x);
							double cellStart = pane.ColumnScrollRegion.GetRelativeOffset(startPosition.Index, true, true);
							// Subtracting one pixel makes an end that lies exactly on a column
							// boundary resolve to the column before it, not the next one.
							WorksheetItemPosition endPosition = pane.ColumnScrollRegion.GetItemFromRelativeOffset(xEnd - pixelSize);
							double cellEnd = pane.ColumnScrollRegion.GetRelativeOffset(endPosition.Index, false, true);

							// Uses the shorter distance from the midpoint to the snapped edges, so
							// the final span is symmetric even when the two boundary cells differ
							// in width.
							double halfWidth = Math.Min(midX - cellStart, cellEnd - midX);
							x = midX - halfWidth;
							xEnd = midX + halfWidth;
						}
					}
					break;
			}
		}

		#endregion // AdjustEditorHorizontalForAlignment

		#region ArrangeOverride

		protected virtual void OnBeforeArrange(Portable.Size finalSize)
		{
		}

		/// <summary>
		/// Places elements in this order: tab strip, scroll bars, headers, select-all corner,
		/// splitters and previews, splitter intersection, panes, in-place editor, input message.
		/// bounds shrinks as each band is taken. Extents come from the last Measure, so Measure
		/// must have run first.
		/// </summary>
		public virtual Portable.Size Arrange(Portable.Size finalSize)
		{
			this.OnBeforeArrange(finalSize);

			Portable.Rect bounds = new Portable.Rect(0, 0, finalSize.Width, finalSize.Height);

			// Despite their names, rowSplitterExtent holds the vertical scroll bar width and
			// columnHeaderAreaExtent holds the bottom strip height.
			double rowSplitterExtent = this._rowInfo.ScrollBarThickness;
			double columnHeaderAreaExtent = this._actualHorizontalScrollAreaHeight;

			double leftTabOffset = 0;

			#region Arrange TabItemArea

			if ( this._hasTabItemArea || this._hasTabAreaBackground )
			{
				double splitWidth;
				double availableWidth;
				// The tab width is computed from the full width minus the vertical scroll bar.
				// That width is also remembered for later parameterless calls.
				double tabAreaWidth = this.CalculateTabAreaWidth( Math.Max( finalSize.Width - rowSplitterExtent, 0 ), out splitWidth, out availableWidth );

				if ( this._hasTabItemAreaSplitter )
					this.ArrangeTabItemAreaSplitter( new Portable.Rect( tabAreaWidth, finalSize.Height - columnHeaderAreaExtent, splitWidth, columnHeaderAreaExtent ) );

				if ( this._hasTabItemArea )
				{
					// The tab item area is capped at its preferred width. leftTabOffset still
					// skips the whole computed width plus the splitter, so the first horizontal
					// scroll bar starts after them.
					this.ArrangeTabItemArea( new Portable.Rect( 0, finalSize.Height - columnHeaderAreaExtent, Math.Min( tabAreaWidth, this.PreferredTabItemAreaWidth ), columnHeaderAreaExtent ) );
					leftTabOffset = tabAreaWidth + splitWidth;
				}

				if ( this._hasTabAreaBorder )
					this.ArrangeTabAreaBorder( new Portable.Rect( 0, finalSize.Height - columnHeaderAreaExtent, finalSize.Width - rowSplitterExtent, this.PreferredTabAreaBorderHeight ) );

				if ( this._hasTabAreaBackground )
					this.ArrangeTabAreaBackground( new Portable.Rect( 0, finalSize.Height - columnHeaderAreaExtent, finalSize.Width, columnHeaderAreaExtent ) );
			}

			#endregion // Arrange TabItemArea

			#region Arrange ScrollBars

			if (this._rowInfo.ScrollCoordinator != null)
			{
				// Vertical bars start at y = 0. The first bar also spans the column header height.
				// The bottom strip height is passed in for the disabled bar's length.
				this.ArrangeScrollBars(
					this._rowInfo,
					true,
					this._columnInfo.HeaderAreaExtent,
					finalSize,
					rowSplitterExtent,
					0,
					this._disabledVerticalScrollBar,
					this._actualHorizontalScrollAreaHeight);

				// The pane area loses the vertical scroll bar width only when row scroll bars are
				// active.
				bounds.Width = Math.Max(bounds.Width - rowSplitterExtent, 0);
			}

			if (this._columnInfo.ScrollCoordinator != null)
			{
				// Horizontal bars start after the tabs and the tab splitter. The row header width
				// is added to the first bar's length.
				this.ArrangeScrollBars(
					this._columnInfo,
					false,
					this._rowInfo.HeaderAreaExtent,
					finalSize,
					columnHeaderAreaExtent,
					leftTabOffset,
					this._disabledHorizontalScrollBar,
					this._columnInfo.ScrollBarThickness);
			}

			// The bottom strip is always removed from the height. It is 0 when no scroll bars or
			// tabs are shown.
			bounds.Height = Math.Max(bounds.Height - columnHeaderAreaExtent, 0);

			this._rectWithinTabsAndScrollbars = bounds.Copy();

			#endregion // Arrange ScrollBars

			#region Arrange Headers

			// Row headers go first, at the unshifted X and below the column header band. Column
			// headers are placed next, at the X already shifted past the row headers, so the two
			// bands never overlap.
			this.ArrangeHeaders(this._rowInfo, SpreadsheetUtilities.CreatePoint(
				bounds.X, bounds.Y + this._columnInfo.HeaderAreaExtent), ref bounds);

			this.ArrangeHeaders(this._columnInfo, SpreadsheetUtilities.CreatePoint(
				bounds.X, bounds.Y), ref bounds);

			#endregion // Arrange Headers

			#region Arrange SelectAllButton

			if (this._hasSelectAllButton)
			{
				// The select-all button fills the corner to the left of and above the bounds left
				// after both header bands.
				Portable.Rect buttonRect = new Portable.Rect(
					bounds.X - this._rowInfo.HeaderPanelExtent,
					bounds.Y - this._columnInfo.HeaderPanelExtent,
					this._rowInfo.HeaderPanelExtent,
					this._columnInfo.HeaderPanelExtent);
				this.ArrangeSelectAllButton(buttonRect);
			}

			#endregion // Arrange SelectAllButton

			// The drop-validity area covers the headers, the panes, the vertical scroll bar and
			// the bottom strip. Inflate(30, 30) then enlarges it, so a drop slightly outside still
			// counts.
			var previewValidDragRect = new Portable.Rect(bounds.X - this._rowInfo.HeaderPanelExtent, bounds.Y - this._columnInfo.HeaderPanelExtent,
				bounds.Width + this._rowInfo.HeaderPanelExtent + rowSplitterExtent,
				bounds.Height + this._columnInfo.HeaderPanelExtent + columnHeaderAreaExtent);

			// Increase the drag area.
			//
			previewValidDragRect.Inflate(30, 30);

			_splitterPreviewValidDragRect = previewValidDragRect;

			#region Arrange Top/Bottom Splitter

			var topBottomSplitterRect = Portable.Rect.Empty;
			if (this._rowInfo.HasSplitter)
			{
				// The top/bottom splitter lies just below the first row region and spans the row
				// headers and the pane width. Its height is the measured SplitterHeight.
				topBottomSplitterRect = new Portable.Rect(bounds.X - this._rowInfo.HeaderPanelExtent,
					bounds.Y + (double)this._sheetPaneManager.Rows[0].ActualExtent,
					bounds.Width + this._rowInfo.HeaderPanelExtent,
					this._sheetPaneManager.SplitterHeight);

				// The copy, without the scroll-bar extension or hiding, is the resting place the
				// preview snaps back to.
				var tmpTopBottomSplitterRect = topBottomSplitterRect.Copy();

				// The top-bottom splitter spans across the entire row.
				//
				if (!this._rowInfo.Items[0].IsFrozen)
					topBottomSplitterRect.Width += rowSplitterExtent;

				// Hide the splitters if they can't be seen, otherwise they will cover up the headers.
				//
				if (CoreUtilities.GreaterThanOrClose(topBottomSplitterRect.Top, bounds.Bottom))
					topBottomSplitterRect.Height = 0;

				this.ArrangeSplitter(true, topBottomSplitterRect);
				if (this._rowInfo.HasSplitterPreview)
				{
					// The preview is centred on the pointer's Y. With a splitter height of 6 and
					// the pointer at 200, it starts at 197.
					var previewRect = new Portable.Rect(tmpTopBottomSplitterRect.X, this._dragPointY - tmpTopBottomSplitterRect.Height / 2, tmpTopBottomSplitterRect.Width, tmpTopBottomSplitterRect.Height);
					if (this._columnInfo.HasSplitterPreview)
					{
						// If the mouse falls outside the splitter drag validity area, don't show the preview.
						// 
						if (this._dragPointX < previewValidDragRect.X || this._dragPointX >= previewValidDragRect.Right)
							previewRect = tmpTopBottomSplitterRect;
					}

					if ( this._dragPointY < previewValidDragRect.Y || this._dragPointY >= previewValidDragRect.Bottom )
						previewRect = tmpTopBottomSplitterRect;

					// The preview is clamped so it stays inside the pane area vertically.
					if (previewRect.Y < bounds.Y)
						previewRect.Y = bounds.Y;
					else if (previewRect.Bottom > bounds.Bottom)
						previewRect.Y = bounds.Bottom - previewRect.Height;

					this.ArrangeSplitterPreview(true, previewRect);
				}
			}

			#endregion // Arrange Top/Bottom Splitter

			#region Arrange Left/Right Splitter

			var rightLeftSplitterRect = Portable.Rect.Empty;
			if (this._columnInfo.HasSplitter)
			{
				// The left/right splitter lies just right of the first column region and spans the
				// column headers and the pane height. Its width is the measured SplitterWidth.
				rightLeftSplitterRect = new Portable.Rect(bounds.X + this._sheetPaneManager.Columns[0].ActualExtent,
					bounds.Y - this._columnInfo.HeaderPanelExtent,
					this._sheetPaneManager.SplitterWidth,
					bounds.Height + this._columnInfo.HeaderPanelExtent);

				var tmpRightLeftSplitterRect = rightLeftSplitterRect.Copy();

				// The right-left splitter spans across the entire column.
				if (!this._columnInfo.Items[0].IsFrozen)
					rightLeftSplitterRect.Height += columnHeaderAreaExtent;

				// Hide the splitters if they can't be seen, otherwise they will cover up the headers.
				//
				if (CoreUtilities.GreaterThanOrClose(rightLeftSplitterRect.Left, bounds.Right))
					rightLeftSplitterRect.Width = 0;

				this.ArrangeSplitter(false, rightLeftSplitterRect);

				if (this._columnInfo.HasSplitterPreview)
				{
					var previewRect = new Portable.Rect(_dragPointX - tmpRightLeftSplitterRect.Width / 2, tmpRightLeftSplitterRect.Y, tmpRightLeftSplitterRect.Width, tmpRightLeftSplitterRect.Height);

					// If the mouse falls outside the splitter drag validity area, don't show the preview.
					// 
					if ( this._rowInfo.HasSplitterPreview )
					{
						if ( this._dragPointY < previewValidDragRect.Y || this._dragPointY >= previewValidDragRect.Bottom )
							previewRect = tmpRightLeftSplitterRect;
					}

					// A pointer outside the validity area on X always returns the preview to the
					// splitter's current position.
					if ( this._dragPointX < previewValidDragRect.X || this._dragPointX >= previewValidDragRect.Right )
						previewRect = tmpRightLeftSplitterRect;

					// The preview is clamped so it stays inside the pane area horizontally.
					if (previewRect.X < bounds.X)
						previewRect.X = bounds.X;
					else if (previewRect.Right > bounds.Right)
						previewRect.X = bounds.Right - previewRect.Width;

					this.ArrangeSplitterPreview(false, previewRect);
				}
			}

			#endregion // Arrange Left/Right Splitter

			#region Arrange Splitter Intersection

			Portable.Rect intersectionRect = Portable.Rect.Empty;
			if (this._hasSplitterIntersection)
			{
				// The intersection element covers the crossing of the two splitter rectangles.
				Portable.Rect arrangeRect = new Portable.Rect(
					rightLeftSplitterRect.X,
					topBottomSplitterRect.Y,
					rightLeftSplitterRect.Width,
					topBottomSplitterRect.Height);

				this.ArrangeSplitterIntersection(arrangeRect);

				// The midpoint is measured from the top-left of the two splitter spans. With the
				// top/bottom splitter starting at X 0 and a 6-wide column splitter at 300, midX is
				// 303 and the hit square runs from 294 to 312.
				double midX = (rightLeftSplitterRect.X - topBottomSplitterRect.X) + (rightLeftSplitterRect.Width / 2d);
				double midY = (topBottomSplitterRect.Y - rightLeftSplitterRect.Y) + (topBottomSplitterRect.Height / 2d);

				intersectionRect = new Portable.Rect(midX - 9, midY - 9, 18, 18);
			}
			// Called even without an intersection, so a previous hit square is replaced with
			// Rect.Empty.
			this.InitializeSplitterIntersectionRect(intersectionRect);

			#endregion // Arrange Splitter Intersection

			// We need to do actual pane arranging last after all the other ui elements have been arranged
			// (so the pane arranging process can make use of the fact that some of the other ui elements
			// have been arranged already).
			//
			this._paneAreaRect = bounds;
			this.ArrangePanes(bounds);

			#region Arrange In Place Editor

			// Runs after ArrangePanes because editor placement reads the edit pane's freshly
			// stored ArrangeRect.
			this.ArrangeInPlaceEditorInternal(finalSize);

			#endregion // Arrange In Place Editor

			#region Arrange Input Message Control

			// Placed against the pane area, also after ArrangePanes, because the pane layers'
			// ArrangeRect values are read.
			this.ArrangeInputMessage(_paneAreaRect);

			#endregion // Arrange Input Message Control

			return finalSize;
		}

		#endregion // ArrangeOverride

		#region ArrangeHeaders

		/// <summary>
		/// Stacks one header layer per region along the axis, with a splitter gap between them. It
		/// then removes the header band from availableRect: row headers shift it right, column
		/// headers shift it down. With headers hidden there are no layers, and availableRect is
		/// left unchanged.
		/// </summary>
		private void ArrangeHeaders(
			RowColumnInfo info,
			PointF headerLocation,
			ref Portable.Rect availableRect)
		{
			double headerX = headerLocation.X;
			double headerY = headerLocation.Y;
			double w = 0, h = 0;

			if (info.HeaderLayerInfos.Count > 0)
			{
				IList<SpreadsheetScrollRegion> regions = info.Items;
				double snappedHeaderPanelExtent = info.HeaderPanelExtent;

				bool areRowHeaders = info.AreRowHeaders;
				// The cross-axis size is the same for every header: its width for row headers, its
				// height for column headers.
				if (areRowHeaders)
					w = snappedHeaderPanelExtent;
				else
					h = snappedHeaderPanelExtent;

				int i = -1;
				foreach (SpreadsheetScrollRegion region in regions)
				{
					i++;

					if (areRowHeaders)
					{
						// The length is the region extent plus HeaderAdjustment, and the start
						// moves back by one, so each header begins one unit before its region.
						h = region.ActualExtent + HeaderAdjustment;
						headerY--;
					}
					else
					{
						w = region.ActualExtent + HeaderAdjustment;
						headerX--;
					}

					var arrangeRect = new Portable.Rect(headerX, headerY, w, h);
					this.ArrangeLayerContainer<SpreadsheetScrollRegion>(info.HeaderLayerInfos[i].LayerContainer, arrangeRect);

					// Advances past this header and the splitter gap to the next region's start.
					if (areRowHeaders)
						headerY += h + this._sheetPaneManager.SplitterHeight;
					else
						headerX += w + this._sheetPaneManager.SplitterWidth;
				}

				if (areRowHeaders)
				{
					availableRect.X += snappedHeaderPanelExtent;
					availableRect.Width = Math.Max(availableRect.Width - snappedHeaderPanelExtent, 0);
				}
				else
				{
					availableRect.Y += snappedHeaderPanelExtent;
					availableRect.Height = Math.Max(availableRect.Height - snappedHeaderPanelExtent, 0);
				}
			}
		}

		#endregion // ArrangeHeaders

		#region ArrangeInPlaceEditorInternal

		/// <summary>
		/// Positions the editor over the edit cell range, or over the active cell when not editing,
		/// in the pane that holds it. Sheet offsets are unzoomed: they are multiplied by zoom,
		/// snapped up to device pixels and shifted by the pane's arranged origin. With no pane or
		/// no layer, the editor gets an empty rectangle and clip, and the background is not
		/// arranged.
		/// </summary>
		private void ArrangeInPlaceEditorInternal(Portable.Size finalSize)
		{
			SpreadsheetPane editPane = this.GetInPlaceEditorPane();
			SpreadsheetCellRange cellRangeForPositioning = this.GetInPlaceEditorCellRangeForPositioning();

			Portable.Rect rect = new Portable.Rect();
			Portable.Rect paneAreaClipRect = Portable.Rect.Empty;

			if (editPane != null)
			{
				SheetLayerInfo<SpreadsheetPane> paneLayer = this._paneInfos.FirstOrDefault(i => i.ViewObject == editPane);
				if (paneLayer != null)
				{
					bool inEditMode = this._spreadsheet.IsInEditMode;
					PixelConverter pixelConverter = this.PixelConverter;
					// One device pixel in logical units. A factor of 1.5 gives about 0.667.
					double pixelSize = 1 / pixelConverter.LogicalToDevicePixelFactor;
					// The base DPI offsets are 0. Overrides can shift the editor for window DPI
					// differences.
					double windowXOffset = -this.GetRelativeWindowDpiOffsetX(paneLayer.ArrangeRect.X);
					double windowYOffset = -this.GetRelativeWindowDpiOffsetY(paneLayer.ArrangeRect.Y);
					double zoom = editPane.RowScrollRegion.ZoomLevel;
					double availableWidth = paneLayer.ArrangeRect.Width;
					double availableHeight = paneLayer.ArrangeRect.Height;
					double x = editPane.ColumnScrollRegion.GetRelativeOffset(cellRangeForPositioning.FirstColumn, true, true);
					double y = editPane.RowScrollRegion.GetRelativeOffset(cellRangeForPositioning.FirstRow, true, true);
					double xEnd = editPane.ColumnScrollRegion.GetRelativeOffset(cellRangeForPositioning.LastColumn, false, true);
					double yEnd = editPane.RowScrollRegion.GetRelativeOffset(cellRangeForPositioning.LastRow, false, true);

					// The cell extents are needed to position the in-place editor background.
					double originalXEnd = xEnd;
					double originalYEnd = yEnd;

					// The editor is at least its preferred height, so yEnd may extend past the
					// cell's bottom.
					yEnd = Math.Max(yEnd, y + this.GetPreferredInPlaceEditorHeight());

					if (inEditMode)
						this.AdjustEditorHorizontalForAlignment(
							editPane, zoom, availableWidth, _spreadsheet.CellEditManager.GetPreferredWidth(), pixelSize, ref x, ref xEnd);

					// Width is the smaller of the cell span, possibly widened, and the room left
					// to the pane's right edge, minus one pixel. At zoom 2, with a pane 400 wide
					// and x = 150, the cap is (400 - 300) / 2 = 50.
					double width = Math.Max(Math.Min(xEnd - x, (availableWidth - x * zoom) / zoom) - pixelSize, 0);
					double height = Math.Max(Math.Min(yEnd - y, (availableHeight - y * zoom) / zoom) - pixelSize, 0);

					// Each edge is snapped separately, not the width, so both edges land on device
					// pixels.
					double editorX = paneLayer.ArrangeRect.X + pixelConverter.SnapUp(x * zoom) - windowXOffset;
					double editorExtentX = paneLayer.ArrangeRect.X + pixelConverter.SnapUp(x * zoom + width) - windowXOffset;
					double editorY = paneLayer.ArrangeRect.Y + pixelConverter.SnapUp(y * zoom) - windowYOffset;
					double editorExtentY = paneLayer.ArrangeRect.Y + pixelConverter.SnapUp(y * zoom + height) - windowYOffset;

					rect.X = editorX;
					rect.Y = editorY;
					rect.Width = Math.Max(editorExtentX - editorX, 0);
					rect.Height = Math.Max(editorExtentY - editorY, 0);

					// The background area covers the cell being edited and the area of the editor.
					double cellExtentX = paneLayer.ArrangeRect.X + pixelConverter.SnapUp(originalXEnd * zoom) - windowXOffset;
					double cellExtentY = paneLayer.ArrangeRect.Y + pixelConverter.SnapUp(originalYEnd * zoom) - windowYOffset;

					// The background starts out covering the editor origin to the cell's original
					// end, before any widening.
					Portable.Rect backgroundRect = new Portable.Rect(
						editorX,
						editorY,
						Math.Max(cellExtentX - editorX - pixelSize, 0),
						Math.Max(cellExtentY - editorY - pixelSize, 0));

					// If the editor reaches into further rows, extend the background to the end of the last of them.
					WorksheetItemPosition lastRowPosition = editPane.RowScrollRegion.GetItemFromRelativeOffset(yEnd - pixelSize);
					if (lastRowPosition.Index > cellRangeForPositioning.LastRow)
					{
						double lastRowEnd = editPane.RowScrollRegion.GetRelativeOffset(lastRowPosition.Index, false, true);
						height = Math.Max(Math.Min(lastRowEnd - y, (availableHeight - y * zoom) / zoom) - pixelSize, 0);
					}

					// Adding the zoomed editor area makes the background also cover text that
					// extends past the cell.
					backgroundRect.Union(new Portable.Rect(editorX, editorY, Math.Max(width * zoom, 0), Math.Max(height * zoom, 0)));

					paneAreaClipRect = paneLayer.ArrangeRect;
					this.ArrangeInPlaceEditorBackground(backgroundRect, paneAreaClipRect);
				}
			}

			this.ArrangeInPlaceEditor(rect, paneAreaClipRect);
		}

		#endregion // ArrangeInPlaceEditorInternal

		#region ArrangeInputMessage

		/// <summary>
		/// Chooses the message position in priority order. A hidden message is parked at -10000. A
		/// message being dragged follows the pointer minus the grab offset. A position stored on
		/// the worksheet is used relative to the pane area. Otherwise the message is placed near
		/// the active cell. With none of these, it is not arranged.
		/// </summary>
		private void ArrangeInputMessage(Portable.Rect panelRect)
		{
			if (this._sheetPaneManager != null)
			{
				double inputMessageControlWidth = this.PreferredInputMessageControlWidth;
				double inputMessageControlHeight = this.PreferredInputMessageControlHeight;
				// Finds the layer of the pane that holds the active cell. Without one there is no
				// active selection to place the message next to.
				var rowValidationIsActiveCellLayoutInfo = this._paneInfos.FirstOrDefault(l => l.ViewObject == this._sheetPaneManager.ActiveCellPane);
				var activeSelection = rowValidationIsActiveCellLayoutInfo != null ? rowValidationIsActiveCellLayoutInfo.ViewObject.ActiveSelection : null;
				var validationInputMessagePosition = this._sheetPaneManager.Worksheet.ValidationInputMessagePosition;
				if (!this._isInputMessageControlVisible)
					this.ArrangeInputMessageControl(new Portable.Rect(-10000, -10000, inputMessageControlWidth, inputMessageControlHeight));
				else if (this._dragType == DragType.InputMessage)
					this.ArrangeInputMessageControl(new Portable.Rect(this._dragPointX - this._initialDragOffset.X, this._dragPointY - this._initialDragOffset.Y, inputMessageControlWidth, inputMessageControlHeight));
				// If user dragged the input message control to a specific position, then position the input message
				// control so the top left corner aligns with the user specified point.
				// 
				else if (validationInputMessagePosition != null)
				{
					var point = validationInputMessagePosition.Value;
					this.ArrangeInputMessageControl(new Portable.Rect(point.X + this._paneAreaRect.X,
						point.Y + this._paneAreaRect.Y, inputMessageControlWidth, inputMessageControlHeight));
				}
				else if (activeSelection != null)
				{
					var layerRectRelativeToControl = rowValidationIsActiveCellLayoutInfo.ArrangeRect;
					var activeCell = activeSelection.ActiveCellAsRange;
					double zoomLevel = rowValidationIsActiveCellLayoutInfo.ViewObject.RowScrollRegion.ZoomLevel;
					// The active cell's edges, in zoomed coordinates of its pane.
					double top = rowValidationIsActiveCellLayoutInfo.ViewObject.RowScrollRegion.GetRelativeOffset(activeCell.FirstRow,
						true, true) * zoomLevel;
					double bottom = rowValidationIsActiveCellLayoutInfo.ViewObject.RowScrollRegion.GetRelativeOffset(activeCell.LastRow,
						false, true) * zoomLevel;
					double left = rowValidationIsActiveCellLayoutInfo.ViewObject.ColumnScrollRegion.GetRelativeOffset(activeCell.FirstColumn,
						true, true) * zoomLevel;
					double right = rowValidationIsActiveCellLayoutInfo.ViewObject.ColumnScrollRegion.GetRelativeOffset(activeCell.LastColumn,
						false, true) * zoomLevel;

					// Place the message slightly below the middle of the active cell.
					var centerPoint = SpreadsheetUtilities.CreatePoint(left + (right - left) / 2, bottom + 5);
					var activeCellRect = this.TransformBoundsToPanel(rowValidationIsActiveCellLayoutInfo,
						new Portable.Rect((Portable.Point)SpreadsheetUtilities.CreatePoint(left, top),
								  (Portable.Point)SpreadsheetUtilities.CreatePoint(right, bottom)));
					var originInPanelCoords = this.TransformPointToPanel(rowValidationIsActiveCellLayoutInfo, centerPoint);
					var messageRect = new Portable.Rect(originInPanelCoords.X, originInPanelCoords.Y,
						inputMessageControlWidth, inputMessageControlHeight);

					// A message that falls outside the panel is first pulled inside it, one axis
					// at a time.
					if (!panelRect.Contains(messageRect))
					{
						// Keep the message window within the panel.
						if (messageRect.Y < panelRect.Y)
							messageRect.Y = panelRect.Y;
						else if (messageRect.Bottom > panelRect.Bottom)
							messageRect.Y = Math.Max(panelRect.Y, panelRect.Bottom - messageRect.Height);

						if (messageRect.X < panelRect.X)
							messageRect.X = panelRect.X;
						else if (messageRect.Right > panelRect.Right)
							messageRect.X = Math.Max(panelRect.X, panelRect.Right - messageRect.Width);

						// canvasRect becomes the visible part of the active cell: a strip of the
						// pane layer's height intersected with the cell's panel bounds.
						var canvasRect = new Portable.Rect(panelRect.X, panelRect.Y, panelRect.Width,
							layerRectRelativeToControl.Height);
						canvasRect.Intersect(activeCellRect);

						// If the message now covers the active cell, move it next to the cell.
						if (!canvasRect.IsEmpty && canvasRect.IntersectsWith(messageRect))
						{
							// This y aligns the message with the cell's vertical centre, clamped
							// so the message still fits in the panel.
							double y = Math.Max(panelRect.Y, Math.Min(
								this.TransformPointToPanel(rowValidationIsActiveCellLayoutInfo, SpreadsheetUtilities.CreatePoint(0, top + (bottom - top) / 2)).Y,
								panelRect.Bottom - messageRect.Height));

							// If the clamped message covers the cell, the code tries right, then
							// above, then left. Each option needs a 5-unit gap plus the message's
							// own size.
							if (panelRect.Right - canvasRect.Right >= 5 + messageRect.Width)
							{
								// display it on the right side
								messageRect.X = canvasRect.Right + 5;
								messageRect.Y = y;
							}
							else if (canvasRect.Top >= 5 + messageRect.Height)
							{
								// display it completely above the highlight
								messageRect.Y = canvasRect.Y - (5 + messageRect.Height);
							}
							else if (canvasRect.Left >= 5 + messageRect.Width)
							{
								// display it on the left side
								messageRect.X = canvasRect.Left - (5 + messageRect.Width);
								messageRect.Y = y;
							}
							else
							{
								// Check the four areas around the highlight and pick the one that has the
								// largest intersection with the panel.
								const double vMargin = 5;
								// When no side has room, four candidate rectangles are scored by
								// their overlap area with the panel. The first largest candidate
								// wins because the comparison is strict. With no overlap at all,
								// the clamped position is kept.
								Portable.Rect[] intersectionRects = new Portable.Rect[]
								{
									// Left
									new Portable.Rect(canvasRect.Left - (vMargin + messageRect.Width), y, messageRect.Width, messageRect.Height),
									// Top
									new Portable.Rect(messageRect.X, canvasRect.Y - (vMargin + messageRect.Height), messageRect.Width, messageRect.Height),
									// Right
									new Portable.Rect(canvasRect.Right + vMargin, y, messageRect.Width, messageRect.Height),
									// Bottom
									new Portable.Rect(messageRect.X, canvasRect.Bottom + vMargin, messageRect.Width, messageRect.Height),
								};

								int bestFitIndex = -1;
								double bestFitArea = 0;

								for (int i = 0; i < intersectionRects.Length; i++)
								{
									var overlap = new Portable.Rect(panelRect.X, panelRect.Y, panelRect.Width, panelRect.Height);
									overlap.Intersect(intersectionRects[i]);
									if (!overlap.IsEmpty)
									{
										double overlapArea = overlap.Width * overlap.Height;
										if (overlapArea > bestFitArea)
										{
											bestFitIndex = i;
											bestFitArea = overlapArea;
										}
									}
								}

								if (bestFitIndex >= 0)
									messageRect = intersectionRects[bestFitIndex];
							}
						}
					}

					this.ArrangeInputMessageControl(messageRect);
				}
			}
		}

		#endregion // ArrangeInputMessage

		#region ArrangePanes

		/// <summary>
		/// Walks the pane layers as a row-major grid. X returns to the left edge after the last
		/// column, and the row advances by the row extent plus the splitter height. With two
		/// columns, layers 0, 1 and 2 go to cells (0,0), (0,1) and (1,0).
		/// </summary>
		private void ArrangePanes(Portable.Rect availableRect)
		{
			double startX = availableRect.X;
			double startY = availableRect.Y;

			int colCount = this._columnInfo.Items.Count;
			for (int i = 0; i < this._paneInfos.Count; i++)
			{
				int rowIndex = i / colCount;
				int colIndex = i % colCount;

				SpreadsheetScrollRegion rowScrollRegion = this._rowInfo.Items[rowIndex];
				SpreadsheetScrollRegion columnScrollRegion = this._columnInfo.Items[colIndex];

				Portable.Rect arrangeRect = new Portable.Rect(startX, startY,
					columnScrollRegion.ActualExtent, rowScrollRegion.ActualExtent);

				this._paneInfos[i].ArrangeRect = arrangeRect;
				this.ArrangeLayerContainer<SpreadsheetPane>(this._paneInfos[i].LayerContainer, arrangeRect);

				if (colIndex == colCount - 1)
				{
					startX = availableRect.X;
					startY += rowScrollRegion.ActualExtent + this._sheetPaneManager.SplitterHeight;
				}
				else
					startX += columnScrollRegion.ActualExtent + this._sheetPaneManager.SplitterWidth;
			}
		}

		#endregion // ArrangePanes

		#region ArrangeScrollBars

		/// <summary>
		/// Arranges one bar per unfrozen region along the axis. A region without a bar adds its
		/// extent to the next bar's length. The first bar also absorbs headerAreaExtent and is
		/// shortened by extraInitialOffset. For example, a horizontal bar with a 40 row header, a
		/// 200 tab offset and a 300 region is 140 long and starts at x = 200.
		/// </summary>
		private void ArrangeScrollBars(
			RowColumnInfo info,
			bool isVertical,
			double headerAreaExtent,
			Portable.Size finalSize,
			double otherExtent,
			double extraInitialOffset,
			IPlatformScrollBarAdapter disabledScrollBar,
			double oppositeScrollBarThickness)
		{
			ScrollBarVisibilityCoordinator visibilityCoordinator = info.ScrollCoordinator;
			if (visibilityCoordinator == null)
				return;

			IList<SpreadsheetScrollRegion> regions = info.Items;
			
			var regionEnum = (regions ?? new SpreadsheetScrollRegion[] { }).GetEnumerator();
			var mediatorEnum = visibilityCoordinator.Mediators.GetEnumerator();
			int scrollBarCount = 0;

			Portable.Rect arrangeRect = (isVertical)
				? new Portable.Rect(finalSize.Width - otherExtent, extraInitialOffset, otherExtent, 0)
				: new Portable.Rect(extraInitialOffset, finalSize.Height - otherExtent, 0, otherExtent);

			double headerAreaExtentOffset = headerAreaExtent;

			while (regionEnum.MoveNext())
			{
				// Relies on VerifyScrollBars having produced exactly one mediator per region, in
				// region order, during Measure.
				mediatorEnum.MoveNext();

				IPlatformScrollBarAdapter scrollBar = mediatorEnum.Current.ScrollBar;
				SpreadsheetScrollRegion region = regionEnum.Current;
				double regExtent = region.ActualExtent;

				if (scrollBar != null)
				{
					// The scroll bar also covers the space of the preceding regions that have no scroll bar.
					// 
					double measureExtent = Math.Max(regExtent + headerAreaExtentOffset - extraInitialOffset, 0);

					// The header offset and the skipped frozen extents are used up by the first
					// bar that exists.
					headerAreaExtentOffset = 0;

					if (isVertical)
						arrangeRect.Height = measureExtent;
					else
						arrangeRect.Width = measureExtent;

					this.ArrangeScrollBar(scrollBar, arrangeRect);
					if (isVertical)
						arrangeRect.Y += measureExtent + (double)this._sheetPaneManager.SplitterHeight;
					else
						arrangeRect.X += measureExtent + (double)this._sheetPaneManager.SplitterWidth;

					// The initial offset only applies to the first scroll bar.
					// 
					extraInitialOffset = 0;
				}
				else
					headerAreaExtentOffset += regExtent;
					
				// This counts every region walked, so the disabled bar below is used only when
				// Items is empty.
				scrollBarCount++;
			}

			// If there are no scroll bar mediators in the ScrollBarVisibilityCoordinator then we need
			// to take up the space using a disabled looking scroll bar.
			//
			if (scrollBarCount == 0 && disabledScrollBar != null)
			{
				double scrollBarLength = (isVertical) ? finalSize.Height : finalSize.Width;

				headerAreaExtentOffset -= oppositeScrollBarThickness;
				scrollBarLength = Math.Max(scrollBarLength + headerAreaExtentOffset - extraInitialOffset, 0);

				headerAreaExtentOffset = 0;

				if (isVertical)
					arrangeRect.Height = scrollBarLength;
				else
					arrangeRect.Width = scrollBarLength;

				this.ArrangeScrollBar(disabledScrollBar, arrangeRect);
			}
		}

		#endregion // ArrangeScrollBars

		#region CalculateTabAreaWidth

		/// <summary>
		/// Repeats the calculation with the width remembered from the last measure or arrange.
		/// StartTabAreaSplitterDrag uses it when no size is at hand.
		/// </summary>
		internal double CalculateTabAreaWidth( out double splitWidth, out double availableWidth )
		{
			return this.CalculateTabAreaWidth( _lastAvailableTabAreaWidth, out splitWidth, out availableWidth );
		}

		/// <summary>
		/// Returns the tab strip width as a share of availableWidth, with TabManager.Width treated
		/// as thousandths. A Width of 600 with 500 available gives 300. Without a tab area it
		/// returns 0, and splitWidth stays 0.
		/// </summary>
		private double CalculateTabAreaWidth( double availableWidthWhenEmpty, out double splitWidth, out double availableWidth )
		{
			// Remember this in a member variable because the call may come when the arrange rect is not known.
			//
			_lastAvailableTabAreaWidth = availableWidthWhenEmpty;

			splitWidth = 0;
			availableWidth = availableWidthWhenEmpty;

			double tabAreaWidth = 0;

			// When row regions exist, the passed width is ignored. The space starts at the row
			// header width and grows by each column region, plus splitter gaps, up to and
			// including the first region that has a scroll bar.
			if ( null != _rowInfo && _rowInfo.Items.Count > 0 )
				availableWidth = _rowInfo.HeaderAreaExtent;

			if ( this._hasTabItemArea )
			{
				if ( this._columnInfo.Items != null )
				{
					for ( int i = 0; i < this._columnInfo.Items.Count; i++ )
					{
						var region = this._columnInfo.Items[i];
						availableWidth += region.ActualExtent;

						if ( i > 0 )
							availableWidth += this._sheetPaneManager.SplitterWidth;

						// Stop at the first pane that has a scroll bar.
						if ( null != this._columnInfo.ScrollCoordinator
							&& null != this._columnInfo.ScrollCoordinator.Mediators[i].ScrollBar )
						{
							break;
						}
					}
				}

				if ( this._hasTabItemAreaSplitter )
				{
					splitWidth = this.PreferredTabItemAreaSplitterWidth;
					// The tab splitter's own width is removed before the share is applied, floored
					// at 0.
					availableWidth = Math.Max( availableWidth - splitWidth, 0 );
				}

				double tabWidth = this.TabManager.Width / 1000d;
				tabAreaWidth = tabWidth * availableWidth;
			}

			return tabAreaWidth;
		}

		#endregion // CalculateTabAreaWidth

		#region CancelElementDrag

		/// <summary>
		/// Ends any active drag. The drag type is cleared before anything else, so a nested call
		/// returns at once. Splitter previews are then removed, the derived hook runs, and
		/// OnDragTypeChanged reports the change to None.
		/// </summary>
		protected internal void CancelElementDrag()
		{
			if (this._dragType != SpreadsheetAreaLayoutManager.DragType.None)
			{
				DragType oldDragType = this._dragType;
				this._dragType = DragType.None;

				if ( this._rowInfo.HasSplitterPreview )
				{
					this._rowInfo.HasSplitterPreview = false;
					this.RemoveSplitterPreview(true);
				}

				if (this._columnInfo.HasSplitterPreview)
				{
					this._columnInfo.HasSplitterPreview = false;
					this.RemoveSplitterPreview(false);
				}

				this.CancelElementDragOverride();

				this.OnDragTypeChanged(oldDragType, DragType.None);
			}
		}

		#endregion // CancelElementDrag

		#region CancelSplitterDragTimer

		/// <summary>
		/// Cancels a pending splitter-drag timer and drops the reference, so a later mouse move or
		/// timeout cannot start a drag.
		/// </summary>
		private void CancelSplitterDragTimer()
		{
			if (_splitterDragStartTimer != null)
			{
				this._splitterDragStartTimer.Cancel();
				this._splitterDragStartTimer = null;
			}
		}

		#endregion // CancelSplitterDragTimer

		#region EnumerateScrollBars

		protected void EnumerateScrollBars(Action<IPlatformScrollBarAdapter> action)
		{
			foreach (var mediator in this._rowInfo.ScrollCoordinator.Mediators)
			{
				if (mediator.ScrollBar != null)
					action(mediator.ScrollBar);
			}

			foreach (var mediator in this._columnInfo.ScrollCoordinator.Mediators)
			{
				if (mediator.ScrollBar != null)
					action(mediator.ScrollBar);
			}

			if (_disabledHorizontalScrollBar != null)
				action(_disabledHorizontalScrollBar);

			if (_disabledVerticalScrollBar != null)
				action(_disabledVerticalScrollBar);
		}

		#endregion // EnumerateScrollBars

		#region GetInPlaceEditorCellRangeForPositioning

		/// <summary>
		/// While editing, returns the edit manager's positioning range. Otherwise it returns the
		/// active cell, so the editor already sits over the active cell. Returns Empty without a
		/// spreadsheet.
		/// </summary>
		protected SpreadsheetCellRange GetInPlaceEditorCellRangeForPositioning()
		{
			if (_spreadsheet == null)
				return SpreadsheetCellRange.Empty;

			if (_spreadsheet.IsInEditMode)
				return _spreadsheet.CellEditManager.EditCellRangeForPositioning;

			return _spreadsheet.ActiveCellAsRange;
		}

		#endregion GetInPlaceEditorCellRangeForPositioning

		#region GetInPlaceEditorPane

		/// <summary>
		/// Same choice as the range method above: the editor's pane while editing, the active
		/// cell's pane otherwise, and null without a spreadsheet.
		/// </summary>
		internal SpreadsheetPane GetInPlaceEditorPane()
		{
			if (_spreadsheet == null)
				return null;

			if (_spreadsheet.IsInEditMode)
				return _spreadsheet.CellEditManager.PaneForEditor;
			return _spreadsheet.ActiveCellPane;
		}

		#endregion // GetInPlaceEditorPane

		#region GetMinimumSpreadareaHeight

		/// <summary>
		/// Needs a pane manager. The result is the column header height plus the bottom strip
		/// height plus 2, for example 20 + 18 + 2 = 40.
		/// </summary>
		internal double GetMinimumSpreadareaHeight()
		{
			// Measure so all sizes are valid before this is calculated.
			this._sheetPaneManager.Measure(this._sheetPaneManager.PreviousAvailableSize);

			return this._columnInfo.HeaderPanelExtent + this._actualHorizontalScrollAreaHeight + 2d;
		}

		#endregion // GetMinimumSpreadareaHeight

		#region GetRelativeWindowDpiOffsetX

		protected virtual double GetRelativeWindowDpiOffsetX(double x)
		{
			return 0;
		}

		#endregion // GetRelativeWindowDpiOffsetX

		#region GetRelativeWindowDpiOffsetY

		protected virtual double GetRelativeWindowDpiOffsetY(double y)
		{
			return 0;
		}

		#endregion // GetRelativeWindowDpiOffsetY

		#region HitTest

		/// <summary>
		/// Tests pane layers first, then row headers, then column headers, and the first layer
		/// containing the point decides the result. The offset inside that layer is divided by zoom
		/// and looked up as a row or column index. A point inside a layer but past the last item
		/// returns null rather than trying further layers.
		/// </summary>
		internal SpreadsheetHitTestResult HitTest(PointF pointRelativeToMainControl)
		{
			PointF panelRelativePoint = this.TransformPointFromControl(pointRelativeToMainControl);

			for (int i = 0; i < this._paneInfos.Count; i++)
			{
				var layerInfo = this._paneInfos[i];

				var relativeBounds = this.GetRelativeLayerBounds<SpreadsheetPane>(layerInfo.LayerContainer);
				if (relativeBounds.Contains((Portable.Point)panelRelativePoint))
				{
					SpreadsheetPane pane = layerInfo.ViewObject;

					// Translate the relative-to-panel coordinates to be relative to the pane layer.
					//
					PointF dataPoint = this.TransformPointFromPanel(layerInfo, panelRelativePoint);

					// Determine the row/column index inside the cell area that was clicked on.
					//
					WorksheetItemPosition itemPosition;
					if (!pane.RowScrollRegion.TryGetItemFromRelativeOffset(dataPoint.Y / pane.RowScrollRegion.ZoomLevel, out itemPosition))
						return null;

					int rowIndex = itemPosition.Index;

					if (!pane.ColumnScrollRegion.TryGetItemFromRelativeOffset(dataPoint.X / pane.ColumnScrollRegion.ZoomLevel, out itemPosition))
						return null;

					int columnIndex = itemPosition.Index;

					return new SpreadsheetCellHitTestResult(new SpreadsheetCell(rowIndex, columnIndex), pane);
				}
			}

			// If no pane was clicked on, check the row and column headers.
			//
			for (int rowOrCol = 0; rowOrCol < 2; rowOrCol++)
			{
				bool isRow = rowOrCol == 0;
				RowColumnInfo rowColInfo = isRow ? this._rowInfo : this._columnInfo;

				if (rowColInfo != null)
				{
					for (int i = 0; i < rowColInfo.HeaderLayerInfos.Count; i++)
					{
						var layerInfo = rowColInfo.HeaderLayerInfos[i];

						var relativeBounds = this.GetRelativeLayerBounds<SpreadsheetScrollRegion>(layerInfo.LayerContainer);
						if (relativeBounds.Contains((Portable.Point)panelRelativePoint))
						{
							SpreadsheetScrollRegion region = layerInfo.ViewObject;

							PointF dataPoint = this.TransformPointFromPanel(layerInfo, panelRelativePoint);

							WorksheetItemPosition itemPosition;
							if (!region.TryGetItemFromRelativeOffset((isRow ? dataPoint.Y : dataPoint.X) / region.ZoomLevel, out itemPosition))
								return null;

							return new SpreadsheetHeaderHitTestResult(itemPosition.Index, region);
						}
					}
				}
			}

			return null;
		}

		#endregion // HitTest

		#region InitializeInputMessageControl

		/// <summary>
		/// Shows or hides the message from the pane manager's ActiveCellInputMessage pair, with
		/// Item2 passed as the message and Item1 as the title. Both a null manager and a null pair
		/// hide it.
		/// </summary>
		private void InitializeInputMessageControl()
		{
			if (!this._hasInputMessageControl)
				return;

			var activeCellInputMessage = this._sheetPaneManager != null
				? this._sheetPaneManager.ActiveCellInputMessage
				: null;

			this._isInputMessageControlVisible = activeCellInputMessage != null;
			if (!this._isInputMessageControlVisible)
				HideInputMessageControl();
			else
				ShowInputMessageControl(activeCellInputMessage.Item2, activeCellInputMessage.Item1);
		}

		#endregion // InitializeInputMessageControl

		#region MeasureOverride

		protected virtual void OnBeforeMeasure(Portable.Size availableSize)
		{
		}
		/// <summary>
		/// Measures in this order: scroll bars, tab strip elements, splitters, header sizes, the
		/// pane manager, pane layers, header layers, select-all, editor, tab width, input message.
		/// The desired size is the pane manager's fill plus the scroll-bar or strip extents plus
		/// the header extents. Header, splitter and strip values stored here are what Arrange uses
		/// later.
		/// </summary>
		public virtual Portable.Size Measure(Portable.Size availableSize)
		{
			this.OnBeforeMeasure(availableSize);

			Portable.Size desiredSize = new Portable.Size();

			this._lastMeasureSize = new Portable.Size(availableSize.Width, availableSize.Height);

			SpreadsheetPaneManager sheetPaneManager = this._sheetPaneManager;

			// The pane manager is verified before any of its sizes or regions are read.
			if (sheetPaneManager != null)
				sheetPaneManager.VerifyBeforeMeasure();

			Workbook workbook = sheetPaneManager != null ? sheetPaneManager.Worksheet.Workbook : null;
			// Every measurement below runs inside the scope from Workbook.CacheMetricsProvider.
			// The using block disposes it even if a hook throws, and a null workbook is passed
			// when there is no pane manager.
			using (Workbook.CacheMetricsProvider(workbook))
			{
				bool showVerticalScrollBar, showHorizontalScrollBar;

				// Scroll bar visibility comes from the pane manager. Without one it comes from the
				// workbook's ScrollBars flags, and without either it is off.
				if (sheetPaneManager != null)
				{
					showHorizontalScrollBar = sheetPaneManager.HasHorizontalScrollBar;
					showVerticalScrollBar = sheetPaneManager.HasVerticalScrollBar;
				}
				else if (this._tabManager != null && this._tabManager.Workbook != null)
				{
					showVerticalScrollBar = (this._tabManager.Workbook.WindowOptions.ScrollBars & Infragistics.Documents.Excel.ScrollBars.Vertical) != 0;
					showHorizontalScrollBar = (this._tabManager.Workbook.WindowOptions.ScrollBars & Infragistics.Documents.Excel.ScrollBars.Horizontal) != 0;
				}
				else
				{
					showVerticalScrollBar = showHorizontalScrollBar = false;
				}

				#region Scroll Bars Measurement

				// A hidden axis has all its bars and its coordinator removed. A shown axis has
				// them created or reconciled and its ScrollBarThickness updated.
				if (!showVerticalScrollBar)
					this.RemoveScrollBars(this._rowInfo, ref this._disabledVerticalScrollBar);
				else
					this.MeasureScrollBars(this._rowInfo, ref this._disabledVerticalScrollBar);

				if (!showHorizontalScrollBar)
					this.RemoveScrollBars(this._columnInfo, ref this._disabledHorizontalScrollBar);
				else
					this.MeasureScrollBars(this._columnInfo, ref this._disabledHorizontalScrollBar);

                // These are the scroll bar thicknesses, despite the names. columnSplitterExtent
                // grows below into the bottom strip height.
                double rowSplitterExtent = this._rowInfo.ScrollBarThickness;
                double columnSplitterExtent = this._columnInfo.ScrollBarThickness;

				#endregion // Scroll Bars Measurement

				// Subtract the vertical scroll bar from the available width.
				//
				Portable.Size avlbl = new Portable.Size(availableSize.Width, availableSize.Height);
				if (sheetPaneManager != null && sheetPaneManager.HasVerticalScrollBar)
					avlbl.Width = Math.Max(avlbl.Width - rowSplitterExtent, 0);

				Portable.Size maxSize = new Portable.Size(double.PositiveInfinity, double.PositiveInfinity);

				#region Tab Managing

				bool isTabItemAreaVisible =
					this._tabManager != null && this._tabManager.IsVisible;

				if (isTabItemAreaVisible != this._hasTabItemArea)
				{
					this._hasTabItemArea = isTabItemAreaVisible;
					if (!isTabItemAreaVisible)
						this.RemoveTabItemArea();
					else
						this.CreateTabItemArea();
				}

				if (this._hasTabItemArea)
				{
					// With tabs visible and a horizontal bar present, one device-pixel factor is
					// added to the bar thickness before comparing with the tab height. For
					// example, 17 + 1.25 gives 18.25.
					if (columnSplitterExtent > 0)
					{
						columnSplitterExtent += this._pixelConverter.LogicalToDevicePixelFactor; 
					}

					this.MeasureTabItemArea(maxSize);
					columnSplitterExtent = Math.Max(columnSplitterExtent, this.PreferredTabItemAreaHeight);
				}

				// The border follows the tab item area. The background also appears for a
				// horizontal bar alone. The tab splitter needs both tabs and a horizontal bar.
				bool isTabAreaBorderVisible = isTabItemAreaVisible;

				if ( isTabAreaBorderVisible != this._hasTabAreaBorder )
				{
					this._hasTabAreaBorder = isTabAreaBorderVisible;
					if ( !isTabAreaBorderVisible )
						this.RemoveTabAreaBorder();
					else
						this.CreateTabAreaBorder();
				}

				if ( this._hasTabAreaBorder )
					this.MeasureTabAreaBorder( maxSize );

				bool isTabAreaBackgroundVisible = isTabItemAreaVisible || showHorizontalScrollBar;
				if ( isTabAreaBackgroundVisible != this._hasTabAreaBackground )
				{
					this._hasTabAreaBackground = isTabAreaBackgroundVisible;
					if ( !isTabAreaBackgroundVisible )
						this.RemoveTabAreaBackground();
					else
						this.CreateTabAreaBackground();
				}

				if ( this._hasTabAreaBackground )
					this.MeasureTabAreaBackground( maxSize );

				bool isTabItemAreaSplitterVisible = isTabItemAreaVisible && showHorizontalScrollBar;
				if ( isTabItemAreaSplitterVisible != this._hasTabItemAreaSplitter )
				{
					this._hasTabItemAreaSplitter = isTabItemAreaSplitterVisible;
					if ( !isTabItemAreaSplitterVisible )
						this.RemoveTabItemAreaSplitter();
					else
						this.CreateTabItemAreaSplitter();
				}

				if ( this._hasTabItemAreaSplitter )
				{
					this.MeasureTabItemAreaSplitter( maxSize );
					columnSplitterExtent = Math.Max( columnSplitterExtent, this.PreferredTabItemAreaSplitterHeight );
				}

				#endregion // Tab Managing

				this._actualHorizontalScrollAreaHeight = columnSplitterExtent;

				// The strip height is taken from the available height only when something is shown
				// in it.
				if (showHorizontalScrollBar || isTabItemAreaVisible)
					avlbl.Height = Math.Max(avlbl.Height - columnSplitterExtent, 0);

				#region Splitters

				// Splitter thicknesses are pushed into the pane manager before headers and panes
				// are measured, since region layout uses these gaps.
				double columnSplit = this.MeasureSplitter(this._columnInfo);
				double rowSplit = this.MeasureSplitter(this._rowInfo);

				if (sheetPaneManager != null)
				{
					sheetPaneManager.SplitterWidth = columnSplit;
					sheetPaneManager.SplitterHeight = rowSplit;
				}

				// The intersection element exists only while both axes have a splitter, and it is
				// sized to both thicknesses.
				bool hasSplitterIntersection = this._columnInfo.HasSplitter && this._rowInfo.HasSplitter;
				if (hasSplitterIntersection != this._hasSplitterIntersection)
				{
					this._hasSplitterIntersection = hasSplitterIntersection;

					if (!hasSplitterIntersection)
						this.RemoveSplitterIntersection();
					else
						this.CreateSplitterIntersection();
				}

				if (this._hasSplitterIntersection)
					this.MeasureSplitterIntersection(
						new Portable.Size(sheetPaneManager.SplitterWidth, sheetPaneManager.SplitterHeight));

				#endregion // Splitters

				#region Headers

				bool showRowAndColumnHeaders = sheetPaneManager != null && sheetPaneManager.Worksheet.DisplayOptions.ShowRowAndColumnHeaders;

				// Calculate the column header panel height.
				double columnHeaderHeight = 0d;

				if (sheetPaneManager != null && showRowAndColumnHeaders)
				{
                    // Use the pixel size so it works with more than 100% DPI.
                    // 
                    double pixelSizeY = sheetPaneManager.PixelSizeY;
                    columnHeaderHeight = sheetPaneManager.OwnerState.RenderCache.CalculateColumnHeaderHeight(
						sheetPaneManager.Worksheet, pixelSizeY);
				}

				this._columnInfo.HeaderPanelExtent = columnHeaderHeight;

				// Height available for the rows once the column headers are removed, used to find
				// the max row index in view.
				//
				double availableSizeHeight = Math.Max( avlbl.Height - columnHeaderHeight, 0 );

				int maxRowIndexInView = sheetPaneManager != null ? sheetPaneManager.GetMaxRowIndexInView( availableSizeHeight ) : 0;

				// Calculate the row header panel width.
				double rowHeaderWidth = 0d;
				if (sheetPaneManager != null && showRowAndColumnHeaders)
				{
					// Use the pixel size so it works with more than 100% DPI.
					// 
					double pixelSizeX = sheetPaneManager.PixelSizeX;
					rowHeaderWidth = sheetPaneManager.OwnerState.RenderCache.CalculateRowHeaderWidth(
						maxRowIndexInView, sheetPaneManager.Worksheet, pixelSizeX );
				}

				this._rowInfo.HeaderPanelExtent = rowHeaderWidth;

				this._columnInfo.HeaderAreaExtent = this._columnInfo.HeaderPanelExtent;
				this._rowInfo.HeaderAreaExtent = this._rowInfo.HeaderPanelExtent;

				if ( null != sheetPaneManager )
				{
					sheetPaneManager.ColumnHeaderAreaExtent = this._columnInfo.HeaderAreaExtent;
					sheetPaneManager.RowHeaderAreaExtent = this._rowInfo.HeaderAreaExtent;

					// The reserved extent only applies when the sizing mode is SizeToExtent.
					sheetPaneManager.Rows[0].ReservedExtent = sheetPaneManager.Rows[0].SizingMode == SpreadsheetPaneRowColumnSizingMode.SizeToExtent ? this._columnInfo.HeaderAreaExtent : 0d;
					sheetPaneManager.Columns[0].ReservedExtent = sheetPaneManager.Columns[0].SizingMode == SpreadsheetPaneRowColumnSizingMode.SizeToExtent ? this._rowInfo.HeaderAreaExtent : 0d;
				}

				avlbl.Height = Math.Max( avlbl.Height - this._columnInfo.HeaderAreaExtent, 0 );
				avlbl.Width = Math.Max( avlbl.Width - this._rowInfo.HeaderAreaExtent, 0 );

				// The pane manager lays out its regions in what remains after scroll bars, the
				// strip and the headers. Without a manager the fill is zero.
				Portable.Size fill = sheetPaneManager != null 
					? sheetPaneManager.Measure(avlbl)
					: new Portable.Size();

				desiredSize.Width += fill.Width + rowSplitterExtent + this._rowInfo.HeaderPanelExtent;
				desiredSize.Height += fill.Height + columnSplitterExtent + this._columnInfo.HeaderPanelExtent;

				#endregion // Headers

				#region Pane Measurement

				// Pane layers are measured after the pane manager, because each layer's size is
				// its regions' ActualExtent.
				this.MeasurePanes();

				#endregion // Pane Measurement

				#region Header Measurement/Removal

				this.MeasureHeaders(this._columnInfo);
				this.MeasureHeaders(this._rowInfo);

				#endregion // Header Measurement/Removal

				#region HasSelectAllButton

				// The select-all corner exists only when both header sets have layers. Hiding
				// headers removes it.
				bool hasSelectAllButton = this._columnInfo.HeaderLayerInfos.Count > 0 &&
					this._rowInfo.HeaderLayerInfos.Count > 0;
				if (hasSelectAllButton != this._hasSelectAllButton)
				{
					this._hasSelectAllButton = hasSelectAllButton;
					if (!hasSelectAllButton)
						this.RemoveSelectAllButton();
					else
						this.CreateSelectAllButton();
				}

				if (this._hasSelectAllButton)
					this.MeasureSelectAllButton(new Portable.Size(this._rowInfo.HeaderPanelExtent, this._columnInfo.HeaderPanelExtent));

				#endregion // HasSelectAllButton

				#region In-Place Editor

				this.MeasureInPlaceEditorInternal(availableSize);

				#endregion // In-Place Editor

				#region Tab Measurement

				if ( this._hasTabItemArea )
				{
					double splitWidth;
					// An infinite available width leaves 0 as the tab width used when there are no
					// row regions.
					double availableWidthForTabAreaWhenEmpty = double.IsInfinity( availableSize.Width ) ? 0 : Math.Max( availableSize.Width - rowSplitterExtent, 0 );
					double availableWidth;
					double tabAreaWidth = this.CalculateTabAreaWidth( availableWidthForTabAreaWhenEmpty, out splitWidth, out availableWidth );
					// Any tab width beyond what the tabs prefer is passed to the tab manager as
					// extra room.
					if ( this._tabManager != null )
						this._tabManager.ExtraAvailableWidth = Math.Max( tabAreaWidth - this.PreferredTabItemAreaWidth, 0 );
					// The tab area is measured again, constrained, only when it prefers more width
					// than it gets.
					if ( this.PreferredTabItemAreaWidth > tabAreaWidth )
						this.MeasureTabItemArea( new Portable.Size( tabAreaWidth, double.PositiveInfinity ) );
				}

				#endregion // Tab Measurement

				#region Input Message Control Measurement/Creation

				// The input message control is created on the first Measure and refreshed on every
				// later one.
				if (!this._hasInputMessageControl)
				{
					this._hasInputMessageControl = true;
					this.CreateInputMessageControl();
				}

				this.InitializeInputMessageControl();

				this.MeasureInputMessageControl(maxSize);

				#endregion // Input Message Control Measurement/Creation
			}

			return desiredSize;
		}

		#endregion // MeasureOverride

		#region MeasureInPlaceEditorInternal

		/// <summary>
		/// Creates the editor and its background on first use and sizes them every pass. The width
		/// follows the same widening and clipping as arranging. The height runs from the cell's top
		/// to the pane's bottom, minus one pixel, in unzoomed units. Without a pane the editor is
		/// measured at zero size.
		/// </summary>
		private void MeasureInPlaceEditorInternal(Portable.Size availableSize)
		{
			// The editor is created up front so it can be positioned on the active cell before editing starts.
			//
			if (_hasInPlaceEditor == false)
			{
				_hasInPlaceEditor = true;

				this.CreateInPlaceEditor();
			}

			Portable.Size desiredSize = new Portable.Size();

			var pane = this.GetInPlaceEditorPane();
			if (pane != null)
			{
				bool inEditMode = _spreadsheet.IsInEditMode;
				SpreadsheetCellRange cellRangeForPositioning = this.GetInPlaceEditorCellRangeForPositioning();

				double pixelSize = 1 / this.PixelConverter.LogicalToDevicePixelFactor;

				double zoom = pane.RowScrollRegion.ZoomLevel;
				double actualWidth = pane.ColumnScrollRegion.ActualExtent;
				double actualHeight = pane.RowScrollRegion.ActualExtent;
				double x = pane.ColumnScrollRegion.GetRelativeOffset(cellRangeForPositioning.FirstColumn, true, true);
				double y = pane.RowScrollRegion.GetRelativeOffset(cellRangeForPositioning.FirstRow, true, true);
				double xEnd = pane.ColumnScrollRegion.GetRelativeOffset(cellRangeForPositioning.LastColumn, false, true);

				// The editor can be extended beyond the cell edges if the text is longer than the cell width.
				//
				if (inEditMode)
					this.AdjustEditorHorizontalForAlignment(
						pane, zoom, actualWidth, _spreadsheet.CellEditManager.GetPreferredWidth(), pixelSize, ref x, ref xEnd);

				double width = Math.Max(Math.Min(xEnd - x, (actualWidth - x * zoom) / zoom) - pixelSize, 0);
				// At zoom 2, with a pane 300 high and y = 100, the height is (300 - 200) / 2 -
				// pixelSize, just under 50.
				double height = Math.Max((actualHeight - y * zoom) / zoom - pixelSize, 0);

				desiredSize.Width = width;
				desiredSize.Height = height;
			}

			this.MeasureInPlaceEditor(desiredSize);

			if (!this._hasInPlaceEditorBackground)
			{
				this._hasInPlaceEditorBackground = true;
				this.CreateInPlaceEditorBackground();
			}

			this.MeasureInPlaceEditorBackground(new Portable.Size(double.PositiveInfinity, double.PositiveInfinity));
		}

		#endregion // MeasureInPlaceEditorInternal

		#region MeasureHeaders

		/// <summary>
		/// Matches header layers to the regions, or to an empty list when the worksheet hides
		/// headers, which removes every header layer. It then measures each remaining layer
		/// unconstrained.
		/// </summary>
		private double MeasureHeaders(
			RowColumnInfo info)
		{
			IList<SpreadsheetScrollRegion> regions = info.Items;
			int regCount = regions.Count;
			List<SheetLayerInfo<SpreadsheetScrollRegion>> infos = info.HeaderLayerInfos;

			bool showRowAndColumnHeaders = this.SheetPaneManager != null && this.SheetPaneManager.Worksheet.DisplayOptions.ShowRowAndColumnHeaders;

			bool areRowHeaders = info.AreRowHeaders;
			double visibleSpace = 0;

			this.VerifySheetLayerInfos<SpreadsheetScrollRegion>(
				showRowAndColumnHeaders ? regions : (IList<SpreadsheetScrollRegion>)new SpreadsheetScrollRegion[0],
				infos,
				itemAdded =>
				{
				},
				itemRemoved =>
				{
				},
				CreateHeaderLayerContainer);

			if (regCount > 0)
			{
				Portable.Size headerSize = new Portable.Size(double.PositiveInfinity, double.PositiveInfinity);
				foreach (SheetLayerInfo<SpreadsheetScrollRegion> layerInfo in infos)
				{
					this.MeasureLayerContainer<SpreadsheetScrollRegion>(layerInfo.LayerContainer,
						headerSize);
				}
			}

			return visibleSpace;
		}

		#endregion // MeasureHeaders

		#region MeasurePanes

		/// <summary>
		/// Matches pane layers to the pane manager's panes. A pane's Panel is set to its layer when
		/// the layer is created and cleared when the layer is dropped. Each layer is then measured
		/// to its regions' extents.
		/// </summary>
		private void MeasurePanes()
		{
			IList<SpreadsheetPane> paneCollection = _sheetPaneManager != null
				? _sheetPaneManager.Panes
				: (IList<SpreadsheetPane>)new SpreadsheetPane[0];

			this.VerifySheetLayerInfos<SpreadsheetPane>(
				paneCollection,
				this._paneInfos,
				itemAdded =>
				{
					itemAdded.ViewObject.Panel = itemAdded.LayerContainer;
				},
				itemRemoved =>
				{
					itemRemoved.ViewObject.Panel = null;
				},
				CreatePaneLayerContainer);

			if (_sheetPaneManager != null)
			{
				foreach (SheetLayerInfo<SpreadsheetPane> layerInfo in this._paneInfos)
				{
					SpreadsheetPane pane = layerInfo.ViewObject;

					Portable.Size layerSize = new Portable.Size(
						pane.ColumnScrollRegion.ActualExtent,
						pane.RowScrollRegion.ActualExtent);

					this.MeasureLayerContainer<SpreadsheetPane>(layerInfo.LayerContainer, layerSize);
				}
			}
		}

		#endregion // MeasurePanes

		#region MeasureScrollBars

		/// <summary>
		/// Creates the coordinator if needed and reconciles one mediator per region, then measures
		/// each bar. A region without a bar passes its extent to the next bar, matching
		/// ArrangeScrollBars. A zero extent is measured as infinity instead. The largest preferred
		/// thickness becomes ScrollBarThickness.
		/// </summary>
		private void MeasureScrollBars(
			RowColumnInfo info,
			ref IPlatformScrollBarAdapter disabledScrollBar)
		{
			ScrollBarVisibilityCoordinator visibilityCoordinator = info.ScrollCoordinator;
			if (visibilityCoordinator == null)
				visibilityCoordinator = info.ScrollCoordinator = new ScrollBarVisibilityCoordinator();

			IList<SpreadsheetScrollRegion> regions = info.Items;
			bool isRow = info.AreRowHeaders;
			this.VerifyScrollBars(regions, visibilityCoordinator, isRow
				? ScrollInfoOrientation.Vertical
				: ScrollInfoOrientation.Horizontal);

			var regionEnum = (regions ?? new SpreadsheetScrollRegion[0]).GetEnumerator();
			var mediatorEnum = visibilityCoordinator.Mediators.GetEnumerator();
			int scrollBarCount = 0;
			double scrollBarSpaceFromHiddenScrollBars = 0;
			double thickness = 0;

			while (regionEnum.MoveNext())
			{
				mediatorEnum.MoveNext();

				IPlatformScrollBarAdapter scrollBar = mediatorEnum.Current.ScrollBar;
				SpreadsheetScrollRegion region = regionEnum.Current;
				double regExtent = region.ActualExtent;

				if (scrollBar != null)
				{
					// The scroll bar also covers the space of the preceding regions that have no scroll bar.
					//
					double extent = Math.Max(regExtent + scrollBarSpaceFromHiddenScrollBars, 0);
					if (extent == 0)
						extent = double.PositiveInfinity;

					Portable.Size size = isRow
						? new Portable.Size(double.PositiveInfinity, extent)
						: new Portable.Size(extent, double.PositiveInfinity);

					this.MeasureScrollBar(scrollBar, size);

					scrollBarSpaceFromHiddenScrollBars = 0;

					thickness = Math.Max(thickness, isRow
						? this.GetPreferredScrollBarWidth(scrollBar)
						: this.GetPreferredScrollBarHeight(scrollBar));
				}
				else
					scrollBarSpaceFromHiddenScrollBars += regExtent;

				scrollBarCount++;
			}

			// If there are no scroll bar mediators in the ScrollBarVisibilityCoordinator then we need
			// to take up the space using a disabled looking scroll bar.
			//
			if (scrollBarCount == 0)
			{
				if (disabledScrollBar == null)
				{
					disabledScrollBar = this.CreateScrollBar(isRow ? ScrollInfoOrientation.Vertical : ScrollInfoOrientation.Horizontal);
					this.InitializeScrollBar(disabledScrollBar, null);
				}

				this.MeasureScrollBar(disabledScrollBar, new Portable.Size(double.PositiveInfinity, double.PositiveInfinity));

				thickness = Math.Max(thickness, isRow
					? this.GetPreferredScrollBarWidth(disabledScrollBar)
					: this.GetPreferredScrollBarHeight(disabledScrollBar));
			}
			else
				RemoveDisabledScrollBar(ref disabledScrollBar);

			info.ScrollBarThickness = thickness;
		}

		#endregion // MeasureScrollBars

		#region MeasureSplitter

		/// <summary>
		/// An axis gets a splitter once it has more than one region. The splitter is created or
		/// removed on that change and then initialized with the first two regions. Returns the
		/// preferred thickness, or 0 when there is no splitter.
		/// </summary>
		private double MeasureSplitter(RowColumnInfo info)
		{
			IList<SpreadsheetScrollRegion> regions = info.Items;
			bool hasSplitter = regions.Count > 1;

			if (hasSplitter != info.HasSplitter)
			{
				info.HasSplitter = hasSplitter;
				if (hasSplitter)
					this.CreateSplitter(info.AreRowHeaders);
				else
					this.RemoveSplitter(info.AreRowHeaders);
			}

			if (info.HasSplitter)
			{
				bool isSplitterEnabled = regions[0].SizingMode == SpreadsheetPaneRowColumnSizingMode.SizeToExtent;
				this.InitializeSplitter(info.AreRowHeaders, isSplitterEnabled, regions[0], regions[1]);

				this.MeasureSplitter(
					info.AreRowHeaders,
					new Portable.Size(double.PositiveInfinity, double.PositiveInfinity));

				if (info.HasSplitterPreview)
				{
					this.MeasureSplitterPreview(
						info.AreRowHeaders,
						new Portable.Size(double.PositiveInfinity, double.PositiveInfinity));
				}

				return this.GetPreferredSplitterThickness(info.AreRowHeaders);
			}

			return 0;
		}

		#endregion // MeasureSplitter

		#region OnDoubleClickInputMessage

		/// <summary>
		/// Clearing the stored position sends the message back to automatic placement beside the
		/// active cell.
		/// </summary>
		internal void OnDoubleClickInputMessage()
		{
			if (this._sheetPaneManager != null)
				this._sheetPaneManager.Worksheet.ValidationInputMessagePosition = null;
		}

		#endregion // OnDoubleClickInputMessage

		#region OnDragTypeChanged

		protected virtual void OnDragTypeChanged(DragType oldType, DragType newType)
		{
		}

		#endregion // OnDragTypeChanged

		#region OnElementDragMouseMove

		/// <summary>
		/// Records the pointer and updates the drag, then requests an arrange. A dragged input
		/// message has its pointer clamped to the pane area.
		/// </summary>
		protected internal void OnElementDragMouseMove(PointF relativePoint)
		{
			this._dragPointX = relativePoint.X;
			this._dragPointY = relativePoint.Y;

			if (_dragType == DragType.InputMessage)
			{
				// Make sure the element isn't dragged beyond the pane area.
				//
				double xForPreview = _dragPointX;
				double yForPreview = _dragPointY;

				if (_dragPointX < _paneAreaRect.X)
					xForPreview = _paneAreaRect.X;
				else if (_dragPointX > _paneAreaRect.Right)
					xForPreview = _paneAreaRect.Right;

				if (_dragPointY < _paneAreaRect.Y)
					yForPreview = _paneAreaRect.Y;
				else if (_dragPointY > _paneAreaRect.Bottom)
					yForPreview = _paneAreaRect.Bottom;

				this._dragPointX = xForPreview;
				this._dragPointY = yForPreview;
			}
			else if (_dragType == DragType.TabItemAreaSplitter)
			{
				// The tab splitter position becomes a 0-1000 share of the width captured at drag
				// start. With 500 available, the pointer at 260 and a grab offset of 10, the width
				// is 250, which gives 500.
				double width = Math.Max(Math.Min(relativePoint.X - _initialDragOffset.X, _availableWidthForTabItemAreaDrag), 0);
				int tabManagerWidth = (int)Math.Max(Math.Min(MathUtilities.MidpointRoundingAwayFromZero(width / _availableWidthForTabItemAreaDrag * 1000), 1000), 0);

				if ( null != this.TabManager && null != this.TabManager.Workbook )
					this.TabManager.Workbook.WindowOptions.TabBarWidth = tabManagerWidth;
			}

			this.InvalidateArrange();
		}

		#endregion // OnElementDragMouseMove

		#region OnElementDragMouseUp

		/// <summary>
		/// Finishes the active drag. A pane-splitter drag may change the pane sizes, an
		/// input-message drag stores its new position, and a tab-splitter drag simply ends, since
		/// its width was already written while moving.
		/// </summary>
		protected internal void OnElementDragMouseUp()
		{
			switch (this._dragType)
			{
				case SpreadsheetAreaLayoutManager.DragType.None:
					break;

				case SpreadsheetAreaLayoutManager.DragType.PaneSplitter:
					this.OnSplitterDragMouseUp();
					break;

				case SpreadsheetAreaLayoutManager.DragType.InputMessage:
					{
						// The stored point is the message's top-left, relative to the pane area,
						// which is the form ArrangeInputMessage reads back.
						var point = SpreadsheetUtilities.CreatePoint(this._dragPointX - this._initialDragOffset.X - this._paneAreaRect.X,
							this._dragPointY - this._initialDragOffset.Y - this._paneAreaRect.Y);
						this.CancelElementDrag();
						if (this._sheetPaneManager != null)
							this._sheetPaneManager.Worksheet.ValidationInputMessagePosition = point;
					}

					break;

				case SpreadsheetAreaLayoutManager.DragType.TabItemAreaSplitter:
					this.CancelElementDrag();
					break;
			}
		}

		#endregion // OnElementDragMouseUp

		#region OnSplitterMouseDown

		/// <summary>
		/// Handles a left-button press on a splitter and returns true for any left press. A
		/// double-click is handed to the spreadsheet, with each flag covering its own splitter and
		/// the intersection. Otherwise, if edit mode can be exited, the press is recorded and
		/// capture taken. A timer of double-click length then starts, and when it fires the preview
		/// drag begins.
		/// </summary>
		internal bool OnSplitterMouseDown(PaneSplitterType splitterType, InputProxy proxy, PointF panelRelativePoint)
		{
			this.CancelSplitterDragTimer();

			if (proxy.GetChangeType() == InputContactChangeType.MouseLeftButton)
			{
				this._splitterDragType = splitterType;

				// A double-click on the splitter is handled by the spreadsheet.
				//
				if (proxy.GetInputClickCount() == 2)
				{
					_spreadsheet.OnDoubleClickSplitter(
						splitterType == PaneSplitterType.RowSplitter
						|| splitterType == PaneSplitterType.SplitterIntersection,
						splitterType == PaneSplitterType.ColumnSplitter
						|| splitterType == PaneSplitterType.SplitterIntersection);
				}
				else if (_spreadsheet.TryExitEditMode(true))
				{
					this._initialDragOffset = proxy.GetRelativePoint();
					this._dragPointX = panelRelativePoint.X;
					this._dragPointY = panelRelativePoint.Y;

					if (proxy.StartCapture())
						this._splitterDragStartTimer = new TimedOperation(this.OnStartDragSplitterTimeout, SpreadsheetUtilities.DoubleClickTimeInMs);
				}

				return true;
			}

			return false;
		}

		#endregion // OnSplitterMouseDown

		#region OnSplitterMouseMove

		/// <summary>
		/// While the start timer is pending, a move of more than 16 units on either axis starts the
		/// preview drag early. Returns true only while that timer is pending.
		/// </summary>
		internal bool OnSplitterMouseMove(InputProxy proxy)
		{
			if (this._splitterDragStartTimer != null)
			{
				PointF point = proxy.GetRelativePoint();
				PointF origin = this._initialDragOffset;

				// Use the preview splitter when the mouse has been moved beyond a predefined distance.
				//
				if (Math.Abs(point.X - origin.X) > 16f ||
					Math.Abs(point.Y - origin.Y) > 16f)
				{
					this.StartPaneSplitterDrag();
				}

				return true;
			}

			return false;
		}

		#endregion // OnSplitterMouseMove

		#region OnSplitterMouseUp

		internal void OnSplitterMouseUp(InputProxy proxy)
		{
			this.CancelSplitterDragTimer();
		}

		#endregion // OnSplitterMouseUp

		#region OnSplitterLostCapture

		internal void OnSplitterLostCapture()
		{
			this.CancelSplitterDragTimer();
		}

		#endregion // OnSplitterLostCapture

		#region OnSplitterDragMouseUp

		/// <summary>
		/// Applies a pane-splitter drop. Drag state is copied first because CancelElementDrag
		/// clears the previews. When both splitters move, any drop outside the validity area is
		/// discarded. A single splitter ignores the area only along its own axis. Positions are
		/// converted by the pane manager into TopPaneHeight and LeftPaneWidth.
		/// </summary>
		private void OnSplitterDragMouseUp()
		{
			double x = this._dragPointX;
			double y = this._dragPointY;

			// Save which splitters were being dragged and the rectangles, because CancelElementDrag
			// below resets them.
			// 
			bool rowSplitterDragging_ = this._rowInfo.HasSplitterPreview;
			bool columnSplitterDragging_ = this._columnInfo.HasSplitterPreview;

			var splitterPreviewValidDragRect_ = this._splitterPreviewValidDragRect;
			var paneAreaRect_ = this._paneAreaRect;

			// FIRST! Cancel the element drag to make sure that any automatic splitter repositioning
			// ceases so that it doesn't interfere with the user's explicit drag.
			//
			this.CancelElementDrag();

			// Only allow the drop if it happens in the validity rect. Otherwise cancel the drop.
			//
			if (!splitterPreviewValidDragRect_.Contains(x, y))
			{
				if (rowSplitterDragging_ && columnSplitterDragging_)
					return;
				else if (rowSplitterDragging_)
				{
					if (y < splitterPreviewValidDragRect_.Y || y >= splitterPreviewValidDragRect_.Bottom)
						return;
				}
				else if (columnSplitterDragging_)
				{
					if (x < splitterPreviewValidDragRect_.X || x >= splitterPreviewValidDragRect_.Right)
						return;
				}
			}

			int? rowExtent = null;
			int? columnExtent = null;

			// The offset is measured from the pane area's top, and the usable extent excludes the
			// splitter's own thickness.
			if (rowSplitterDragging_)
				rowExtent = this._sheetPaneManager.GetPaneExtentForSplitterDrop(
					true, y - paneAreaRect_.Y, paneAreaRect_.Height - this._sheetPaneManager.SplitterHeight,
					this._columnInfo.HeaderAreaExtent);

			if (columnSplitterDragging_)
				columnExtent = this._sheetPaneManager.GetPaneExtentForSplitterDrop(
					false, x - paneAreaRect_.X, paneAreaRect_.Width - this._sheetPaneManager.SplitterWidth,
					this._rowInfo.HeaderAreaExtent);

			UnfrozenPaneSettings panes = this._sheetPaneManager.Worksheet.DisplayOptions.UnfrozenPaneSettings;

			if (rowExtent.HasValue)
				panes.TopPaneHeight = rowExtent.Value;

			if (columnExtent.HasValue)
				panes.LeftPaneWidth = columnExtent.Value;
		}

		#endregion // OnSplitterDragMouseUp

		#region OnStartDragSplitterTimeout

		private void OnStartDragSplitterTimeout()
		{
			this.StartPaneSplitterDrag();
		}

		#endregion // OnStartDragSplitterTimeout

		#region OnSubObjectPropertyChanged

		/// <summary>
		/// Maps change notifications to invalidation. Most layout-affecting changes from the pane
		/// manager, its regions, scroll infos, the tab manager or the spreadsheet invalidate
		/// measure. Message-position changes only invalidate arrange. A select-all state change
		/// only refreshes the button. A SheetManager change replaces the pane manager.
		/// </summary>
		protected virtual void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
		{
			bool invalidateMeasure = false;

			// A null property name is treated as the empty name, which the pane manager and scroll
			// regions use for a general change.
			switch (property ?? "")
			{
				case "Add":
				case "Remove":
				case "Replace":
				case "Move":
				case "Reset":
					// Collection changes matter only when they come from the pane manager's row or
					// column sources, or from a sender whose type is OCE_WorkItemPos.
					if (this._sheetPaneManager != null && this._sheetPaneManager.IsRowOrColumnsSource(sender))
						invalidateMeasure = true;
					else if (sender.GetType() == SpreadsheetUtilities.OCE_WorkItemPos)
						invalidateMeasure = true;
					break;

				case "":
					if (sender == this._sheetPaneManager || sender is SpreadsheetScrollRegion)
					{
						invalidateMeasure = true;
					}
					break;

				case "Extent":
				case "IsFrozen":
					if (sender is SpreadsheetScrollRegion)
					{
						invalidateMeasure = true;
					}
					break;

				case "ActiveCellPane":
				case "HasHorizontalScrollBar":
				case "HasVerticalScrollBar":
				case "IsLayoutDirty":
				case "ZoomLevel":
				case "ActiveCellInputMessage":
					if (sender == this._sheetPaneManager)
						invalidateMeasure = true;
					break;

				case "ActiveCellInputMessagePosition":
					if (sender == this._sheetPaneManager)
						this.InvalidateArrange();
					break;

				case "HasSingleSelectionWithAllRowsAndColumns":
					if (this._hasSelectAllButton && sender == this._sheetPaneManager)
						this.InvalidateSelectAllButton();
					break;

				case "Offset":
					if (sender is SpreadsheetScrollInfo)
					{
						invalidateMeasure = true;
					}
					break;

				case "IsVisible":
				case "Width":
				case "ScrollBars":
					if (sender == this._tabManager)
						invalidateMeasure = true;
					break;

				case "ActiveCellAsRange":
					if (sender is SpreadsheetSelection)
					{
						// An active-cell move remeasures only once the editor exists, and
						// rearranges only when an input message is present to follow the cell.
						if (this._hasInPlaceEditor)
							invalidateMeasure = true;

						if (this._sheetPaneManager != null && this._sheetPaneManager.ActiveCellInputMessage != null)
							this.InvalidateArrange();
					}
					break;

				case "SheetManager":
					if (sender == this._spreadsheet)
						this.SheetPaneManager = ((Spreadsheet)sender).SheetManager;
					break;

				case "IsInEditMode":
					if (sender == this._spreadsheet)
						invalidateMeasure = true;
                    break;
			}

			if (invalidateMeasure)
				this.InvalidateMeasure();
		}

		/// <summary>
		/// Static form that forwards a notification to the virtual handler of the given layout
		/// manager.
		/// </summary>
		private static void OnSubObjectPropertyChanged(SpreadsheetAreaLayoutManager panel, object sender, string property, object extraInfo)
		{
			panel.OnSubObjectPropertyChanged(sender, property, extraInfo);
		}

		#endregion // OnSubObjectPropertyChanged

		#region RemoveDisabledScrollBar

		/// <summary>
		/// The field is cleared before the hook runs, so the hook never sees the adapter it is
		/// removing as current.
		/// </summary>
		private void RemoveDisabledScrollBar(ref IPlatformScrollBarAdapter disabledScrollBar)
		{
			if (disabledScrollBar != null)
			{
				IPlatformScrollBarAdapter removedScrollBar = disabledScrollBar;
				disabledScrollBar = null;
				this.RemoveScrollBar(removedScrollBar);
			}
		}

		#endregion // RemoveDisabledScrollBar

		#region RemoveScrollBars

		/// <summary>
		/// Detaches every mediator, disposes it and removes its bar. A snapshot array is used
		/// because coordinator.Remove changes the collection during the loop. The coordinator is
		/// then dropped and the thickness reset, so Arrange skips this axis.
		/// </summary>
		private void RemoveScrollBars(RowColumnInfo rowColInfo, ref IPlatformScrollBarAdapter disabledScrollBar)
		{
			// Remove all scroll bars from the layout panel.
			//
			ScrollBarVisibilityCoordinator coordinator = rowColInfo.ScrollCoordinator;
			if (coordinator != null)
			{
				ScrollBarInfoMediator[] mediators = coordinator.Mediators.ToArray();
				foreach (ScrollBarInfoMediator iter in mediators)
				{
					IPlatformScrollBarAdapter scrollBar = iter.ScrollBar;
					coordinator.Remove(iter);
					iter.Dispose();

					if (scrollBar != null)
						this.RemoveScrollBar(scrollBar);
				}

				rowColInfo.ScrollCoordinator = null;
				rowColInfo.ScrollBarThickness = 0;
			}

			this.RemoveDisabledScrollBar(ref disabledScrollBar);
		}

		#endregion // RemoveScrollBars

		#region StartDragImpl

		/// <summary>
		/// Replaces any active drag with a new one. The type and pointer are set before
		/// StartDragOverride, which the derived class may use. If starting fails, the drag is
		/// cancelled. OnDragTypeChanged fires only if this drag is still active afterwards.
		/// </summary>
		private void StartDragImpl( DragType dragType, SpreadsheetCursor cursor, PointF panelRelativePoint )
		{
			this.CancelElementDrag();

			var oldDragType = this._dragType;

			// FIRST! Set the active drag type.
			//
			this._dragType = dragType;
			this._dragPointX = panelRelativePoint.X;
			this._dragPointY = panelRelativePoint.Y;

			// Start the drag operation.
			//
			if( this.StartDragOverride( cursor ) == false )
			{
				// We may have a failure when the element capture is pre-empted by another
				// element that has just then acquired the input capture.
				//
				this.CancelElementDrag();
			}

			if ( this._dragType == dragType )
				this.OnDragTypeChanged( oldDragType, dragType );
		}

		#endregion // StartDragImpl

		#region StartInputMessageDrag

		internal void StartInputMessageDrag(PointF offset, PointF panelRelativePoint)
		{
			this._initialDragOffset = offset;

			this.StartDragImpl(DragType.InputMessage, SpreadsheetCursor.Arrow, panelRelativePoint);
		}

		#endregion // StartInputMessageDrag

		#region StartPaneSplitterDrag

		/// <summary>
		/// Turns the pressed splitter type into row and column flags, where the intersection sets
		/// both, and starts from the recorded press point.
		/// </summary>
		private void StartPaneSplitterDrag()
		{
			bool rowSplitter = _splitterDragType == PaneSplitterType.RowSplitter
				|| _splitterDragType == PaneSplitterType.SplitterIntersection;
			bool colSplitter = _splitterDragType == PaneSplitterType.ColumnSplitter
				|| _splitterDragType == PaneSplitterType.SplitterIntersection;

			this.StartPaneSplitterDrag(rowSplitter, colSplitter, SpreadsheetUtilities.CreatePoint(this._dragPointX, this._dragPointY));
		}

		/// <summary>
		/// Starts a preview drag for the requested splitters that actually exist. Nothing happens
		/// if none do. Previews are created before the drag begins. The cursor is RowColSplit for
		/// both splitters, RowSplit for rows and ColumnSplit for columns.
		/// </summary>
		internal void StartPaneSplitterDrag(bool rowSplitter, bool colSplitter, PointF panelRelativePoint)
		{
			this.CancelSplitterDragTimer();

			if (rowSplitter && !this._rowInfo.HasSplitter)
				rowSplitter = false;

			if (colSplitter && !this._columnInfo.HasSplitter)
				colSplitter = false;

			if (!rowSplitter && !colSplitter)
				return;

			if (rowSplitter)
			{
				this._rowInfo.HasSplitterPreview = true;
				this.CreateSplitterPreview(true);
			}

			if (colSplitter)
			{
				this._columnInfo.HasSplitterPreview = true;
				this.CreateSplitterPreview(false);
			}

			// Set the cursor for the drag operation we're about to perform.
			//
			SpreadsheetCursor cursor = rowSplitter ? ( colSplitter ? SpreadsheetCursor.RowColSplit : SpreadsheetCursor.RowSplit ) :
				SpreadsheetCursor.ColumnSplit;

			this.StartDragImpl( DragType.PaneSplitter, cursor, panelRelativePoint );
		}

		#endregion // StartPaneSplitterDrag

		#region StartTabAreaSplitterDrag

		/// <summary>
		/// Refused while the spreadsheet is in edit mode. Otherwise the available width is captured
		/// so mouse moves can map the pointer to a 0-1000 tab width.
		/// </summary>
		internal bool StartTabAreaSplitterDrag(PointF offset, PointF panelRelativePoint)
		{
            if (_spreadsheet.IsInEditModeResolved)
                return false;

			this._initialDragOffset = offset;

			double splitWidth;
			this.CalculateTabAreaWidth( out splitWidth, out this._availableWidthForTabItemAreaDrag );

			this.StartDragImpl( DragType.TabItemAreaSplitter, SpreadsheetCursor.TabItemSplit, panelRelativePoint );

			return true;
		}

		#endregion // StartTabAreaSplitterDrag

		#region UpdateScrollBars

		/// <summary>
		/// Rebuilds the coordinator to one mediator per region, in region order. A mediator is kept
		/// when its scroll info is still present and its bar presence matches the region's unfrozen
		/// state. Any other mediator is disposed and its bar pooled. New mediators reuse pooled
		/// bars before creating new ones. Leftover pooled bars are removed.
		/// </summary>
		private void UpdateScrollBars(
			IEnumerable<SpreadsheetScrollRegion> providers,
			ScrollBarVisibilityCoordinator visibilityCoordinator,
			ScrollInfoOrientation orientation)
		{
			IList<ScrollBarInfoMediator> mediators = visibilityCoordinator.Mediators;
			List<IPlatformScrollBarAdapter> scrollBarPool = new List<IPlatformScrollBarAdapter>();

			SpreadsheetScrollRegion[] regionArray = providers == null ? new SpreadsheetScrollRegion[] { } : providers.ToArray();
			SpreadsheetScrollInfo[] scrollInfoArray = regionArray.Select(p => p.ScrollInfo).ToArray();
			Dictionary<ScrollInfo, ScrollBarInfoMediator> cachedMediators = new Dictionary<ScrollInfo, ScrollBarInfoMediator>();

			// Remove stale mediators first and add them to the pool of scroll bar adapters.
			//
			for (int i = mediators.Count - 1; i >= 0; i--)
			{
				ScrollBarInfoMediator mediator = mediators[i];

				int infoIndex = Array.IndexOf(scrollInfoArray, mediator.ScrollInfo);
				if (infoIndex >= 0 && regionArray[infoIndex].IsFrozen == (mediator.ScrollBar == null))
					cachedMediators[mediator.ScrollInfo] = mediator;
				else
				{
					// Save the scroll bar adapter in the pool.
					//	
					if (mediator.ScrollBar != null)
						scrollBarPool.Add(mediator.ScrollBar);

					mediator.Dispose();
				}

				visibilityCoordinator.Remove(mediator);
			}

			// Add missing mediators.
			for (int i = 0; i < scrollInfoArray.Length; i++)
			{
				SpreadsheetScrollInfo scrollInfo = scrollInfoArray[i];

				ScrollBarInfoMediator mediator;
				if (!cachedMediators.TryGetValue(scrollInfo, out mediator))
				{
					// Create an extended mediator.
					//
					mediator = new ExtendedScrollBarInfoMediator(scrollInfo);
                    // New mediators get a no-op enabled action.
                    mediator.ScrollBarIsEnabledAction = () => { };

					// Only unfrozen regions get a scroll bar.
					//
					if (!regionArray[i].IsFrozen)
					{
						IPlatformScrollBarAdapter scrollBar;
						// Reuses the most recently pooled adapter so that frozen/unfrozen changes
						// do not recreate platform bars.
						if (scrollBarPool.Count > 0)
						{
							int lastIndex = scrollBarPool.Count - 1;
							scrollBar = scrollBarPool[lastIndex];
							scrollBarPool.RemoveAt(lastIndex);
						}
						else
							scrollBar = this.CreateScrollBar(orientation);

						mediator.ScrollBar = scrollBar;

						// Finalize the scroll bar initialization in the derived class.
						//
						this.InitializeScrollBar(scrollBar, scrollInfo);
					}
				}

				// Add the mediator.
				//
				visibilityCoordinator.Add(mediator);
			}

			// Purge the remaining scroll bar adapters from the pool.
			//
			foreach (IPlatformScrollBarAdapter scrollBar in scrollBarPool)
				this.RemoveScrollBar(scrollBar);
		}

		#endregion // UpdateScrollBars

		#region VerifyScrollBars

		/// <summary>
		/// Calls UpdateScrollBars only when needed. Null items with existing mediators need an
		/// update. Otherwise regions and mediators are compared in step, and a different count, a
		/// different scroll info at any position, or bar presence that differs from the region
		/// being unfrozen triggers an update.
		/// </summary>
		private void VerifyScrollBars(
			IEnumerable<SpreadsheetScrollRegion> items,
			ScrollBarVisibilityCoordinator visibilityCoordinator,
			ScrollInfoOrientation orientation)
		{
            System.Collections.ObjectModel.ReadOnlyCollection<ScrollBarInfoMediator> mediators = visibilityCoordinator.Mediators;

			if (items == null)
			{
				if (mediators.Count == 0)
					return;
			}
			else
			{
                // Determine whether or not we need to reconstruct ScrollBarInfoMediator objects in
                // the coordinator.
				//
				var itemEnum = items.GetEnumerator();
				var mediatorEnum = mediators.GetEnumerator();
				bool requiresUpdate = false;
				do
				{
					bool itemHasMoreData = itemEnum.MoveNext();
					bool mediatorHasMoreData = mediatorEnum.MoveNext();

					if (itemHasMoreData != mediatorHasMoreData)
					{
						requiresUpdate = true;
						break;
					}
					else if (itemHasMoreData == false)
						break;

					if (itemEnum.Current.ScrollInfo != mediatorEnum.Current.ScrollInfo)
					{
						requiresUpdate = true;
						break;
					}

					bool scrollBarExists = mediatorEnum.Current.ScrollBar != null;
					bool scrollInfoIsPresent = itemEnum.Current.IsFrozen == false;
					if (scrollBarExists != scrollInfoIsPresent)
					{
						requiresUpdate = true;
						break;
					}
				}
				while (true);

				if (requiresUpdate == false)
					return;
			}

			this.UpdateScrollBars(items, visibilityCoordinator, orientation);
		}

		#endregion // VerifyScrollBars

		#region VerifySheetLayerInfos<T>

		/// <summary>
		/// Keeps infos aligned index-for-index with items. It rebuilds only when the count or any
		/// position's view object differs. A rebuild reuses existing layers for surviving items,
		/// removes layers for departed items, and only then creates layers for new items. Old
		/// [A,B,C] and new [C,A,D] reuse C and A, remove B and create D.
		/// </summary>
		private void VerifySheetLayerInfos<T>(
			IList<T> items,
			List<SheetLayerInfo<T>> infos,
			Action<SheetLayerInfo<T>> onItemAdded,
			Action<SheetLayerInfo<T>> onItemRemoved,
			Func<T, IElementLayerContainer> layerContainerCreator)
			where T : class, Infragistics.ISupportPropertyChangeNotifications
		{
			bool requireRebuild = items.Count != infos.Count;
			var equalityComparer = EqualityComparer<T>.Default;

			if (!requireRebuild)
			{
				for (int i = 0; i < infos.Count; i++)
				{
					if (!equalityComparer.Equals(infos[i].ViewObject, items[i]))
					{
						requireRebuild = true;
						break;
					}
				}
			}

			if (requireRebuild)
			{
				// First take a snapshot of the existing layer collection and empty it up.
				// Then process all the new items in the collection and reuse the cached layer info
				// for the ones which are still valid (not removed) in the collection.
				//
				var existingLayerInfos = infos.ToList();
				infos.Clear();
				{
					for (int i = 0; i < items.Count; i++)
					{
						// Matching takes the first equal snapshot entry and then removes it, so
						// duplicate items each claim a separate layer.
						int existingLayerInfosIndex =
							existingLayerInfos.FindIndex(p => equalityComparer.Equals(p.ViewObject, items[i]));

						infos.Add(null);

						if (existingLayerInfosIndex >= 0)
						{
							infos[i] = existingLayerInfos[existingLayerInfosIndex];
							existingLayerInfos.RemoveAt(existingLayerInfosIndex);
						}
					}
				}

				// Remove all stale layer containers.
				for (int i = 0; i < existingLayerInfos.Count; i++)
				{
					SheetLayerInfo<T> layerInfo = existingLayerInfos[i];

					if (onItemRemoved != null)
						onItemRemoved(layerInfo);

					this.OnLayerContainerRemoved<T>(layerInfo.LayerContainer);
				}

				// Create layer containers for newly added items.
				for (int i = 0; i < items.Count; i++)
				{
					if (infos[i] == null)
					{
						IElementLayerContainer layerContainer = layerContainerCreator(items[i]);
						infos[i] = new SheetLayerInfo<T>(items[i], layerContainer);

						if (onItemAdded != null)
							onItemAdded(infos[i]);
					}
				}
			}
		}

		#endregion // VerifySheetLayerInfos<T>

		#region VerifySheetManager

		/// <summary>
		/// Re-reads the spreadsheet's current SheetManager. The setter ignores an unchanged value,
		/// so repeated calls are harmless.
		/// </summary>
		internal void VerifySheetManager()
		{
			this.SheetPaneManager = null != this._spreadsheet ? this._spreadsheet.SheetManager : null;
		}

		#endregion // VerifySheetManager

		#endregion // Private/Internal Methods
		#endregion // Methods
	}
}
