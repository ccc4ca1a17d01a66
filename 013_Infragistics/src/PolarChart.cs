using System;
using System.Collections.Generic;

namespace Infragistics
{
    /// <summary>
    /// The PolarChart class is the Control wrapper for a polar chart.  It handles all of its API interfaces.
    /// </summary>
    public class PolarChart : ChartBase, ISecondaryAxisFormatting
    {
        /// <summary>
        /// Constructor of the Polar Chart class.  Creates a Polar Chart framework Control for use in Windows Presentation Foundation (WPF).
        /// </summary>
        /// <param name="contextId">An identifier that identifies the context on the panel.</param>
        public PolarChart( string contextId )
            : base( contextId )
        {
        }

        /// <summary>
        /// The property to set the value at which the angle axis will begin.
        /// Setting Angle Axis Minimum value to 315 as an example, would position the starting point to 315 degress on the angle axis.
        /// Apart from angle axis minimum value property, we also have angle axis max value property that decides the position of ending point on the angle axis.
        /// Using both these properties we can define the overall view of a polar chart.
        /// </summary>
        public float AngleAxisMin
        {
            get
            {
                // Reads and writes go straight to the current snapshot. The cast fails if that
                // snapshot is not a PolarSeriesSnapshot.
                return ( ( PolarSeriesSnapshot )this._lastSnapshot ).userAngleAxisMin;
            }
            set
            {
                ( ( PolarSeriesSnapshot )this._lastSnapshot ).userAngleAxisMin = value;
            }
        }

        /// <summary>
        /// The property to set the value at which the angle axis will end.
        /// This property when set with some value decides the position of ending point on the angle axis.
        /// Using both angle axis min and angle axis max properties we can define the overall view of a polar chart.
        /// </summary>
        public float AngleAxisMax
        {
            get
            {
                return ( ( PolarSeriesSnapshot )this._lastSnapshot ).userAngleAxisMax;
            }
            set
            {
                ( ( PolarSeriesSnapshot )this._lastSnapshot ).userAngleAxisMax = value;
            }
        }

        /// <summary>
        /// The property to set the value at which the radius axis will begin.
        /// The property when set with some value, positions the center of the chart to a point on the polar chart.
        /// Radius axis min value is used to set a value based on which the polar chart would be rendered, considering that value as a center of the chart.
        /// </summary>
        public float RadiusAxisMin
        {
            get
            {
                return ( ( PolarSeriesSnapshot )this._lastSnapshot ).userRadiusAxisMin;
            }
            set
            {
                ( ( PolarSeriesSnapshot )this._lastSnapshot ).userRadiusAxisMin = value;
            }
        }

        /// <summary>
        /// The property to set the value at which radius axis will end.
        /// This property when set with some value, positions the axis line at that particular point on the polar chart.
        /// </summary>
        public float RadiusAxisMax
        {
            get
            {
                return ( ( PolarSeriesSnapshot )this._lastSnapshot ).userRadiusAxisMax;
            }
            set
            {
                ( ( PolarSeriesSnapshot )this._lastSnapshot ).userRadiusAxisMax = value;
            }
        }

        /// <summary>
        /// The property to set the value of whether to use the secondary axis format.
        /// </summary>
        public bool UseSecondaryFormatForSecondaryAxis
        {
            get
            {
                // The formatting settings live on the base snapshot type, so these properties cast
                // only to SeriesSnapshotBase.
                return ( ( SeriesSnapshotBase )this._lastSnapshot ).useSecondaryAxisValueFormat;
            }
            set
            {
                ( ( SeriesSnapshotBase )this._lastSnapshot ).useSecondaryAxisValueFormat = value;
            }
        }

        /// <summary>
        /// The property to set the value of the format type used for values on the secondary axis.
        /// </summary>
        public FormatSettingsNumberType SecondaryAxisValueFormatType
        {
            get
            {
                return ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatType;
            }
            set
            {
                ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatType = value;
            }
        }

        /// <summary>
        /// The property to set the fraction digits used for formatting values on the secondary axis.
        /// </summary>
        public int SecondaryAxisValueFormatFractionDigits
        {
            get
            {
                return ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatFractionDigits;
            }
            set
            {
                ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatFractionDigits = value;
            }
        }

        /// <summary>
        /// The property to set how negative numbers are rendered when formatted for the secondary axis.
        /// </summary>
        public FormatSettingsNegativeNumberMode SecondaryAxisValueFormatNegativeMode
        {
            get
            {
                return ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatNegativeMode;
            }
            set
            {
                ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatNegativeMode = value;
            }
        }

        /// <summary>
        /// The property to set how to format values over a thousand or a million.
        /// </summary>
        public CPMKFormattingType SecondaryAxisValueFormatMKFormatting
        {
            get
            {
                return ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatMKFormatting;
            }
            set
            {
                ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatMKFormatting = value;
            }
        }

        /// <summary>
        /// The property to set the currency symbol to be used when formatting values on the secondary axis.
        /// </summary>
        public string SecondaryAxisValueFormatCurrencySymbol
        {
            get
            {
                return ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatCurrencySymbol;
            }
            set
            {
                ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatCurrencySymbol = value;
            }
        }

        /// <summary>
        /// The property to set whether to use a group separator when formatting numbers on the secondary axis.
        /// </summary>
        public bool SecondaryAxisValueFormatShowGroupingSeparator
        {
            get
            {
                return ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatShowGroupingSeparator;
            }
            set
            {
                ( ( SeriesSnapshotBase )this._lastSnapshot ).secondaryAxisValueFormatShowGroupingSeparator = value;
            }
        }

        /// <summary>
        /// Creates the initial layers of the Chart.
        /// </summary>
        public override void Setup()
        {
            // The base setup runs first, so the canvas and snapshot are ready before the mode and
            // layers are set.
            base.Setup();

            ( ( PolarSeriesSnapshot )this._lastSnapshot ).mode = ChartAxisMode.NumericRadiusNumericValue;
            // Panning is the zoom type this chart uses.
            this.SetZoomType( ZoomType.Pan );
            // The layers go in the list in this order: the axis grid first, then the points, the
            // labels and the legend.
            this.canvas.Layers.Add( new PolarAxisLayer() );
            this.canvas.Layers.Add( new PolarScatterChartLayer() );
            this.canvas.Layers.Add( new RadiusAxisLabelLayer() );
            this.canvas.Layers.Add( new AngleAxisLabelLayer() );
            this.canvas.Layers.Add( new LegendLayer() );
        }

        /// <summary>
        /// The method to set the chart with initial values, or default values at the point when the object is created.
        /// </summary>
        /// <param name="setDefaults"></param>
        /// <returns></returns>
        protected override SnapshotBase CreateNewSnapshot( bool setDefaults )
        {
            // A polar snapshot is needed here, because every property on this class casts
            // _lastSnapshot to PolarSeriesSnapshot.
            return new PolarSeriesSnapshot( this.ContextId, setDefaults );
        }

        /// <summary>
        /// Adds a series on the chart.
        /// </summary>
        /// <param name="data">A collection of elements that implement either IList or IListSource.</param>
        /// <param name="radiusAxisProperty">The name of the list's property to be used when calculating the chart items' positions on the radius axis of the chart.</param>
        /// <param name="angleAxisProperty">The name of the list's property to be used when calculating the chart items' positions on the angle axis of the chart.</param>
        /// <param name="markerRadiusProperty">The name of the list's property to be used when determining the chart item's marker radius.</param>
        /// <param name="labelProperty">The name of the list's property to be used when displaying the label for each data item.</param>
        /// <param name="type">The type of series to be rendered.</param>
        /// <param name="color">The final color to be used for the item in the legend.</param>
        /// <param name="key">The key to be used as an index for the series.</param>
        public void AddSeries( CPReadOnlyList data, string radiusAxisProperty, string angleAxisProperty, string markerRadiusProperty, string labelProperty, ScatterDataItemType type, System.Windows.Media.Color color, string key )
        {
            this.AddSeries( data, radiusAxisProperty, angleAxisProperty, markerRadiusProperty, labelProperty, type, color, null, key );
        }

        /// <summary>
        /// Adds a series on the chart.
        /// </summary>
        /// <param name="data">A collection of elements that implement either IList or IListSource.</param>
        /// <param name="radiusAxisProperty">The name of the list's property to be used when calculating the chart items' positions on the radius axis of the chart.</param>
        /// <param name="angleAxisProperty">The name of the list's property to be used when calculating the chart items' positions on the angle axis of the chart.</param>
        /// <param name="markerRadiusProperty">The name of the list's property to be used when determining the chart item's marker radius.</param>
        /// <param name="labelProperty">The name of the list's property to be used when displaying the label for each data item.</param>
        /// <param name="type">The type of series to be rendered.</param>
        /// <param name="color">The final color to be used for the item in the legend.</param>
        /// <param name="title">The title to be used in the legend.</param>
        /// <param name="key">The key to be used as an index for the series.</param>
        public void AddSeries( CPReadOnlyList data, string radiusAxisProperty, string angleAxisProperty, string markerRadiusProperty, string labelProperty, ScatterDataItemType type, System.Windows.Media.Color color, string title, string key )
        {
            // A null marker property gives a two-value series of radius and angle. Otherwise the
            // marker radius is added as the third value.
            int propDataCount = markerRadiusProperty == null
                            ? 2
                            : 3;

            // The names must be added in the order radius, angle, marker. Hit testing reads the
            // data slots by position.
            CPList propertyNames = new CPList();
            propertyNames.Add( radiusAxisProperty );
            propertyNames.Add( angleAxisProperty );

            if ( propDataCount == 3 )
                propertyNames.Add( markerRadiusProperty );

            CombinedDataItemType dataType = ChartsUtility.ConvertScatterType( type );
            // The outline color is built from 0 and is not taken from the caller.
            System.Windows.Media.Color outline = ColorUtility.ConvertToNative( 0 );
            this.AddSeriesHelper( data, propertyNames, labelProperty, null, dataType, color, outline, title, key );
        }

        /// <summary>
        /// Use this when you want to provide data for the series
        /// using primitive arrays as opposed to using the data
        /// model as is done in the AddSeries(...) overloads above.
        /// </summary>
        /// <param name="radiusAxisValues"></param>
        /// <param name="angleAxisValues"></param>
        /// <param name="markerRadiusValues"></param>
        /// <param name="labels"></param>
        /// <param name="type"></param>
        /// <param name="color"></param>
        /// <param name="title"></param>
        /// <param name="key"></param>
        public void AddSeries( double[] radiusAxisValues,
                               double[] angleAxisValues,
                               double[] markerRadiusValues,
                               object[] labels,
                               ScatterDataItemType type,
                               System.Windows.Media.Color color,
                               string title,
                               string key )
        {
            // An empty marker array means no marker radius. The array must not be null, because
            // Length is read.
            int propDataCount = markerRadiusValues.Length == 0
                                ? 2
                                : 3;

            CPList propertyNames = new CPList();
            // These fixed names stand in for data-model properties, because the values come from
            // the arrays.
            propertyNames.Add( "RadiusValue" );
            propertyNames.Add( "AngleValue" );

            if ( propDataCount == 3 )
                propertyNames.Add( "MarkerRadiusValue" );

            CombinedDataItemType dataType = ChartsUtility.ConvertScatterType( type );
            System.Windows.Media.Color outline = ColorUtility.ConvertToNative( 0 );

            // The snapshot's null-as-zero setting is passed in when the data is built.
            base.AddSeriesHelper( DataInfo.CreateDataInfo( radiusAxisValues, angleAxisValues, markerRadiusValues, labels, _lastSnapshot.treatNullValuesAsZeroes ),
                                  propertyNames,
                                  dataType,
                                  color,
                                  outline,
                                  title,
                                  key );
        }
        /// <summary>
        /// Returns the list of chart items located at a point.
        /// </summary>
        /// <param name="x">X position being checked</param>
        /// <param name="y">Y position being checked.</param>
        /// <returns>List of tooltip items</returns>
        public override CPList GetItemsAtPoint( float x, float y )
        {
            // Every series and every point is checked, so overlapping markers from several series
            // all show up. Items come in series order, then in point index order.
            PolarSeriesSnapshot snapshot = (PolarSeriesSnapshot)_lastSnapshot;
            CPList list = new CPList();

            int count = snapshot.seriesList.Count;

            for ( int i = 0; i < count; i++ )
            {
                SeriesObject s = (SeriesObject)snapshot.seriesList[i];
                // Slots 0 and 1 hold the radius and angle values, and slot 2 holds the marker
                // radius. This follows the order in which AddSeries builds the property names.
                double[] radiusAxisValues = (double[])s.data[0];
                double[] angleAxisValues  = (double[])s.data[1];
                // Only bubble series read slot 2. Other series may have been added with just two
                // properties.
                double[] markerRadiusValues = s.type == CombinedDataItemType.Bubble
                                              ? (double[])s.data[2]
                                              : null;

                for ( int j = 0; j < radiusAxisValues.Length; j++ )
                {
                    NativePoint p = snapshot.CalculateXYPosition( (float)radiusAxisValues[j], (float)angleAxisValues[j] );
                    double left = p.X;
                    double top  = p.Y;
                    double r = 0;
                    // NaN marks that the item has no data radius. Only bubbles overwrite it with
                    // their raw marker value.
                    double radius = double.NaN;

                    if ( s.type == CombinedDataItemType.Bubble )
                    {
                        // The tooltip gets the raw data radius, while the hit test uses the
                        // on-screen radius r.
                        r = radius = markerRadiusValues[j];
                        // With radius scaling on, the data value is mapped linearly from the data
                        // marker range onto the minimum to maximum bubble size range.
                        if ( snapshot.useRadiusScale )
                            r = CPMathUtility.GetLinearSize( snapshot.minMarkerRadiusValue, snapshot.maxMarkerRadiusValue, snapshot.minBubbleRadius, snapshot.maxBubbleRadius, r );
                    }
                    else
                        r = snapshot.markerRadius;

                    // Hit test for a circle: the pointer is inside when its squared distance from
                    // the point's centre is at most r squared, and the edge counts as a hit. For
                    // example, with a centre at (100,100), r = 5 and the pointer at (103,104), 9 +
                    // 16 = 25 <= 25, so it is a hit.
                    if ( ( x - left ) * ( x - left ) + ( y - top ) * ( y - top ) <= r * r )
                    {
                        TooltipItem item = new TooltipItem();
                        item.index = j;
                        item.x = radiusAxisValues[j];
                        item.y = angleAxisValues[j];
                        item.radius = radius;
                        item.color = s.colors[ 0 ];
                        item.point  = new NativePoint( ( float )left, ( float )top );
                        // The bounds are the square around the hit circle, 2r on each side.
                        item.bounds = new NativeRect( ( float )( left - r ), ( float )( top - r ), ( float )r * 2, ( float )r * 2 );
                        item.seriesKey = s.key;
                        // The property names are copied so that the tooltip item does not share
                        // the series' list.
                        item.propertyNames = ArrayUtility.CopyCPList( s.propertyNames );
                        item.seriesType = s.type;
                        list.Add( item );
                    }
                }
            }

            return list;
        }

        /// <summary>
        /// Initializes the settings of the Snapshot used for the morphing animation when the chart's property changes.
        /// </summary>
        /// <param name="fromSnapshot">The original snapshot.</param>
        /// <param name="toSnapshot">The new snapshot.</param>
        public override void InitializeSnapshotTransition(SnapshotBase fromSnapshot, SnapshotBase toSnapshot)
        {
            // The base transition is set up first, and then the polar-specific parts are adjusted.
            base.InitializeSnapshotTransition( fromSnapshot, toSnapshot );

            PolarSeriesSnapshot prev = ( PolarSeriesSnapshot )fromSnapshot;
            PolarSeriesSnapshot curr = ( PolarSeriesSnapshot )toSnapshot;

            // This only applies when the chart goes from having no series to having some.
            if ( prev.seriesList.Count == 0 && curr.seriesList.Count > 0 )
            {
                for ( int i = 0; i < prev.seriesList.Count; i++ )
                {
                    SeriesObject pSO = ( SeriesObject )prev.seriesList[ i ];
                    ( ( SeriesObject )curr.seriesList[ i ] ).CopyTo( pSO );

                    double[] v = ( double[] )pSO.data[ 0 ];
                    // The radius values are replaced with zeros of the same length, so the
                    // transition starts every point at radius zero.
                    v = ArrayUtility.CreateZeroedDoubleArray( v.Length );
                    pSO.data[ 0 ] = v;
                }
            }
        }
    }
}
