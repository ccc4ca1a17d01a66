/*
 * Holds a map legend's state and lays the legend out in rows inside a frame that starts at (0,0)
 * and spans the full width. Callers fill it through AddLegendItem, SetMapType and the value,
 * radius and color fields. Invalidate then measures fonts and runs CalculateLegendSizeInfo, which
 * rebuilds the included-item list, formats the min/max labels and writes x, y, width, height boxes
 * for the title, each legend item and the size-scale title. The color lookups read
 * includedIndices, colors and noDataColor, so in category-grouping mode their results depend on
 * the last layout pass. MapLegendItemData carries one legend entry's caption, color index and
 * flags.
 */
using System;
using Infragistics;
using System.Collections.Generic;
using Infragistics.Controls.Interactions;

namespace Infragistics
{
    public class MapSnapshot : LegendSnapshotBase
    {
        public double minValue;
        public double maxValue;
        public string minValueText;
        public string maxValueText;
        public float minValueTextWidth;
        public float maxValueTextWidth;
        /// <summary>
        /// Title box as x, y, width, height. It is allocated once in the constructor and rewritten
        /// in place by each layout pass.
        /// </summary>
        public float[] legendTitlePositions;
        public string legendTitle;
        public CPMKFormattingType valueMKFormat;
        public FormatSettingsNumberType valueFormatType;
        public string valueCurrencySymbol;
        public FormatSettingsNegativeNumberMode valueNegativeNumberMode;
        public bool valueUseGroupingSeperator;
        public int valueDecimalDigits;
        public string valueFormatLocale;
        public float legendItemBaseLine;
        public MapColorizationType colorizationType;
        /// <summary>
        /// MapLegendItemData entries in display order. Their indices are the series indices used by
        /// the legend overrides below.
        /// </summary>
        public CPList legendItems;

        /// <summary>
        /// Positions in legendItems of the entries drawn with a palette color. It is rebuilt only
        /// in CategoryGrouping mode and is searched by GetColorForColumnIndex.
        /// </summary>
        public CPList includedIndices;
        /// <summary>
        /// Most recent items added with color index -1 (no data) and -2 (tie). These entries also
        /// stay in legendItems.
        /// </summary>
        public MapLegendItemData noDataItem;
        public MapLegendItemData tieDataItem;
        /// <summary>
        /// Four floats per legend item (x, y, width, height), with NaN for items left out of the
        /// layout.
        /// </summary>
        public float[] legendPositions;
        /// <summary>
        /// Palette indexed modulo its length, so it must hold at least one color before the color
        /// lookups run.
        /// </summary>
        public int[] colors;
        public int noDataColor;
        public bool useDifferentMarkerShapes;
        public MapType mapType;

        // Sizing scale information:
        public float[] legendSizeScaleTitlePositions;
        public string legendSizeScaleTitle;
        public float minRadiusValueTextWidth;
        public float maxRadiusValueTextWidth;
        public double minRadiusValue;
        public double maxRadiusValue;
        public string minRadiusText;
        public string maxRadiusText;
        public FormatSettingsNumberType radiusValueFormatType;
        public string radiusValueCurrencySymbol;
        public FormatSettingsNegativeNumberMode radiusValueNegativeNumberMode;
        public bool radiusValueUseGroupingSeperator;
        public int radiusValueDecimalDigits;
        public CPMKFormattingType radiusValueMKFormat;
        public string radiusValueLocale;

        /// <summary>
        /// Number of shade cells reserved in the range and interpolation scale.
        /// </summary>
        public const int NUMBER_OF_BUCKETING_SHADES = 7;

        /// <summary>
        /// The 4-element arrays and the lists are created here so the layout pass can write into
        /// them. Colorization starts as Single whether or not defaults are set; only setDefaults
        /// picks the Choropleth type and the no-data color.
        /// </summary>
        public MapSnapshot(string contextId, bool setDefaults) : base(contextId, setDefaults)
        {
            this.legendTitlePositions = new float[4];
            this.legendItems = new CPList();
            this.includedIndices = new CPList();

            this.legendSizeScaleTitlePositions = new float[4];

            if (setDefaults)
            {
                this.SetMapType(MapType.Choropleth);
            }
            this.colorizationType = MapColorizationType.Single;
        }

        public override bool IsValid()
        {
            return true;
        }

        /// <summary>
        /// A zero width or height skips both steps and leaves the previous layout in place. Font
        /// info is computed first because the legend font size can fall back to fontSize.
        /// </summary>
        public override void Invalidate()
        {
            if (this.Width == 0 || this.Height == 0)
                return;

            this.CalculateFontInfo();
            this.CalculateLegendSizeInfo();
        }

        /// <summary>
        /// Copies field by field. Arrays and lists are assigned by reference, so both snapshots
        /// share them: in-place writes such as includedIndices.Clear() or updates to
        /// legendTitlePositions show in both. legendPositions is instead replaced with a new array
        /// on each layout pass.
        /// </summary>
        public override void CopyTo(SnapshotBase snapshot)
        {
            base.CopyTo(snapshot);

            MapSnapshot snapImpl = (MapSnapshot)snapshot;
            snapImpl.minValue = this.minValue;
            snapImpl.maxValue = this.maxValue;
            snapImpl.minValueText = this.minValueText;
            snapImpl.maxValueText = this.maxValueText;
            snapImpl.minValueTextWidth = this.minValueTextWidth;
            snapImpl.maxValueTextWidth = this.maxValueTextWidth;
            snapImpl.valueMKFormat = this.valueMKFormat;
            snapImpl.valueFormatType = this.valueFormatType;
            snapImpl.valueCurrencySymbol = this.valueCurrencySymbol;
            snapImpl.valueNegativeNumberMode = this.valueNegativeNumberMode;
            snapImpl.legendTitle = this.legendTitle;
            snapImpl.legendTitlePositions = this.legendTitlePositions;
            snapImpl.legendItemBaseLine = this.legendItemBaseLine;
            snapImpl.legendItems = this.legendItems;
            snapImpl.legendPositions = this.legendPositions;
            snapImpl.colorizationType = this.colorizationType;
            snapImpl.colors = this.colors;
            snapImpl.includedIndices = this.includedIndices;
            snapImpl.noDataItem = this.noDataItem;
            snapImpl.tieDataItem = this.tieDataItem;

            snapImpl.minRadiusValue = this.minRadiusValue;
            snapImpl.maxRadiusValue = this.maxRadiusValue;
            snapImpl.legendSizeScaleTitle = this.legendSizeScaleTitle;
            snapImpl.legendSizeScaleTitlePositions = this.legendSizeScaleTitlePositions;
            snapImpl.minRadiusValueTextWidth = this.minRadiusValueTextWidth;
            snapImpl.maxRadiusValueTextWidth = this.maxRadiusValueTextWidth;
            snapImpl.minRadiusText = this.minRadiusText;
            snapImpl.maxRadiusText = this.maxRadiusText;
            snapImpl.radiusValueFormatType = this.radiusValueFormatType;
            snapImpl.radiusValueCurrencySymbol = this.radiusValueCurrencySymbol;
            snapImpl.radiusValueNegativeNumberMode = this.radiusValueNegativeNumberMode;
            snapImpl.radiusValueDecimalDigits = this.radiusValueDecimalDigits;

            snapImpl.noDataColor = this.noDataColor;
            snapImpl.useDifferentMarkerShapes = this.useDifferentMarkerShapes;
            snapImpl.mapType = this.mapType;

            snapImpl.valueUseGroupingSeperator = this.valueUseGroupingSeperator;
            snapImpl.valueDecimalDigits = this.valueDecimalDigits;
            snapImpl.valueFormatLocale = this.valueFormatLocale;

            snapImpl.radiusValueUseGroupingSeperator = this.radiusValueUseGroupingSeperator;
            snapImpl.radiusValueMKFormat = this.radiusValueMKFormat;
            snapImpl.radiusValueLocale = this.radiusValueLocale;
        }

        /// <summary>
        /// Lays the legend out left to right from (0,0) in this order: title, then the shade scale
        /// for value-based colorization, then one box per included item, wrapping to a new row when
        /// x passes Width, and finally the size-scale title. The resulting frame height is kept
        /// only when something is shown and it fits within a quarter of Height. Otherwise it is
        /// zeroed and the legend takes no space from the chart.
        /// </summary>
        public override void CalculateLegendSizeInfo()
        {
            this.legendWidthToRemove = 0;
            this.legendHeighToRemove = 0;
            int totalNumberOfLegendItems = 0;
            this.legendLocationFrameHeight = 0;
            // Example: items [A included, B excluded, C included] give includedIndices [0, 2] and
            // color indices A=0, C=1, so included items take consecutive palette slots. The
            // no-data item is skipped and keeps its own index.
            if (this.colorizationType == MapColorizationType.CategoryGrouping)
            {
                this.includedIndices.Clear();
                for (int i = 0; i < this.legendItems.Count; i++)
                {
                    MapLegendItemData item = (MapLegendItemData)this.legendItems[i];
                    if (item.IncludedInVisualization && !item.IsNoDataItem)
                    {
                        item.ColorIndex = this.includedIndices.Count;
                        this.includedIndices.Add(i);
                    }
                }
            }
            if (this.legendLocation != LegendLocation.None)
            {
                // A negative legendFontSize falls back to fontSize; a size that is set is
                // multiplied by density.
                if (this.legendFontSize < 0)
                {
                    this.densifiedLegendFontSize = this.fontSize;
                }
                else
                {
                    this.densifiedLegendFontSize = this.legendFontSize * this.density;
                }
                // Tallest height measured so far. It is never reset between rows, so each wrap
                // advances y by the tallest height seen up to that point.
                float maxHeight = 0;

                this.legendLabelColor = this.fontColor;
                this.legendFontName = this.fontName;
                this.legendItemSpacing = this.CurrentTheme.Padding15;
                this.legendMarkerSize = 9 * this.density;
                this.legendSmallPadding = this.CurrentTheme.Padding5;

                // 1. Legend Title
                float x = 0;
                float y = 0;
                int numberOfSeries = this.GetSeriesCount();
                if (!ChartsUtility.StringIsNullOrEmpty(this.legendTitle))
                {
                    string titleString = this.legendTitle + ":";
                    NativeSize measurement = NativeUtility.Utility().MeasureTextIgnoreBaseline(titleString, this.fontName, this.densifiedLegendFontSize);
                    this.legendTitlePositions[0] = x;
                    this.legendTitlePositions[1] = y;
                    this.legendTitlePositions[2] = measurement.Width;
                    this.legendTitlePositions[3] = measurement.Height;
                    maxHeight = Math.Max(maxHeight, measurement.Height);
                    // Items start after the title plus two small paddings, and wrapped rows return
                    // to this same indent.
                    x += measurement.Width;
                    x += this.legendSmallPadding;
                    x += this.legendSmallPadding;
                }

                // 2. Range of Values or Min/Max

                if (this.colorizationType == MapColorizationType.RangeOfValues
                    || this.colorizationType == MapColorizationType.Interpolation)
                {
                    // Equal min and max reserve no scale space. Otherwise the reserved width is
                    // both labels, seven cells of icon width plus 1, one item spacing and two
                    // paddings. At density 1 the cells take 7 × (10 + 1) = 77.
                    if (this.minValue != this.maxValue)
                    {
                        this.CalculateMinMaxValueStrings();

                        NativeSize measurement = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.minValueText, this.fontName, this.densifiedLegendFontSize);
                        this.minValueTextWidth = measurement.Width;
                        maxHeight = Math.Max(maxHeight, measurement.Height);
                        measurement = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.maxValueText, this.fontName, this.densifiedLegendFontSize);
                        this.maxValueTextWidth = measurement.Width;
                        maxHeight = Math.Max(maxHeight, measurement.Height);

                        x += this.minValueTextWidth + this.maxValueTextWidth;
                        x += GetNumberOfShades() * (this.GetLegendIconSize(LegendIconShape.Rectangle).Width + 1);
                        x += this.legendItemSpacing;
                        x += this.legendSmallPadding * 2;
                    }
                }

                // 3. Legend Items:
                this.legendPositions = this.GetLegendPositions(0);
                NativeSize legendIconSize = this.GetLegendIconSize(LegendIconShape.Rectangle);
                for (int seriesIndex = 0; seriesIndex < numberOfSeries; seriesIndex++)
                {
                    // Counted before the include check, so excluded items still count when
                    // deciding whether the legend is empty.
                    totalNumberOfLegendItems += this.GetNumberOfLegendItemsInSeries(seriesIndex);

                    int legendItemIndex = seriesIndex * 4;
                    string labelString = this.GetLabelForLegend(seriesIndex, 0);//first item in series

                    // NaN marks the item as not laid out, and it consumes no width.
                    if (ChartsUtility.StringIsNullOrEmpty(labelString) || !this.IsIncluded(seriesIndex))
                    {
                        this.legendPositions[legendItemIndex + 0] = float.NaN;
                        this.legendPositions[legendItemIndex + 1] = float.NaN;
                        this.legendPositions[legendItemIndex + 2] = float.NaN;
                        this.legendPositions[legendItemIndex + 3] = float.NaN;
                    }
                    else
                    {
                        NativeSize labelStringSize = NativeUtility.Utility().MeasureTextIgnoreBaseline(labelString, this.fontName, this.densifiedLegendFontSize);

                        // The box width covers icon, padding and label, rounded up to a whole
                        // unit.
                        this.legendPositions[legendItemIndex + 2] = (float)Math.Ceiling(legendIconSize.Width + this.legendSmallPadding + labelStringSize.Width);
                        this.legendPositions[legendItemIndex + 3] = (labelStringSize.Height);

                        this.legendPositions[legendItemIndex + 0] = x;
                        this.legendPositions[legendItemIndex + 1] = y;

                        maxHeight = Math.Max(maxHeight, Math.Max(this.legendMarkerSize, labelStringSize.Height));
                        x += this.legendPositions[legendItemIndex + 2];
                        x += this.legendItemSpacing;
                        // On overflow the item moves to the start of the next row and x is
                        // advanced past it. An item wider than Width is still placed, alone on its
                        // row.
                        if (x > this.Width)
                        {
                            if (!ChartsUtility.StringIsNullOrEmpty(this.legendTitle))
                            {
                                x = this.legendTitlePositions[0] + this.legendTitlePositions[2] + this.legendSmallPadding + this.legendSmallPadding;
                            }
                            else
                            {
                                x = 0;
                            }
                            y += maxHeight + this.legendSmallPadding;
                            this.legendPositions[legendItemIndex + 0] = x;
                            this.legendPositions[legendItemIndex + 1] = y;
                            x += this.legendPositions[legendItemIndex + 2] + this.legendItemSpacing;
                        }
                    }
                }

                // 4. Min / Max Radius
                bool addScaleRequired = false;
                // The size scale is shown only when both radius bounds are numbers and a
                // size-scale title is set.
                if (!double.IsNaN(this.minRadiusValue) && !double.IsNaN(this.maxRadiusValue) && !ChartsUtility.StringIsNullOrEmpty(this.legendSizeScaleTitle))
                {
                    this.CalculateMinMaxRadiusStrings();
                    // Any colorization other than None starts the scale on a new row at x = 0.
                    // That row sits below the tallest height so far plus two paddings.
                    if (this.colorizationType != MapColorizationType.None)
                    {
                        y += (maxHeight + this.legendSmallPadding * 2);
                        x = 0;
                    }
                    string titleString = this.legendSizeScaleTitle + ":";
                    NativeSize measurement = NativeUtility.Utility().MeasureTextIgnoreBaseline(titleString, this.fontName, this.densifiedLegendFontSize);

                    // Aligns with the legend title's x when there is a title, otherwise uses the
                    // current x.
                    this.legendSizeScaleTitlePositions[0] = !ChartsUtility.StringIsNullOrEmpty(this.legendTitle) ? this.legendTitlePositions[0] : x;
                    this.legendSizeScaleTitlePositions[1] = y;
                    this.legendSizeScaleTitlePositions[2] = measurement.Width;
                    this.legendSizeScaleTitlePositions[3] = measurement.Height;

                    this.CalculateMinMaxRadiusStrings();

                    measurement = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.minRadiusText, this.fontName, this.densifiedLegendFontSize);
                    this.minRadiusValueTextWidth = measurement.Width;
                    maxHeight = Math.Max(maxHeight, measurement.Height);

                    measurement = NativeUtility.Utility().MeasureTextIgnoreBaseline(this.maxRadiusText, this.fontName, this.densifiedLegendFontSize);
                    this.maxRadiusValueTextWidth = measurement.Width;
                    maxHeight = Math.Max(maxHeight, measurement.Height);

                    addScaleRequired = true;
                }

                this.legendLocationFrameWidth = this.Width;
                // Example: maxHeight 14, spacing 15 and one wrap with y = 19 give 48. The frame is
                // kept only if Height is at least 192, because the limit is Height × 0.25.
                this.legendLocationFrameHeight = maxHeight + this.legendItemSpacing + y;
                // The frame is also dropped when there is no scale, no title and no counted items.
                if ((this.legendLocationFrameHeight > this.Height * 0.25) || !addScaleRequired && CPStringUtility.IsNullOrEmpty(this.legendTitle) && totalNumberOfLegendItems < 1)
                {
                    this.legendLocationFrameHeight = 0;
                }
                else
                {
                    this.legendHeighToRemove = legendLocationFrameHeight;
                }
            }
            // legendTopOffset follows the kept frame height, so it is 0 when the legend is hidden
            // or its location is None.
            this.legendLeftOffset = 0;
            this.legendTopOffset = this.legendLocationFrameHeight;
            this.legendLocationFrameX = 0;
            this.legendLocationFrameY = 0;
        }

        /// <summary>
        /// Formats each color range bound with the value format settings and no MK abbreviation. A
        /// NaN bound gives a null label.
        /// </summary>
        public void CalculateMinMaxValueStrings()
        {
            this.minValueText = !double.IsNaN(this.minValue) ? ChartsUtility.LabelForValue(this.minValue, CPMKFormattingType.None, this.valueNegativeNumberMode, this.valueFormatType, 0,
                this.valueUseGroupingSeperator, this.valueCurrencySymbol, this.valueFormatLocale) : null;

            this.maxValueText = !double.IsNaN(this.maxValue) ? ChartsUtility.LabelForValue(this.maxValue, CPMKFormattingType.None, this.valueNegativeNumberMode, this.valueFormatType, 0,
                this.valueUseGroupingSeperator, this.valueCurrencySymbol, this.valueFormatLocale) : null;
        }

        /// <summary>
        /// Same as CalculateMinMaxValueStrings but using the radius format settings; a NaN bound
        /// gives null.
        /// </summary>
        private void CalculateMinMaxRadiusStrings()
        {
            this.minRadiusText = !double.IsNaN(this.minRadiusValue) ? ChartsUtility.LabelForValue(this.minRadiusValue, CPMKFormattingType.None, this.radiusValueNegativeNumberMode, this.radiusValueFormatType, 0,
                this.radiusValueUseGroupingSeperator, this.radiusValueCurrencySymbol, this.radiusValueLocale) : null;

            this.maxRadiusText = !double.IsNaN(this.maxRadiusValue) ? ChartsUtility.LabelForValue(this.maxRadiusValue, CPMKFormattingType.None, this.radiusValueNegativeNumberMode, this.radiusValueFormatType, 0,
                this.radiusValueUseGroupingSeperator, this.radiusValueCurrencySymbol, this.radiusValueLocale) : null;
        }

        /// <summary>
        /// One legend series per legend item, whether included or not.
        /// </summary>
        public override int GetSeriesCount()
        {
            return this.legendItems.Count;
        }

        /// <summary>
        /// itemIndex is ignored. An out-of-range or excluded item gives null, which the layout
        /// treats as not drawn.
        /// </summary>
        public override string GetLabelForLegend(int seriesIndex, int itemIndex)
        {
            if (seriesIndex < this.legendItems.Count)
            {
                MapLegendItemData item = (MapLegendItemData)this.legendItems[seriesIndex];
                if (this.IsIncluded(seriesIndex))
                    return item.Caption;
            }
            return null;
        }

        /// <summary>
        /// seriesIndex is ignored. Each call replaces legendPositions with a zeroed array of four
        /// floats per item.
        /// </summary>
        public override float[] GetLegendPositions(int seriesIndex)
        {
            this.legendPositions = new float[this.legendItems.Count * 4];
            return this.legendPositions;
        }

        /// <summary>
        /// In RangeOfValues and Interpolation modes only the no-data item counts; in every other
        /// mode each item counts as one. The layout sums these counts to decide whether the legend
        /// is empty.
        /// </summary>
        public override int GetNumberOfLegendItemsInSeries(int seriesIndex)
        {
            MapLegendItemData item = (MapLegendItemData)this.legendItems[seriesIndex];
            if (((this.colorizationType == MapColorizationType.RangeOfValues
                   || this.colorizationType == MapColorizationType.Interpolation) && !item.IsNoDataItem))
            {
                return 0;
            }
            else
            {
                return 1;
            }
        }

        /// <summary>
        /// Distinct shapes apply only in CategoryGrouping with useDifferentMarkerShapes, and
        /// symbols without a case fall back to Circle. Otherwise Scatter maps use circles and other
        /// map types use rectangles.
        /// </summary>
        public override LegendIconShape GetLegendIconShape(int seriesIndex)
        {
            if (this.useDifferentMarkerShapes && this.colorizationType == MapColorizationType.CategoryGrouping)
            {
                MarkerSymbol symbol = VisualizationHelper.GetMarkerSymbolForIndex(seriesIndex);
                switch (symbol)
                {
                    case MarkerSymbol.Circle: return LegendIconShape.Circle;
                    case MarkerSymbol.Diamond: return LegendIconShape.Diamond;
                    case MarkerSymbol.Triangle: return LegendIconShape.Triangle;
                    case MarkerSymbol.Square: return LegendIconShape.Rectangle;
                    case MarkerSymbol.Hexagon: return LegendIconShape.Hexagon;
                    case MarkerSymbol.Pyramid: return LegendIconShape.Pyramid;
                    case MarkerSymbol.Pentagon: return LegendIconShape.Pentagon;
                    case MarkerSymbol.Tetragram: return LegendIconShape.Tetragram;
                    case MarkerSymbol.Pentagram: return LegendIconShape.Pentagram;
                    case MarkerSymbol.Hexagram: return LegendIconShape.Hexagram;
                }
                return LegendIconShape.Circle;
            }
            else
            {
                return (this.mapType == MapType.Scatter) ? LegendIconShape.Circle : LegendIconShape.Rectangle;
            }
        }

        /// <summary>
        /// The shape is ignored; every icon is a 10 × 10 square scaled by density.
        /// </summary>
        public override NativeSize GetLegendIconSize(LegendIconShape shape)
        {
            return new NativeSize(10 * this.density, 10 * this.density);
        }

        /// <summary>
        /// Maps a legend item position to its rank in includedIndices. Example: includedIndices [0,
        /// 2, 5] with 2 colors gives column 5 rank 2 and colors[0]. A position not in the list gets
        /// noDataColor.
        /// </summary>
        public int GetColorForColumnIndex(int columnIndex)
        {
            int legendItemIndex = this.includedIndices.IndexOf(columnIndex);
            if (legendItemIndex < 0)
                return this.noDataColor;
            return this.colors[legendItemIndex % this.colors.Length];
        }

        public int GetColorForLegend(int index)
        {
            if (index < this.legendItems.Count)
            {
                return GetColorForLegendItem((MapLegendItemData)this.legendItems[index]);
            }
            return 0;
        }

        /// <summary>
        /// -1 means no data. -2, the tie item, takes the slot for the last legend index. Example: 4
        /// items and 3 colors give the tie index 3 and colors[0].
        /// </summary>
        public int GetColorForLegendItem(MapLegendItemData legendItem)
        {
            int index = legendItem.ColorIndex;
            if (index == -1)
                return noDataColor;
            if (index == -2)
                index = legendItems.Count - 1;
            return this.colors[index % this.colors.Length];
        }

        /// <summary>
        /// Out-of-range indices give false instead of throwing; IsIncluded below behaves the same
        /// way.
        /// </summary>
        public bool IsNoDataItem(int index)
        {
            return index < this.legendItems.Count && ((MapLegendItemData)legendItems[index]).IsNoDataItem;
        }

        public static int GetNumberOfShades()
        {
            return NUMBER_OF_BUCKETING_SHADES;
        }

        public bool IsIncluded(int index)
        {
            return index < this.legendItems.Count && ((MapLegendItemData)legendItems[index]).IncludedInVisualization;
        }

        /// <summary>
        /// The no-data and tie flags come from colorIndex (-1 and -2). A later item of the same
        /// kind replaces the stored reference, but both items stay in legendItems. Inserting at the
        /// front shifts the index of every existing item.
        /// </summary>
        public void AddLegendItem(string caption, int colorIndex, bool includeInVisualization, bool insertAtFront)
        {
            MapLegendItemData data = new MapLegendItemData(caption, colorIndex);
            data.IncludedInVisualization = includeInVisualization;
            if (data.IsNoDataItem)
            {
                this.noDataItem = data;
            }
            else if (data.IsTieItem)
            {
                this.tieDataItem = data;
            }

            if (insertAtFront)
                this.legendItems.Insert(0, data);
            else
                this.legendItems.Add(data);
        }

        /// <summary>
        /// noDataColor is derived from the current theme's item background with a 0.1
        /// lighten-or-darken, so it is recomputed each time the map type is set.
        /// </summary>
        public void SetMapType(MapType mType)
        {
            this.mapType = mType;
            this.noDataColor = ColorUtility.LightenOrDarkenColor(this.CurrentTheme.ItemBackgroundColor.Color, 0.1f);
        }
    }

    /// <summary>
    /// One legend entry. ColorIndex starts as the given index, but CalculateLegendSizeInfo rewrites
    /// it for included items in CategoryGrouping mode. IsNoDataItem and IsTieItem are fixed at
    /// construction and do not follow later changes.
    /// </summary>
    public class MapLegendItemData
    {
        public MapLegendItemData(string label, int colorIndex)
        {
            this.Caption = label;
            this.ColorIndex = colorIndex;
            this.IsNoDataItem = (colorIndex == -1);
            this.IsTieItem = (colorIndex == -2);
        }

        public string Caption { get; set; }
        public int ColorIndex { get; set; }
        public bool IsNoDataItem { get; set; }
        public bool IsTieItem { get; set; }
        public bool IncludedInVisualization { get; set; }
    }
}
