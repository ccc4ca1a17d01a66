/*
 * Sets up a category chart that plots numbers on a vertical axis against categories along the
 * bottom, with separate left and right value axes. Each public property reads and writes a field
 * of the current snapshot, cast to SeriesSnapshot, so a setting lives in that snapshot rather than
 * in this object. Setup gives the chart its axis mode and an ordered stack of canvas layers. It
 * offers two empty hooks and an overridable x-axis factory for subclasses. The AddSeries and
 * AddFinancialSeries overloads build property-name lists and data, pass them to AddSeriesHelper,
 * then place the returned series on the bottom axis and the chosen y side.
 */
using Infragistics.Controls.Charts;

namespace Infragistics
{
  public class CategoryChart : CategoryChartBase
  {
    public CategoryChart( string contextId )
      : base( contextId )
    {
    }

    #region Public Attributes

    /// <summary>
    /// The four axis limits are stored as user values on the snapshot (userLeftMax and so on), not
    /// in the fields maxLeft, minLeft, maxRight and minRight that the base class copies between
    /// snapshots.
    /// </summary>
    public double LeftAxisMax
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).userLeftMax; }
      set { ( (SeriesSnapshot)_lastSnapshot ).userLeftMax = value; }
    }

    public double LeftAxisMin
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).userLeftMin; }
      set { ( (SeriesSnapshot)_lastSnapshot ).userLeftMin = value; }
    }

    public double RightAxisMax
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).userRightMax; }
      set { ( (SeriesSnapshot)_lastSnapshot ).userRightMax = value; }
    }

    public double RightAxisMin
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).userRightMin; }
      set { ( (SeriesSnapshot)_lastSnapshot ).userRightMin = value; }
    }

    public string YAxisRightTitle
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).yAxisRightTitle; }
      set { ( (SeriesSnapshot)_lastSnapshot ).yAxisRightTitle = value; }
    }

    public bool YAxisRightLabelsHidden
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).yAxisRightLabelsHidden; }
      set { ( (SeriesSnapshot)_lastSnapshot ).yAxisRightLabelsHidden = value; }
    }

    public bool YAxisLeftIsLogarithmic
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).yAxisLeftIsLogarithmic; }
      set { ( (SeriesSnapshot)_lastSnapshot ).yAxisLeftIsLogarithmic = value; }
    }

    public bool YAxisRightIsLogarithmic
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).yAxisRightIsLogarithmic; }
      set { ( (SeriesSnapshot)_lastSnapshot ).yAxisRightIsLogarithmic = value; }
    }

	/// <summary>
	/// Values of 1 or below are dropped without error and the previous base stays. Setting 0.5 or 1
	/// leaves it unchanged, while 2 or 10 is stored.
	/// </summary>
	public float YAxisLeftLogBase
	{
		get { return ( (SeriesSnapshot)_lastSnapshot).yAxisLeftLogBase; }
		set
		{
			if ( value > 1 )
				( (SeriesSnapshot)_lastSnapshot ).yAxisLeftLogBase = value;
		}
	}

	/// <summary>
	/// Same rule as the left base: only values above 1 are stored, and anything else keeps the
	/// current base.
	/// </summary>
	public float YAxisRightLogBase
	{
		get { return ( (SeriesSnapshot)_lastSnapshot ).yAxisRightLogBase; }
		set
		{
			if ( value > 1 )
				( (SeriesSnapshot)_lastSnapshot ).yAxisRightLogBase = value;
		}
	}

    /// <summary>
    /// Maps straight to markerRadius on the snapshot, so the number set here is stored as a radius
    /// with no conversion.
    /// </summary>
    public float MarkerSize
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).markerRadius; }
      set { ( (SeriesSnapshot)_lastSnapshot ).markerRadius = value; }
    }

    #endregion // Public Attributes

    //----------
    // BASE OVERRIDES
    //----------

    public override void Setup()
    {
      // Base setup runs first. The mode set next fixes this chart to numeric values on Y and
      // categories on X.
      base.Setup();

      ( (SeriesSnapshot)_lastSnapshot ).mode = ChartAxisMode.NumericYCategoryX;

      // Zoom is horizontal only, the same direction in which UpdateScroll sizes the scroll range
      // from the canvas width.
      this.SetZoomType( NativeWindow.ZoomType.Horizontal );

      // The order of the Add calls below sets the stacking, as the inline comments mark with grid
      // lines first and markers near the top. Moving a call changes what draws over what.
      canvas.Layers.Add( new YMajorAxisLinesLayer() ); // Grid lines under

      this.canvas.Layers.Add( new AxisLineLayer() );
      // The x-axis layer comes from an overridable factory, so a subclass can swap the category
      // axis in this slot without reordering the rest of the list.
      this.canvas.Layers.Add( ResolveXAxisLayer() );
      // One numeric axis layer is added for each side, whether or not any series is placed on the
      // right axis.
      this.canvas.Layers.Add( new NumericYAxisLayer( YAxisLocation.Left ) );
      this.canvas.Layers.Add( new NumericYAxisLayer( YAxisLocation.Right ) );
      // Layers from this hook land above the axes but below the category data layer.
      this.AddLayersUnderData( this.canvas.Layers );
      this.canvas.Layers.Add( new CategoryChartLayer() );
      this.canvas.Layers.Add( new TrendlineLayer() );
      // Layers from this hook land above the data and trendlines but below the titles, markers,
      // legend, crosshairs and annotations.
      this.AddLayersOverData( this.canvas.Layers );
      this.canvas.Layers.Add( new XAxisTitleLayer( XAxisLocation.Top ) );
      this.canvas.Layers.Add( new XAxisTitleLayer( XAxisLocation.Bottom ) );
      this.canvas.Layers.Add( new YAxisTitleLayer( YAxisLocation.Left ) );
      this.canvas.Layers.Add( new YAxisTitleLayer( YAxisLocation.Right ) );
      this.canvas.Layers.Add( new MarkerLayer() ); // Sitting on top of everything
      this.canvas.Layers.Add( new TextMarkerLayer() );
      this.canvas.Layers.Add( new LegendLayer() );
      this.canvas.Layers.Add( new CrosshairsAdornment() );
      this.canvas.Layers.Add( new AxisAnnotationsLayer() );
    }

    protected virtual Layer ResolveXAxisLayer()
    {
      return new CategoryXAxisLayer();
    }

    protected virtual void AddLayersUnderData( CPList layers )
    {
    }

    protected virtual void AddLayersOverData( CPList layers )
    {
    }

    //----------
    // PUBLIC METHODS
    //----------

    public void AddSeries( CPReadOnlyList data,
                           string numberProperty,
                           string labelProperty,
                           CategoryDataItemType type,
                           System.Windows.Media.Color color,
                           YAxisLocation yLocation,
                           string key )
    {
      // Passes the same color as both the main and the negative color, and places the series on
      // the bottom x axis.
      AddCategorySeries( data, numberProperty, labelProperty, type, color, color, XAxisLocation.Bottom, yLocation, key );
    }

    public void AddSeries( CPReadOnlyList data,
                           string numberProperty,
                           string labelProperty,
                           CategoryDataItemType type,
                           System.Windows.Media.Color color,
                           YAxisLocation yLocation,
                           string title,
                           string key )
    {
      AddCategorySeries( data, numberProperty, labelProperty, type, color, color, XAxisLocation.Bottom, yLocation, title, key );
    }

    public void AddSeries( double[] data,
                           object[] labels,
                           CategoryDataItemType type,
                           System.Windows.Media.Color color,
                           YAxisLocation yLocation,
                           string title,
                           string key )
    {
      // Delegates with markers shown, the fill color reused as the stroke color, and a stroke
      // width of 0.
      AddSeries( data, labels, type, color, yLocation, false, title, key, color, 0 );
    }

    public void AddSeries( double[] data,
                           object[] labels,
                           CategoryDataItemType type,
                           System.Windows.Media.Color color,
                           YAxisLocation yLocation,
                           bool hideMarkers,
                           string title,
                           string key,
                           System.Windows.Media.Color strokeColor,
                           float strokeWidth
                           )
    {
      // Array-based series store their values under the single property name "Values", the same
      // name AddStackWithValuesTo uses for stacks.
      CombinedDataItemType chartType = ChartsUtility.ConvertCategoryType( type );
      CPList propNames = new CPList();
      propNames.Add( "Values" );

      // An empty label array is treated the same as no labels, so CreateDataInfo receives either
      // null or a non-empty array.
      if ( labels != null && labels.Length == 0 )
        labels = null;

      // The color is passed as both the main and the negative color. Null handling follows the
      // snapshot's treatNullValuesAsZeroes setting.
      SeriesObject series = this.AddSeriesHelper( DataInfo.CreateDataInfo( data, labels, _lastSnapshot.treatNullValuesAsZeroes ), propNames, chartType, color, color, title, key );
      series.xLocation = XAxisLocation.Bottom;
      series.yLocation = yLocation;

      // For consistency, we're treating this identically to a normal end-trendline addition
      if ( series.trendlinePeriod != -1 )
        series.trendlineData = TrendCalculators.ProcessTrendline( (double[])series.data[0], series.trendlineType, series.trendlinePeriod );

      // Marker and stroke settings are applied after AddSeriesHelper returns. Only the first
      // stroke-color slot is set, converted to an int color.
      series.hideMarkers = hideMarkers;
      series.strokeColors[0] = ColorUtility.ConvertToInt( strokeColor );
      series.strokeWidth = strokeWidth;
    }

    public void AddFinancialSeries( CPReadOnlyList data,
                                    string dateProperty,
                                    string openProperty,
                                    string highProperty,
                                    string lowProperty,
                                    string closeProperty,
                                    string labelProperty,
                                    FinancialDataItemType type,
                                    System.Windows.Media.Color color,
                                    System.Windows.Media.Color negativeColor,
                                    YAxisLocation yLocation,
                                    string key )
    {
      this.AddFinancialSeries( data, dateProperty, openProperty, highProperty, lowProperty, closeProperty, labelProperty, type, color, negativeColor, yLocation, null, key );
    }

    public void AddFinancialSeries( CPReadOnlyList data,
                                    string dateProperty,
                                    string openProperty,
                                    string highProperty,
                                    string lowProperty,
                                    string closeProperty,
                                    string labelProperty,
                                    FinancialDataItemType type,
                                    System.Windows.Media.Color color,
                                    System.Windows.Media.Color negativeColor,
                                    YAxisLocation yLocation,
                                    string title,
                                    string key )
    {
      // The four property names are added in open, high, low, close order. For financial series,
      // the base class tooltip code keys each value slot j by propertyNames[j].
      CPList values = new CPList();
      values.Add( openProperty );
      values.Add( highProperty );
      values.Add( lowProperty );
      values.Add( closeProperty );

      CombinedDataItemType chartType = ChartsUtility.ConvertFinancialType( type );
      // Unlike the array overload, the dates and labels here are read from each data item by
      // property name.
      SeriesObject series = this.AddSeriesHelper( data, values, labelProperty, dateProperty, chartType, color, negativeColor, title, key );
      series.xLocation = XAxisLocation.Bottom;
      series.yLocation = yLocation;
    }

    public void AddFinancialSeries( double[] open,
                                    double[] high,
                                    double[] low,
                                    double[] close,
                                    long[] dates,
                                    object[] labels,
                                    FinancialDataItemType type,
                                    System.Windows.Media.Color color,
                                    System.Windows.Media.Color negativeColor,
                                    YAxisLocation yLocation,
                                    string title,
                                    string key )
    {
      CombinedDataItemType chartType = ChartsUtility.ConvertFinancialType( type );

      // These fixed names go to AddSeriesHelper in the same order as the four price arrays passed
      // to CreateDataInfo.
      CPList propNames = new CPList();
      propNames.Add( "Open" );
      propNames.Add( "High" );
      propNames.Add( "Low" );
      propNames.Add( "Close" );

      // Volume is passed as an empty array, so this series carries no volume values.
      double[] volume = new double[0];

      SeriesObject series = this.AddSeriesHelper( DataInfo.CreateDataInfo( open,
                                                                           high,
                                                                           low,
                                                                           close,
                                                                           volume,
                                                                           labels,
                                                                           dates,
                                                                           _lastSnapshot.treatNullValuesAsZeroes ),
                                                  propNames,
                                                  chartType,
                                                  color,
                                                  negativeColor,
                                                  title,
                                                  key );
      series.xLocation = XAxisLocation.Bottom;
      series.yLocation = yLocation;
    }
  }
}
