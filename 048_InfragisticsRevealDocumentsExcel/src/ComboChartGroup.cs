/*
 * Holds the formatting shared by every series in a combo chart that has one chart-type group and
 * one axis group: doughnut hole size, first slice angle, gap width and series overlap. Static
 * helpers collapse a ChartType into a coarser SeriesChartTypeGroup, expand a group back into its
 * chart types, and build a "group.axis" string key from the pair. Each property setter skips
 * unchanged values and otherwise calls SetProperty with a property ID and a range check. The same
 * IDs index a static ChangeInfo table, which is built once and read back through GetChangeInfo.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// An object that represents the attributes that are applicable to a group of series that use 
    /// a particular <see cref="ChartType"/> and use a particular <see cref="AxisGroup"/>.
    /// </summary>
    public class ComboChartGroup : ChartObject
    {
        #region Constants
        /// <summary>
        /// Property IDs are indexes into _ChangeInfos, so each must be unique and less than NextID.
        /// </summary>
        private const int DoughnutHoleSizeID = 0;
        private const int FirstSliceAngleID = 1;
        private const int GapWidthID = 2;
        private const int SeriesOverlapID = 3;
        /// <summary>
        /// Hides the base class constant of the same name and sets the length of the ChangeInfo
        /// array, so adding a property means giving it ID 4 and raising this value.
        /// </summary>
        private new const int NextID = 4;
        #endregion Constants

        #region Member Variables

        /// <summary>
        /// Shared by all instances, with one entry per property ID; filled by CreateChangeInfos.
        /// </summary>
        private static readonly ChangeInfo[] _ChangeInfos;
        private int? _doughnutHoleSize;
        private int? _firstSliceAngle;
        private int? _gapWidth;
        private int? _seriesOverlap;

        #endregion Member Variables

        #region Constructor

        /// <summary>
        /// Runs once before the type is first used, so GetChangeInfo never sees an unfilled table.
        /// </summary>
        static ComboChartGroup()
        {
            _ChangeInfos = CreateChangeInfos();
        }

        /// <summary>
        /// When validate is true, an unsupported chart type throws NotSupportedException before any
        /// state is set; when false, the caller is responsible for having checked the type already.
        /// </summary>
        internal ComboChartGroup( ComboChartGroupCollection collection, ChartType chartType, AxisGroup axisGroup, bool validate )
            : base( collection )
        {
            if (validate)
            {
                VerifyChartType(chartType);
            }

            this.ChartType= chartType;
            this.AxisGroup = axisGroup;
        }
        
        #endregion Constructor

        #region Internal Methods
        /// <summary>
        /// Returns null instead of throwing for a chart type that cannot go in a combo chart, and
        /// passes validate as false because that check has just been made.
        /// </summary>
        internal ComboChartGroup TryCreateComboChartGroup(ComboChartGroupCollection collection, ChartType chartType, AxisGroup axisGroup)
        {
            if (false == WorksheetChart.IsValidForComboChart(chartType))
                return null;

            return new ComboChartGroup(collection, chartType, axisGroup, false);
        }


        #endregion Internal Methods

        #region Public Methods

        /// <summary>
        /// The axis group to which the series that use this <see cref="ComboChartGroup"/> should use.
        /// </summary>
        /// <seealso cref="Series.AxisGroup"/>
        /// <seealso cref="AxisGroup"/>
        public AxisGroup AxisGroup { get; private set; }

        #endregion Public Methods


        /// <summary>
        /// The chart type to which the series that use this <see cref="ComboChartGroup"/> must use.
        /// </summary>
        /// <seealso cref="Series.ChartType"/>
        /// <seealso cref="ChartType"/>
        public ChartType ChartType { get; private set; }

        /// <summary>
        /// Gets/sets the size of the doughnut hole.
        /// </summary>
        public int? DoughnutHoleSize
        {
            get { return _doughnutHoleSize; }
            set
            {
                // Nullable comparison, so null equals null; an unchanged value returns early
                // without calling SetProperty.
                if (value == _doughnutHoleSize)
                {
                    return;
                }
                else
                {
                    // The field is passed by ref together with the property ID; the callback
                    // range-checks only non-null values, so null clears the setting without any
                    // check.
                    this.SetProperty(this, DoughnutHoleSizeID, ref _doughnutHoleSize, value, v =>
                        {
                            if (v.HasValue)
                                Infragistics.Reveal.Documents.Core.Utilities.VerifyValueInRange<int>(v.Value, "DoughnutHoleSize", 0, 90);
                        });
                }
            }
        }

        /// <summary>
        /// Gets/sets the angle of the first pie or doughnut slice, in degrees.
        /// </summary>
        public int? FirstSliceAngle
        {
            get { return _firstSliceAngle; }
            set
            {
                if (value == _firstSliceAngle)
                {
                    return;
                }
                else
                {
                    // A non-null angle is checked against the range 0 to 360 degrees.
                    this.SetProperty(this, FirstSliceAngleID, ref _firstSliceAngle, value, v =>
                        {
                            if (v.HasValue)
                                Infragistics.Reveal.Documents.Core.Utilities.VerifyValueInRange<int>(v.Value, "FirstSliceAngle", 0, 360);
                        });
                }
            }
        }

        /// <summary>
        /// Gets/sets the space between the bars or columns (independent of bar or column width).
        /// </summary>
        public int? GapWidth
        {
            get { return _gapWidth; }
            set
            {
                if (value == _gapWidth)
                {
                    return;
                }
                else
                {
                    // A non-null gap width is checked against the range 0 to 500.
                    this.SetProperty(this, GapWidthID, ref _gapWidth, value, (v) =>
                        {
                            if (v.HasValue)
                                Infragistics.Reveal.Documents.Core.Utilities.VerifyValueInRange<int>(v.Value, "GapWidth", 0, 500);
                        });
                }
            }
        }

        /// <summary>
        /// Gets/sets the distance between the bars or columns.
        /// </summary>
        public int? SeriesOverlap
        {
            get { return _seriesOverlap; }
            set
            {
                if (value == _seriesOverlap)
                {
                    return;
                }
                else
                {
                    // This is the only property here whose range goes below zero: a non-null
                    // overlap is checked against -100 to 100.
                    this.SetProperty(this, SeriesOverlapID, ref _seriesOverlap, value, v =>
                        {
                            if (v.HasValue)
                                Infragistics.Reveal.Documents.Core.Utilities.VerifyValueInRange<int>(v.Value, "SeriesOverlap", -100, 100);
                        });
                }
            }
        }

        #region Internal Methods

        /// <summary>
        /// Convenience overload that discards the chart-type group computed along the way.
        /// </summary>
        internal static string BuildKey(ChartType chartType, AxisGroup axisGroup)
        {
            SeriesChartTypeGroup chartTypeGroup;
            return BuildKey(chartType, axisGroup, out chartTypeGroup);
        }

        /// <summary>
        /// Also hands back the group, so a caller that needs both the key and the group converts
        /// the chart type only once.
        /// </summary>
        internal static string BuildKey(ChartType chartType, AxisGroup axisGroup, out SeriesChartTypeGroup chartTypeGroup)
        {
            chartTypeGroup = ToSeriesChartTypeGroup(chartType);
            return BuildKey(chartTypeGroup, axisGroup);
        }

        /// <summary>
        /// Formats the enum member names, so ColumnClustered gives a key starting "ColClustered.".
        /// Line and LineMarkers both map to Line and so share a key and a group. An unsupported
        /// group yields null rather than a key.
        /// </summary>
        internal static string BuildKey(SeriesChartTypeGroup chartTypeGroup, AxisGroup axisGroup)
        {
            if (chartTypeGroup == SeriesChartTypeGroup.Unsupported)
                return null;

            return string.Format("{0}.{1}", chartTypeGroup, axisGroup);
        }

        /// <summary>
        /// Chart types that pass IsValidForComboChart but have no case below also fall to
        /// Unsupported. Marker, no-marker and exploded variants collapse into one group; for
        /// example, PieExploded maps to Pie.
        /// </summary>
        internal static SeriesChartTypeGroup ToSeriesChartTypeGroup(ChartType chartType)
        {
            if (!WorksheetChart.IsValidForComboChart(chartType))
                return SeriesChartTypeGroup.Unsupported;

            switch (chartType)
            {
                case ChartType.ColumnClustered:
                    return SeriesChartTypeGroup.ColClustered;

                case ChartType.ColumnStacked:
                    return SeriesChartTypeGroup.ColStacked;

                case ChartType.ColumnStacked100:
                    return SeriesChartTypeGroup.ColStacked100;

                case ChartType.BarClustered:
                    return SeriesChartTypeGroup.BarClustered;

                case ChartType.BarStacked:
                    return SeriesChartTypeGroup.BarStacked;

                case ChartType.BarStacked100:
                    return SeriesChartTypeGroup.BarStacked100;

                case ChartType.Line:
                case ChartType.LineMarkers:
                    return SeriesChartTypeGroup.Line;

                case ChartType.LineStacked:
                case ChartType.LineMarkersStacked:
                    return SeriesChartTypeGroup.LineStacked;

                case ChartType.LineStacked100:
                case ChartType.LineMarkersStacked100:
                    return SeriesChartTypeGroup.LineStacked100;

                case ChartType.Area:
                    return SeriesChartTypeGroup.Area;

                case ChartType.AreaStacked:
                    return SeriesChartTypeGroup.AreaStacked;

                case ChartType.AreaStacked100:
                    return SeriesChartTypeGroup.AreaStacked100;

                case ChartType.Pie:
                case ChartType.PieExploded:
                    return SeriesChartTypeGroup.Pie;

                case ChartType.Doughnut:
                case ChartType.DoughnutExploded:
                    return SeriesChartTypeGroup.Doughnut;

                case ChartType.BarOfPie:
                    return SeriesChartTypeGroup.BarOfPie;

                case ChartType.PieOfPie:
                    return SeriesChartTypeGroup.PieOfPie;

                case ChartType.XYScatter:
                case ChartType.XYScatterLines:
                case ChartType.XYScatterLinesNoMarkers:
                    return SeriesChartTypeGroup.ScatterStraight;

                case ChartType.XYScatterSmooth:
                case ChartType.XYScatterSmoothNoMarkers:
                    return SeriesChartTypeGroup.ScatterSmooth;

                case ChartType.Radar:
                case ChartType.RadarMarkers:
                    return SeriesChartTypeGroup.Radar;

                case ChartType.RadarFilled:
                    return SeriesChartTypeGroup.RadarFilled;

                default:
                    return SeriesChartTypeGroup.Unsupported;
            }
        }


        /// <summary>
        /// Inverse of ToSeriesChartTypeGroup: it returns null for Unsupported and an empty array
        /// for any group with no case. The base variant comes first, so ScatterStraight gives
        /// XYScatter, XYScatterLines and XYScatterLinesNoMarkers in that order.
        /// </summary>
        internal static ChartType[] ToChartTypes(SeriesChartTypeGroup group)
        {
            if (group == SeriesChartTypeGroup.Unsupported)
                return null;

            var list = new List<ChartType>();

            switch (group)
            {
                case SeriesChartTypeGroup.Area:
                    list.Add(ChartType.Area);
                    break;

                case SeriesChartTypeGroup.AreaStacked:
                    list.Add(ChartType.AreaStacked);
                    break;

                case SeriesChartTypeGroup.AreaStacked100:
                    list.Add(ChartType.AreaStacked100);
                    break;

                case SeriesChartTypeGroup.BarClustered:
                    list.Add(ChartType.BarClustered);
                    break;

                case SeriesChartTypeGroup.BarStacked:
                    list.Add(ChartType.BarStacked);
                    break;

                case SeriesChartTypeGroup.BarStacked100:
                    list.Add(ChartType.BarStacked100);
                    break;

                case SeriesChartTypeGroup.BarOfPie:
                    list.Add(ChartType.BarOfPie);
                    break;

                case SeriesChartTypeGroup.ColClustered:
                    list.Add(ChartType.ColumnClustered);
                    break;

                case SeriesChartTypeGroup.ColStacked:
                    list.Add(ChartType.ColumnStacked);
                    break;

                case SeriesChartTypeGroup.ColStacked100:
                    list.Add(ChartType.ColumnStacked100);
                    break;

                case SeriesChartTypeGroup.Doughnut:
                    list.Add(ChartType.Doughnut);
                    list.Add(ChartType.DoughnutExploded);
                    break;

                case SeriesChartTypeGroup.Line:
                    list.Add(ChartType.Line);
                    list.Add(ChartType.LineMarkers);
                    break;

                case SeriesChartTypeGroup.LineStacked:
                    list.Add(ChartType.LineStacked);
                    list.Add(ChartType.LineMarkersStacked);
                    break;

                case SeriesChartTypeGroup.LineStacked100:
                    list.Add(ChartType.LineStacked100);
                    list.Add(ChartType.LineMarkersStacked100);
                    break;

                case SeriesChartTypeGroup.Pie:
                    list.Add(ChartType.Pie);
                    list.Add(ChartType.PieExploded);
                    break;

                case SeriesChartTypeGroup.PieOfPie:
                    list.Add(ChartType.PieOfPie);
                    break;

                case SeriesChartTypeGroup.Radar:
                    list.Add(ChartType.Radar);
                    list.Add(ChartType.RadarMarkers);
                    break;

                case SeriesChartTypeGroup.RadarFilled:
                    list.Add(ChartType.RadarFilled);
                    break;

                case SeriesChartTypeGroup.ScatterSmooth:
                    list.Add(ChartType.XYScatterSmooth);
                    list.Add(ChartType.XYScatterSmoothNoMarkers);
                    break;

                case SeriesChartTypeGroup.ScatterStraight:
                    list.Add(ChartType.XYScatter);
                    list.Add(ChartType.XYScatterLines);
                    list.Add(ChartType.XYScatterLinesNoMarkers);
                    break;
            }

            return list.ToArray();
        }

        /// <summary>
        /// Throws NotSupportedException with a localized message that includes the rejected chart
        /// type.
        /// </summary>
        internal static void VerifyChartType(ChartType chartType)
        {
            if (!WorksheetChart.IsValidForComboChart(chartType))
                throw new NotSupportedException(Utilities.GetString("LE_Series_ChartType_InvalidForComboChart", chartType));
        }


        #endregion Internal Methods

        #region Overrides

        /// <summary>
        /// The index is one of the property IDs above; a value of NextID or more is outside the
        /// array.
        /// </summary>
        internal override ChangeInfo GetChangeInfo(int index)
        {
            return _ChangeInfos[index];
        }

        #endregion Overrides

        #region Private Methods

        /// <summary>
        /// By default each change is undoable, requires FormatCells permission and has no separate
        /// core setter.
        /// </summary>
        private static ChangeInfo CreateChangeInfo<TValue>(string name, ExcelChangeAction changeType, Func<ComboChartGroup, TValue> getter, Action<ComboChartGroup, TValue> setter, Action<ComboChartGroup, TValue> setterCore = null, bool isUndoable = true, WorksheetPermissions permissionsRequired = WorksheetPermissions.FormatCells)
        {
            return new ChangeInfo<ComboChartGroup, TValue>(name, changeType, getter, setter, setterCore, isUndoable, permissionsRequired, false);
        }
        /// <summary>
        /// Each setter lambda assigns through the public property, so a change applied from this
        /// table goes through the same equality skip and range check as a direct assignment.
        /// </summary>
        private static ChangeInfo[] CreateChangeInfos()
        {
            ChangeInfo[] array = new ChangeInfo[NextID];

            ChangeInfo.PopulateArray(array, DoughnutHoleSizeID,
                CreateChangeInfo<int?>("DoughnutHoleSize", ExcelChangeAction.ChartProperty, d => d.DoughnutHoleSize, (d, v) => d.DoughnutHoleSize = v));

            ChangeInfo.PopulateArray(array, FirstSliceAngleID,
                CreateChangeInfo<int?>("FirstSliceAngle", ExcelChangeAction.ChartProperty, d => d.FirstSliceAngle, (d, v) => d.FirstSliceAngle = v));

            ChangeInfo.PopulateArray(array, GapWidthID,
                CreateChangeInfo<int?>("GapWidth", ExcelChangeAction.ChartProperty, d => d.GapWidth, (d, v) => d.GapWidth = v));

            ChangeInfo.PopulateArray(array, SeriesOverlapID,
                CreateChangeInfo<int?>("SeriesOverlap", ExcelChangeAction.ChartProperty, d => d.SeriesOverlap, (d, v) => d.SeriesOverlap = v));


            return array;
        }
        #endregion Private Methods
    }


}
