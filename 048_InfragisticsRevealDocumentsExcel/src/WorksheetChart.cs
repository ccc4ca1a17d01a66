using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// Represents a chart applied to a worksheet object.
    /// </summary>
    public class WorksheetChart : WorksheetShapeGroupBase
        , IChartObject, ISheetProvider, IWorkbookProvider
    {
        #region Constants

        /// <summary>
        /// Default values for chart settings. The field initializers further down repeat several of
        /// these numbers as literals, so changing a constant here does not change those fields'
        /// starting values; the gap getters and the Perspective validator read these constants
        /// directly.
        /// </summary>
        internal const int DefaultDoughnutHoleSize = 50; // 50%
        internal const int DefaultRotationX = 15;
        internal const int DefaultRotationY = 20;
        /// <summary>
        /// Returned by GapWidth whenever the stored width is negative, that is, not set.
        /// </summary>
        internal const int DefaultGapWidth = 150;
        /// <summary>
        /// Returned by GapDepth whenever the stored depth is negative, that is, not set.
        /// </summary>
        internal const int DefaultGapDepth = 150;
        internal const int DefaultDepthPercent = 100;
        internal const int DefaultHeightPercent = 100;
        internal const int DefaultSecondPlotSize = 50;
        internal const int DefaultSeriesOverlap = 100;
        /// <summary>
        /// Upper bound used by the Perspective setter's range check, so valid perspectives run from
        /// 0 to 120 inclusive.
        /// </summary>
        internal const int MaxPerspective = 120;

        #endregion // Constants

        #region BitValues

        /// <summary>
        /// Boolean chart settings packed into the single _bits field. Each member is a distinct
        /// power of two, so GetBit and SetBit can test, set and clear one flag without disturbing
        /// the others.
        /// </summary>
        [Flags()]
        private enum BitValues : short
        {
            AutoScaling     = 0x0001,
            /// <summary>
            /// Set by BeginInitialize and cleared by EndInitialize; while set, transactions are not
            /// opened, OnPropertyChanged does nothing and type-transition and series checks return
            /// early.
            /// </summary>
            IsInitializing  = 0x0002,
            PlotByRows      = 0x0004,
            PlotVisibleOnly = 0x0008,
            RightAngleAxes  = 0x0010,
            VaryColors      = 0x0020,
        }
        #endregion // BitValues

        #region Explicit interface implementations

        /// <summary>
        /// Returns the chart itself, so code that asks any IChartObject for its chart ends here
        /// when the object is the chart.
        /// </summary>
        WorksheetChart IChartObject.Chart
        {
            get { return this; }
        }

        /// <summary>
        /// Runs after every property stored through SetProperty or SetBooleanProperty. It acts only
        /// when a workbook is reachable, the workbook is not loading and the chart is not
        /// initializing, so values set during load or during a batched rebuild keep the round-trip
        /// data captured at load time.
        /// </summary>
        void IChartObject.OnPropertyChanged()
        {
            // Workbook is an explicit interface member, so the chart must be cast to reach it.
            var wb = ((IWorkbookProvider)this).Workbook;
            if ( wb != null && !wb.IsLoading && !IsInitializing )
            {
                // Re-verify that the chart type is supported
                var sheet = this.Sheet;
                // The sheet can be null before the chart is attached; then the Unknown-type check
                // is skipped, which matches VerifyChartType treating a missing workbook as
                // allowed.
                if ( sheet != null )
                    VerifyChartType(sheet, this.ChartType);

                // Clear the round-trip data
                this.Excel2003RoundTripData = null;
                // Only Data and UserShape are cleared; ColorStyle and Style stay, so
                // ShouldRoundTripChartStyles can still be true after an edit while
                // ShouldRoundTripChartPart becomes false.
                if ( _excel2007RoundTripData != null )
                {
                    _excel2007RoundTripData.Data = null;
                    _excel2007RoundTripData.UserShape = null;
                }
            }
        }

        /// <summary>
        /// Answers whether any series, axis or title formula points into the given region, checking
        /// those parts in that order and returning true at the first hit. Parts that were never
        /// created are null and contribute nothing, so a fresh chart answers false.
        /// </summary>
        bool IChartObject.IsReferencingAnythingInRegion(Worksheet ws, WorksheetRegionAddress region)
        {
            // Reads the backing fields rather than the properties so that the check never creates
            // an empty collection as a side effect.
            if ( _seriesCollection != null && _seriesCollection.IsReferencingAnythingInRegionImpl(ws, region) )
                return true;

            if ( _axisCollection != null && _axisCollection.IsReferencingAnythingInRegionImpl(ws, region) )
                return true;

            if ( _chartTitle != null && _chartTitle.IsReferencingAnythingInRegionImpl(ws, region) )
                return true;

            return false;
        }

        /// <summary>
        /// Hands every formula held by series, axes and title to the callback, in that order; parts
        /// that do not exist yet are skipped rather than created.
        /// </summary>
        void IChartObject.IterateFormulas(Action<Sheet, Formula> callback)
        {
            if ( _seriesCollection != null )
                _seriesCollection.IterateFormulasImpl(callback);

            if ( _axisCollection != null )
                _axisCollection.IterateFormulasImpl(callback);

            if ( _chartTitle != null )
                _chartTitle.IterateFormulasImpl(callback);
        }

        /// <summary>
        /// Forwards a cell shift to the series, axes and title so each can move the cell references
        /// in its formulas; null parts are skipped.
        /// </summary>
        void IChartObject.OnShiftRegion(Action<IChartObject, object> callback, CellShiftOperation shiftOperation, ICellShiftOperationOverride operationOverride)
        {
            if ( _seriesCollection != null )
                _seriesCollection.OnShiftRegionImpl(callback, shiftOperation, operationOverride);

            if ( _axisCollection != null )
                _axisCollection.OnShiftRegionImpl(callback, shiftOperation, operationOverride);

            if ( _chartTitle != null )
                _chartTitle.OnShiftRegionImpl(callback, shiftOperation, operationOverride);
        }

        object IChartObject.UndoShift(object context)
        {
            // This is a no-op at this time, because the Series does not maintain backup data on
            // the references. But instead, extracts the info from the backing formulas, which
            // are maintained by other entities.

            return null;
        }

        /// <summary>
        /// Called when a worksheet is removed so the series, axes and title can check their
        /// formulas against it; only existing parts are visited.
        /// </summary>
        void IChartObject.VerifyFormulas(Worksheet removedWorksheet)
        {
            if ( _seriesCollection != null )
                _seriesCollection.VerifyFormulasImpl(removedWorksheet);

            if ( _axisCollection != null )
                _axisCollection.VerifyFormulasImpl(removedWorksheet);

            if ( _chartTitle != null )
                _chartTitle.VerifyFormulasImpl(removedWorksheet);
        }
        #endregion // Explicit interface implementations

        #region ChangeInfos

        #region Change Ids

        /// <summary>
        /// Indexes into the static _ChangeInfos table, one per property that reports changes. Each
        /// ID must be unique and below NextID; a new reported property needs a new ID, a larger
        /// NextID and an entry in CreateChangeInfos.
        /// </summary>
        private const int AutoScalingID = 0;
        private const int BarShapeID = 1;
        private const int ChartTitleID = 2;
        private const int ChartTypeID = 3;
        private const int DepthPercentID = 4;
        private const int DisplayBlanksAsID = 5;
        private const int DoughnutHoleSizeID = 6;
        private const int DropLinesID = 7;
        private const int FirstSliceAngleID = 8;
        private const int GapDepthID = 9;
        private const int GapWidthID = 10;
        private const int HeightPercentID = 11;
        private const int HighLowLinesID = 12;
        private const int LegendID = 13;
        private const int PerspectiveID = 14;
        private const int PlotVisibleOnlyID = 15;
        private const int RightAngleAxesID = 16;
        private const int RotationXID = 17;
        private const int RotationYID = 18;
        private const int SecondPlotSizeID = 19;
        private const int SeriesLinesID = 20;
        private const int SeriesOverlapID = 21;
        private const int UpDownBarsID = 22;
        private const int VaryColorsID = 23;

        /// <summary>
        /// Size of the change table: the highest ID, 23, plus one gives 24 slots.
        /// </summary>
        private const int NextID = 24;
        #endregion // Change Ids

        #region LegendChangeContext

        /// <summary>
        /// Change context for legend swaps. It captures the chart, a legend and a snapshot of that
        /// legend's entries; Undo puts those back and reports the opposite swap, so each undo can
        /// itself be undone. It implements the workbook and sheet provider interfaces by delegating
        /// to the chart so the change machinery can locate both.
        /// </summary>
        private struct LegendChangeContext : IChangeInfoContext , IWorkbookProvider , ISheetProvider
        {
            internal readonly WorksheetChart _chart;
            internal readonly Legend _legend;
            /// <summary>
            /// Snapshot of the captured legend's entries; null when that legend had none or when no
            /// legend was captured.
            /// </summary>
            internal readonly LegendEntry[] _entries;

            internal LegendChangeContext(WorksheetChart chart, Legend legend, LegendEntry[] entries)
            {
                _chart = chart;
                _legend = legend;
                _entries = entries;
            }

            /// <summary>
            /// Swaps the captured legend back into the chart. The legend being replaced and its
            /// entries are snapshotted first, then the captured legend is installed and refilled,
            /// and finally a new context holding the replaced legend is reported so the reverse
            /// swap is recorded as a change too.
            /// </summary>
            public void Undo()
            {
                var oldLegend = _chart._legend;
                // The entries are copied to an array before anything changes, because the current
                // legend's collection may be refilled by a later undo.
                var oldEntries = oldLegend != null ? oldLegend.LegendEntries.ToArray() : null;
                // Assigns the field directly, so the Legend setter's ownership checks, Initialize
                // calls and entry clearing do not run here.
                _chart._legend = _legend;

                // A null captured legend means the chart had no legend; then there is nothing to
                // refill and the chart simply ends up without one.
                if ( _legend != null )
                    _legend.LegendEntries.ReplaceEntries(_entries);

                // The slot at LegendID was built by CreateLegendChangeInfo with object values, so
                // this cast matches that entry's generic type.
                var info = (ChangeInfo<LegendChangeContext, object>)_ChangeInfos[LegendID];
                var ctx = new LegendChangeContext(_chart, oldLegend, oldEntries);
                // No old or new value is passed; the whole state travels in the context, which the
                // Legend entry's setter turns back into an Undo call.
                info.OnChange(ctx, null, null);
            }

            public Workbook Workbook { get { return ((IWorkbookProvider)_chart).Workbook; } }

            public Sheet Sheet { get { return _chart.Sheet; } }

            /// <summary>
            /// The chart is reported as the source of legend changes, not the legend.
            /// </summary>
            public object Source { get { return _chart; } }
        }
        #endregion // LegendChangeContext

        /// <summary>
        /// Wraps the generic ChangeInfo constructor for properties whose target is the chart
        /// itself. By default an entry is undoable and requires the FormatCells worksheet
        /// permission.
        /// </summary>
        private static ChangeInfo CreateChangeInfo<TValue>(
            string name,
            ExcelChangeAction changeType,
            Func<WorksheetChart, TValue> getter,
            Action<WorksheetChart, TValue> setter,
            Action<WorksheetChart, TValue> setterCore = null,
            bool isUndoable = true,
            WorksheetPermissions permissionsRequired = WorksheetPermissions.FormatCells)
        {
            return new ChangeInfo<WorksheetChart, TValue>(name, changeType, getter, setter, setterCore, isUndoable, permissionsRequired);
        }

        /// <summary>
        /// Same as CreateChangeInfo but with LegendChangeContext as the target, plus a
        /// transactional flag that the Legend entry sets to false.
        /// </summary>
        private static ChangeInfo CreateLegendChangeInfo<TValue>(
            string name,
            ExcelChangeAction changeType,
            Func<LegendChangeContext, TValue> getter,
            Action<LegendChangeContext, TValue> setter,
            Action<LegendChangeContext, TValue> setterCore = null,
            bool isUndoable = true,
            bool isTransactional = false,
            WorksheetPermissions permissionsRequired = WorksheetPermissions.FormatCells)
        {
            return new ChangeInfo<LegendChangeContext, TValue>(name, changeType, getter, setter, setterCore, isUndoable, permissionsRequired, isTransactional);
        }

        /// <summary>
        /// Builds the table of change entries, one per ID, each pairing a getter with a setter that
        /// calls the chart's public property. It runs once from the static constructor; any ID left
        /// without an entry keeps a null slot.
        /// </summary>
        private static ChangeInfo[] CreateChangeInfos()
        {
            var changeInfos = new ChangeInfo[NextID];

            // The setter lambdas go through the public properties, so reapplying a stored value
            // repeats the full setter path, including range checks and change reporting.
            ChangeInfo.PopulateArray(changeInfos, AutoScalingID, CreateChangeInfo<bool>(
                "AutoScaling",
                ExcelChangeAction.ChartModify,
                (d) => { return d.AutoScaling; },
                (d, v) => { d.AutoScaling = v; }));
            ChangeInfo.PopulateArray(changeInfos, BarShapeID, CreateChangeInfo<BarShape?>(
                "BarShape",
                ExcelChangeAction.ChartModify,
                (d) => { return d.BarShape; },
                (d, v) => { d.BarShape = v; }));
            ChangeInfo.PopulateArray(changeInfos, ChartTitleID, CreateChangeInfo<ChartTitle>(
                "ChartTitle",
                ExcelChangeAction.ChartModify,
                (d) => { return d.ChartTitle; },
                (d, v) => { d.ChartTitle = v; }));
            ChangeInfo.PopulateArray(changeInfos, ChartTypeID, CreateChangeInfo<ChartType>(
                "ChartType",
                ExcelChangeAction.ChartModify,
                (d) => { return d.ChartType; },
                (d, v) => { d.ChartType = v; }));
            ChangeInfo.PopulateArray(changeInfos, DepthPercentID, CreateChangeInfo<int>(
                "DepthPercent",
                ExcelChangeAction.ChartModify,
                (d) => { return d.DepthPercent; },
                (d, v) => { d.DepthPercent = v; }));
            ChangeInfo.PopulateArray(changeInfos, DisplayBlanksAsID, CreateChangeInfo<DisplayBlanksAs>(
                "DisplayBlanksAs",
                ExcelChangeAction.ChartModify,
                (d) => { return d.DisplayBlanksAs; },
                (d, v) => { d.DisplayBlanksAs = v; }));
            ChangeInfo.PopulateArray(changeInfos, DoughnutHoleSizeID, CreateChangeInfo<int>(
                "DoughnutHoleSize",
                ExcelChangeAction.ChartModify,
                (d) => { return d.DoughnutHoleSize; },
                (d, v) => { d.DoughnutHoleSize = v; }));
            ChangeInfo.PopulateArray(changeInfos, DropLinesID, CreateChangeInfo<ChartDropLines>(
                "DropLines",
                ExcelChangeAction.ChartModify,
                (d) => { return d.DropLines; },
                (d, v) => { d.DropLines = v; }));
            ChangeInfo.PopulateArray(changeInfos, GapDepthID, CreateChangeInfo<int>(
                "GapDepth",
                ExcelChangeAction.ChartModify,
                (d) => { return d.GapDepth; },
                (d, v) => { d.GapDepth = v; }));
            ChangeInfo.PopulateArray(changeInfos, GapWidthID, CreateChangeInfo<int>(
                "GapWidth",
                ExcelChangeAction.ChartModify,
                (d) => { return d.GapWidth; },
                (d, v) => { d.GapWidth = v; }));
            ChangeInfo.PopulateArray(changeInfos, FirstSliceAngleID, CreateChangeInfo<int>(
                "FirstSliceAngle",
                ExcelChangeAction.ChartModify,
                (d) => { return d.FirstSliceAngle; },
                (d, v) => { d.FirstSliceAngle = v; }));
            ChangeInfo.PopulateArray(changeInfos, HeightPercentID, CreateChangeInfo<int>(
                "HeightPercent",
                ExcelChangeAction.ChartModify,
                (d) => { return d.HeightPercent; },
                (d, v) => { d.HeightPercent = v; }));
            ChangeInfo.PopulateArray(changeInfos, HighLowLinesID, CreateChangeInfo<ChartHighLowLines>(
                "HighLowLines",
                ExcelChangeAction.ChartModify,
                (d) => { return d.HighLowLines; },
                (d, v) => { d.HighLowLines = v; }));
            // The Legend entry carries no value: its getter always returns null and its setter
            // calls Undo on the context, so applying the stored change swaps the legend back
            // instead of assigning a value.
            ChangeInfo.PopulateArray(changeInfos, LegendID, CreateLegendChangeInfo<object>(
                "Legend",
                ExcelChangeAction.ChartModify, 
                (d) => { return null; },
                (d, v) => { d.Undo(); },
                isTransactional: false));
            ChangeInfo.PopulateArray(changeInfos, PerspectiveID, CreateChangeInfo<int>(
                "Perspective",
                ExcelChangeAction.ChartModify,
                (d) => { return d.Perspective; },
                (d, v) => { d.Perspective = v; }));
            ChangeInfo.PopulateArray(changeInfos, PlotVisibleOnlyID, CreateChangeInfo<bool>(
                "PlotVisibleOnly",
                ExcelChangeAction.ChartModify,
                (d) => { return d.PlotVisibleOnly; },
                (d, v) => { d.PlotVisibleOnly = v; }));
            ChangeInfo.PopulateArray(changeInfos, RightAngleAxesID, CreateChangeInfo<bool>(
                "RightAngleAxes",
                ExcelChangeAction.ChartModify,
                (d) => { return d.RightAngleAxes; },
                (d, v) => { d.RightAngleAxes = v; }));
            ChangeInfo.PopulateArray(changeInfos, RotationXID, CreateChangeInfo<int>(
                "RotationX",
                ExcelChangeAction.ChartModify,
                (d) => { return d.RotationX; },
                (d, v) => { d.RotationX = v; }));
            ChangeInfo.PopulateArray(changeInfos, RotationYID, CreateChangeInfo<int>(
                "RotationY",
                ExcelChangeAction.ChartModify,
                (d) => { return d.RotationY; },
                (d, v) => { d.RotationY = v; }));
            ChangeInfo.PopulateArray(changeInfos, SecondPlotSizeID, CreateChangeInfo<int>(
                "SecondPlotSize",
                ExcelChangeAction.ChartModify,
                (d) => { return d.SecondPlotSize; },
                (d, v) => { d.SecondPlotSize = v; }));
            ChangeInfo.PopulateArray(changeInfos, SeriesLinesID, CreateChangeInfo<ChartSeriesLines>(
                "SeriesLines",
                ExcelChangeAction.ChartModify,
                (d) => { return d.SeriesLines; },
                (d, v) => { d.SeriesLines = v; }));
            ChangeInfo.PopulateArray(changeInfos, SeriesOverlapID, CreateChangeInfo<int>(
                "SeriesOverlap",
                ExcelChangeAction.ChartModify,
                (d) => { return d.SeriesOverlap; },
                (d, v) => { d.SeriesOverlap = v; }));
            ChangeInfo.PopulateArray(changeInfos, UpDownBarsID, CreateChangeInfo<UpDownBars>(
                "UpDownBars",
                ExcelChangeAction.ChartModify,
                (d) => { return d.UpDownBars; },
                (d, v) => { d.UpDownBars = v; }));
            ChangeInfo.PopulateArray(changeInfos, VaryColorsID, CreateChangeInfo<bool>(
                "VaryColors",
                ExcelChangeAction.ChartModify,
                (d) => { return d.VaryColors; },
                (d, v) => { d.VaryColors = v; }));

            // Every ID from 0 to 23 has been populated above, once each, so the returned table has
            // no gaps.
            return changeInfos;
        }
        #endregion // ChangeInfos

        #region Members

        /// <summary>
        /// DefaultBitValues is a static readonly field that nothing assigns, so it holds zero and
        /// every flag, including VaryColors and AutoScaling, starts false until set.
        /// </summary>
        private BitValues _bits = DefaultBitValues;

        private AxisCollection _axisCollection;
        private Wall _backWall;
        private BarShape? _barShape;
        private ChartArea _chartArea;
        private ChartTitle _chartTitle;
        /// <summary>
        /// A new chart starts as an area chart until ChartType is set.
        /// </summary>
        private ChartType _chartType = ChartType.Area;
        /// <summary>
        /// Starts at 100, the middle of the allowed 20 to 2000 range.
        /// </summary>
        private int _depthPercent = 100;
        private ChartDropLines _dropLines;
        /// <summary>
        /// Blank cells are interpolated unless DisplayBlanksAs is set.
        /// </summary>
        private DisplayBlanksAs _displayBlanksAs = DisplayBlanksAs.Interpolated;
        private Wall _floor;
        /// <summary>
        /// A first slice angle of 0, within the 0 to 360 range the setter accepts.
        /// </summary>
        private int _firstSliceAngle;
        private int _doughnutHoleSize = 50;
        /// <summary>
        /// Negative means not set: the GapDepth getter then reports DefaultGapDepth and
        /// GapDepthResolved reports null.
        /// </summary>
        private int _gapDepth = -1;
        /// <summary>
        /// Negative means not set, read the same way as _gapDepth by GapWidth and GapWidthResolved.
        /// </summary>
        private int _gapWidth = -1;
        private int _heightPercent = 100;
        private ChartHighLowLines _highLowLines;
        private Legend _legend;
        /// <summary>
        /// Perspective starts at 0, the bottom of the 0 to MaxPerspective range.
        /// </summary>
        private int _perspective;
        private PlotArea _plotArea;
        private int _rotationX = 15;
        private int _rotationY = 20;
        private int _secondPlotSize = 50;
        private SeriesCollection _seriesCollection;
        private ChartSeriesLines _seriesLines;
        /// <summary>
        /// Overlap starts at 0; InitializeDefaultValues sets 100 for stacked column charts and type
        /// transitions between clustered and stacked move it.
        /// </summary>
        private int _seriesOverlap;
        private Wall _sideWall;
        private UpDownBars _upDownBars;
        private Wall _wall;
        /// <summary>
        /// Sheet override used while BeginInitialize was given a sheet; EndInitialize clears it so
        /// the base sheet is reported again.
        /// </summary>
        private Sheet _tempSheet;
        /// <summary>
        /// Created on first access through ComboChartGroups; the lookup and remove methods treat
        /// null as empty instead of creating it.
        /// </summary>
        private ComboChartGroupCollection _comboChartGroups;
        /// <summary>
        /// Cached theme-colored fills, each created and attached to this chart on first access and
        /// reused afterwards.
        /// </summary>
        private ChartSolidFill _solidFill_Dark1;
        private ChartSolidFill _solidFill_Light1;
        private ChartSolidFill _solidFill_Accent1;
        private ChartEmptyFill _emptyFill;

        private static readonly BitValues DefaultBitValues;
        /// <summary>
        /// One table shared by all charts, indexed by the ID constants above.
        /// </summary>
        private static readonly ChangeInfo[] _ChangeInfos;

        #endregion // Members

        #region Constructor

        /// <summary>
        /// Builds the shared change table once, before any chart instance or static member is used.
        /// </summary>
        static WorksheetChart()
        {
            _ChangeInfos = CreateChangeInfos();
        }
        /// <summary>
        /// Initializes a new instance of the <see cref="WorksheetChart"/> class.
        /// </summary>
        internal WorksheetChart()
        {
        }
        #endregion // Constructor

        #region Base Class Overrides

        /// <summary>
        /// Double dispatch for shape visitors: the visitor receives this object typed as a chart.
        /// </summary>
        internal override TResult Accept<TArg, TResult>(IWorksheetShapeVisitor<TArg, TResult> visitor, TArg argument = default(TArg))
        {
            return visitor.VisitWorksheetChart(this, argument);
        }

        /// <summary>
        /// Used when a loaded shape is recognised as a chart; the option flags of the loaded shape
        /// record are kept so they can be written back.
        /// </summary>
        internal WorksheetChart(UnknownShape unknownShape)
            : base(unknownShape)
        {
            this.shapeRecordOptionFlags = unknownShape.ShapeRecordOptionFlags;
        }

        // Chart specific option flags that are round-tripped from the loaded shape.
        internal uint ShapeRecordOptionFlags
        {
            get { return this.shapeRecordOptionFlags; }
        }

        /// <summary>
        /// Null means no 2007-format preset shape type applies to a chart.
        /// </summary>
        internal override ST_ShapeType? Type2007
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// In the 2003 format a chart is stored with the chart shape type.
        /// </summary>
        internal override ShapeType? Type2003
        {
            get
            {
                return ShapeType.Name03_ExcelChart;
            }
        }

        /// <summary>
        /// Always throws, so a chart shape can never change orientation.
        /// </summary>
        internal override void VerifyOrientationChange()
        {
            throw new InvalidOperationException(Utilities.GetString("LE_InvalidOperationException_ShapeCantChangeOrientation"));
        }
        #endregion // Base Class Overrides

        #region Public Methods

        #region SetSourceData
        /// <summary>
        /// Sets the source data with defaults to use for the specified series chart types.
        /// </summary>
        /// <param name="dataRange"></param>
        /// <param name="seriesChartTypes"></param>
        /// <param name="plotByRows"></param>
        /// <param name="cellReferenceMode"></param>
        public void SetComboChartSourceData(string dataRange, ChartType[] seriesChartTypes, bool plotByRows = false, CellReferenceMode? cellReferenceMode = null)
        {
            // Only combo charts accept per-series chart types here; any other type throws before
            // anything changes.
            if (this.ChartType != ChartType.Combo)
                throw new Exception(Utilities.GetString("LE_WorksheetChart_SetComboChartSourceData_NotAComboChart", this.ChartType));

            // use the default chart types if none were specified
            if (seriesChartTypes == null || seriesChartTypes.Length == 0)
                seriesChartTypes = new ChartType[] { ChartType.ColumnClustered, ChartType.Line };

            // An empty or null list of types was replaced above by column-clustered plus line, so
            // the helper always receives at least two types here.
            this.SetSourceDataHelper(dataRange, plotByRows, cellReferenceMode, seriesChartTypes);
        }

        /// <summary>
        /// Sets the source data with defaults to use for the specified series chart types.
        /// </summary>
        /// <param name="dataRange"></param>
        /// <param name="plotByRows"></param>
        /// <param name="cellReferenceMode"></param>
        public void SetSourceData(string dataRange, bool plotByRows = false, CellReferenceMode? cellReferenceMode = null)
        {
            // for combo charts we need to provide them at least a default chart type combo and line
            ChartType[] seriesChartTypes = null;

            // A combo chart cannot take data without per-series types, so SetSourceData supplies
            // the same column-clustered plus line pair as SetComboChartSourceData.
            if (this.ChartType == ChartType.Combo)
                seriesChartTypes = new ChartType[] { ChartType.ColumnClustered, ChartType.Line };

            this.SetSourceDataHelper(dataRange, plotByRows, cellReferenceMode, seriesChartTypes);
        }

        /// <summary>
        /// Provides an optional list of chart types to apply to the series for combo charts.
        /// </summary>
        private void SetSourceDataHelper(
            string dataRange, 
            bool plotByRows, 
            CellReferenceMode? cellReferenceMode,
            ChartType[] seriesChartTypes)
        {
            // Runs in stages: validate the arguments, split the range into per-line regions before
            // any change, open a transaction, ensure axes, detect header lines and label splits,
            // clear and rebuild the series, apply combo types, then run type-specific finishing. A
            // range that yields no regions returns before the transaction opens, leaving the chart
            // untouched.
            VerifyIsMutable();

            var chartType = this.ChartType;

            bool isChartEx = IsChartEx(chartType);

            // ChartEx types always read the data by column, whatever the caller passed.
            if (isChartEx)
                plotByRows = false;

            Core.Utilities.VerifyNotNull(dataRange, "dataRange");

            if (cellReferenceMode.HasValue)
                Utilities.VerifyEnumValue(cellReferenceMode.Value, "cellReferenceMode");

            ComboChartGroupValidationResult comboChartGroupValidation = null;

            // Per-series types are accepted only for combo charts, and every type must belong to
            // the combo set and fit into the available axis groups.
            if (seriesChartTypes != null && seriesChartTypes.Length > 0)
            {
                if (chartType != ChartType.Combo)
                {
                    throw new Exception(Utilities.GetString("LE_WorksheetChart_SetComboChartSourceData_SeriesChartTypesNotSupported", chartType));
                }
                else if (IsValidForComboChart(seriesChartTypes, out ChartType[] invalidChartTypes) == false)
                {
                    // Lists every distinct invalid type in the message, comma separated.
                    throw new Exception(Utilities.GetString("LE_WorksheetChart_SetComboChartSourceData_InvalidChartTypes", Utilities.StringifyChartTypes(invalidChartTypes, ", ")));
                }
                else
                {
                    // The analyzer decides whether the types fit the available axes; when it
                    // returns a normalized array, that array replaces the caller's for the rest of
                    // the method.
                    comboChartGroupValidation = ComboChartGroupValidator.Analyze(seriesChartTypes, allowMultipleCategorising: true);
                    
                    if (!comboChartGroupValidation.IsValid)
                        throw new NotSupportedException(Utilities.GetString("LE_WorksheetChart_SetSourceData_TooManyAxes"));

                    if (comboChartGroupValidation.Normalized != null)
                        seriesChartTypes = comboChartGroupValidation.Normalized;
                }
            }

            Sheet sheet = this.Sheet;
            // An explicit reference mode wins; otherwise the workbook's current mode is used to
            // parse the range text.
            CellReferenceMode mode = cellReferenceMode ?? sheet.Workbook.CellReferenceMode;
            // Splitting on commas only counts the ranges; rangeCount is used to scale the text
            // thresholds below and is at least 1. For "A1:A5,C1:C5" it is 2.
            string[] ranges = dataRange.Split(',');
            int rangeCount = Math.Max(1, ranges != null ? ranges.Length : 1);
            // Receives the value SplitRegions passes to its first callback; detection runs only
            // when it exceeds 1, and series are added only when it exceeds the header line count.
            int extent = 0;

            // execute the processing here as a prepass step so any errors will kick back to the calling application
            List<Tuple<Worksheet, WorksheetRegionAddress, string>> splits = new List<Tuple<Worksheet, WorksheetRegionAddress, string>>();
            // Parsing runs before the transaction opens, so any exception from a malformed range
            // is thrown while the chart is unchanged. Each reported region whose worksheet is not
            // null becomes a tuple of worksheet, data address and reference name, in the order
            // reported.
            Utilities.SplitRegions(sheet, dataRange, plotByRows, false, null, mode, 
                (x) => { extent = x; },
                () => { },
                (rgnWS, lineLocationAddress, dataAddress, rgnName) =>
                {
                    if (rgnWS != null)
                    {
                        splits.Add(Tuple.Create<Worksheet, WorksheetRegionAddress, string>(rgnWS, dataAddress, rgnName));
                    }
                });

            // if those errors didn't trigger any exceptions and we don't have anything, return without doing anything
            if (splits.Count == 0)
                return;

            // Null when the chart is initializing or the workbook has no owner;
            // OnTransactionalChangeEnd ignores a null value.
            object returnValue = OnTransactionalChangeBegin(ExcelChangeAction.ChartModify);
            // Makes sure the axes the current type needs exist before any series is added to them.
            VerifyAxes();

            bool isXYScatter = false;
            bool isBubble = false;

            // Scatter and bubble types read their splits differently from other types, so the
            // family is settled once here.
            switch (chartType)
            {
                case ChartType.XYScatter:
                case ChartType.XYScatterSmooth:
                case ChartType.XYScatterSmoothNoMarkers:
                case ChartType.XYScatterLines:
                case ChartType.XYScatterLinesNoMarkers:
                    isXYScatter = true;
                    break;

                case ChartType.Bubble:
                case ChartType.Bubble3DEffect:
                    isBubble = true;
                    break;
            }

            // Look through the regions to see if the first few rows or first few columns start with
            // blank cells in which case they are the header lines and series names.
            int headerLineCount = 0;
            // Header lines run across every split at its start, such as a first row of series
            // titles; label splits are leading splits used as category labels.
            int seriesNameCount = 0;

            // With one line or fewer there is nothing to split into header and data, so both
            // counts stay 0.
            if (extent > 1)
            {
                for (int i = 0; i < splits.Count; i++)
                {
                    var tuple = splits[i];

                    if (tuple.Item1 == null)
                        break;

                    // The first split fixes how many blank cells at the start mark a header.
                    // Example: columns A, B, C where A1 is blank, A2:A5 hold labels and B1 and C1
                    // hold titles; A gives 1, so headerLineCount is 1 and column A is a label
                    // split; B gives 0, which is below 1, so the scan stops.
                    int count = this.CountBlankCellsAtStart(tuple.Item1, tuple.Item2);

                    if (i == 0)
                    {
                        // If the first split starts with a value, no blank-based header exists and
                        // the text-based checks below take over.
                        if (count == 0)
                            break;

                        headerLineCount = count;
                        seriesNameCount = 1;
                    }
                    else
                    {
                        // A later split counts as another label split only if it starts with at
                        // least as many blanks as the first.
                        if (count < headerLineCount)
                            break;

                        seriesNameCount++;
                    }
                }

                // without blank leading cells, leading lines that are mostly text are treated as header lines
                if (headerLineCount == 0)
                {
                    // Without leading blanks, each of the first lines across all splits is tested
                    // for text. The header region is the first line spanning as many cells as
                    // there are splits, one per split.
                    var firstSplit = splits[0];
                    var firstAddress = firstSplit.Item2;
                    var headerRegion = plotByRows
                        ? firstAddress.WithLastColumnIndex(firstAddress.FirstColumnIndex).WithLastRowIndex(firstAddress.FirstRowIndex + splits.Count - 1)
                        : firstAddress.WithLastRowIndex(firstAddress.FirstRowIndex).WithLastColumnIndex((short)(firstAddress.FirstColumnIndex + splits.Count - 1));
                    // Counting one line fewer than the split's length keeps at least one line as
                    // data even if every line is mostly text.
                    int lineCount = plotByRows ? firstAddress.Width - 1 : firstAddress.Height - 1;
                    // A line is a header if at least about half its cells hold text, scaled down
                    // by the number of ranges. Example: 4 splits in 1 range give a threshold of
                    // 4.001 / 2 = 2.0005, so a line needs 3 text cells out of 4; 2 ends the scan.
                    double threshold = Math.Max(1d, (splits.Count + 0.001) / (2 * rangeCount));

                    for (int i = 0; i < lineCount; i++)
                    {
                        var line = plotByRows
                            ? headerRegion.WithFirstColumnIndex((short)(headerRegion.FirstColumnIndex + i)).WithLastColumnIndex((short)(headerRegion.FirstColumnIndex + i))
                            : headerRegion.WithFirstRowIndex(headerRegion.FirstRowIndex + i).WithLastRowIndex(headerRegion.FirstRowIndex + i);

                        // The scan stops at the first line below the threshold, so only an
                        // unbroken run of leading text lines counts.
                        if (this.CountCellsWithStrings(firstSplit.Item1, line) < threshold)
                            break;

                        headerLineCount++;
                    }
                }

                // likewise leading splits that are mostly text are treated as series names
                if (headerLineCount == 0 && seriesNameCount == 0)
                {
                    // Only reached when no header line was found at all, so headerLineCount is 0
                    // inside this block and the offsets below add nothing.
                    var firstSplit = splits[0];
                    var firstAddress = firstSplit.Item2;
                    var dataRegion = plotByRows
                        ? firstAddress.WithFirstColumnIndex((short)(firstAddress.FirstColumnIndex + headerLineCount))
                        : firstAddress.WithFirstRowIndex(firstAddress.FirstRowIndex + headerLineCount);
                    // Number of cells along one split; a split with no cells skips the test.
                    int cellCount = plotByRows ? dataRegion.Width - headerLineCount : dataRegion.Height - headerLineCount;

                    if (cellCount > 0)
                    {
                        // Same rule as the header threshold, over the cells of one split. Example:
                        // 5 cells per split and 1 range give 5.001 / 2 = 2.5005, so 3 text cells
                        // are needed.
                        double threshold = Math.Max(1d, (cellCount + 0.001) / (2 * rangeCount));

                        // Stops one short of the split count so at least one split is always left
                        // to hold values.
                        for (int i = 0; i < splits.Count - 1; i++)
                        {
                            var line = plotByRows
                                ? dataRegion.WithFirstRowIndex(dataRegion.FirstRowIndex + i).WithLastRowIndex(dataRegion.FirstRowIndex + i)
                                : dataRegion.WithFirstColumnIndex((short)(dataRegion.FirstColumnIndex + i)).WithLastColumnIndex((short)(dataRegion.FirstColumnIndex + i));

                            // Each tested line is a whole split, taken at the next column (or row)
                            // over the same cells as the first split; the run of label splits ends
                            // at the first one below the threshold.
                            if (this.CountCellsWithStrings(firstSplit.Item1, line) < threshold)
                                break;

                            seriesNameCount++;
                        }
                    }
                }
            }

            // Existing series are removed even when the checks below add no new ones, so a range
            // holding only headers or labels leaves the chart empty.
            SeriesCollection.Clear();

            // if the range holds nothing but header lines or series names then no series are added
            if (headerLineCount < extent && seriesNameCount < splits.Count)
            {
                // Initialization mode lets series be added without the per-change checks; the
                // finally block guarantees it is switched off even if adding throws.
                this.BeginInitialize();

                try
                {
                    if (isChartEx)
                    {
                        // ChartEx types build one series from all the splits.
                        AddSeriesForSplits_ChartEx(this, sheet, splits, chartType);
                    }
                    else
                    {
                        // Every series first gets the chart's own type; combo charts then
                        // overwrite it per series below.
                        SeriesType seriesType = Utilities.ToSeriesType(chartType);
                        // now populate series
                        this.AddSeriesForSplits(plotByRows, sheet, isBubble, isXYScatter, splits, headerLineCount, seriesNameCount, chartType, seriesType);

                        // additional steps in case we have a combo chart we need to apply different series types
                        if (seriesChartTypes != null && seriesChartTypes.Length > 0)
                        {
                            // A combo chart needs at least two series to carry different types.
                            // This throws inside the try block, so EndInitialize still runs, and
                            // the transaction opened above is ended before throwing.
                            if (this.SeriesCollection.Count < 2)
                            {
                                this.OnTransactionalChangeEnd(returnValue);
                                throw new Exception(Utilities.GetString("LE_WorksheetChart_SetSourceData_NotEnoughSeries"));
                            }

                            // Axis groups come from the earlier analysis of the requested types,
                            // one per type.
                            var axisGroups = comboChartGroupValidation.GetAxisGroups(seriesChartTypes);

                            // Correct the arrays if we added an additional series
                            ComboChartGroupValidator.CorrectArrays(this.SeriesCollection, ref seriesChartTypes, ref axisGroups);

                            // Series i gets the type, series type and axis group at index i, which
                            // relies on CorrectArrays having made both arrays cover every series.
                            for (int i = 0; i < this.SeriesCollection.Count; i++)
                            {
                                var series = this.SeriesCollection[i];
                                var seriesChartType = seriesChartTypes[i];
                                seriesType = Utilities.ToSeriesType(seriesChartType);
                                var axisGroup = axisGroups[i];

                                series.ChartType = seriesChartType;
                                series.Type = seriesType;
                                series.AxisGroup = axisGroup;
                            }
                        }
                    }
                }
                finally
                {
                    // Cleared before OnAfterSetSourceData runs, which starts its own
                    // initialization block; the flag is a single bit, so blocks must not overlap.
                    this.EndInitialize();
                }
            }

            // do any additional initialization
            this.OnAfterSetSourceData(chartType);

            // Ends the transaction opened above; when the open returned null this does nothing.
            this.OnTransactionalChangeEnd(returnValue);
        }

        /// <summary>
        /// Ensures the secondary axes are in place.
        /// </summary>
        internal void EnsureSecondaryAxes()
        {
            // Adds a secondary category axis and a secondary value axis where missing; axes
            // already present are kept as they are.
            var axes = this.AxisCollection;

            if (axes[AxisType.Category, AxisGroup.Secondary] == null)
                axes.Add(AxisType.Category, AxisGroup.Secondary);

            if (axes[AxisType.Value, AxisGroup.Secondary] == null)
                axes.Add(AxisType.Value, AxisGroup.Secondary);
        }

        /// <summary>
        /// Collects legend entries from the legend first, then one per trendline of each series in
        /// series order. With no legend and no trendlines the list is empty; reading
        /// SeriesCollection creates the collection if it did not exist.
        /// </summary>
        internal List<LegendEntry> GetLegendEntries()
        {
            List<LegendEntry> list = new List<LegendEntry>();

            var legend = this.Legend;

            if (legend != null)
            {
                foreach (var entry in legend.LegendEntries)
                    list.Add(entry);
            }

            foreach (var series in this.SeriesCollection)
            {
                foreach (var trendline in series.TrendlineCollection)
                    list.Add(trendline.LegendEntry);
            }

            return list;
        }

        /// <summary>
        /// Turns the splits into series. For each series up to three splits are gathered:
        /// firstSplit holds the values, secondSplit the x values and thirdSplit the bubble sizes;
        /// seriesOrdinal counts how many splits the current series has taken, and the series is
        /// emitted when it reaches maxSeriesValueSplitOrdinalCount or the last split is reached.
        /// </summary>
        private void AddSeriesForSplits(
            bool plotByRows,
            Sheet sheet, 
            bool isBubble, 
            bool isScatter,
            List<Tuple<Worksheet, WorksheetRegionAddress, string>> splits, 
            int headerLineCount, 
            int seriesNameCount, 
            ChartType? chartType = null, 
            SeriesType? seriesType = null)
        {
            WorksheetRegionAddress? headerAddress = null;
            WorksheetRegionAddress? nameAddress = null;
            int seriesCount = 0;
            Series series;

            const int UnassignedIndex = -1;
            int seriesOrdinal = 0;
            // Label splits hold no data, so only the remaining splits count toward series. With
            // none left the method adds nothing.
            int splitCount = splits.Count - seriesNameCount;

            if ( splitCount == 0 )
                return;

            Tuple<Worksheet, WorksheetRegionAddress, string> firstSplit = null;
            Tuple<Worksheet, WorksheetRegionAddress, string> secondSplit = null;
            Tuple<Worksheet, WorksheetRegionAddress, string> thirdSplit = null;

            // the target index indicates which of the splits should be populated in the loop below as we walk the splits
            // using the ordinal
            int firstSplitTargetIndex = 0;
            // -1 never equals seriesOrdinal, which starts at 0, so a role left unassigned is never
            // filled.
            int secondSplitTargetIndex = UnassignedIndex;
            int thirdSplitTargetIndex = UnassignedIndex;
            // How many splits one series takes; 1 means each data split is its own series.
            int maxSeriesValueSplitOrdinalCount = 1;
            bool isMixedCategory = false;

            // Bubble charts choose roles by split count. Example: 2 splits give one series with
            // values then sizes; 3 splits without labels give x values, values and sizes in that
            // order; 3 splits with labels pair values and sizes.
            if (isBubble)
            {
                switch (splitCount)
                {
                    case 1: // just the values are specified
                        break;
                    case 2: // values and bubble sizes are specified
                        thirdSplitTargetIndex = 1;
                        maxSeriesValueSplitOrdinalCount = 2;
                        break;
                    case 3:
                        if (seriesNameCount == 0)
                        {
                            secondSplitTargetIndex = 0;
                            firstSplitTargetIndex = 1;
                            thirdSplitTargetIndex = 2;
                            maxSeriesValueSplitOrdinalCount = 3;
                        }
                        else
                        {
                            thirdSplitTargetIndex = 1;
                            maxSeriesValueSplitOrdinalCount = 2;
                        }
                        break;
                    // Four or more splits are paired as values and sizes. Example: 5 splits give
                    // an odd count, so the first becomes shared x values and the other 4 make two
                    // (values, sizes) series; 4 splits make two series with no x values.
                    default:
                        // with an odd number of splits the first one holds the x values
                        isMixedCategory = splitCount % 2 != 0;
                        maxSeriesValueSplitOrdinalCount = 2;
                        thirdSplitTargetIndex = 1;
                        break;
                }
            }
            else if (isScatter)
            {
                // without series names the first split holds the x values
                if (splitCount != 1)
                    isMixedCategory = seriesNameCount == 0;
            }
            else
            {
                // the current series value is used in the case of line, bar, area, column, pie, doughnut, etc but not for scatter variants
                firstSplitTargetIndex = 0;
            }

            // Walks every split, label splits included, so that index i lines up with the split
            // positions used for header and name addresses.
            for (int splitIndex = splits.Count, i = 0; i < splitIndex; i++)
            {
                var currSplit = splits[i];
                var splitAddress = currSplit.Item2;

                // The header and label addresses are both derived from the first split's address
                // and reused for every series.
                if (i == 0)
                {
                    // create the header address
                    if (headerLineCount > 0)
                    {
                        if (plotByRows)
                        {
                            // With rows as lines, the header spans the rows of all splits and the
                            // leading headerLineCount columns. Example: splits in rows 1 to 3
                            // starting at column A with 1 header line give A1:A3.
                            var regionAddress = splitAddress.WithLastRowIndex(splitAddress.FirstRowIndex + splits.Count - 1);
                            headerAddress = regionAddress.WithLastColumnIndex((short)(splitAddress.FirstColumnIndex + headerLineCount - 1));
                        }
                        else
                        {
                            // With columns as lines, the header spans the leading headerLineCount
                            // rows across all split columns. Example: splits A1:A5, B1:B5, C1:C5
                            // with 1 header line give A1:C1.
                            var regionAddress = splitAddress.WithLastRowIndex(splitAddress.FirstRowIndex + headerLineCount - 1);
                            headerAddress = regionAddress.WithLastColumnIndex((short)(splitAddress.FirstColumnIndex + splits.Count - 1));
                        }
                    }

                    // create the series name address
                    if (seriesNameCount > 0)
                    {
                        if (plotByRows)
                        {
                            // The label area starts after the header lines and covers the label
                            // splits. With columns as lines in the example above and 1 label split
                            // it is A2:A5.
                            var regionAddress = splitAddress.WithFirstColumnIndex((short)(splitAddress.FirstColumnIndex + headerLineCount));
                            nameAddress = regionAddress.WithLastRowIndex(splitAddress.FirstRowIndex + seriesNameCount - 1);
                        }
                        else
                        {
                            var regionAddress = splitAddress.WithFirstRowIndex(splitAddress.FirstRowIndex + headerLineCount);
                            nameAddress = regionAddress.WithLastColumnIndex((short)(splitAddress.FirstColumnIndex + seriesNameCount - 1));
                        }
                    }
                }

                // the series name splits hold no data
                if (seriesNameCount > 0 && i < seriesNameCount)
                    continue;

                // if the worksheet is null ignore the split
                if (currSplit.Item1 == null)
                    continue;

                // the first split holds the shared x values
                if (isMixedCategory && secondSplit == null)
                {
                    secondSplit = currSplit;
                    continue;
                }

                // The current split fills whichever role its ordinal was assigned; an ordinal
                // matching no role fills nothing.
                if (seriesOrdinal == firstSplitTargetIndex)
                    firstSplit = currSplit;
                else if (seriesOrdinal == secondSplitTargetIndex)
                    secondSplit = currSplit;
                else if (seriesOrdinal == thirdSplitTargetIndex)
                    thirdSplit = currSplit;

                // More splits are needed and some remain, so the ordinal advances instead of
                // emitting. Example, bubble with 2 splits: the first split takes ordinal 0 as
                // values, the ordinal moves to 1, the second split takes the sizes and the series
                // is emitted.
                if (i < splitIndex - 1 && seriesOrdinal < maxSeriesValueSplitOrdinalCount - 1)
                {
                    seriesOrdinal++;
                    continue;
                }

                series = this.SeriesCollection.Add();

                if (chartType != null)
                    series.ChartType = chartType.Value;

                if (seriesType != null)
                    series.Type = seriesType.Value;
            
                // Plot order is the 1-based count of series added so far.
                ++seriesCount;
                series.PlotOrder = seriesCount;

                var xValuesType = XValuesDataType.String;
                string reference = "";

                // Label splits become the category values. A label area more than one line deep,
                // such as two label columns, is treated as a string array.
                if (nameAddress != null)
                {
                    // If the name is more than one row or column then treat the reference as a 
                    // string array
                    if (plotByRows)
                    {
                        if (nameAddress.Value.Height > 1)
                            xValuesType = XValuesDataType.StringArray;
                    }
                    else
                    {
                        if (nameAddress.Value.Width > 1)
                            xValuesType = XValuesDataType.StringArray;
                    }

                    // The sheet prefix is taken from the current split's worksheet and joined to
                    // the label area's A1 text.
                    reference = Utilities.CreateReferenceString(null, currSplit.Item1.Name);

                    series.SetXValues(new XValues(
                        currSplit.Item1, 
                        plotByRows,
                        xValuesType,
                        reference + nameAddress.Value.ToString(false, false, sheet.Workbook.CurrentFormat, CellReferenceMode.A1, null),
                        CellReferenceMode.A1), 
                        true);
                }
                else if (secondSplit != null)
                {
                    // Shared x values with no text cells are treated as a numeric array; any text
                    // makes them plain strings.
                    var countResult = CountCellsWithStrings(secondSplit.Item1, secondSplit.Item2);

                    xValuesType = countResult == 0 ? XValuesDataType.NumericDataTypeArray : XValuesDataType.String;
                    reference = Utilities.CreateReferenceString(null, secondSplit.Item1.Name);

                    series.SetXValues(new XValues(
                        secondSplit.Item1,
                        plotByRows,
                        xValuesType,
                        reference + secondSplit.Item2.ToString(false, false, sheet.Workbook.CurrentFormat, CellReferenceMode.A1, null),
                        CellReferenceMode.A1),
                        true);
                }

                // remove the header lines from the data
                if (headerLineCount > 0)
                {
                    // Header lines are cut from the start of the current split so that later name
                    // and size addresses cover data cells only.
                    if (plotByRows)
                        splitAddress = splitAddress.WithFirstColumnIndex((short)(splitAddress.FirstColumnIndex + headerLineCount));
                    else
                        splitAddress = splitAddress.WithFirstRowIndex(splitAddress.FirstRowIndex + headerLineCount);
                }

                if (firstSplit != null)
                {
                    var valuesAddress = firstSplit.Item2;

                    // The values split is trimmed the same way. Example: C1:C5 with 1 header line
                    // becomes C2:C5.
                    if (headerLineCount > 0)
                        valuesAddress = plotByRows
                            ? valuesAddress.WithFirstColumnIndex((short)(valuesAddress.FirstColumnIndex + headerLineCount))
                            : valuesAddress.WithFirstRowIndex(valuesAddress.FirstRowIndex + headerLineCount);

                    reference = Utilities.CreateReferenceString(null, firstSplit.Item1.Name);

                    series.Values = new SeriesValues(firstSplit.Item1,
                        reference + valuesAddress.ToString(false, false, sheet.Workbook.CurrentFormat, CellReferenceMode.A1, null),
                        CellReferenceMode.A1,
                        SeriesValuesColorBy.NumericalValue);
                }

                // A series is always emitted on the split that fills its last role, and for
                // bubbles that role is the size, so the current split's trimmed address is the
                // size range. The prefix is the last reference built above.
                if (thirdSplit != null)
                {
                    series.BubbleSizes = new SeriesValues(
                        thirdSplit.Item1,
                        reference + splitAddress.ToString(false, false, sheet.Workbook.CurrentFormat, CellReferenceMode.A1, null),
                        CellReferenceMode.A1,
                        SeriesValuesColorBy.NumericalValue);
                }
                
                // The series name comes from the header cells alongside this split: with columns
                // as lines, the header rows clipped to the split's columns. Example: header A1:C1
                // and split C2:C5 give C1:C1.
                if (headerLineCount > 0)
                {
                    WorksheetRegionAddress nameRegion;

                    // the series name is the part of the header above or beside this split
                    if (plotByRows == false)
                    {
                        var address = headerAddress.Value;
                        address = address.WithFirstColumnIndex(splitAddress.FirstColumnIndex);
                        nameRegion = address.WithLastColumnIndex(splitAddress.LastColumnIndex);
                    }
                    else
                    {
                        var address = headerAddress.Value;
                        address = address.WithFirstRowIndex(splitAddress.FirstRowIndex);
                        nameRegion = address.WithLastRowIndex(splitAddress.LastRowIndex);
                    }

                    // The prefix is empty only if neither x values nor values were built for this
                    // series, so the current split's sheet is used.
                    if (string.IsNullOrEmpty(reference))
                        reference = Utilities.CreateReferenceString(null, currSplit.Item1.Name);

                    series.Name = new SeriesName(currSplit.Item1,
                        reference + nameRegion.ToString(false, false, sheet.Workbook.CurrentFormat, CellReferenceMode.A1, null),
                        CellReferenceMode.A1);
                }
                else
                {
                    // Without header lines the series is named by its 1-based split position as
                    // literal text, so the third split, i = 2, is named "3".
                    series.Name = new SeriesName((i + 1).ToString());
                }

                // shared x values are kept for the following series
                if (!isMixedCategory)
                    secondSplit = null;

                // reset for next series
                firstSplit = null;
                // Roles and ordinal reset so the next series starts from ordinal 0; shared x
                // values were kept above when mixed.
                thirdSplit = null;
                seriesOrdinal = 0;
            }
        }

        /// <summary>
        /// Builds the single series used by ChartEx types. Each split is classed by its last cell;
        /// the leading text splits form the x values, the first numeric split forms the values, and
        /// a text cell at the top of the values becomes the series name.
        /// </summary>
        private void AddSeriesForSplits_ChartEx(WorksheetChart chart, Sheet sheet, List<Tuple<Worksheet, WorksheetRegionAddress, string>> splits, ChartType chartType)
        {
            // the data type of the last cell of each split
            SeriesValuesType[] splitTypes = new SeriesValuesType[splits.Count];

            for (int i = 0; i < splits.Count; i++)
            {
                var tuple = splits[i];
                // A blank or non-numeric last cell classes the split as text.
                splitTypes[i] = GetLastCellDataType(tuple.Item1, tuple.Item2);
            }

            int? xValuesSplitIndexMin = null;
            int? xValuesSplitIndexMax = null;

            // the leading text splits hold the x values
            for (int i = 0; i < splitTypes.Length; i++)
            {
                var splitType = splitTypes[i];

                // The run of x-value splits ends at the first split whose last cell is not text.
                if ((i == 0 && splitType == SeriesValuesType.Numeric) || splitType != SeriesValuesType.String)
                    break;

                if (xValuesSplitIndexMin == null)
                    xValuesSplitIndexMin = i;

                xValuesSplitIndexMax = i;
            }

            WorksheetRegionAddress? xValuesAddress = null;
            Sheet xValuesSheet = null;
            string xValuesReference = null;

            if (xValuesSplitIndexMin != null)
            {
                var xValuesStartAddress = splits[xValuesSplitIndexMin.Value].Item2;

                // One text split is used as is; several are merged into the rectangle from the
                // first split's top-left to the last split's bottom-right. Example: A1:A10 and
                // B1:B10 merge to A1:B10.
                if (xValuesSplitIndexMin.Value == xValuesSplitIndexMax.Value)
                {
                    xValuesAddress = xValuesStartAddress;
                    xValuesSheet = splits[xValuesSplitIndexMin.Value].Item1;
                    xValuesReference = splits[xValuesSplitIndexMin.Value].Item3;
                }
                else
                {
                    // create a range address to encompass all the x value splits
                    var xValuesEndAddress = splits[xValuesSplitIndexMax.Value].Item2;
                    short columnMin = xValuesStartAddress.FirstColumnIndex;
                    short columnMax = xValuesEndAddress.LastColumnIndex;
                    int rowMin = xValuesStartAddress.FirstRowIndex;
                    int rowMax = xValuesEndAddress.LastRowIndex;

                    xValuesAddress = new WorksheetRegionAddress(rowMin, rowMax, columnMin, columnMax);
                    xValuesSheet = splits[xValuesSplitIndexMin.Value].Item1;
                    // The merged range takes the reference name of its last split.
                    xValuesReference = splits[xValuesSplitIndexMax.Value].Item3;
                }
            }

            WorksheetRegionAddress? valuesAddress = null;
            Sheet valuesSheet = null;
            string valuesReference = null;

            // the first numeric split holds the values
            for (int i = 0; i < splitTypes.Length; i++)
            {
                if (splitTypes[i] == SeriesValuesType.Numeric)
                {
                    valuesAddress = splits[i].Item2;
                    valuesSheet = splits[i].Item1;
                    valuesReference = splits[i].Item3;
                    break;
                }
            }

            // without a numeric split the first split holds the values and there are no x values
            if (!valuesAddress.HasValue)
            {
                valuesAddress = splits[0].Item2;
                valuesSheet = splits[0].Item1;
                valuesReference = splits[0].Item3;

                xValuesAddress = null;
                xValuesSheet = null;
                xValuesReference = null;
            }

            WorksheetRegionAddress? nameAddress = null;
            Sheet nameSheet = null;
            string nameReference = null;

            // a text cell at the top of the values is the series name
            var type = GetColumnDataType(splits[0].Item1, valuesAddress.Value, true);

            if (type == SeriesValuesType.String)
            {
                int rowIndex = valuesAddress.Value.FirstRowIndex;
                // The values lose their top row and keep only their first column. Example: values
                // B1:B10 with text in B1 become B2:B10 and the name becomes B1.
                var address = new WorksheetRegionAddress(
                    rowIndex + 1,
                    valuesAddress.Value.LastRowIndex,
                    valuesAddress.Value.FirstColumnIndex,
                    valuesAddress.Value.FirstColumnIndex);

                valuesAddress = address;

                nameAddress = new WorksheetRegionAddress(
                    rowIndex,
                    rowIndex,
                    address.FirstColumnIndex,
                    address.FirstColumnIndex);

                nameSheet = valuesSheet;
                nameReference = valuesReference;

                // The x values drop their top row too so they stay aligned with the values.
                // Example: A1:A10 becomes A2:A10.
                if (xValuesAddress.HasValue)
                {
                    address = new WorksheetRegionAddress(
                        xValuesAddress.Value.FirstRowIndex + 1,
                        xValuesAddress.Value.LastRowIndex,
                        xValuesAddress.Value.FirstColumnIndex,
                        xValuesAddress.Value.LastColumnIndex);

                    xValuesAddress = address;
                }
            }

            // References are written in A1 style with the settings fixed here, and each address
            // gets its own reference name passed in.
            bool enableRowsAndColumnsFormulasCompatibility = false;
            bool relativeAddresses = false;
            var format = sheet.Workbook.CurrentFormat;
            CellReferenceMode referenceMode = CellReferenceMode.A1;

            // Exactly one series is added, even when the splits hold several value columns.
            Series singleSeries = chart.SeriesCollection.Add();

            string referencePart = valuesAddress.Value.ToString(
                enableRowsAndColumnsFormulasCompatibility, 
                relativeAddresses, 
                format,
                referenceMode,
                valuesReference);

            singleSeries.Values = new SeriesValues(valuesSheet, referencePart, referenceMode, SeriesValuesColorBy.NumericalValue);

            if (xValuesAddress.HasValue)
            {
                referencePart = xValuesAddress.Value.ToString(
                    enableRowsAndColumnsFormulasCompatibility, 
                    relativeAddresses, 
                    format,
                    referenceMode,
                    xValuesReference);

                singleSeries.SetXValues(new XValues(xValuesSheet, referencePart, referenceMode), true);
            }

            if (nameAddress.HasValue)
            {
                referencePart = nameAddress.Value.ToString(
                    enableRowsAndColumnsFormulasCompatibility, 
                    relativeAddresses, 
                    format,
                    referenceMode,
                    nameReference);

                singleSeries.Name = new SeriesName(nameSheet, referencePart, referenceMode);
            }
        }
        #endregion // SetSourceData

        #region CountBlankCellsAtStart
        /// <summary>
        /// Counts null or empty-string cells from the start of a line until the first other value.
        /// It walks along the columns when the region is wider than one cell and down the rows
        /// otherwise. Example: cells null, "", 5 give 2; a line of only blanks counts every cell.
        /// </summary>
        private int CountBlankCellsAtStart(Worksheet ws, WorksheetRegionAddress address)
        {
            var rowIndex = address.FirstRowIndex;
            var colIndex = address.FirstColumnIndex;
            var endRow = address.LastRowIndex;
            var endCol = address.LastColumnIndex;
            int count = 0;

            bool isColumn = address.Width > 1;
            while (rowIndex <= endRow && colIndex <= endCol)
            {
                WorksheetRow row = ws.Rows[rowIndex];
                object value = row.GetCellValue(colIndex);

                // A string holding only spaces counts as a value, and so does any non-string such
                // as 0 or false.
                if (value != null && (value is string && string.IsNullOrEmpty(value as string)) == false)
                    break;
                else
                    count++;

                if (isColumn == true)
                    colIndex++;
                else
                    rowIndex++;
            }

            return count;
        }
        #endregion // CountBlankCellsAtStart

        #region CountCellsWithStrings
        /// <summary>
        /// Counts cells holding non-empty strings along a line; numbers, booleans and nulls are not
        /// counted, and blanks do not stop the walk.
        /// </summary>
        private int CountCellsWithStrings(Worksheet ws, WorksheetRegionAddress address)
        {
            var rowIndex = address.FirstRowIndex;
            var colIndex = address.FirstColumnIndex;
            var endRow = address.LastRowIndex;
            var endCol = address.LastColumnIndex;
            int count = 0;

            // A region wider than one cell is walked along its first row only, since the row index
            // stays fixed while the column advances.
            bool isColumn = address.Width > 1;
            while (rowIndex <= endRow && colIndex <= endCol)
            {
                WorksheetRow row = ws.Rows[rowIndex];
                object value = row.GetCellValue(colIndex);

                if (value is string && string.IsNullOrEmpty(value as string) == false)
                    count++;

                if (isColumn == true)
                    colIndex++;
                else
                    rowIndex++;
            }

            return count;
        }
        #endregion // CountCellsWithStrings

        #region GetCellValue
        /// <summary>
        /// Reads the cell in the region's first column on either its first or its last row.
        /// </summary>
        private static object GetCellValue(Worksheet sheet, WorksheetRegionAddress address, bool first)
        {
            int r1 = address.FirstRowIndex;
            int c1 = address.FirstColumnIndex;
            int r2 = address.LastRowIndex;
            int c2 = address.LastColumnIndex;
            var rowIndex = first ? r1 : r2;
            WorksheetRow row = sheet.Rows[rowIndex];
            return row.GetCellValue(c1);
        }
        #endregion // GetCellValue

        #region GetFirstCellDataType
        private static SeriesValuesType GetFirstCellDataType(Worksheet sheet, WorksheetRegionAddress address)
        {
            return GetColumnDataType(sheet, address, true);
        }
        #endregion // GetFirstCellDataType

        #region GetLastCellDataType
        private static SeriesValuesType GetLastCellDataType(Worksheet sheet, WorksheetRegionAddress address)
        {
            return GetColumnDataType(sheet, address, false);
        }

        /// <summary>
        /// Classes one cell: null or anything Utilities.IsNumber rejects counts as text, so a blank
        /// cell is reported as String.
        /// </summary>
        private static SeriesValuesType GetColumnDataType(Worksheet sheet, WorksheetRegionAddress address, bool first)
        {
            var value = GetCellValue(sheet, address, first);

            if (value == null || !Utilities.IsNumber(value))
                return SeriesValuesType.String;

            return SeriesValuesType.Numeric;
        }
        #endregion // GetLastCellDataType

        #region GetComboChartGroup
        /// <summary>
        /// Maps the chart type to its group type and looks up the group for that axis group.
        /// </summary>
        internal ComboChartGroup GetComboChartGroup(ChartType chartType, AxisGroup axisGroup)
        {
            SeriesChartTypeGroup groupType = ComboChartGroup.ToSeriesChartTypeGroup(chartType);
            return GetComboChartGroup(groupType, axisGroup);
        }
        #endregion // GetComboChartGroup

        #region GetComboChartGroup
        /// <summary>
        /// Null when no group collection was ever created or no group matches the key built from
        /// group type and axis group.
        /// </summary>
        internal ComboChartGroup GetComboChartGroup(SeriesChartTypeGroup chartTypeGroup, AxisGroup axisGroup)
        {
            if (_comboChartGroups == null)
                return null;

            string key = ComboChartGroup.BuildKey(chartTypeGroup, axisGroup);
            return _comboChartGroups[key];
        }
        #endregion // GetComboChartGroup

        #region AddComboChartGroup
        /// <summary>
        /// Reading ComboChartGroups creates the collection if needed, so adding always has one to
        /// add to.
        /// </summary>
        internal ComboChartGroup AddComboChartGroup(ChartType chartType, AxisGroup axisGroup)
        {
            return this.ComboChartGroups.Add(chartType, axisGroup);
        }
        #endregion // AddComboChartGroup

        #region RemoveComboChartGroup
        /// <summary>
        /// False when no group collection exists; otherwise the collection's own result.
        /// </summary>
        internal bool RemoveComboChartGroup(ChartType chartType, AxisGroup axisGroup)
        {
            if (_comboChartGroups == null)
                return false;

            return _comboChartGroups.Remove(chartType, axisGroup);
        }
        #endregion // RemoveComboChartGroup

        #region GetResolvedAxisPosition
        /// <summary>
        /// Picks the side an axis is drawn on. Non-combo charts choose by family; combo charts
        /// switch to the bar layout if any series on the related value axis is a horizontal bar;
        /// finally an axis whose cross axis crosses at its maximum moves from bottom to top or from
        /// left to right. Example: a value axis on a BarClustered chart is Bottom, or Top if its
        /// cross axis crosses at maximum.
        /// </summary>
        internal AxisPosition GetResolvedAxisPosition(Axis axis, bool usePropertySetting = false)
        {
            // The series axis does not use a position
            if (axis.Type == AxisType.SeriesAxis)
                return AxisPosition.Automatic;

            // With usePropertySetting an explicit position wins over every computed rule, though
            // not over the series-axis rule above.
            if (usePropertySetting && axis.Position != AxisPosition.Automatic)
                return axis.Position;

            var chartType = this.ChartType;
            bool isCombo = WorksheetChart.IsComboChart(chartType);
            bool isPrimaryAxisGroup = axis.AxisGroup == AxisGroup.Primary;
            bool isSecondaryAxisGroup = !isPrimaryAxisGroup;
            bool isValueAxis = axis.Type == AxisType.Value;
            bool isCategoryAxis = !isValueAxis;
            AxisPosition position;

            if (isCombo == false)
            {
                bool isVertical;
                // The first out value reports a column type, so false with a bar match means
                // horizontal bars.
                var isBarChart = WorksheetChart.IsBarChart(chartType, out isVertical, out bool isClustered);

                if (isBarChart && isVertical == false)
                {
                    position = isValueAxis ? AxisPosition.Bottom : AxisPosition.Left;
                }
                else if (IsScatterOrBubbleChart(chartType))
                {
                    // Scatter and bubble charts use two value axes: the primary one goes at the
                    // bottom and the secondary one at the left.
                    position = isPrimaryAxisGroup ? AxisPosition.Bottom : AxisPosition.Left;
                }
                else
                {
                    position = isValueAxis ? AxisPosition.Left : AxisPosition.Bottom;
                }
            }
            else
            {
                bool assumeBarAssociation = false;

                // For a category axis the value axis it crosses is examined, since series hang off
                // value axes.
                var valueAxis = axis.Type == AxisType.Value ? axis : axis.CrossAxis;

                if (valueAxis != null)
                {
                    var seriesList = valueAxis.GetSeries();

                    foreach (var series in seriesList)
                    {
                        bool isVertical;
                        bool isClustered;
                        var isBarChart = WorksheetChart.IsBarChart(series.ChartType, out isVertical, out isClustered);

                        if (isBarChart && isVertical == false)
                        {
                            assumeBarAssociation = true;
                            break;
                        }
                    }
                }

                if (assumeBarAssociation)
                {
                    // Horizontal bars put categories on the left (right for secondary) and values
                    // at the bottom (top for secondary).
                    position = isCategoryAxis ? (isPrimaryAxisGroup ? AxisPosition.Left : AxisPosition.Right) : (isPrimaryAxisGroup ? AxisPosition.Bottom : AxisPosition.Top);
                }
                else
                {
                    // The usual layout: categories at the bottom (top for secondary), values at
                    // the left (right for secondary).
                    position = isCategoryAxis ? (isPrimaryAxisGroup ? AxisPosition.Bottom : AxisPosition.Top) : (isPrimaryAxisGroup ? AxisPosition.Left : AxisPosition.Right);
                }
            }

            // when the crossing axis crosses at its maximum the axis moves to the opposite side
            var crossAxis = axis.CrossAxisResolved;

            if (crossAxis == null)
            {
                return position;
            }
            else if (crossAxis.Crosses == AxisCrosses.Maximum)
            {
                // Only Bottom and Left flip; a position already Top or Right is kept.
                switch (position)
                {
                    case AxisPosition.Bottom:
                        return AxisPosition.Top;
                    case AxisPosition.Left:
                        return AxisPosition.Right;
                }

                return position;
            }

            return position;
        }
        #endregion // GetResolvedAxisPosition

        #region GetAxisContent
        /// <summary>
        /// Reports which of the five axis slots hold an axis; reading AxisCollection creates the
        /// collection if needed.
        /// </summary>
        private void GetAxisContent(
            out bool hasPrimaryCat,
            out bool hasPrimaryVal,
            out bool hasSecondaryCat,
            out bool hasSecondaryVal,
            out bool hasSeriesAxis)
        {
            hasPrimaryCat = this.AxisCollection[AxisType.Category, AxisGroup.Primary] != null;
            hasPrimaryVal = this.AxisCollection[AxisType.Value, AxisGroup.Primary] != null;
            hasSecondaryCat = this.AxisCollection[AxisType.Category, AxisGroup.Secondary] != null;
            hasSecondaryVal = this.AxisCollection[AxisType.Value, AxisGroup.Secondary] != null;
            hasSeriesAxis = this.AxisCollection[AxisType.SeriesAxis, AxisGroup.Primary] != null;
        }
        #endregion // GetAxisContent

        #region GetMinRequiredSeriesCount

        /// <summary>
        /// Minimum series counts for stock types, checked by VerifySeries; other types have no
        /// minimum and return null.
        /// </summary>
        internal static int? GetMinRequiredSeriesCount(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.StockHLC:
                    return 3;
                case ChartType.StockOHLC:
                case ChartType.StockVHLC:
                    return 4;
                case ChartType.StockVOHLC:
                    return 5;
                default:
                    return null;
            }
        }
        #endregion // GetMinRequiredSeriesCount

        #region GetValidComboChartTypes

        /// <summary>
        /// Returns the list of chart types valid for the given series type.
        /// </summary>
        /// <param name="seriesType">The series type </param>
        /// <returns></returns>
        internal static HashSet<ChartType> GetValidComboChartTypes(SeriesType? seriesType)
        {
            // With a series type that is not valid for combo charts the set is empty; with null it
            // holds every combo-capable type. Example: SeriesType.Line gives the six line types.
            var chartTypes = new HashSet<ChartType>();
            if (seriesType.HasValue && Series.IsSeriesTypeValidForComboChart(seriesType.Value) == false)
                return chartTypes;

            if (seriesType == null || seriesType == SeriesType.Area)
            {
                chartTypes.Add(ChartType.Area);
                chartTypes.Add(ChartType.AreaStacked);
                chartTypes.Add(ChartType.AreaStacked100);
            }

            if (seriesType == null || seriesType == SeriesType.Bar)
            {
                // bar and colum have same group so don't filter for them separately
                chartTypes.Add(ChartType.ColumnClustered);
                chartTypes.Add(ChartType.ColumnStacked);
                chartTypes.Add(ChartType.ColumnStacked100);
                chartTypes.Add(ChartType.BarClustered);
                chartTypes.Add(ChartType.BarStacked);
                chartTypes.Add(ChartType.BarStacked100);
            }

            if (seriesType == null || seriesType == SeriesType.Line)
            {
                chartTypes.Add(ChartType.Line);
                chartTypes.Add(ChartType.LineStacked);
                chartTypes.Add(ChartType.LineStacked100);
                chartTypes.Add(ChartType.LineMarkers);
                chartTypes.Add(ChartType.LineMarkersStacked);
                chartTypes.Add(ChartType.LineMarkersStacked100);
            }

            if (seriesType == null || seriesType == SeriesType.Pie)
            {
                chartTypes.Add(ChartType.Pie);
                chartTypes.Add(ChartType.PieExploded);
                chartTypes.Add(ChartType.BarOfPie);
                chartTypes.Add(ChartType.PieOfPie);
                chartTypes.Add(ChartType.Doughnut);
                chartTypes.Add(ChartType.DoughnutExploded);
            }

            if (seriesType == null || seriesType == SeriesType.Scatter)
            {
                chartTypes.Add(ChartType.XYScatter);
                chartTypes.Add(ChartType.XYScatterLines);
                chartTypes.Add(ChartType.XYScatterLinesNoMarkers);
                chartTypes.Add(ChartType.XYScatterSmooth);
                chartTypes.Add(ChartType.XYScatterSmoothNoMarkers);
            }

            if (seriesType == null || seriesType == SeriesType.Radar)
            {
                chartTypes.Add(ChartType.Radar);
                chartTypes.Add(ChartType.RadarFilled);
                chartTypes.Add(ChartType.RadarMarkers);
            }

            return chartTypes;
        }
        #endregion // GetValidComboChartTypes
        
        #region IsValidForComboChart

        /// <summary>
        /// Same check when the invalid types are not needed.
        /// </summary>
        internal static bool IsValidForComboChart(ChartType[] chartTypes)
        {
            ChartType[] temp;
            return IsValidForComboChart(chartTypes, out temp);
        }

        /// <summary>
        /// Collects each invalid type once, since the set drops duplicates, and returns true only
        /// when none were found; an empty input array is valid. The output array lists the invalid
        /// types in the set's enumeration order and is empty rather than null when all are valid.
        /// </summary>
        internal static bool IsValidForComboChart(ChartType[] chartTypes, out ChartType[] invalidChartTypes)
        {
            invalidChartTypes = null;
            HashSet<ChartType> temp = new HashSet<ChartType>();

            foreach (var chartType in chartTypes)
            {
                if (IsValidForComboChart(chartType) == false)
                    temp.Add(chartType);
            }

            invalidChartTypes = new ChartType[temp.Count];

            if (temp.Count > 0)
            {
                int i = 0;
                foreach (var chartType in temp)
                    invalidChartTypes[i++] = chartType;
            }

            return invalidChartTypes.Length == 0;
        }

        /// <summary>
        /// The types a combo series may use: 2-D area, column, bar, line, pie, scatter, doughnut
        /// and radar variants; 3-D, stock, bubble, surface and ChartEx types are excluded.
        /// </summary>
        internal static bool IsValidForComboChart(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Area:
                case ChartType.AreaStacked:
                case ChartType.AreaStacked100:
                case ChartType.Line:
                case ChartType.Pie:
                case ChartType.ColumnClustered:
                case ChartType.ColumnStacked:
                case ChartType.ColumnStacked100:
                case ChartType.BarClustered:
                case ChartType.BarStacked:
                case ChartType.BarStacked100:
                case ChartType.LineStacked:
                case ChartType.LineStacked100:
                case ChartType.LineMarkers:
                case ChartType.LineMarkersStacked:
                case ChartType.LineMarkersStacked100:
                case ChartType.PieOfPie:
                case ChartType.PieExploded:
                case ChartType.BarOfPie:
                case ChartType.XYScatter:
                case ChartType.XYScatterSmooth:
                case ChartType.XYScatterSmoothNoMarkers:
                case ChartType.XYScatterLines:
                case ChartType.XYScatterLinesNoMarkers:
                case ChartType.Doughnut:
                case ChartType.DoughnutExploded:
                case ChartType.Radar:
                case ChartType.RadarMarkers:
                case ChartType.RadarFilled:
                    return true;
            }

            return false;
        }
        #endregion // IsValidForComboChart
        
        #region IsBarChart
        /// <summary>
        /// True for column and bar types; the out values tell column from bar and clustered from
        /// stacked. For any other type both out values are false and the result is false.
        /// </summary>
        internal static bool IsBarChart(ChartType chartType, out bool isColumn, out bool isClustered)
        {
            isColumn = false;
            isClustered = false;

            switch (chartType)
            {
                case ChartType.ColumnClustered:
                case ChartType.Column3DClustered:
                case ChartType.CylinderColClustered:
                case ChartType.ConeColClustered:
                case ChartType.PyramidColClustered:
                    isColumn = true;
                    isClustered = true;
                    break;
                case ChartType.Column3D:
                case ChartType.ConeCol:
                case ChartType.ColumnStacked:
                case ChartType.Column3DStacked:
                case ChartType.ColumnStacked100:
                case ChartType.Column3DStacked100:
                case ChartType.CylinderColStacked:
                case ChartType.CylinderColStacked100:
                case ChartType.ConeColStacked:
                case ChartType.ConeColStacked100:
                case ChartType.PyramidColStacked:
                case ChartType.PyramidColStacked100:
                    isColumn = true;
                    isClustered = false;
                    break;
                case ChartType.BarStacked:
                case ChartType.Bar3DStacked:
                case ChartType.BarStacked100:
                case ChartType.Bar3DStacked100:
                case ChartType.CylinderBarStacked:
                case ChartType.CylinderBarStacked100:
                case ChartType.ConeBarStacked:
                case ChartType.ConeBarStacked100:
                case ChartType.PyramidBarStacked:
                case ChartType.PyramidBarStacked100:
                    isColumn = false;
                    isClustered = false;
                    break;
                case ChartType.BarClustered:
                case ChartType.Bar3DClustered:
                case ChartType.CylinderBarClustered:
                case ChartType.ConeBarClustered:
                case ChartType.PyramidBarClustered:
                    isColumn = false;
                    isClustered = true;
                    break;
                default:                    
                    return false;
            }

            return true;
        }
        #endregion // IsBarChart

        #region IsLineChart
        /// <summary>
        /// Scatter types always count as line charts; stock types count only when asked in the
        /// series context.
        /// </summary>
        internal static bool IsLineChart(ChartType chartType, ChartTypeContext context = ChartTypeContext.Default)
        {
            if (IsScatterChart(chartType))
                return true;

            if (context == ChartTypeContext.Series && IsStockChart(chartType))
                return true;

            switch (chartType)
            {
                case ChartType.Radar:
                case ChartType.RadarMarkers:
                case ChartType.Line:
                case ChartType.Line3D:
                case ChartType.LineStacked:
                case ChartType.LineStacked100:
                case ChartType.LineMarkers:
                case ChartType.LineMarkersStacked:
                case ChartType.LineMarkersStacked100:
                    return true;
            }

            return false;
        }
        #endregion // IsLineChart

        #region IsPieOrDoughnutChart

        /// <summary>
        /// Pie, pie-of-pie, bar-of-pie and doughnut variants, 2-D and 3-D.
        /// </summary>
        internal static bool IsPieOrDoughnutChart(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Pie:
                case ChartType.Pie3D:
                case ChartType.PieOfPie:
                case ChartType.PieExploded:
                case ChartType.Pie3DExploded:
                case ChartType.BarOfPie:
                case ChartType.Doughnut:
                case ChartType.DoughnutExploded:
                    return true;
            }

            return false;
        }
        #endregion // IsPieOrDoughnutChart

        #region IsStockChart
        /// <summary>
        /// The four stock types; each has a minimum series count in GetMinRequiredSeriesCount.
        /// </summary>
        internal static bool IsStockChart(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.StockHLC:
                case ChartType.StockOHLC:
                case ChartType.StockVHLC:
                case ChartType.StockVOHLC:
                    return true;
            }
            
            return false;
        }
        #endregion // IsStockChart

        #region IsAreaChart

        internal static bool IsAreaChart(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Area:
                case ChartType.Area3D:
                case ChartType.AreaStacked:
                case ChartType.AreaStacked100:
                case ChartType.Area3DStacked:
                case ChartType.Area3DStacked100:
                    return true;
            }

            return false;
        }
        #endregion // IsAreaChart

        #region IsSurfaceChart 

        internal static bool IsSurfaceChart(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Surface:
                case ChartType.SurfaceWireframe:
                case ChartType.SurfaceTopView:
                case ChartType.SurfaceTopViewWireframe:
                    return true;
            }

            return false;
        }
        #endregion // IsSurfaceChart

        #region IsRadarChart
        internal static bool IsRadarChart(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Radar:
                case ChartType.RadarMarkers:
                case ChartType.RadarFilled:
                    return true;
            }

            return false;
        }
        #endregion // IsRadarChart

        #region IsScatterChart

        /// <summary>
        /// The five XY scatter variants; bubbles are covered separately by IsScatterOrBubbleChart.
        /// </summary>
        internal static bool IsScatterChart(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.XYScatter:
                case ChartType.XYScatterSmooth:
                case ChartType.XYScatterSmoothNoMarkers:
                case ChartType.XYScatterLines:
                case ChartType.XYScatterLinesNoMarkers:
                    return true;
            }

            return false;
        }
        #endregion // IsScatterChart

        #region IsScatterOrBubbleChart
        internal static bool IsScatterOrBubbleChart(ChartType chartType)
        {
            if (IsScatterChart(chartType))
                return true;

            switch (chartType)
            {
                case ChartType.Bubble:
                case ChartType.Bubble3DEffect:
                    return true;
            }

            return false;
        }
        #endregion // IsScatterOrBubbleChart

        #region IsChartEx
        /// <summary>
        /// The newer chart types that take one series built from all splits, always read data by
        /// column, and cannot be switched to or from ordinary types outside initialization.
        /// </summary>
        internal static bool IsChartEx(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.BoxAndWhisker:
                case ChartType.Funnel:
                case ChartType.Pareto:
                case ChartType.Histogram:
                case ChartType.Sunburst:
                case ChartType.Treemap:
                case ChartType.Waterfall:
                case ChartType.RegionMap:
                    return true;
            }

            return false;
        }
        #endregion // IsChartEx

        #region HasAxes
        /// <summary>
        /// False for pie, doughnut, sunburst and treemap types; VerifyAxes adds no axes for these.
        /// </summary>
        internal static bool HasAxes(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Doughnut:
                case ChartType.Pie3D:
                case ChartType.Pie:
                case ChartType.PieOfPie:
                case ChartType.PieExploded:
                case ChartType.Pie3DExploded:
                case ChartType.BarOfPie:
                case ChartType.DoughnutExploded:
                case ChartType.Sunburst:
                case ChartType.Treemap:
                    return false;
            }

            return true;
        }
        #endregion // HasAxes

        #region RequiresCategoryAxis
        /// <summary>
        /// Scatter and bubble charts take a secondary value axis instead of a category axis in
        /// VerifyAxes.
        /// </summary>
        internal static bool RequiresCategoryAxis(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.XYScatter:
                case ChartType.XYScatterSmooth:
                case ChartType.XYScatterSmoothNoMarkers:
                case ChartType.XYScatterLines:
                case ChartType.XYScatterLinesNoMarkers:
                case ChartType.Bubble:
                case ChartType.Bubble3DEffect:
                    return false;
            }

            return true;
        }
        #endregion // RequiresCategoryAxis

        #region HasMarkers
        /// <summary>
        /// Types whose series show markers by default; a change of type that crosses this boundary
        /// switches every series' marker style.
        /// </summary>
        internal static bool HasMarkers(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.LineMarkers:
                case ChartType.LineMarkersStacked:
                case ChartType.LineMarkersStacked100:
                case ChartType.XYScatter:
                case ChartType.XYScatterLines:
                case ChartType.XYScatterSmooth:
                case ChartType.RadarMarkers:
                    return true;
            }

            return false;
        }
        #endregion // HasMarkers

        #region GetSeriesDefaultAppearance

        /// <summary>
        /// Default line fill and marker style for a series of the given type, applied to each
        /// series of a combo chart after its data is set. Types not listed, and the last listed
        /// group, leave both outputs null, meaning no override.
        /// </summary>
        internal static void GetSeriesDefaultAppearance(ChartType chartType, out ChartFillBase lineFill, out MarkerStyle? markerStyle)
        {
            lineFill = null;
            markerStyle = null;

            // check some chart types that have a non-standard default fill
            switch (chartType)
            {
                case ChartType.XYScatter:
                case ChartType.XYScatterSmooth:
                    // XYScatter and XYScatterSmooth get an empty line fill with automatic markers.
                    lineFill = new ChartEmptyFill();
                    markerStyle = MarkerStyle.Automatic;
                    break;
                case ChartType.XYScatterSmoothNoMarkers:
                case ChartType.XYScatterLinesNoMarkers:
                    markerStyle = MarkerStyle.None;
                    break;
                case ChartType.LineMarkers:
                case ChartType.LineMarkersStacked:
                case ChartType.LineMarkersStacked100:
                case ChartType.RadarMarkers:
                    markerStyle = MarkerStyle.Automatic;
                    break;
                case ChartType.Radar:
                    markerStyle = MarkerStyle.None;
                    break;
                case ChartType.PieOfPie:
                case ChartType.PieExploded:
                case ChartType.Pie3DExploded:
                case ChartType.BarOfPie:
                case ChartType.XYScatterLines:
                    break;
            }
        }

        #endregion //GetSeriesDefaultAppearance

        #region BeginInitialize
        /// <summary>
        /// Indicates that the caller is initializing a large number of properties on this entity.
        /// </summary>
        internal void BeginInitialize(Sheet sheet = null)
        {
            // Not nestable: the flag is a single bit, so an EndInitialize from an inner block
            // would end the outer one too.
            _tempSheet = sheet;
            this.SetBit(BitValues.IsInitializing, true);
        }
        #endregion // BeginInitialize

        #region EndInitialize
        /// <summary>
        /// Notification that the caller is done initializing the object.
        /// </summary>
        internal void EndInitialize()
        {
            // Clears the sheet override and the flag regardless of how many BeginInitialize calls
            // came before.
            _tempSheet = null;
            this.SetBit(BitValues.IsInitializing, false);
        }
        #endregion // EndInitialize

        #region SupportsFillAndBorder
        /// <summary>
        /// False for line, scatter and unfilled radar types, whose series are drawn as lines or
        /// markers; true for every other type.
        /// </summary>
        internal static bool SupportsFillAndBorder(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.XYScatter:
                case ChartType.Radar:
                case ChartType.Line:
                case ChartType.LineStacked:
                case ChartType.LineStacked100:
                case ChartType.LineMarkers:
                case ChartType.LineMarkersStacked:
                case ChartType.LineMarkersStacked100:
                case ChartType.XYScatterSmooth:
                case ChartType.XYScatterSmoothNoMarkers:
                case ChartType.XYScatterLines:
                case ChartType.XYScatterLinesNoMarkers:
                case ChartType.RadarMarkers:
                    return false;
            }

            return true;
        }
        #endregion // SupportsFillAndBorder

        #region InitializeDefaultValues
        /// <summary>
        /// Fills in defaults for the current type: a Light1 chart-area fill if none exists,
        /// VaryColors on, and per-type settings. Fields are written directly, so none of these
        /// defaults go through change reporting or range checks.
        /// </summary>
        internal void InitializeDefaultValues()
        {
            WorkbookColorInfo themeColor = null;

            if (this.ChartArea.Fill == null)
            {
                themeColor = new WorkbookColorInfo(WorkbookThemeColorType.Light1);
                this.ChartArea.Fill = new ChartSolidFill(themeColor);
            }

            // Set through SetBit, not the VaryColors property, so no change is reported.
            this.SetBit(BitValues.VaryColors, true);

            var chartType = this.ChartType;

            switch (chartType)
            {
                case ChartType.Area3D:
                case ChartType.Line3D:
                case ChartType.Area3DStacked:
                case ChartType.Area3DStacked100:
                    // These 3-D area and line types get an explicit gap depth of 150, the same
                    // number as the default but stored, so GapDepthResolved reports 150 instead of
                    // null.
                    _gapDepth = 150;
                    break;
                case ChartType.ColumnStacked:
                case ChartType.ColumnStacked100:
                    _seriesOverlap = 100;
                    break;
                case ChartType.SurfaceTopView:
                case ChartType.SurfaceTopViewWireframe:
                    // Top-view surfaces look straight down: 90 degrees about x, none about y.
                    _rotationX = 90;
                    _rotationY = 0;
                    break;
                case ChartType.PieOfPie:
                case ChartType.BarOfPie:
                    // Pie-of-pie and bar-of-pie get Dark1 series lines unless some are already
                    // set; these go through the SeriesLines setter.
                    if (this.SeriesLines == null)
                    {
                        themeColor = new WorkbookColorInfo(WorkbookThemeColorType.Dark1);
                        this.SeriesLines = new ChartSeriesLines()
                        {
                            Fill = new ChartSolidFill(themeColor)
                        };
                    }
                    break;
                case ChartType.StockHLC:
                case ChartType.StockOHLC:
                case ChartType.StockVHLC:
                case ChartType.StockVOHLC:
                    // High-low lines are added for every stock type, and up-down bars only for the
                    // two types whose names include an open value.
                    _highLowLines = new ChartHighLowLines();
                    if (this.ChartType == ChartType.StockOHLC || this.ChartType == ChartType.StockVOHLC)
                        _upDownBars = new UpDownBars();
                    break;
            }

            // 3-D column and bar types get explicit gap width and depth of 150.
            if (Is3D(chartType))
            {
                bool isColumn, isClustered;
                if (IsBarChart(chartType, out isColumn, out isClustered))
                {
                    _gapWidth = 150;
                    _gapDepth = 150;
                }
            }
        }
        #endregion // InitializeDefaultValues

        #region OnAfterSetSourceData
        /// <summary>
        /// Type-specific finishing after series are rebuilt, run inside its own initialization
        /// block. The finally block clears that block even on the early ChartEx return.
        /// </summary>
        private void OnAfterSetSourceData(ChartType chartType)
        {
            this.BeginInitialize();

            try
            {
                if (IsChartEx(this.ChartType))
                {
                    OnAfterSetSourceData_ChartEx(chartType);
                    return;
                }

                // For these two stock types the first series becomes a clustered column series and
                // every later series a line series.
                if (chartType == ChartType.StockVHLC || chartType == ChartType.StockVOHLC)
                {
                    for (int i = 0; i < this.SeriesCollection.Count; i++)
                    {
                        var series = this.SeriesCollection[i];
                        series.ChartType = i == 0 ? ChartType.ColumnClustered : chartType;
                        series.Type = i == 0 ? SeriesType.Bar : SeriesType.Line;
                    }
                }

                // Every stock series gets an empty line fill.
                if (IsStockChart(chartType))
                {
                    this.SeriesCollection.SetLineFill(new ChartEmptyFill());
                }

                if (chartType == ChartType.Combo)
                {
                    bool hasSecondaryAxisSeries = false;

                    // Scans for any series on the secondary axis group, which decides below
                    // whether secondary axes are needed.
                    foreach (var series in SeriesCollection)
                    {
                        if (series.AxisGroup == AxisGroup.Secondary)
                        {
                            hasSecondaryAxisSeries = true;
                            break;
                        }
                    }

                    foreach (var series in SeriesCollection)
                    {
                        ChartFillBase lineFill = null;
                        MarkerStyle? markerStyle = null;

                        // Each combo series gets the default appearance of its own type, not of
                        // the chart's type.
                        GetSeriesDefaultAppearance(series.ChartType, out lineFill, out markerStyle);

                        if (lineFill != null)
                        {
                            series.Line = new ChartLine()
                            {
                                Fill = lineFill
                            };
                        }

                        if (markerStyle != null)
                        {
                            series.MarkerStyle = markerStyle.Value;
                        }
                    }

                    if (hasSecondaryAxisSeries)
                    {
                        if (AxisCollection[AxisType.Value, AxisGroup.Secondary] == null)
                            AxisCollection.Add(AxisType.Value, AxisGroup.Secondary);

                        // An added secondary category axis is hidden and crosses at its maximum;
                        // an existing one is left untouched.
                        if (AxisCollection[AxisType.Category, AxisGroup.Secondary] == null)
                        {
                            var cat = AxisCollection.Add(AxisType.Category, AxisGroup.Secondary);
                            cat.Visible = false;
                            cat.Crosses = AxisCrosses.Maximum;
                        }
                    }
                }
            }
            finally
            {
                this.EndInitialize();
            }
        }

        /// <summary>
        /// Finishing for ChartEx types: primary axes with no tick marks, the series trimmed to one
        /// (two for pareto), pareto and region-map setup, and data-label defaults for the first
        /// series.
        /// </summary>
        private void OnAfterSetSourceData_ChartEx(ChartType chartType)
        {
            this.AxisCollection.EnsurePrimaryAxes();

            // don't let an axis render tick marks
            this.AxisCollection.SetTickmarks(TickMark.None, TickMark.None);

            bool isPareto = chartType == ChartType.Pareto;
            bool isRegionMap = chartType == ChartType.RegionMap;
            int maxSeriesCount = isPareto ? 2 : 1;

            // make sure we only have 1 or 2 (for pareto)
            this.SeriesCollection.Trim(maxSeriesCount);

            Series series1 = this.SeriesCollection.Count > 0 ? this.SeriesCollection[0] : null;
            Series series2 = this.SeriesCollection.Count > 1 ? this.SeriesCollection[1] : null;

            if (series1 != null)
            {
                // Pareto pairs a clustered column series with a pareto series owned by it on the
                // secondary axis; a missing second series is created.
                if (isPareto)
                {
                    // make sure the second axis has a series
                    if (series2 == null)
                        series2 = this.SeriesCollection.Add();

                    series1.SetChartType(ChartType.ColumnClustered, false);
                    series2.SetChartType(ChartType.Pareto, false);
                    series2.OwningSeries = series1;
                    series2.AxisGroup = AxisGroup.Secondary;

                    // Without x values the column series gets category binning.
                    if (series1.XValues == null)
                        series1.AxisBinning = new CategoryAxisBinning();
                }
                else if (isRegionMap)
                {
                    series1.GeographicMapSettings = GeographicMapSettings.CreateDefault();
                }
            }

            // The secondary value axis is fixed to the range 0 to 1 and shown as a percentage, so
            // 0.5 shows as 50%.
            if (isPareto)
            {
                // the pareto axis shows a fixed percentage scale
                this.AxisCollection.EnsureSecondaryValueAxis();
                var paretoAxis = this.AxisCollection[AxisType.Value, AxisGroup.Secondary];
                paretoAxis.DisplayUnit = DisplayUnit.Percentage;
                paretoAxis.MinimumScale = 0;
                paretoAxis.MaximumScale = 1;
                paretoAxis.MinimumScaleIsAuto = false;
                paretoAxis.MaximumScaleIsAuto = false;
            }

            if (series1 != null)
            {
                // Each ChartEx type gets its label defaults: every show flag is turned off first,
                // then one flag is turned on and a position chosen; the last group turns labels
                // off entirely.
                switch (chartType)
                {
                    case ChartType.Funnel:
                        series1.ShowDataLabels = true;
                        series1.DataLabels.InitializeAllShowProperties(ExcelDefaultableBoolean.False);
                        series1.DataLabels.ShowValue = ExcelDefaultableBoolean.True;
                        series1.DataLabels.LabelPosition = DataLabelPosition.Center;
                        break;

                    case ChartType.Sunburst:
                    case ChartType.Treemap:
                        // Display the category name in the data label for these.
                        series1.ShowDataLabels = true;
                        series1.DataLabels.InitializeAllShowProperties(ExcelDefaultableBoolean.False);
                        series1.DataLabels.ShowCategoryName = ExcelDefaultableBoolean.True;
                        series1.DataLabels.LabelPosition = DataLabelPosition.InsideBase;
                        break;
                    case ChartType.Waterfall:
                        series1.ShowDataLabels = true;
                        series1.DataLabels.InitializeAllShowProperties(ExcelDefaultableBoolean.False);
                        series1.DataLabels.ShowValue = ExcelDefaultableBoolean.True;
                        series1.DataLabels.LabelPosition = DataLabelPosition.Above;
                        break;

                    // These chart types don't display the data labels
                    case ChartType.BoxAndWhisker:
                    case ChartType.Pareto:
                    case ChartType.Histogram:
                    case ChartType.RegionMap:
                        series1.ShowDataLabels = false;
                        break;
                }
            }
        }
        #endregion // OnAfterSetSourceData

        #endregion // Public Methods

        #region Public Properties

        /// <summary>
        /// Returns or sets whether Excel controls the scaling of the Auto Shape when an embedded chart object is resized.
        /// </summary>
        public bool AutoScaling
        {
            get
            {
                // Reads the flag from the packed bit set.
                return this.GetBit(BitValues.AutoScaling);
            }
            set
            {
                // Goes through SetBooleanProperty, which returns early when the value is
                // unchanged.
                this.SetBooleanProperty(WorksheetChart.AutoScalingID, BitValues.AutoScaling, value);
            }
        }

        /// <summary>
        /// Gets a collection of <see cref="Charts.Axis"/> instances.
        /// </summary>
        /// <value>Collection that contains all the axis available in the current chart.</value>
        public AxisCollection AxisCollection
        {
            get 
            {
                // Created on first read, so reading this property on a chart with no axes produces
                // an empty collection that then exists.
                if (_axisCollection == null)
                {
                    _axisCollection = new AxisCollection(this);
                }

                return _axisCollection;
            }
        }

        /// <summary>
        /// Gets the back wall.
        /// </summary>
        /// <value>An entity encapsulating the formatting options of the chart walls.</value>
        public Wall BackWall
        {
            get
            {
                // Created on first read and owned by this chart; later reads return the same wall.
                if (_backWall == null)
                    _backWall = new Wall(this, WallType.Back);

                return _backWall;
            }
        }

        /// <summary>
        /// Gets or sets the bar shape.
        /// </summary>
        /// <value>The bar shape specified. If null default value appropriate to the bar chart will be used.</value>
        public BarShape? BarShape
        {
            get { return _barShape; }
            set
            {
                // Null is allowed and means the type's default shape; no range check applies.
                if (value != _barShape)
                    SetProperty(BarShapeID, ref _barShape, value);
            }
        }

        /// <summary>Gets the chart's chart area.</summary>
        /// <value>The encapsulated format of the chart area.</value>
        public ChartArea ChartArea
        {
            // Created on first read; InitializeDefaultValues gives it a fill when it has none.
            get
            {
                if (_chartArea == null)
                    _chartArea = new ChartArea(this);

                return _chartArea;
            }
        }

        /// <summary>Gets or sets the chart title.</summary>
        /// <value>The chart title.</value>
        public ChartTitle ChartTitle
        {
            get { return _chartTitle; }
            set
            {
                // The new title is checked for a foreign owner and attached before the old one is
                // detached, so a title owned elsewhere throws while the current title stays in
                // place.
                var oldValue = _chartTitle;
                if ( value != oldValue )
                {
                    if ( value != null )
                    {
                        ChartObject.VerifyOwner(value.Owner, this);
                        value.Initialize(this);
                    }

                    if ( oldValue != null )
                        oldValue.Initialize(null);

                    SetProperty(ChartTitleID, ref _chartTitle, value);
                }
            }
        }

        /// <summary>Gets or sets the type of the chart.</summary>
        /// <value>Value that specifies the chart type.</value>
        public ChartType ChartType
        {
            // Setting the same type is a no-op.
            get { return _chartType; }
            set
            {
                if ( value != _chartType )
                {
                    // All checks run before the transaction opens, so a rejected type leaves
                    // nothing to undo. The order after storing is: adjust series and parts for the
                    // transition, then ensure the axes the new type needs, then end the
                    // transaction.
                    var oldValue = _chartType;

                    // can't change chart ex to different type since we won't be able
                    // to retain complex settings
                    VerifyComboChartTransition(oldValue, value);
                    VerifyChartExTransition(oldValue, value);

                    this.VerifyIsMutable();
                    VerifyChartType(this.Sheet, value);
                    object returnValue = OnTransactionalChangeBegin(ExcelChangeAction.ChartModify);

                    SetProperty(ChartTypeID, ref _chartType, value);

                    OnChartTypeTransition(oldValue, value);

                    VerifyAxes();

                    OnTransactionalChangeEnd(returnValue);
                }
            }
        }

        /// <summary>
        /// Returns the resolved bar shape which is the explicit bar shape or the default value
        /// for the chart type if none is specified.
        /// </summary>
        public BarShape BarShapeResolved
        {
            get
            {
                // Falls back to the default shape for the chart's current type when none was set.
                if (_barShape == null)
                    return this.DefaultBarShape;

                return _barShape.Value;
            }
        }

        internal BarShape DefaultBarShape
        {
            get
            {
                return this.GetDefaultBarShape(this.ChartType);
            }
        }

        /// <summary>
        /// Maps cone types to ConeToMax, cylinder types to Cylinder and pyramid types to
        /// PyramidToMax; every other type, for example ColumnClustered, gets Box.
        /// </summary>
        internal BarShape GetDefaultBarShape(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.ConeColClustered:
                case ChartType.ConeColStacked:
                case ChartType.ConeColStacked100:
                case ChartType.ConeBarClustered:
                case ChartType.ConeBarStacked:
                case ChartType.ConeBarStacked100:
                case ChartType.ConeCol:
                    return Charts.BarShape.ConeToMax;
                case ChartType.CylinderColClustered:
                case ChartType.CylinderColStacked:
                case ChartType.CylinderColStacked100:
                case ChartType.CylinderBarClustered:
                case ChartType.CylinderBarStacked:
                case ChartType.CylinderBarStacked100:
                case ChartType.CylinderCol:
                    return Charts.BarShape.Cylinder;
                case ChartType.PyramidColClustered:
                case ChartType.PyramidColStacked:
                case ChartType.PyramidColStacked100:
                case ChartType.PyramidBarClustered:
                case ChartType.PyramidBarStacked:
                case ChartType.PyramidBarStacked100:
                case ChartType.PyramidCol:
                    return Charts.BarShape.PyramidToMax;
                default:
                    return Charts.BarShape.Box;
            }
        }

        /// <summary>
        /// Gets the collection of chart types that apply to specific set of series.
        /// </summary>
        public ComboChartGroupCollection ComboChartGroups
        {
            get
            {
                // Created on first read; the lookup and remove methods do not create it.
                if (_comboChartGroups == null)
                    _comboChartGroups = new ComboChartGroupCollection(this);

                return _comboChartGroups;
            }
        }
        
        /// <summary>
        /// Gets or sets the depth of the chart as a percentage of the chart width.
        /// </summary>
        /// <value>The desired percentage of the chart width to use as the depth of the chart, between 20% and 2000%.</value>
        public int DepthPercent
        {
            get { return _depthPercent; }
            set
            {
                // A value equal to the current one returns before the range check; any other value
                // must lie between 20 and 2000 inclusive or the setter throws and the field keeps
                // its value.
                if ( value != _depthPercent )
                    this.SetProperty(DepthPercentID, ref _depthPercent, value,
                                       (v) =>
                                       {
                                           Core.Utilities.VerifyValueInRange<int>(v, "DepthPercent", 20, 2000);
                                       });
            }
        }

        /// <summary>Gets or sets how blank cells in the plot area are represented.</summary>
        /// <value>
        /// 	<see cref="Charts.DisplayBlanksAs"/> representing the current state.
        /// </value>
        public DisplayBlanksAs DisplayBlanksAs
        {
            get { return _displayBlanksAs; }
            set
            {
                // The value must be a defined member of the enum.
                if ( value != _displayBlanksAs )
                    this.SetEnumProperty(DisplayBlanksAsID, ref _displayBlanksAs, value);
            }
        }

        /// <summary>
        /// Gets or sets the hole size for doughnut type charts.
        /// </summary>
        /// <value>The percentage of the chart area used by the hole in a doughnut.</value>
        public int DoughnutHoleSize
        {
            get { return _doughnutHoleSize; }
            set
            {
                // Allowed range is 0 to 90 inclusive.
                if ( value != _doughnutHoleSize )
                    this.SetProperty(DoughnutHoleSizeID, ref _doughnutHoleSize, value,
                                       (v) =>
                                       {
                                           Core.Utilities.VerifyValueInRange<int>(v, "DoughnutHoleSize", 0, 90);
                                       });
            }
        }

        /// <summary>
        /// Gets or sets the drop lines.
        /// </summary>
        /// <value>The drop lines or null if none defined.</value>
        public ChartDropLines DropLines
        {
            get { return _dropLines; }
            set
            {
                // Same ownership handling as ChartTitle: verify and attach the new lines, then
                // detach the old ones, then store and report.
                var oldValue = _dropLines;
                if ( value != oldValue )
                {
                    if ( value != null )
                    {
                        ChartObject.VerifyOwner(value.Owner, this);
                        value.Initialize(this);
                    }

                    if ( oldValue != null )
                        oldValue.Initialize(null);

                    SetProperty(DropLinesID, ref _dropLines, value);
                }
            }
        }

        /// <summary>
        /// Gets the floor.
        /// </summary>
        /// <value>An entity encapsulating the formatting options of the chart walls.</value>
        public Wall Floor
        {
            get
            {
                // Created on first read and owned by this chart.
                if (_floor == null)
                    _floor = new Wall(this, WallType.Floor);

                return _floor;
            }
        }

        /// <summary>
        /// Gets or sets the chart gap depth in 3D charts, between 0% and 500%.
        /// </summary>
        /// <value>The chart gap depth in 3D charts, between 0% and 500%.</value>
        public int GapDepth
        {
            get 
            {
                // negative = default value
                if (_gapDepth < 0)
                    return DefaultGapDepth;

                return _gapDepth; 
            }
            set 
            {
                if (value != _gapDepth)
                {
                    // The range starts at -1 so that setting -1 returns the chart to the default.
                    // Example: after setting -1 the getter returns 150 and GapDepthResolved
                    // returns null.
                    SetProperty(GapDepthID, ref _gapDepth, value, (v) => 
                    { 
                        Core.Utilities.VerifyValueInRange<int>(v, "GapDepth", -1, 500); 
                    });
                }
            }
        }

        /// <summary>
        /// Null when no gap depth has been set; otherwise the stored value.
        /// </summary>
        internal int? GapDepthResolved
        {
            get
            {
                // null = default value
                if (_gapDepth < 0)
                    return null;

                return _gapDepth;
            }
        }

        /// <summary>
        /// Gets or sets the chart gap width for certain chart types, between 0% and 500%.
        /// </summary>
        /// <value>The chart gap width for certain chart types, between 0% and 500%.</value>
        public int GapWidth
        {
            get 
            {
                // negative = default value
                if (_gapWidth < 0)
                    return DefaultGapWidth;

                return _gapWidth; 
            }
            set
            {
                if (value != _gapWidth)
                {
                    // Accepts -1 to 500; -1 restores the default in the same way as GapDepth.
                    SetProperty(GapWidthID, ref _gapWidth, value, (v) => 
                    { 
                        Core.Utilities.VerifyValueInRange<int>(v, "GapWidth", -1, 500); 
                    });
                }
            }
        }

        /// <summary>
        /// Null when no gap width has been set; otherwise the stored value.
        /// </summary>
        internal int? GapWidthResolved
        {
            get 
            {
                // null = default value
                if (_gapWidth < 0)
                    return null;

                return _gapWidth; 
            }
        }

        /// <summary>
        /// Gets and sets the chart's starting angle.
        /// </summary>
        /// <value>The angle of the chart, in degrees, between 0 and 360.</value>
        public int FirstSliceAngle
        {
            get { return _firstSliceAngle; }
            set
            {
                // Allowed range is 0 to 360 inclusive.
                if ( value != _firstSliceAngle )
                    this.SetProperty(FirstSliceAngleID, ref _firstSliceAngle, value,
                                      (v) =>
                                      {
                                          Core.Utilities.VerifyValueInRange<int>(v, "FirstSliceAngle", 0, 360);
                                      });
            }
        }

        /// <summary>
        /// Gets or sets the height of the chart as a percentage of the chart width.
        /// </summary>
        /// <value>Height of the chart as a percentage of the chart width.</value>
        public int HeightPercent
        {
            get { return _heightPercent; }
            set
            {
                // Allowed range is 5 to 500 inclusive.
                if ( value != _heightPercent )
                    this.SetProperty(HeightPercentID, ref _heightPercent, value,
                                       (v) =>
                                       {
                                           Core.Utilities.VerifyValueInRange<int>(v, "HeightPercent", 5, 500);
                                       });
            }
        }

        /// <summary>
        /// Gets or sets the high low lines.
        /// </summary>
        /// <value>
        /// 	<see cref="Charts.ChartHighLowLines"/> representing the current state or null if no high low lines.
        /// </value>
        public ChartHighLowLines HighLowLines
        {
            get { return _highLowLines; }
            set
            {
                // Same ownership handling as ChartTitle: verify and attach the new lines, then
                // detach the old ones.
                var oldValue = _highLowLines;
                if ( value != oldValue )
                {
                    if ( value != null )
                    {
                        ChartObject.VerifyOwner(value.Owner, this);
                        value.Initialize(this);
                    }

                    if ( oldValue != null )
                        oldValue.Initialize(null);

                    SetProperty(HighLowLinesID, ref _highLowLines, value);
                }
            }
        }

        /// <summary>
        /// Gets the legend.
        /// </summary>
        /// <value>The current legend.</value>
        public Legend Legend
        {
            get { return _legend; }
            set
            {
                // Unlike the other setters, this one assigns the field itself and reports through
                // the Legend change entry, passing a LegendChangeContext with the old legend and
                // its entries so the swap can be reversed.
                var oldValue = _legend;

                if ( value != oldValue )
                {
                    if ( value != null )
                    {
                        ChartObject.VerifyOwner(value.Owner, this);
                        value.Initialize(this);
                    }

                    LegendEntry[] entries = null;

                    if ( oldValue != null )
                    {
                        oldValue.Initialize(null);

                        // The old legend's entries are copied and then cleared, so an undo can put
                        // them back through ReplaceEntries.
                        if ( oldValue.LegendEntries.Count > 0 )
                        {
                            entries = oldValue.LegendEntries.ToArray();
                            oldValue.LegendEntries.Clear();
                        }
                    }
                    
                    _legend = value;

                    // The new legend is filled from the series only if the series collection
                    // already exists; a collection created later fills the legend when it is
                    // created.
                    if (_legend != null && _seriesCollection != null)
                        _seriesCollection.SynchonizeLegendEntries();

                    var info = (ChangeInfo<LegendChangeContext, object>)_ChangeInfos[LegendID];
                    var ctx = new LegendChangeContext(this, oldValue, entries);
                    // No values are passed; the context carries the old legend and its entries.
                    info.OnChange(ctx, null, null);
                    
                }
            }
        }

        /// <summary>
        /// Gets or sets the 3-D chart perspective. 
        /// </summary>
        /// <value>The chart point of view on a 3-D chart. Value must be between 0 and 120.</value>
        public int Perspective
        {
            get { return _perspective; }
            set
            {
                // Allowed range is 0 to MaxPerspective, 120, inclusive.
                if ( value != _perspective )
                    this.SetProperty(PerspectiveID, ref _perspective, value,
                                       (v) =>
                                       {
                                           Core.Utilities.VerifyValueInRange<int>(v, "Perspective", 0, MaxPerspective);
                                       });
            }
        }

        /// <summary>Gets the plot area.</summary>
        /// <value>encapsulated Plot Area formatting for the current chart.</value>
        public PlotArea PlotArea
        {
            get
            {
                // Created on first read and owned by this chart.
                if (_plotArea == null)
                    _plotArea = new PlotArea(this);

                return _plotArea;
            }
        }

        /// <summary>
        /// Gets or sets whether only visible cells will be plotted
        /// </summary>
        /// <value>If set to <b>true</b>, hidden cells are not plotted.</value>
        public bool PlotVisibleOnly
        {
            get { return this.GetBit(BitValues.PlotVisibleOnly);  }
            // Stored in the flag set and reported through SetBooleanProperty.
            set { SetBooleanProperty(WorksheetChart.PlotVisibleOnlyID, BitValues.PlotVisibleOnly, value); }
        }

        /// <summary>
        /// Gets or sets whether or not the axes will always be at right angles.
        /// </summary>
        /// <value>If you want the axes to always be at right angles, you must set rAngAxes to <b>true</b>.</value>
        public bool RightAngleAxes
        {
            get { return this.GetBit(BitValues.RightAngleAxes); }
            set { this.SetBooleanProperty(WorksheetChart.RightAngleAxesID, BitValues.RightAngleAxes, value); }
        }

        /// <summary>
        /// Gets or sets the rotation of the chart from -90 to 90 degrees about the x axis.
        /// </summary>
        /// <value>The chart rotation about the x axis, in degrees, between -90 and 90.</value>
        public int RotationX
        {
            get { return _rotationX; }
            set
            {
                // Allowed range is -90 to 90 inclusive.
                if ( value != _rotationX )
                    this.SetProperty(WorksheetChart.RotationXID, ref _rotationX, value,
                                       (v) =>
                                       {
                                           Core.Utilities.VerifyValueInRange<int>(v, "RotationX", -90, 90);
                                       });
            }
        }

        /// <summary>
        /// Gets or sets the rotation of the chart from -90 to 90 degrees about the y axis.
        /// </summary>
        /// <value>The chart rotation about the y axis, in degrees, between -90 and 90.</value>
        public int RotationY
        {
            get { return _rotationY; }
            set
            {
                // Allowed range is -90 to 90 inclusive.
                if ( value != _rotationY )
                    this.SetProperty(WorksheetChart.RotationYID, ref _rotationY, value, 
                                       (v) =>
                                       {
                                           Core.Utilities.VerifyValueInRange<int>(v, "RotationY", -90, 90);
                                       });
            }
        }

        /// <summary>
        /// Gets or sets the percentage that the size of the second plot area is of the size of the primary plot area when a pie-of-pie or bar-of-pie chart is created..
        /// </summary>
        /// <value>The new value (between 5 and 200) for size of the second plot area as a percentage of the resizing of the first plot area.</value>
        public int SecondPlotSize
        {
            get { return _secondPlotSize; }
            set
            {
                // Allowed range is 5 to 200 inclusive.
                if ( value != _secondPlotSize )
                    this.SetProperty(WorksheetChart.SecondPlotSizeID, ref _secondPlotSize, value,
                                      (v) =>
                                      {
                                          Core.Utilities.VerifyValueInRange<int>(v, "SecondPlotSize", 5, 200);
                                      });
            }
        }

        #region SeriesCollection

        /// <summary>
        /// Gets the collection of series in the chart.
        /// </summary>
        public SeriesCollection SeriesCollection
        {
            get
            {
                // On first read the new collection also fills the legend's entries from it.
                if (_seriesCollection == null)
                {
                    _seriesCollection = new SeriesCollection(this);

                    _seriesCollection.SynchonizeLegendEntries();
                }

                return _seriesCollection;
            }
        }
        #endregion // SeriesCollection

        /// <summary>Gets or sets the series lines.</summary>
        /// <value>Represents the lines used to distinguish one series from another in a bar-of-pie or pie-of-pie subtype chart.</value>
        public ChartSeriesLines SeriesLines
        {
            get { return _seriesLines; }
            set
            {
                // Same ownership handling as ChartTitle, reading the field directly for the old
                // value.
                if ( value != _seriesLines )
                {
                    if ( value != null )
                    {
                        ChartObject.VerifyOwner(value.Owner, this);
                        value.Initialize(this);
                    }

                    if ( _seriesLines != null )
                        _seriesLines.Initialize(null);

                    SetProperty(SeriesLinesID, ref _seriesLines, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets the distance between bars or columns on the chart.
        /// </summary>
        /// <value> The distance between bars or columns on the chart, between -100% and 100%.</value>
        public int SeriesOverlap
        {
            get { return _seriesOverlap; }
            set
            {
                // Allowed range is -100 to 100 inclusive; type transitions between clustered and
                // stacked types go through this setter too.
                if ( value != _seriesOverlap )
                    this.SetProperty(SeriesOverlapID, ref _seriesOverlap, value,
                                       (v) =>
                                       {
                                           Core.Utilities.VerifyValueInRange<int>(v, "SeriesOverlap", -100, 100);
                                       });
            }
        }

        /// <summary>
        /// Gets the side wall.
        /// </summary>
        /// <value>An entity encapsulating the formatting options of the chart walls.</value>
        public Wall SideWall
        {
            get
            {
                // Created on first read and owned by this chart.
                if (_sideWall == null)
                    _sideWall = new Wall(this, WallType.Side);

                return _sideWall;
            }
        }

        /// <summary>Gets or sets the up down bars.</summary>
        /// <value>
        /// 	<see cref="Charts.UpDownBars"/> representing the current state or null if no up down bars.
        /// </value>
        public UpDownBars UpDownBars
        {
            get { return _upDownBars; }
            set
            {
                // Same ownership handling as ChartTitle; stock transitions pass new bars or null
                // through here.
                var oldValue = _upDownBars;
                if ( value != oldValue )
                {
                    if ( value != null )
                    {
                        ChartObject.VerifyOwner(value.Owner, this);
                        value.Initialize(this);
                    }

                    if ( oldValue != null )
                        oldValue.Initialize(null);

                    SetProperty(UpDownBarsID, ref _upDownBars, value);
                }
            }
        }

        /// <summary>
        /// Gets or sets whether the points in a series on a chart will have different colors or patterns.
        /// </summary>
        /// <value>If pts on a chart should have different patterns, specify pts as <b>true</b>, otherwise specify <b>false</b>.</value>
        public bool VaryColors
        {
            get { return this.GetBit(BitValues.VaryColors); }
            // Stored in the flag set and reported through SetBooleanProperty.
            set { this.SetBooleanProperty(WorksheetChart.VaryColorsID, BitValues.VaryColors, value); }
        }

        #region WallDefault
        /// <summary>
        /// Gets the wall.
        /// </summary>
        /// <value>An entity encapsulating the formatting options of the chart walls.</value>
        public Wall WallDefault
        {
            get
            {
                // Created on first read and covers all walls.
                if (_wall == null)
                    _wall = new Wall(this, WallType.All);

                return _wall;
            }
        }
        #endregion // WallDefault

        #endregion // Public Properties

        #region Internal Properties 

        #region Sheet
        /// <summary>
        /// Gets the sheet to which the section is currently associated.
        /// </summary>
        public override Sheet Sheet
        {
            get
            {
                // While BeginInitialize has been given a sheet, that sheet is reported instead of
                // the base one; EndInitialize clears it.
                if (_tempSheet != null)
                    return _tempSheet;

                return base.Sheet;
            }
        }
        #endregion // Sheet

        #region SolidFill_Dark1
        internal ChartSolidFill SolidFill_Dark1
        {
            get 
            {
                // Created once and attached to this chart, then returned on every later read.
                if ( _solidFill_Dark1 == null )
                {
                    _solidFill_Dark1 = new ChartSolidFill(new WorkbookColorInfo(WorkbookThemeColorType.Dark1));
                    _solidFill_Dark1.Initialize(this);
                }

                return _solidFill_Dark1; 
            }
        }
        #endregion // SolidFill_Dark1

        #region SolidFill_Light1
        internal ChartSolidFill SolidFill_Light1
        {
            get 
            {
                // Created once with the Light1 theme color and attached to this chart.
                if ( _solidFill_Light1 == null )
                {
                    _solidFill_Light1 = new ChartSolidFill(new WorkbookColorInfo(WorkbookThemeColorType.Light1));
                    _solidFill_Light1.Initialize(this);
                }

                return _solidFill_Light1; 
            }
        }
        #endregion // SolidFill_Light1

        #region SolidFill_Accent1
        internal ChartSolidFill SolidFill_Accent1
        {
            get 
            {
                // Created once with the Accent1 theme color and attached to this chart.
                if ( _solidFill_Accent1 == null )
                {
                    _solidFill_Accent1 = new ChartSolidFill(new WorkbookColorInfo(WorkbookThemeColorType.Accent1));
                    _solidFill_Accent1.Initialize(this);
                }

                return _solidFill_Accent1; 
            }
        }
        #endregion // SolidFill_Accent1

        #region EmptyFill
        internal ChartEmptyFill EmptyFill
        {
            get 
            {
                // Created once and attached to this chart.
                if ( _emptyFill == null )
                {
                    _emptyFill = new ChartEmptyFill();
                    _emptyFill.Initialize(this);
                }

                return _emptyFill;
            }
        }
        #endregion // EmptyFill

        #region IsInitializing
        internal bool IsInitializing
        {
            get { return GetBit(BitValues.IsInitializing); }
        }
        #endregion // IsInitializing

        #region ShouldRoundTripChartPart
        internal bool ShouldRoundTripChartPart
        {
            get 
            {
                // True only while loaded chart data is still held; any property change or
                // DirtyForSerialization clears it and makes this false.
                var rtData = this.Excel2007RoundTripData;
                return rtData != null && rtData.Data != null;
            }
        }
        #endregion // ShouldRoundTripChartPart

        #region ShouldRoundTripChartStyles
        internal bool ShouldRoundTripChartStyles
        {
            get 
            {
                // Both style parts must be present; OnPropertyChanged leaves them in place.
                var rtData = this.Excel2007RoundTripData;
                return rtData != null && rtData.ColorStyle != null && rtData.Style != null;
            }
        }
        #endregion // ShouldRoundTripChartStyles

        /// <summary>
        /// Returns true if the chart should automatically fill the line area of the chart area and legend.
        /// </summary>
        internal bool ShouldAutoFillLine
        {
            get
            {
                // xy scatter charts apply their colors on a series by series basis
                if (this.ChartType == ChartType.XYScatter)
                    return false;

                return this.VaryColors;
            }
        }
        #endregion // Internal Properties

        #region Methods

        #region Internal Methods

        #region OnWorkbookLoaded
        internal void OnWorkbookLoaded()
        {
            // Reading SeriesCollection creates it if the load produced no series.
            foreach (var series in this.SeriesCollection)
            {
                series.OnWorkbookLoaded();
            }
        }
        #endregion // OnWorkbookLoaded

        #region VerifyAxisRequirements
        /// <summary>
        /// Only the two stock types with a leading column series are checked: they need all four
        /// primary and secondary category and value axes or this throws. Every other type passes.
        /// </summary>
        internal void VerifyAxisRequirements()
        {
            var chartType = this.ChartType;
            bool hasPrimaryCat, hasPrimaryVal, hasSecondaryCat, hasSecondaryVal, hasSeriesAxis;

            this.GetAxisContent(out hasPrimaryCat, out hasPrimaryVal,
                out hasSecondaryCat, out hasSecondaryVal, out hasSeriesAxis);

            bool result = true;

            // Stock charts with volume require all primary and secondary axes
            if (chartType == ChartType.StockVHLC || chartType == ChartType.StockVOHLC)
            {
                result = hasPrimaryCat && hasPrimaryVal && hasSecondaryCat && hasSecondaryVal;
            }

            if (!result)
            {
                throw new Exception(Utilities.GetString("LE_WorksheetChart_MissingRequiredAxis_StockCharts", chartType));
            }
        }
        #endregion // VerifyAxisRequirements

        #region VerifyChartType
        internal static void VerifyChartType(Sheet sheet, ChartType chartType)
        {
            // An undefined enum value always throws here, workbook or not.
            Utilities.VerifyEnumValue(chartType);

            var wb = sheet != null ? sheet.Workbook : null;

            // Unknown charts are only allowed while loading.
            if (chartType == ChartType.Unknown && wb != null && !wb.IsLoading)
                throw new NotSupportedException(Utilities.GetString("LE_WorksheetChart_UnknownChartNotSupported"));
        }
        #endregion // VerifyChartType

        #endregion // Internal Methods

        #region Private Methods

        #region GetBit
        /// <summary>
        /// True only when every bit of the mask is set.
        /// </summary>
        private bool GetBit(BitValues val)
        {
            return val == (_bits & val);
        }
        #endregion // GetBit

        #region OnTransactionalChangeBegin
        /// <summary>
        /// Returns null while initializing, or when no workbook or no owning workbook exists; null
        /// tells OnTransactionalChangeEnd to do nothing.
        /// </summary>
        private object OnTransactionalChangeBegin(ExcelChangeAction changeType)
        {
            if (this.IsInitializing)
                return null;

            var workbook = ((IWorkbookProvider)this).Workbook;
            if (workbook == null || !workbook.HasOwner)
                return null;

            return workbook.OnTransactionalChangeBegin(((ISheetProvider)this).Sheet, changeType);
        }
        #endregion // OnTransactionalChangeBegin

        #region OnTransactionalChangeEnd
        /// <summary>
        /// Ends the transaction only if one was started and a workbook can still be reached.
        /// </summary>
        private void OnTransactionalChangeEnd(object beginReturnValue)
        {
            if (null != beginReturnValue)
            {
                var workbook = ((IWorkbookProvider)this).Workbook;
                if (null != workbook)
                    workbook.OnTransactionalChangeEnd(beginReturnValue);
            }
        }
        #endregion // OnTransactionalChangeEnd

        #region SetBit
        /// <summary>
        /// Sets or clears just the given bits, leaving the rest unchanged.
        /// </summary>
        private void SetBit(BitValues bit, bool val)
        {
            if (val)
                _bits |= bit;
            else
                _bits &= ~bit;
        }
        #endregion // SetBit

        #region SetBooleanProperty
        /// <summary>
        /// Checks the workbook allows chart edits, returns if the flag already has the value, hands
        /// old and new to the change entry while the bit still holds the old value, then sets the
        /// bit and runs OnPropertyChanged.
        /// </summary>
        private void SetBooleanProperty(int propId, BitValues propBit, bool value)
        {
            this.VerifyIsMutable();
            bool oldValue = this.GetBit(propBit);

            if (oldValue == value)
                return;

            _ChangeInfos[propId].UpdateField(this, ref oldValue, value, this.IsInitializing);

            SetBit(propBit, value);
            ((IChartObject)this).OnPropertyChanged();
        }
        #endregion // SetBooleanProperty 

        #region SetEnumProperty
        /// <summary>
        /// Validates that the value is a defined member of its enum before storing it.
        /// </summary>
        private void SetEnumProperty<T>(int propId, ref T existingValue, T newValue)
            where T : struct
        {
            this.SetProperty(propId, ref existingValue, newValue,
                (v) => { Utilities.VerifyEnumValue(v); });
        }
        #endregion // SetEnumProperty

        #region SetProperty
        /// <summary>
        /// Performs no equality check, so callers compare first. Validation runs before anything
        /// changes, so an invalid value throws with the field untouched; existingValue is a
        /// reference to the field, so the assignment writes the chart's field.
        /// </summary>
        private void SetProperty<T>(int propId, ref T existingValue, T newValue, Action<T> validate = null)
        {
            this.VerifyIsMutable();

            if (validate != null)
                validate(newValue);

            _ChangeInfos[propId].UpdateField(this, ref existingValue, newValue, this.IsInitializing);
            existingValue = newValue;
            ((IChartObject)this).OnPropertyChanged();
        }
        #endregion // SetProperty

        #region VerifyAxes
        /// <summary>
        /// Adds the axes the current type needs; existing axes, including ones left from an earlier
        /// type, are never removed.
        /// </summary>
        private void VerifyAxes()
        {
            var chartType = this.ChartType;

            // These two stock types need all four axes: labels next to the primary axes, the
            // secondary value labels high and the secondary category axis hidden. They skip the
            // general rules below.
            if (chartType == ChartType.StockVHLC || chartType == ChartType.StockVOHLC)
            {
                if (this.AxisCollection[AxisType.Category, AxisGroup.Primary] == null)
                    this.AxisCollection.Add(AxisType.Category, AxisGroup.Primary);

                if (this.AxisCollection[AxisType.Value, AxisGroup.Primary] == null)
                    this.AxisCollection.Add(AxisType.Value, AxisGroup.Primary);

                if (this.AxisCollection[AxisType.Category, AxisGroup.Secondary] == null)
                    this.AxisCollection.Add(AxisType.Category, AxisGroup.Secondary);

                if (this.AxisCollection[AxisType.Value, AxisGroup.Secondary] == null)
                    this.AxisCollection.Add(AxisType.Value, AxisGroup.Secondary);

                var primaryCat = this.AxisCollection[AxisType.Category, AxisGroup.Primary];
                var secondaryCat = this.AxisCollection[AxisType.Category, AxisGroup.Secondary];
                var primaryVal = this.AxisCollection[AxisType.Value, AxisGroup.Primary];
                var secondaryVal = this.AxisCollection[AxisType.Value, AxisGroup.Secondary];

                primaryCat.TickLabelPosition = TickLabelPosition.NextToAxis;
                secondaryCat.Visible = false;
                primaryVal.TickLabelPosition = TickLabelPosition.NextToAxis;
                secondaryVal.TickLabelPosition = TickLabelPosition.High;

                return;
            }

            // Types without axes get nothing added.
            if (HasAxes(chartType))
            {
                bool isCat = RequiresCategoryAxis(chartType);

                var pval = this.AxisCollection[AxisType.Value, AxisGroup.Primary];

                if (pval == null)
                    pval = this.AxisCollection.Add(AxisType.Value, AxisGroup.Primary);

                var pcat = this.AxisCollection[AxisType.Category, AxisGroup.Primary];

                if (isCat)
                {
                    if (pcat == null)
                        pcat = this.AxisCollection.Add(AxisType.Category, AxisGroup.Primary);

                    // Each primary axis is linked to the other as its cross axis, but only where
                    // no cross axis is set yet.
                    if (pcat.CrossAxis == null)
                        pcat.CrossAxis = pval;

                    if (pval.CrossAxis == null)
                        pval.CrossAxis = pcat;
                }
                else
                {
                    // scatter and bubble charts use a second value axis instead of a category axis
                    var sval = this.AxisCollection[AxisType.Value, AxisGroup.Secondary];

                    // Scatter and bubble charts get a secondary value axis instead of a category
                    // axis.
                    if (sval == null)
                        sval = this.AxisCollection.Add(AxisType.Value, AxisGroup.Secondary);
                }
            }
        }
        #endregion // VerifyAxes

        #region VerifyComboChartTransition
        /// <summary>
        /// Outside initialization, moving between combo and any other type throws; the message
        /// names the other type. Loading and source-data rebuilds can still set these types.
        /// </summary>
        private void VerifyComboChartTransition(ChartType oldValue, ChartType newValue)
        {
            if (this.IsInitializing)
                return;

            // it is not possible to transition to or from a combo chart
            bool oldCombo = oldValue == ChartType.Combo;
            bool newCombo = newValue == ChartType.Combo;

            if (oldCombo != newCombo)
            {
                string message = newCombo
                    ? Utilities.GetString("LE_WorksheetChart_ChartType_ComboChart_To", oldValue)
                    : Utilities.GetString("LE_WorksheetChart_ChartType_ComboChart_From", newValue);

                throw new NotSupportedException(message);
            }
        }
        #endregion // VerifyComboChartTransition

        #region VerifyChartExTransition
        /// <summary>
        /// Outside initialization, moving between a ChartEx type and an ordinary type throws,
        /// naming both types.
        /// </summary>
        private void VerifyChartExTransition(ChartType oldValue, ChartType newValue)
        {
            if (this.IsInitializing)
                return;

            // Transitioning between chart ex and non-chart ex chart types is not allowed so 
            // throw an exception.
            bool oldIsChartEx = IsChartEx(oldValue);
            bool newIsChartEx = IsChartEx(newValue);

            if (oldIsChartEx != newIsChartEx)
            {
                string message = Utilities.GetString("LE_WorksheetChart_ChartType_ChartEx_CannotTransition", oldValue, newValue);
                throw new NotSupportedException(message);
            }
        }
        #endregion // VerifyChartExTransition

        #region VerifyIsMutable
        /// <summary>
        /// Delegates to the workbook's chart-support check; a chart with no workbook is not
        /// checked.
        /// </summary>
        private void VerifyIsMutable()
        {
            var wb = ((IWorkbookProvider)this).Workbook;

            if (wb != null)
                wb.VerifyChartSupport();
        }
        #endregion // VerifyIsMutable

        #region VerifySeries
        /// <summary>
        /// Skipped while initializing. Throws if series exist but none is on the primary axis, if a
        /// stock type has fewer series than its minimum, or if a combo chart has fewer than two.
        /// </summary>
        internal void VerifySeries()
        {
            if (this.IsInitializing)
                return;

            if (this.SeriesCollection.Count > 0 && this.SeriesCollection.HasSeriesOnPrimaryAxis == false)
                throw new NotSupportedException(Utilities.GetString("LE_Series_NoPrimaryAxis"));

            var chartType = this.ChartType;

            if (IsStockChart(chartType))
            {
                int? min = WorksheetChart.GetMinRequiredSeriesCount(chartType);

                if (min == null)
                    return;

                int seriesCount = this.SeriesCollection.Count;

                // Example: StockOHLC needs 4 series, so a chart with 3 throws.
                if (seriesCount < min.Value)
                {
                    throw new Exception(Utilities.GetString("LE_WorksheetChart_NotEnoughSeries", chartType, min.Value));
                }

                return;
            }

            if (chartType == ChartType.Combo && this.SeriesCollection.Count < 2)
            {
                throw new Exception(Utilities.GetString("LE_WorksheetChart_ComboChart_NotEnoughSeries"));
            }
        }
        #endregion // VerifySeries

        #region OnChartTypeTransition
        /// <summary>
        /// Adjusts the series and chart parts after the type changes, outside initialization only.
        /// The steps run in order: pie explosion, marker style, series types, overlap, stock parts,
        /// then ChartEx setup.
        /// </summary>
        private void OnChartTypeTransition(ChartType oldValue, ChartType newValue)
        {

            if (this.IsInitializing)
                return;

            var exploded = IsExploded(newValue);

            // Pie and doughnut types set explosion on every series; other types leave it alone.
            if (exploded != null)
            {
                this.SeriesCollection.SetPieExplosion(exploded.Value, false);
            }

            bool oldHasMarkers = HasMarkers(oldValue);
            bool newHasMarkers = HasMarkers(newValue);

            // A change that gains markers sets Circle and one that loses them sets None; the
            // explicit style below can then override. Example: Line to LineMarkers sets Circle,
            // then Automatic from GetExplicitMarkerStyle.
            if (oldHasMarkers != newHasMarkers)
            {
                MarkerStyle markerStyle = oldHasMarkers ? MarkerStyle.None : MarkerStyle.Circle;

                this.SeriesCollection.SetMarkerStyle(markerStyle);
            }

            var markerStyle2 = GetExplicitMarkerStyle(newValue);

            if (markerStyle2 != null)
                this.SeriesCollection.SetMarkerStyle(markerStyle2.Value);

            this.SeriesCollection.SetChartType(oldValue, newValue);

            // adjust overlap when going between clustered and stacked since we cannot preserve the stacked values
            bool oldIsClustered = IsClustered(oldValue);
            bool newIsClustered = IsClustered(newValue);
            bool oldIsStacked = IsStacked(oldValue);
            bool newIsStacked = IsStacked(newValue);

            // Example: ColumnClustered to ColumnStacked sets overlap 100; the reverse sets 0.
            if (oldIsClustered && newIsStacked)
                this.SeriesOverlap = 100;
            else if (oldIsStacked && newIsClustered)
                this.SeriesOverlap = 0;

            // add up/down bars and high/low lines for stock charts
            bool oldIsStock = IsStockChart(oldValue);
            bool newIsStock = IsStockChart(newValue);

            if (newIsStock)
            {
                // Moving to a stock type checks the series count and throws if there are too few.
                this.VerifySeries();
            }

            // Entering stock types adds fresh up-down bars and high-low lines; leaving them sets
            // both to null, which detaches the old ones.
            if (oldIsStock != newIsStock)
            {
                UpDownBars ud = null;
                ChartHighLowLines hl = null;

                if (newIsStock)
                {
                    ud = new UpDownBars();
                    hl = new ChartHighLowLines();
                }

                this.UpDownBars = ud;
                this.HighLowLines = hl;
            }

            if (IsChartEx(newValue))
                OnChartTypeTransition_ChartEx(oldValue, newValue);
        }

        /// <summary>
        /// Sets up ChartEx types after a type change. Pareto needs its axes and a pareto series
        /// owned by a clustered column series; region maps get default map settings on the first
        /// series; leaving pareto trims the series to one.
        /// </summary>
        private void OnChartTypeTransition_ChartEx(ChartType oldValue, ChartType newValue)
        {
            switch (newValue)
            {
                case ChartType.Pareto:
                    // need a pareto axis
                    if (this.AxisCollection[AxisType.Category, AxisGroup.Primary] == null)
                        this.AxisCollection.Add(AxisType.Category, AxisGroup.Primary);

                    if (this.AxisCollection[AxisType.Value, AxisGroup.Primary] == null)
                        this.AxisCollection.Add(AxisType.Value, AxisGroup.Primary);

                    if (this.AxisCollection[AxisType.Value, AxisGroup.Secondary] == null)
                        this.AxisCollection.Add(AxisType.Value, AxisGroup.Secondary);

                    Series clusteredSeries = null;
                    Series paretoSeries = null;

                    // Look for a clustered column series and a pareto series.
                    foreach (var series in this.SeriesCollection)
                    {
                        if (paretoSeries == null && series.ChartType == ChartType.Pareto)
                            paretoSeries = series;

                        if (clusteredSeries == null && series.ChartType == ChartType.ColumnClustered)
                            clusteredSeries = series;
                    }

                    // When only a pareto series exists it is turned into the clustered column
                    // series on the primary axis, and a new pareto series is made below.
                    if (clusteredSeries == null && paretoSeries != null)
                    {
                        clusteredSeries = paretoSeries;
                        clusteredSeries.SetChartType(ChartType.ColumnClustered, false);
                        clusteredSeries.AxisGroup = AxisGroup.Primary;
                        paretoSeries = null;
                    }

                    // A new pareto series goes on the secondary axis, owned by the clustered
                    // series; if neither kind existed the owner is null.
                    if (paretoSeries == null)
                    {
                        paretoSeries = this.SeriesCollection.Add();
                        paretoSeries.SetChartType(ChartType.Pareto, false);
                        paretoSeries.OwningSeries = clusteredSeries;
                        paretoSeries.AxisGroup = AxisGroup.Secondary;
                    }
                    break;

                case ChartType.RegionMap:
                    {
                        var series = this.SeriesCollection.Count > 0 ? this.SeriesCollection[0] : null;

                        if (series != null)
                            series.GeographicMapSettings = GeographicMapSettings.CreateDefault();
                    }
                    break;
            }

            bool isPareto = oldValue == ChartType.Pareto;

            // Leaving pareto keeps only the first series, gives it the new type and drops its
            // binning.
            if (isPareto)
            {
                if (this.SeriesCollection.Count > 0)
                {
                    this.SeriesCollection.Trim(1);
                    this.SeriesCollection[0].SetChartType(newValue, false);
                    this.SeriesCollection[0].AxisBinning = null;
                }
            }
        }
        #endregion // OnChartTypeTransition

        #region IsExploded
        /// <summary>
        /// True for exploded pie and doughnut types, false for the plain ones, null for types where
        /// explosion does not apply.
        /// </summary>
        private static bool? IsExploded(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Doughnut:
                case ChartType.Pie3D:
                case ChartType.Pie:
                    return false;
                case ChartType.PieExploded:
                case ChartType.Pie3DExploded:
                case ChartType.DoughnutExploded:
                    return true;
            }

            return null;
        }
        #endregion  //IsExploded

        #region Is3D
        /// <summary>
        /// 3-D types, used by InitializeDefaultValues to give 3-D column and bar types explicit gap
        /// settings.
        /// </summary>
        internal static bool Is3D(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Pie3D:
                case ChartType.Line3D:
                case ChartType.Column3D:
                case ChartType.Area3D:
                case ChartType.Column3DClustered:
                case ChartType.Column3DStacked:
                case ChartType.Column3DStacked100:
                case ChartType.Bar3DClustered:
                case ChartType.Bar3DStacked:
                case ChartType.Bar3DStacked100:
                case ChartType.Pie3DExploded:
                case ChartType.Area3DStacked:
                case ChartType.Area3DStacked100:
                case ChartType.SurfaceTopView:
                case ChartType.SurfaceTopViewWireframe:
                case ChartType.CylinderColClustered:
                case ChartType.CylinderColStacked:
                case ChartType.CylinderColStacked100:
                case ChartType.CylinderBarClustered:
                case ChartType.CylinderBarStacked:
                case ChartType.CylinderBarStacked100:
                case ChartType.ConeColClustered:
                case ChartType.ConeColStacked:
                case ChartType.ConeColStacked100:
                case ChartType.ConeBarClustered:
                case ChartType.ConeBarStacked:
                case ChartType.ConeBarStacked100:
                case ChartType.ConeCol:
                case ChartType.PyramidColClustered:
                case ChartType.PyramidColStacked:
                case ChartType.PyramidColStacked100:
                case ChartType.PyramidBarClustered:
                case ChartType.PyramidBarStacked:
                case ChartType.PyramidBarStacked100:
                    return true;
            }

            return false;
        }
        #endregion // Is3D

        #region IsStacked
        /// <summary>
        /// Stacked check when the 100% distinction is not needed.
        /// </summary>
        internal static bool IsStacked(ChartType chartType)
        {
            bool unusedIsStacked100;
            return IsStacked(chartType, out unusedIsStacked100);
        }

        /// <summary>
        /// True for stacked types; isStacked100 is set only for the 100% stacked ones.
        /// </summary>
        internal static bool IsStacked(ChartType chartType, out bool isStacked100)
        {
            isStacked100 = false;

            switch (chartType)
            {
                case ChartType.ColumnStacked:
                case ChartType.Column3DStacked:
                case ChartType.BarStacked:
                case ChartType.Bar3DStacked:
                case ChartType.LineStacked:
                case ChartType.LineMarkersStacked:
                case ChartType.AreaStacked:
                case ChartType.Area3DStacked:
                case ChartType.CylinderBarStacked:
                case ChartType.ConeColStacked:
                case ChartType.ConeBarStacked:
                case ChartType.PyramidColStacked:
                case ChartType.PyramidBarStacked:
                    return true;
                case ChartType.ColumnStacked100:
                case ChartType.Column3DStacked100:
                case ChartType.BarStacked100:
                case ChartType.Bar3DStacked100:
                case ChartType.LineStacked100:
                case ChartType.LineMarkersStacked100:
                case ChartType.AreaStacked100:
                case ChartType.Area3DStacked100:
                case ChartType.CylinderBarStacked100:
                case ChartType.ConeColStacked100:
                case ChartType.ConeBarStacked100:
                case ChartType.PyramidColStacked100:
                case ChartType.PyramidBarStacked100:

                    isStacked100 = true;
                    return true;
            }

            return false;
        }
        #endregion // IsStacked

        #region IsClustered
        /// <summary>
        /// Clustered column and bar types, 2-D and 3-D; a move between these and stacked types
        /// changes the overlap.
        /// </summary>
        internal static bool IsClustered(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.ColumnClustered:
                case ChartType.Column3DClustered:
                case ChartType.BarClustered:
                case ChartType.Bar3DClustered:
                case ChartType.CylinderColClustered:
                case ChartType.CylinderBarClustered:
                case ChartType.ConeColClustered:
                case ChartType.ConeBarClustered:
                case ChartType.PyramidColClustered:
                case ChartType.PyramidBarClustered:
                    return true;
            }

            return false;
        }
        #endregion // IsClustered

        #region IsComboChart
        /// <summary>
        /// Combo charts and the two stock types whose first series becomes a column series count as
        /// combo, so axis positions follow the per-series rules.
        /// </summary>
        internal static bool IsComboChart(ChartType chartType)
        {
            if (chartType == ChartType.StockVHLC || chartType == ChartType.StockVOHLC || chartType == ChartType.Combo)
               return true;

            return false;
        }
        #endregion // IsComboChart

        #region HasSpecialSeriesType
        internal static bool HasSpecialSeriesType(ChartType chartType)
        {
            return IsStockChart(chartType) ||
                IsComboChart(chartType);
        }
        #endregion // HasSpecialSeriesType

        #region ToChartType(SeriesType)
        /// <summary>
        /// Maps a series type to a representative chart type; any type not listed, such as Bar,
        /// maps to ColumnClustered.
        /// </summary>
        internal static ChartType ToChartType(SeriesType seriesType)
        {
            switch (seriesType)
            {
                case SeriesType.Area:
                    return ChartType.Area;
                case SeriesType.Bubble:
                    return ChartType.Bubble;
                case SeriesType.Line:
                    return ChartType.Line;
                case SeriesType.Pie:
                    return ChartType.Pie;
                case SeriesType.Radar:
                    return ChartType.Radar;
                case SeriesType.Scatter:
                    return ChartType.XYScatter;
                case SeriesType.Surface:
                    return ChartType.Surface;

                default:
                    return ChartType.ColumnClustered;
            }
        }
        #endregion // ToChartType

        /// <summary>
        /// Unknown, combo and scatter or bubble types accept a secondary value axis.
        /// </summary>
        internal static bool SupportsSecondaryValueAxis(ChartType chartType)
        {
            return chartType == ChartType.Unknown || IsComboChart(chartType) || IsScatterOrBubbleChart(chartType);
        }

        #region GetExplicitMarkerStyle

        /// <summary>
        /// Marker style forced by a type when series change to it: Automatic for marker types, None
        /// for no-marker types, null to leave markers as they are. Plain XYScatter returns null
        /// even though HasMarkers is true for it.
        /// </summary>
        internal static MarkerStyle? GetExplicitMarkerStyle(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.LineMarkers:
                case ChartType.LineMarkersStacked:
                case ChartType.LineMarkersStacked100:
                case ChartType.XYScatterSmooth:
                case ChartType.XYScatterLines:
                case ChartType.RadarMarkers:
                    return MarkerStyle.Automatic;

                case ChartType.XYScatterSmoothNoMarkers:
                case ChartType.XYScatterLinesNoMarkers:
                case ChartType.Radar:
                    return MarkerStyle.None;
            }

            return null;
        }
        #endregion // GetExplicitMarkerStyle

        #region DirtyForSerialization
        /// <summary>
        /// Unlike OnPropertyChanged, this clears only Data, leaving UserShape and the 2003 data in
        /// place.
        /// </summary>
        internal void DirtyForSerialization()
        {
            if (_excel2007RoundTripData != null)
            {
                // this will cause the chart part to be recreated on save
                _excel2007RoundTripData.Data = null;
            }
        }
        #endregion // DirtyForSerialization

        #region SupportsDataPointMarkers
        /// <summary>
        /// Bubble types do not take data-point markers; every other type does.
        /// </summary>
        internal static bool SupportsDataPointMarkers(ChartType chartType)
        {
            switch (chartType)
            {
                case ChartType.Bubble:
                case ChartType.Bubble3DEffect:
                    return false;
            }

            return true;
        }
        #endregion // SupportsDataPointMarkers

        #endregion // Private Methods
        #endregion // Methods

        #region Fields
        internal List<Formula> BraiFormulas { get { return _braiFormulas; } set { _braiFormulas = value; } }

        /// <summary>
        /// Cleared by OnPropertyChanged after any reported change.
        /// </summary>
        internal Core.BinaryData Excel2003RoundTripData
        { 
            get { return this.excel2003RoundTripData; } 
            set { this.excel2003RoundTripData = value; }
        }
        private Core.BinaryData excel2003RoundTripData;

        /// <summary>
        /// Data and UserShape are cleared on change; the style parts are read by
        /// ShouldRoundTripChartStyles.
        /// </summary>
        internal Excel2007ChartData Excel2007RoundTripData
        { 
            get { return _excel2007RoundTripData; } 
            set { _excel2007RoundTripData = value; }
        }
        private Excel2007ChartData _excel2007RoundTripData;

        /// <summary>
        /// Set only by the constructor taking an UnknownShape; 0 for charts created any other way.
        /// </summary>
        private uint shapeRecordOptionFlags;

        private List<Formula> _braiFormulas;

        internal List<FontXInfo> FontXInfos { get { return _fontXInfos; } set { _fontXInfos = value; } }
        private List<FontXInfo> _fontXInfos;
        #endregion // Fields
    }
}
