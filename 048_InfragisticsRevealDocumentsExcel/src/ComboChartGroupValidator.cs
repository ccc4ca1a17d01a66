/*
 * Decides which chart types may share a value axis in a combo chart, and sorts a list of series
 * chart types into at most two axis groups. Each chart type is first mapped to a
 * SeriesChartTypeGroup by ComboChartGroup, and that group is then reduced to a coarser
 * GroupSeriesType for the compatibility rules, with the stacking style worked out separately.
 * Analyze places chart types greedily into SeriesAxisGroup entries and, if more than MAX_AXES
 * groups result, retries once with every stacking style made the same. ValidateChartType and
 * ValidateAxisGroup check one series against the others in a SeriesCollection. The three result
 * classes report failure through a count of groups or a stored exception.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace Infragistics.Reveal.Documents.Excel
{
    
    /// <summary>
    /// Static helpers for combo-chart axis rules; the CanExistOnSameAxis overloads are extension
    /// methods, so callers write chartType.CanExistOnSameAxis(other).
    /// </summary>
    internal static class ComboChartGroupValidator
    {
        /// <summary>
        /// Upper bound on axis groups that ComboChartGroupValidationResult.IsValid accepts;
        /// GetAxisGroups sends group 0 to Primary and every later group to Secondary, so two groups
        /// fill both axes.
        /// </summary>
        internal const int MAX_AXES = 2;

        #region Chart Group/Type Utilities

        public static bool IsLine( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            // The ChartType overloads in this region all convert through
            // ComboChartGroup.ToSeriesChartTypeGroup and defer to the SeriesChartTypeGroup
            // overload, so the answer depends on how that mapping groups the chart type.
            SeriesChartTypeGroup chartTypeGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return IsLine( chartTypeGroup );
        }

        public static bool IsLine( SeriesChartTypeGroup group )
        {
            // Covers the plain, stacked and 100% stacked line groups.
            switch( group )
            {
                case SeriesChartTypeGroup.Line:
                case SeriesChartTypeGroup.LineStacked:
                case SeriesChartTypeGroup.LineStacked100:
                    return true;
                default:
                    return false;
            }
        }

        public static bool IsColumn( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            SeriesChartTypeGroup chartTypeGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return IsColumn( chartTypeGroup );
        }

        public static bool IsColumn( SeriesChartTypeGroup group )
        {
            // Vertical column groups only; horizontal bars are tested separately by IsBar, and the
            // axis rules treat the two differently.
            switch( group )
            {
                case SeriesChartTypeGroup.ColClustered:
                case SeriesChartTypeGroup.ColStacked:
                case SeriesChartTypeGroup.ColStacked100:
                    return true;
                default:
                    return false;
            }
        }

        public static bool IsBar( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            SeriesChartTypeGroup chartTypeGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return IsBar( chartTypeGroup );
        }

        public static bool IsBar( SeriesChartTypeGroup group )
        {
            switch( group )
            {
                case SeriesChartTypeGroup.BarClustered:
                case SeriesChartTypeGroup.BarStacked:
                case SeriesChartTypeGroup.BarStacked100:
                    return true;
                default:
                    return false;
            }
        }

        public static bool IsArea( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            SeriesChartTypeGroup chartTypeGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return IsArea( chartTypeGroup );
        }

        public static bool IsArea( SeriesChartTypeGroup group )
        {
            switch( group )
            {
                case SeriesChartTypeGroup.Area:
                case SeriesChartTypeGroup.AreaStacked:
                case SeriesChartTypeGroup.AreaStacked100:
                    return true;
                default:
                    return false;
            }
        }

        public static bool IsScatter( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            SeriesChartTypeGroup chartTypeGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return IsScatter( chartTypeGroup );
        }

        public static bool IsScatter( SeriesChartTypeGroup group )
        {
            // Both straight and smooth scatter groups count; no other scatter group is tested.
            if( group == SeriesChartTypeGroup.ScatterStraight ||
                group == SeriesChartTypeGroup.ScatterSmooth )
            {
                return true;
            }
            return false;
        }

        public static bool IsRadar( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            SeriesChartTypeGroup chartTypeGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return IsRadar( chartTypeGroup );
        }

        public static bool IsRadar( SeriesChartTypeGroup group )
        {
            // Filled and unfilled radar both count as radar.
            if( group == SeriesChartTypeGroup.Radar ||
                group == SeriesChartTypeGroup.RadarFilled )
            {
                return true;
            }
            return false;
        }

        public static bool IsPieOrDoughnut( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            SeriesChartTypeGroup chartTypeGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return IsPieOrDoughnut( chartTypeGroup );
        }

        public static bool IsPieOrDoughnut( SeriesChartTypeGroup group )
        {
            // Only Pie and Doughnut match here; PieOfPie and BarOfPie return false, although
            // ToGroupSeriesType counts them as Pie.
            if( group == SeriesChartTypeGroup.Pie ||
                group == SeriesChartTypeGroup.Doughnut )
            {
                return true;
            }
            return false;
        }

        internal static StackedType GetStackedType( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType )
        {
            SeriesChartTypeGroup chartGroup = ComboChartGroup.ToSeriesChartTypeGroup( chartType );
            return GetStackedType( chartGroup );
        }

        internal static StackedType GetStackedType( SeriesChartTypeGroup group )
        {
            // Starts as NotApplicable, so any group not listed below (pie, radar, scatter and the
            // rest) has no stacking style.
            StackedType stackedType = StackedType.NotApplicable;

            switch( group )
            {
                // Plain and clustered groups count as Normal, which is the unstacked style, not
                // NotApplicable.
                case SeriesChartTypeGroup.Area:
                case SeriesChartTypeGroup.BarClustered:
                case SeriesChartTypeGroup.ColClustered:
                case SeriesChartTypeGroup.Line:
                    stackedType = StackedType.Normal;
                    break;
                case SeriesChartTypeGroup.AreaStacked:
                case SeriesChartTypeGroup.BarStacked:
                case SeriesChartTypeGroup.ColStacked:
                case SeriesChartTypeGroup.LineStacked:
                    stackedType = StackedType.Stacked;
                    break;
                case SeriesChartTypeGroup.AreaStacked100:
                case SeriesChartTypeGroup.BarStacked100:
                case SeriesChartTypeGroup.ColStacked100:
                case SeriesChartTypeGroup.LineStacked100:
                    stackedType = StackedType.Stacked100;
                    break;
            }
            return stackedType;
        }

        /// <summary>
        /// Returns the stacked, 100% stacked or plain variant of the same family, for example
        /// ColumnClustered with Stacked gives ColumnStacked, and AreaStacked100 with Normal gives
        /// Area.
        /// </summary>
        internal static Infragistics.Reveal.Documents.Excel.Charts.ChartType ChangeStackedType( Infragistics.Reveal.Documents.Excel.Charts.ChartType chartType, StackedType stackedType )
        {
            Charts.ChartType ct = chartType;
            // Chart types whose group has no stacking style come back unchanged, so pie, scatter
            // and radar types pass through Normalize untouched.
            StackedType stacked = GetStackedType( chartType );
            if( stacked == StackedType.NotApplicable )
            {
                return ct;
            }

            switch( chartType )
            {
                // Each case keeps the family and marker style and changes only the stacking; if
                // the requested style equals the current one, or is NotApplicable, the nested
                // conditional ends on the input type itself.
                case Charts.ChartType.ColumnClustered:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.ColumnStacked100 : stackedType == StackedType.Stacked ? Charts.ChartType.ColumnStacked : Charts.ChartType.ColumnClustered;
                    break;
                case Charts.ChartType.ColumnStacked:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.ColumnStacked100 : stackedType == StackedType.Normal ? Charts.ChartType.ColumnClustered : Charts.ChartType.ColumnStacked;
                    break;
                case Charts.ChartType.ColumnStacked100:
                    ct = stackedType == StackedType.Stacked ? Charts.ChartType.ColumnStacked : stackedType == StackedType.Normal ? Charts.ChartType.ColumnClustered : Charts.ChartType.ColumnStacked100;
                    break;
                case Charts.ChartType.BarClustered:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.BarStacked100 : stackedType == StackedType.Stacked ? Charts.ChartType.BarStacked : Charts.ChartType.BarClustered;
                    break;
                case Charts.ChartType.BarStacked:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.BarStacked100 : stackedType == StackedType.Normal ? Charts.ChartType.BarClustered : Charts.ChartType.BarStacked;
                    break;
                case Charts.ChartType.BarStacked100:
                    ct = stackedType == StackedType.Stacked ? Charts.ChartType.BarStacked : stackedType == StackedType.Normal ? Charts.ChartType.BarClustered : Charts.ChartType.BarStacked100;
                    break;
                case Charts.ChartType.Line:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.LineStacked100 : stackedType == StackedType.Stacked ? Charts.ChartType.LineStacked : Charts.ChartType.Line;
                    break;
                // Marker line types map to marker variants, so LineMarkers with Stacked100 becomes
                // LineMarkersStacked100, not LineStacked100.
                case Charts.ChartType.LineMarkers:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.LineMarkersStacked100 : stackedType == StackedType.Stacked ? Charts.ChartType.LineMarkersStacked : Charts.ChartType.LineMarkers;
                    break;
                case Charts.ChartType.LineStacked:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.LineStacked100 : stackedType == StackedType.Normal ? Charts.ChartType.Line : Charts.ChartType.LineStacked;
                    break;
                case Charts.ChartType.LineMarkersStacked:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.LineMarkersStacked100 : stackedType == StackedType.Normal ? Charts.ChartType.LineMarkers : Charts.ChartType.LineMarkersStacked;
                    break;
                case Charts.ChartType.LineStacked100:
                    ct = stackedType == StackedType.Stacked ? Charts.ChartType.LineStacked : stackedType == StackedType.Normal ? Charts.ChartType.Line : Charts.ChartType.LineStacked100;
                    break;
                case Charts.ChartType.LineMarkersStacked100:
                    ct = stackedType == StackedType.Stacked ? Charts.ChartType.LineMarkersStacked : stackedType == StackedType.Normal ? Charts.ChartType.LineMarkers : Charts.ChartType.LineMarkersStacked100;
                    break;
                case Charts.ChartType.Area:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.AreaStacked100 : stackedType == StackedType.Stacked ? Charts.ChartType.AreaStacked : Charts.ChartType.Area;
                    break;
                case Charts.ChartType.AreaStacked:
                    ct = stackedType == StackedType.Stacked100 ? Charts.ChartType.AreaStacked100 : stackedType == StackedType.Normal ? Charts.ChartType.Area : Charts.ChartType.AreaStacked;
                    break;
                case Charts.ChartType.AreaStacked100:
                    ct = stackedType == StackedType.Stacked ? Charts.ChartType.AreaStacked : stackedType == StackedType.Normal ? Charts.ChartType.Area : Charts.ChartType.AreaStacked100;
                    break;
                default:
                    // A type that has a stacking style but no case here is returned as is.
                    ct = chartType;
                    break;
            }
            return ct;
        }

        /// <summary>
        /// Collapses SeriesChartTypeGroup into the categories CanExistOnSameAxis compares; stacking
        /// variants stay distinct here, while pie-like and radar-like variants merge.
        /// </summary>
        private static GroupSeriesType ToGroupSeriesType( SeriesChartTypeGroup chartTypeGroup )
        {
            switch( chartTypeGroup )
            {
                case SeriesChartTypeGroup.Area:
                    return GroupSeriesType.Area;
                case SeriesChartTypeGroup.AreaStacked:
                    return GroupSeriesType.AreaStacked;
                case SeriesChartTypeGroup.AreaStacked100:
                    return GroupSeriesType.AreaStacked100;
                case SeriesChartTypeGroup.BarClustered:
                    return GroupSeriesType.Bar;
                case SeriesChartTypeGroup.BarStacked:
                    return GroupSeriesType.BarStacked;
                case SeriesChartTypeGroup.BarStacked100:
                    return GroupSeriesType.BarStacked100;
                case SeriesChartTypeGroup.ColClustered:
                    return GroupSeriesType.Column;
                case SeriesChartTypeGroup.ColStacked:
                    return GroupSeriesType.ColumnStacked;
                case SeriesChartTypeGroup.ColStacked100:
                    return GroupSeriesType.ColumnStacked100;
                // Pie, PieOfPie, BarOfPie and Doughnut all become Pie, so any two of them count as
                // the same group and may share an axis.
                case SeriesChartTypeGroup.Pie:
                case SeriesChartTypeGroup.PieOfPie:
                case SeriesChartTypeGroup.BarOfPie:
                case SeriesChartTypeGroup.Doughnut:
                    return GroupSeriesType.Pie;
                case SeriesChartTypeGroup.Line:
                    return GroupSeriesType.Line;
                case SeriesChartTypeGroup.LineStacked:
                    return GroupSeriesType.LineStacked;
                case SeriesChartTypeGroup.LineStacked100:
                    return GroupSeriesType.LineStacked100;
                case SeriesChartTypeGroup.Radar:
                case SeriesChartTypeGroup.RadarFilled:
                    return GroupSeriesType.Radar;
                case SeriesChartTypeGroup.ScatterStraight:
                case SeriesChartTypeGroup.ScatterSmooth:
                    return GroupSeriesType.Scatter;
                // Any group not listed becomes Undefined; two Undefined values are equal and so
                // may share an axis.
                default:
                    return GroupSeriesType.Undefined;
            }
        }

        /// <summary>
        /// Drops the stacking distinction, so Column, ColumnStacked and ColumnStacked100 all become
        /// Column.
        /// </summary>
        private static GroupSeriesMajorType ToGroupSeriesMajorType( GroupSeriesType value )
        {
            switch( value )
            {
                case GroupSeriesType.Area:
                case GroupSeriesType.AreaStacked:
                case GroupSeriesType.AreaStacked100:
                    return GroupSeriesMajorType.Area;
                case GroupSeriesType.Bar:
                case GroupSeriesType.BarStacked:
                case GroupSeriesType.BarStacked100:
                    return GroupSeriesMajorType.Bar;
                case GroupSeriesType.Column:
                case GroupSeriesType.ColumnStacked:
                case GroupSeriesType.ColumnStacked100:
                    return GroupSeriesMajorType.Column;
                case GroupSeriesType.Line:
                case GroupSeriesType.LineStacked:
                case GroupSeriesType.LineStacked100:
                    return GroupSeriesMajorType.Line;
                case GroupSeriesType.Pie:
                    return GroupSeriesMajorType.Pie;
                case GroupSeriesType.Radar:
                    return GroupSeriesMajorType.Radar;
                case GroupSeriesType.Scatter:
                    return GroupSeriesMajorType.Scatter;
                case GroupSeriesType.Undefined:
                default:
                    return GroupSeriesMajorType.Undefined;

            }
        }

        /// <summary>
        /// With evaluateStackedness set, adds a stacking test to the group test: two types of the
        /// same series type conflict when both have a stacking style and the styles differ.
        /// LineStacked and LineStacked100 fail; Line and ColumnStacked are still compared only by group.
        /// </summary>
        public static bool CanExistOnSameAxis( this Infragistics.Reveal.Documents.Excel.Charts.ChartType instance, Infragistics.Reveal.Documents.Excel.Charts.ChartType value, bool evaluateStackedness = false )
        {
            // The group test runs first, and the stacking test can only turn an allowed pair into
            // a refused one, never the other way.
            SeriesChartTypeGroup chartGroupI = ComboChartGroup.ToSeriesChartTypeGroup( instance );
            SeriesChartTypeGroup chartGroupV = ComboChartGroup.ToSeriesChartTypeGroup( value );

            bool canexist = CanExistOnSameAxis( chartGroupI, chartGroupV );
            if( canexist && evaluateStackedness ) // evaluate stackedness.
            {
                // Stacking is compared only when both types have the same Charts.SeriesType, so a
                // stacked column next to a 100% stacked line is decided by the group test alone.
                Infragistics.Reveal.Documents.Excel.Charts.SeriesType sti = Utilities.ToSeriesType( instance );
                Infragistics.Reveal.Documents.Excel.Charts.SeriesType stv = Utilities.ToSeriesType( value );
                if( sti == stv )
                {
                    StackedType stackedI = GetStackedType( instance );
                    StackedType stackedV = GetStackedType( value );

                    // NotApplicable on either side skips the check, so a pie type never fails on
                    // stacking.
                    if( stackedI != StackedType.NotApplicable &&
                        stackedV != StackedType.NotApplicable &&
                        stackedI != stackedV )
                    {
                        canexist = false;
                    }
                }
            }

            return canexist;
        }

        /// <summary>
        /// Rules: equal groups always pass; bar, pie and radar groups pass only against their own
        /// exact group; area, column, line and scatter groups pass against each other. For example
        /// Column with LineStacked gives true, Column with Bar gives false, Pie with Pie gives
        /// true.
        /// </summary>
        public static bool CanExistOnSameAxis( this SeriesChartTypeGroup instance, SeriesChartTypeGroup value )
        {
            GroupSeriesType instanceGroup = ToGroupSeriesType( instance );
            GroupSeriesType valueGroup = ToGroupSeriesType( value );

            // Equality is on GroupSeriesType, so Bar with BarStacked is not equal and falls
            // through to the switch below.
            if( instanceGroup == valueGroup )
            {
                return true;
            }
            switch( instanceGroup )
            {
                case GroupSeriesType.Area:
                case GroupSeriesType.AreaStacked:
                case GroupSeriesType.AreaStacked100:
                case GroupSeriesType.Column:
                case GroupSeriesType.ColumnStacked:
                case GroupSeriesType.ColumnStacked100:
                case GroupSeriesType.Line:
                case GroupSeriesType.LineStacked:
                case GroupSeriesType.LineStacked100:
                case GroupSeriesType.Scatter:
                    // An area, column, line or scatter instance fails only against the bar, pie
                    // and radar groups; any other value, Undefined included, passes.
                    switch( valueGroup )
                    {
                        case GroupSeriesType.Bar:
                        case GroupSeriesType.BarStacked:
                        case GroupSeriesType.BarStacked100:
                        case GroupSeriesType.Pie:
                        case GroupSeriesType.Radar:
                            return false;
                    }
                    break;
                case GroupSeriesType.Bar:
                case GroupSeriesType.BarStacked:
                case GroupSeriesType.BarStacked100:
                case GroupSeriesType.Pie:
                case GroupSeriesType.Radar:
                    // The equal case has already returned, so this branch always returns false;
                    // bar, pie and radar never share an axis with a different group, not even with
                    // another stacking of the same family.
                    if( valueGroup != instanceGroup )
                        return false;
                    break;
            }
            // An Undefined instance is in neither case list and reaches this return, so it is
            // accepted against any value.
            return true;
        }
        #endregion

        #region Validation Related Members
        
        /// <summary>
        /// Finds series on the given axis group and series type whose stacking style differs from
        /// the one chartType would bring. Returns null when there are none, which ValidateChartType
        /// treats as a failure.
        /// </summary>
        public static List<Charts.Series> VerifyStacked( Charts.Series current, Charts.ChartType chartType, Charts.AxisGroup axisGroup, Charts.SeriesCollection collection )
        {
            // The series type, not the group, picks which series are compared, so columns and bars
            // of any stacking are checked against each other if they share a SeriesType.
            Charts.SeriesType st = Utilities.ToSeriesType( chartType );

            // get a list of all series per axis group
            List<Charts.Series> allSeries = collection.Filter( st, axisGroup, current );
            // An empty or null filter result means no other series of this type are on the axis,
            // so there is nothing to report.
            if( allSeries == null || allSeries.Count == 0 )
                return null;

            // exclude the passed in series
            StackedType stackedType = GetStackedType( chartType );
            List<Charts.Series> affected = new List<Charts.Series>();

            // loop over remaining series 

            foreach( Charts.Series ser in allSeries )
            {
                // The series being changed is skipped, so its old chart type never counts as a
                // conflict with its new one.
                if( ser != current )
                {
                    StackedType sst = GetStackedType( ser.ChartType );
                    // Series with no stacking style are ignored; if chartType itself has no
                    // stacking style, every stacked or Normal series counts as affected.
                    if( sst != StackedType.NotApplicable && sst != stackedType )
                    {
                        affected.Add( ser );
                    }
                }
            }


            // if none are affected return null
            if( affected.Count > 0 )
            {
                return affected;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns the first result if it fits in MAX_AXES groups or tryNormalized is false.
        /// Otherwise, if the normalized types fit, that result is returned with Normalized set; if
        /// not, the first result is returned with Normalized left null.
        /// </summary>
        public static ComboChartGroupValidationResult Analyze( Charts.ChartType[] seriesChartTypes, bool tryNormalized = true )
        {
            ComboChartGroupValidationResult result = AnalyzeHelper( seriesChartTypes );
            if( result.IsValid || !tryNormalized )
            {
                return result;
            }

            // Normalize returns false when no input type has a stacking style; a second try would
            // then give the same grouping, so it is skipped.
            Charts.ChartType[] tryNormalizedChartTypes = null;
            if( Normalize( seriesChartTypes, out tryNormalizedChartTypes ) )
            {
                ComboChartGroupValidationResult resultNormalized = AnalyzeHelper( tryNormalizedChartTypes );
                if( resultNormalized.IsValid )
                {
                    // Callers find the changed chart types here and must apply them for the
                    // grouping to hold.
                    resultNormalized.Normalized = tryNormalizedChartTypes;
                    return resultNormalized;
                }
            }
            return result;
        }

        /// <summary>
        /// Greedy first-fit grouping: each chart type goes into the first existing SeriesAxisGroup
        /// whose TryAdd accepts it, and a new group is opened when none does. The result depends on
        /// input order; because the greedy pass does not backtrack, it can open more groups than a
        /// different order would need.
        /// </summary>
        private static ComboChartGroupValidationResult AnalyzeHelper( Charts.ChartType[] seriesChartTypes )
        {
            ComboChartGroupValidationResult result = new ComboChartGroupValidationResult();

            // Null or empty input gives a result with no groups, which IsValid reports as invalid.
            if( seriesChartTypes == null || seriesChartTypes.Length == 0 )
            {
                return result;
            }

            SeriesAxisGroup sag = new SeriesAxisGroup();
            // The first type starts group 0, which GetAxisGroups later sends to the primary axis;
            // the TryAdd result is not checked because the group is new.
            sag.TryAdd( seriesChartTypes[ 0 ] );
            result.SeriesAxisGroups.Add( sag );

            for( int i = 1; i < seriesChartTypes.Length; i++ )
            {
                Charts.ChartType value = seriesChartTypes[ i ];
                bool valueUsed = false;
                // Groups are tried in creation order, so earlier groups, and the primary axis,
                // fill first.
                foreach( SeriesAxisGroup sagr in result.SeriesAxisGroups )
                {
                    if( sagr.TryAdd( value ) )
                    {
                        valueUsed = true;
                        break;
                    }
                }

                if( !valueUsed )
                {
                    // A type refused by every group opens a new group; a third group here makes
                    // IsValid false.
                    sag = new SeriesAxisGroup();
                    sag.TryAdd( value );
                    result.SeriesAxisGroups.Add( sag );
                    continue;
                }
            }

            return result;
        }

        /// <summary>
        /// Takes the stacking style of the first input type that has one and converts every type to
        /// that style through ChangeStackedType. For example, if a column type in the ColStacked
        /// group comes first, a LineStacked100 later in the list becomes LineStacked, and pie or
        /// scatter types stay as they are.
        /// </summary>
        public static bool Normalize( Charts.ChartType[] seriesChartTypes, out Charts.ChartType[] normalized )
        {
            // On the false path the out value is the caller's own array, not a copy.
            normalized = seriesChartTypes;
            StackedType stackedType = StackedType.NotApplicable;
            // The loop stops at the first type with a stacking style, and Normal counts as one, so
            // a leading clustered column makes every stacked type plain.
            foreach( Charts.ChartType chartType in seriesChartTypes )
            {
                stackedType = GetStackedType( chartType );
                if( stackedType != StackedType.NotApplicable )
                {
                    break;
                }
            }

            if( stackedType == StackedType.NotApplicable )
            {
                return false;
            }

            List<Charts.ChartType> list = new List<Charts.ChartType>();
            foreach( Charts.ChartType chartType in seriesChartTypes )
            {
                Charts.ChartType cc = ChangeStackedType( chartType, stackedType );
                list.Add( cc );
            }

            // A new array is built, so the input array is left unchanged when true is returned.
            normalized = list.ToArray();
            return true;
        }

        /// <summary>
        /// Pads the per-series arrays so they cover every series in the collection. Example: 5
        /// series with chartTypes [A,B,C] and axisGroups [P,S] give [A,B,C,C,C] and [P,S,S,S,S].
        /// Both arrays need at least one entry, since their last elements are read.
        /// </summary>
        public static void CorrectArrays( Charts.SeriesCollection collection, ref Charts.ChartType[] chartTypes, ref Charts.AxisGroup[] axisGroups )
        {
            // Nothing changes when the arrays have equal length and cover at least every series;
            // longer arrays are not trimmed.
            if( chartTypes.Length == axisGroups.Length && chartTypes.Length >= collection.Count )
                return;

            // try to correct them
            int i = collection.Count - chartTypes.Length;
            List<Charts.ChartType> chartTypeList = new List<Charts.ChartType>();
            chartTypeList.AddRange( chartTypes );
            List<Charts.AxisGroup> axisGroupList = new List<Charts.AxisGroup>();
            axisGroupList.AddRange( axisGroups );

            // if we are missing ChartTypes repeat the last used chart type/axis group
            Charts.ChartType last = chartTypes[ chartTypes.Length - 1 ];
            Charts.AxisGroup lastAg = axisGroups[ axisGroups.Length - 1 ];
            for( int j = 0; j < i; j++ )
            {
                chartTypeList.Add( last );
            }
            // Axis groups are padded to the new chart type count, not to the collection count, so
            // the two arrays always end the same length.
            for( int j = axisGroupList.Count; j < chartTypeList.Count; j++ )
            {
                axisGroupList.Add( lastAg );
            }

            chartTypes = chartTypeList.ToArray();
            axisGroups = axisGroupList.ToArray();

        }
        #endregion

        #region Validation Methods
        /// <summary>
        /// Checks whether a series can take chartType on the requested axis. Returns a plain valid
        /// result when it fits there, a valid result with AdjustedAxisGroup when only the other
        /// axis fits, and otherwise either the list of series whose stacking would clash or an
        /// invalid result holding a NotSupportedException.
        /// </summary>
        public static ChartTypeValidationResult ValidateChartType( Charts.Series series, Charts.SeriesCollection collection, Charts.ChartType chartType, Charts.AxisGroup axisGroup )
        {
            // get the series where axisgroup is primary or secondary
            List<Charts.Series> primary = collection.Filter( null, Charts.AxisGroup.Primary, series );
            List<Charts.Series> secondary = collection.Filter( null, Charts.AxisGroup.Secondary, series );

            bool validOnPrimaryAxis = true,
                validOnSecondaryAxis = true;

            foreach( Charts.Series s in primary )
            {
                // The check runs without evaluateStackedness, so only group compatibility matters
                // here; stacking conflicts are handled later by VerifyStacked.
                if( !s.ChartType.CanExistOnSameAxis( chartType ) )
                {
                    validOnPrimaryAxis = false;
                    break;
                }
            }

            foreach( Charts.Series s in secondary )
            {
                if( !s.ChartType.CanExistOnSameAxis( chartType ) )
                {
                    validOnSecondaryAxis = false;
                    break;
                }
            }

            ChartTypeValidationResult cr = null;
            if( ( validOnPrimaryAxis && axisGroup == Charts.AxisGroup.Primary ) || ( validOnSecondaryAxis && axisGroup == Charts.AxisGroup.Secondary ) )
            {
                cr = new ChartTypeValidationResult();
                return cr;
            }


            // The first test has failed, so the requested axis is refused; the adjusted axis is
            // the other one. For example, Primary refused and Secondary fitting gives
            // AdjustedAxisGroup Secondary.
            if( ( validOnPrimaryAxis && axisGroup == Charts.AxisGroup.Secondary ) || ( validOnSecondaryAxis && axisGroup == Charts.AxisGroup.Primary ) )
            {
                cr = new ChartTypeValidationResult() { AdjustedAxisGroup = validOnPrimaryAxis ? Charts.AxisGroup.Primary : Charts.AxisGroup.Secondary };
                return cr;
            }

            cr = new ChartTypeValidationResult();
            // Reached only when neither axis fits. A non-null list means the stacking styles of
            // those series clash with chartType, and the result stays valid because Exception is
            // left null.
            List<Charts.Series> affected = VerifyStacked( series, chartType, axisGroup, collection );
            cr.Affected = affected;
            if( affected == null )
            {
                // No stacking clash can explain the refusal, so a third axis would be needed and
                // the result is marked invalid.
                Exception rx = new NotSupportedException( Utilities.GetString( "LE_WorksheetChart_SetSourceData_TooManyAxes" ) );
                cr.Exception = rx;
            }

            // wouldn't be able to support this.
            return cr;
        }

        /// <summary>
        /// Unlike ValidateChartType, this keeps the series' current chart type, checks only the
        /// requested axis group and evaluates stacking, so a LineStacked and a LineStacked100 on
        /// one axis are refused.
        /// </summary>
        public static AxisGroupValidationResult ValidateAxisGroup( Charts.Series series, Charts.SeriesCollection collection, Charts.AxisGroup axisGroup )
        {
            List<Charts.Series> inAxisGroup = collection.Filter( null, axisGroup, series );

            bool isValid = true;
            Charts.ChartType chartType = series.ChartType;
            Charts.ChartType? existingChartType = null;
            foreach( Charts.Series s in inAxisGroup )
            {
                // Stops at the first refusing series; that series' chart type is reported in both
                // the error message and ExistingChartType.
                if( !chartType.CanExistOnSameAxis( s.ChartType, true ) )
                {
                    existingChartType = s.ChartType;
                    isValid = false;
                    break;
                }
            }

            if( isValid ) return new AxisGroupValidationResult();

            // existingChartType has a value here, because isValid becomes false only in the same
            // step that sets it.
            string error = Utilities.GetString( "LE_Series_InvalidAxisGroup", axisGroup, existingChartType.Value, chartType );
            Exception ex = new NotSupportedException( error );
            return new AxisGroupValidationResult() { ExistingChartType = existingChartType.Value, Exception = ex };
        }
        #endregion
    }

    /// <summary>
    /// Outcome of ValidateAxisGroup; ExistingChartType is set only on failure and names the series
    /// that refused the move.
    /// </summary>
    internal class AxisGroupValidationResult
    {
        public Charts.ChartType? ExistingChartType
        {
            get;
            set;
        }
        public System.Exception Exception
        {
            get;
            set;
        }
        public bool IsValid
        {
            // Validity rests only on Exception, so setting an exception is the sole way to mark a
            // failure.
            get { return this.Exception == null; }
        }
    }

    /// <summary>
    /// Outcome of ValidateChartType; a valid result may still carry AdjustedAxisGroup or Affected,
    /// and the caller must act on them.
    /// </summary>
    internal class ChartTypeValidationResult
    {
        public Charts.AxisGroup? AdjustedAxisGroup
        {
            get;
            set;
        }
        public System.Exception Exception
        {
            get;
            set;
        }
        public bool IsValid
        {
            get{ return this.Exception == null; }
        }

        /// <summary>
        /// Series whose stacking style clashes with the new chart type, as found by VerifyStacked;
        /// null when there are none.
        /// </summary>
        public List<Charts.Series> Affected
        {
            get;
            set;
        }
    }

    /// <summary>
    /// Outcome of Analyze: the axis groups found and, when normalizing was needed to fit, the
    /// changed chart types.
    /// </summary>
    internal class ComboChartGroupValidationResult
    {
        public ComboChartGroupValidationResult()
        {
            SeriesAxisGroups = new List<SeriesAxisGroup>();
        }

        public List<SeriesAxisGroup> SeriesAxisGroups
        {
            get;
            private set;
        }
        public bool IsValid
        {
            get
            {
                // Zero groups (empty input) is invalid, as is more than MAX_AXES, so only one or
                // two groups pass.
                return this.SeriesAxisGroups.Count > 0 && this.SeriesAxisGroups.Count <= ComboChartGroupValidator.MAX_AXES;
            }
        }
        /// <summary>
        /// Set only by Analyze when the normalized types grouped validly; null otherwise.
        /// </summary>
        public Charts.ChartType[] Normalized
        {
            get;
            set;
        }
        /// <summary>
        /// Lists every chart type from all groups, in group order, and in debug builds flags input
        /// types that landed in no group.
        /// </summary>
        Charts.ChartType[] FlattenGroups( Charts.ChartType[] checkAgainst )
        {
            // clone
            Charts.ChartType[] clone = new Charts.ChartType[ checkAgainst.Length ];
            checkAgainst.CopyTo( clone, 0 );
            // build up list
            List<Charts.ChartType> list = new List<Charts.ChartType>();
            foreach( SeriesAxisGroup sagr in this.SeriesAxisGroups )
            {
                // SeriesAxisGroup is enumerated for its chart types, so the group class needs to
                // yield them in the order they were added.
                foreach( Charts.ChartType type in sagr )
                {
                    list.Add( type );

                    // If given a list of chart types that the groups came from, as we iterate over groups,
                    // we will NULLify the chart types. The reason to do this is so we're left with only 
                    // the chart types that aren't validated yet.  Sometimes even though a valid group can
                    // be made from the chart types, there can still be other chart types that can't be
                    // make valid groups.
                    for( int j = 0; j < clone.Length; j++ )
                    {
                        if( clone[ j ] == type )
                        {
                            // Unknown marks a matched slot, so an input type that is already
                            // Unknown can never be reported.
                            clone[ j ] = Charts.ChartType.Unknown;
                            break;
                        }
                    }
                }
            }

            foreach( Charts.ChartType type in clone )
            {
                // if a chart type belongs to a group it will be nullified.
                if( type != Charts.ChartType.Unknown )
                {
                    System.Diagnostics.Debug.Fail( "Could not add:" + type.ToString() );
                }
            }
            // return flattened list
            return list.ToArray();
        }

        /// <summary>
        /// Builds one axis group per chart type, group by group: group 0 entries become Primary and
        /// all later entries Secondary. The order follows the groups, not chartTypes, so groups
        /// {Column, Line} and {Pie} give [Primary, Primary, Secondary].
        /// </summary>
        public Charts.AxisGroup[] GetAxisGroups( Charts.ChartType[] chartTypes )
        {
            // FlattenGroups is called here so that, in debug builds, input types missing from
            // every group are reported before axis groups are handed out.
            Charts.ChartType[] unvalidatedTypes = FlattenGroups( chartTypes );
            List<Charts.AxisGroup> list = new List<Charts.AxisGroup>( chartTypes.Length );

            // order is important
            int count = this.SeriesAxisGroups.Count;
            // Each group's count of entries decides how many axis group values it adds, so the
            // output length matches chartTypes only when every type was placed.
            for( int i = 0; i < count; i++ )
            {
                Charts.AxisGroup ag = ( i == 0 ) ? Charts.AxisGroup.Primary : Charts.AxisGroup.Secondary;
                SeriesAxisGroup sag = this.SeriesAxisGroups[ i ];
                foreach( Charts.ChartType ct in sag )
                {
                    list.Add( ag );
                }
            }

            return list.ToArray();
        }
    }
}
