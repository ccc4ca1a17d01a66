/*
 * Shared base for category charts. It creates the SeriesSnapshot that both classes cast
 * _lastSnapshot to, and it resizes the scroll range after every update or resize. It also maps
 * canvas points to category indexes for hit testing and tooltips. GetItemsAtPoint builds on
 * ResolveCategoryIndex: it collects one tooltip item for each non-NaN value of each non-range
 * series, and lists left-axis items before right-axis ones. The remaining methods add category,
 * range and stacked series through base helpers and manage trendlines, where a period of -1 marks
 * a series as having none.
 */
using System;

using Infragistics.Controls.Charts;

namespace Infragistics
{
  public abstract class CategoryChartBase : CartesianChartBase
  {
    public CategoryChartBase( string contextId )
      : base( contextId )
    {
    }

    #region Public Attributes

    /// <summary>
    /// Read by GetItemsAtPoint: when set, tooltips for stacked series carry each value's share of
    /// the category total as a percentage string.
    /// </summary>
    public bool Stack100ModeEnabled
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).stack100ModeEnabled; }
      set { ( (SeriesSnapshot)_lastSnapshot ).stack100ModeEnabled = value; }
    }

    public bool AlignNumericAxesByZero
    {
      get { return ( (SeriesSnapshot)_lastSnapshot ).alignNumericAxesByZero; }
      set { ( (SeriesSnapshot)_lastSnapshot ).alignNumericAxesByZero = value; }
    }

    #endregion // Public Attributes

    //----------
    // BASE OVERRIDES
    //----------

    public override void Update( bool async )
    {
      // Update and SizeChanged both call UpdateScroll after the base call, which reads itemCount
      // and the canvas frame from the current snapshot.
      base.Update( async );

      this.UpdateScroll();
    }

    public override void SizeChanged( double w, double h )
    {
      base.SizeChanged( w, h );

      this.UpdateScroll();
    }

    protected override void UpdateScroll()
    {
      SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;

      // The canvas width cancels out, so the maximum is itemCount × 0.25 × the side-by-side series
      // count, with that count taken as at least 1. For example, 40 items with 3 side-by-side
      // series give itemPadding 0.75 and a view maximum of 30, while with 0 or 1 such series the
      // same 40 items give 10.
      float itemPadding = (float)( 0.25 * Math.Max( 1, snapshot.sideBySideSeriesCount ) );
      float canvasWidth = snapshot.canvasFrameWidth;
      float barWidth = canvasWidth * itemPadding;
      float viewMax = ( snapshot.itemCount * barWidth ) / canvasWidth;

      this.SetScrollViewMaximum( viewMax );
    }

    protected override SnapshotBase CreateNewSnapshot( bool setDefaults )
    {
      // New snapshots are SeriesSnapshot instances, which the casts of _lastSnapshot in both chart
      // classes rely on.
      return new SeriesSnapshot( this.ContextId, setDefaults );
    }

    protected override bool ConvertNanData()
    {
      return true;
    }

    protected override void InitializeTransitionFromEmptySeriesList( SeriesSnapshotBase fromSnapshot, SeriesSnapshotBase toSnapshot )
    {
      base.InitializeTransitionFromEmptySeriesList( fromSnapshot, toSnapshot );

      // The source snapshot takes all eight axis bounds of the target. A transition out of an
      // empty series list therefore starts at the destination's axis ranges, not at the empty
      // chart's.
      SeriesSnapshot fromSeriesSnapshot = (SeriesSnapshot)fromSnapshot;
      SeriesSnapshot toSeriesSnapshot = (SeriesSnapshot)toSnapshot;
      fromSeriesSnapshot.maxLeft = toSeriesSnapshot.maxLeft;
      fromSeriesSnapshot.minLeft = toSeriesSnapshot.minLeft;
      fromSeriesSnapshot.maxRight = toSeriesSnapshot.maxRight;
      fromSeriesSnapshot.minRight = toSeriesSnapshot.minRight;
      fromSeriesSnapshot.minTop = toSeriesSnapshot.minTop;
      fromSeriesSnapshot.maxTop = toSeriesSnapshot.maxTop;
      fromSeriesSnapshot.minBottom = toSeriesSnapshot.minBottom;
      fromSeriesSnapshot.maxBottom = toSeriesSnapshot.maxBottom;
    }

    public override CPList GetItemsAtPoint( float x, float y )
    {
      SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;

      CPList returnItems = new CPList();
      CPList rightItems = new CPList();

      NativePoint point = new NativePoint( x, y );

      // Returns -1, and so an empty list, for points outside the canvas. When clustered values are
      // combined, the index is then mapped back to the data: with valueInterval 4, position 9
      // reads subsetIndices[2].
      int index = this.ResolveCategoryIndex( point );

      if ( index < 0 )
        return returnItems;

      // Translate back from the clustered index to the true index into series data
      if ( snapshot.valueInterval > 1 && snapshot.combineClusteredValues )
        index = snapshot.subsetIndices[ index / snapshot.valueInterval ];

      // The number format is read once from the snapshot's primary axis settings and reused for
      // every item's value label.
      CPMKFormattingType mking = snapshot.primaryAxisValueFormatMKFormatting;
      FormatSettingsNegativeNumberMode nM = snapshot.primaryAxisValueFormatNegativeMode;
      FormatSettingsNumberType nType = snapshot.primaryAxisValueFormatType;
      int fractionDigits = snapshot.primaryAxisValueFormatFractionDigits;
      string currencySymbol = snapshot.primaryAxisValueFormatCurrencySymbol;
      bool showGroupingSeparator = snapshot.primaryAxisValueFormatShowGroupingSeparator;
      string locale = snapshot.primaryAxisValueFormatLocale;
      // Do this for every series, every indicator, etc. Build a TooltipItem for any that have a valid data value
      int count = snapshot.seriesList.Count;
      for ( int i = 0; i < count; i++ )
      {
        SeriesObject series = (SeriesObject)snapshot.seriesList[ i ];

        // Range series are skipped entirely, so they contribute no tooltip items.
        if ( series.IsRangeSeries() )
          continue;

        // j walks the entries of series.data. The same j selects the color, point, bounds and, for
        // stacked series, the stack key.
        for ( int j = 0; j < series.data.Count; j++ )
        {
          // A slot whose value at this category is NaN produces no item.
          double data = snapshot.ValueForItem( index, i, j );

          if ( double.IsNaN( data ) )
            continue;

          TooltipItem item = new TooltipItem();
          // A series with fewer colors than value slots falls back to its first color for the
          // extra slots.
          item.color = ( j < series.colors.Length ) ? series.colors[ j ] : series.colors[ 0 ];
          item.value = data;
          item.valueLabel = ChartsUtility.LabelForValue( item.value, mking, nM, nType, fractionDigits, showGroupingSeparator, currencySymbol, locale );
          item.point = this.GetPointAt( index, j, series.key );
          item.bounds = this.GetItemBounds( index, series.key, j );
          item.seriesKey = series.key;
          item.seriesIndex = i;
          item.propertyNames = ArrayUtility.CopyCPList( series.propertyNames );
          item.seriesType = series.type;
          item.index = index;
          item.numberOfStacks = 0;
          item.title = series.title;
          // valueFormatted uses the same primary axis format as valueLabel above, taken field by
          // field from the snapshot.
          item.valueFormatted = ChartsUtility.LabelForValue( item.value,
                                                            snapshot.primaryAxisValueFormatMKFormatting,
                                                            snapshot.primaryAxisValueFormatNegativeMode,
                                                            snapshot.primaryAxisValueFormatType,
                                                            snapshot.primaryAxisValueFormatFractionDigits,
                                                            snapshot.primaryAxisValueFormatShowGroupingSeparator,
                                                            snapshot.primaryAxisValueFormatCurrencySymbol,
                                                            locale );

          if ( series.IsStackSeries() )
          {
            // For stacked series, the key becomes the stack key of slot j, replacing the series
            // key set above, and numberOfStacks becomes the stack count.
            item.numberOfStacks = series.stackKeys.Count;

            item.seriesKey = (string)series.stackKeys[ j ];

            if ( snapshot.stack100ModeEnabled )
            {
              // The percentage is this value over the sum of the absolute values of every stack at
              // this category, skipping NaN. For example, stacks of 30, -10 and 60 sum to 100, so
              // the 30 stack shows 30%.
              double sum = 0;
              for ( int k = 0; k < series.stackKeys.Count; k++ )
              {
                double value = snapshot.ValueForItem( index, i, k );

                if ( !double.IsNaN( value ) )
                  sum += Math.Abs( value );
              }

              double percentage = ( item.value / sum ) * 100;

              item.percentage = NativeUtility.Utility().ConvertNumberToString( percentage, 0, false ) + "%";
            }
          }
          else if ( series.IsFinancialSeries() || series.IsRangeSeries() )
          {
            // Each value piece gets its own (purely)informational series key. This
            // allows custom tooltip functionality without breaking combined tooltips.
            item.seriesKey = (string)series.propertyNames[ j ];
          }

          // Items are split by y-axis side so that all left-axis items come first in the returned
          // list.
          if ( series.yLocation == YAxisLocation.Left )
            returnItems.Add( item );
          else
            rightItems.Add( item );
        }
      }

      // Combine the tooltips
      if ( rightItems.Count > 0 )
      {
        // A spacer item separates the left-axis group from the right-axis group. It is added only
        // when right-axis items exist.
        TooltipItem spacerItem = new TooltipItem();
        spacerItem.isSpacer = true;
        returnItems.Add( spacerItem );

        for ( int i = 0; i < rightItems.Count; i++ )
        {
          returnItems.Add( rightItems[ i ] );
        }
      }

      return returnItems;
    }

    public override int ResolveCategoryIndex( NativePoint point )
    {
      int index = -1;

      SeriesSnapshot snapshot = (SeriesSnapshot)_lastSnapshot;
      // A null snapshot also yields -1.
      if ( snapshot != null )
      {
        // Bounds are half-open: a point exactly on the right or bottom edge counts as outside and
        // gives -1.
        float left = snapshot.canvasFrameX;
        float right = left + snapshot.canvasFrameWidth;
        float top = snapshot.canvasFrameY;
        float bottom = top + snapshot.canvasFrameHeight;

        // See if the click was within the canvas area
        if ( ( point.X >= left && point.X < right ) && ( point.Y >= top && point.Y < bottom ) )
        {
          // The position is passed relative to the canvas left edge; the vertical position does
          // not affect which index is chosen.
          index = snapshot.CalculateIndexForPosition( point.X - left );
        }
      }

      return index;
    }

    //----------
    // PUBLIC METHODS
    //----------

    // Helper
    protected void AddCategorySeries( CPReadOnlyList data,
                                      string numberProperty,
                                      string labelProperty,
                                      CategoryDataItemType type,
                                      System.Windows.Media.Color color,
                                      System.Windows.Media.Color negativeColor,
                                      XAxisLocation xLocation,
                                      YAxisLocation yLocation,
                                      string key )
    {
      AddCategorySeries( data, numberProperty, labelProperty, type, color, negativeColor, xLocation, yLocation, null, key );
    }

    protected void AddCategorySeries( CPReadOnlyList data,
                                      string numberProperty,
                                      string labelProperty,
                                      CategoryDataItemType type,
                                      System.Windows.Media.Color color,
                                      System.Windows.Media.Color negativeColor,
                                      XAxisLocation xLocation,
                                      YAxisLocation yLocation,
                                      string title,
                                      string key )
    {
      // A plain category series has one value property, which is why series.data[0] is the array
      // its trendline is computed from below.
      CPList values = new CPList();
      values.Add( numberProperty );

      CombinedDataItemType chartType = ChartsUtility.ConvertCategoryType( type );
      // No date property is passed; the label property names the field that supplies category
      // labels.
      SeriesObject series = this.AddSeriesHelper( data, values, labelProperty, null, chartType, color, negativeColor, title, key );
      series.xLocation = xLocation;
      series.yLocation = yLocation;

      // If we have a trendline request, go ahead and fill in the data here
      if ( series.trendlinePeriod != -1 )
        series.trendlineData = TrendCalculators.ProcessTrendline( (double[])series.data[ 0 ], series.trendlineType, series.trendlinePeriod );
    }

    public void AddRangeCategorySeries( CPReadOnlyList data,
                                        string minValueProperty,
                                        string maxValueProperty,
                                        string labelProperty,
                                        RangeCategoryDataItemType type,
                                        System.Windows.Media.Color color,
                                        System.Windows.Media.Color negativeColor,
                                        YAxisLocation location,
                                        string key )
    {
      this.AddRangeCategorySeries( data, minValueProperty, maxValueProperty, labelProperty, type, color, negativeColor, location, null, key );
    }

    public void AddRangeCategorySeries( CPReadOnlyList data,
                                        string minValueProperty,
                                        string maxValueProperty,
                                        string labelProperty,
                                        RangeCategoryDataItemType type,
                                        System.Windows.Media.Color color,
                                        System.Windows.Media.Color negativeColor,
                                        YAxisLocation location,
                                        string title,
                                        string key )
    {
      CPList values = new CPList();
      values.Add( minValueProperty );
      values.Add( maxValueProperty );

      CombinedDataItemType chartType = ChartsUtility.ConvertRangeCategoryType( type );
      // The min property name precedes the max in the list passed to AddSeriesHelper. Range series
      // added here are skipped by GetItemsAtPoint.
      SeriesObject series = AddSeriesHelper( data, values, labelProperty, null, chartType, color, negativeColor, title, key );
      series.yLocation = location;
      series.xLocation = XAxisLocation.Bottom;
    }

    public void AddTrendline( string seriesKey, TrendlineType type, int period, System.Windows.Media.Color color )
    {
      SeriesSnapshot s = (SeriesSnapshot)_lastSnapshot;

      // An unknown series key is ignored without error.
      if ( NativeDictionaryUtility.ContainsKey( s.seriesKeyLookup, seriesKey ) )
      {
        SeriesObject series = (SeriesObject)s.seriesKeyLookup[ seriesKey ];
        // The trendline is computed from the first data array only. Type, period and color are
        // then stored, and a period other than -1 marks the series as having a trendline.
        series.trendlineData = TrendCalculators.ProcessTrendline( (double[])series.data[ 0 ], type, period );
        series.trendlineType = type;
        series.trendlinePeriod = period;
        series.trendlineColor = ColorUtility.ConvertToInt( color );
      }
    }

    public void AddTrendline( string seriesKey, TrendlineType type, System.Windows.Media.Color color )
    {
      AddTrendline( seriesKey, type, 7, color ); // Default to "7" for no particular reason
    }

    public void RemoveTrendline( string seriesKey )
    {
      SeriesSnapshot s = (SeriesSnapshot)_lastSnapshot;

      if ( NativeDictionaryUtility.ContainsKey( s.seriesKeyLookup, seriesKey ) )
      {
        SeriesObject series = (SeriesObject)s.seriesKeyLookup[ seriesKey ];

        // An unknown series key is ignored, as in AddTrendline.
        RemoveTrendlineFromSeries( series );
      }
    }

    public void RemoveAllTrendlines()
    {
      SeriesSnapshot s = (SeriesSnapshot)_lastSnapshot;
      int sCount = s.seriesList.Count;
      for ( int i = 0; i < sCount; i++ )
      {
        SeriesObject series = (SeriesObject)s.seriesList[ i ];

        this.RemoveTrendlineFromSeries( series );
      }
    }

    private void RemoveTrendlineFromSeries( SeriesObject series )
    {
      if ( series != null )
      {
        // -1 marks no trendline color and no period, which the AddSeries and AddCategorySeries
        // paths check before computing trendline data. The data is reset to an empty array rather
        // than null.
        series.trendlineColor = -1;
        series.trendlineData = new double[ 0 ];
        series.trendlinePeriod = -1;
      }
    }

    public void AddStackWithValuesTo( string seriesKey, double[] data, System.Windows.Media.Color color, string title, string stackKey, System.Windows.Media.Color strokeColor, float strokeWidth )
    {
      // Array data is stored under the property name "Values" with the snapshot's null-as-zero
      // setting, and no labels are supplied.
      this.AddStackHelper( seriesKey, DataInfo.CreateDataInfo( data, null, _lastSnapshot.treatNullValuesAsZeroes ), "Values", color, title, stackKey, strokeColor, strokeWidth );
    }

    public void AddStackTo( string seriesKey, CPReadOnlyList data, string numberProperty, System.Windows.Media.Color color, string stackKey )
    {
      this.AddStackTo( seriesKey, data, numberProperty, color, null, stackKey );
    }

    public void AddStackTo( string seriesKey, CPReadOnlyList data, string numberProperty, System.Windows.Media.Color color, string title, string stackKey )
    {
      // Builds the DataInfo from the single number property; every other field name is passed as
      // null.
      DataInfo dataInfo = NativeUtility.Utility().SetData( data, numberProperty, null, null, null, null, null, null, null, _lastSnapshot.treatNullValuesAsZeroes, null );
      // The fill color is reused as the stroke color, with a stroke width of 0.
      this.AddStackHelper( seriesKey, dataInfo, numberProperty, color, title, stackKey, color, 0 );
    }

    public void RemoveStack( string seriesKey, string stackKey )
    {
      this.RemoveStackHelper( seriesKey, stackKey );
    }

    public void ClearStacks( string seriesKey )
    {
      this.ClearStacksHelper( seriesKey );
    }

    public void ItemProcessed( int index, double value1, double value2, double value3, double value4, double value5, string label, long date, CPList children )
    {
    }
  }
}
