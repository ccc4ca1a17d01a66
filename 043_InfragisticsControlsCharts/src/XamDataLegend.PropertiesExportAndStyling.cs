using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.ComponentModel;
using System.Windows.Controls.Primitives;
using Infragistics;
using Infragistics.DataVisualization;
using Infragistics.Controls.Charts;
using Infragistics.Controls.Charts.Util;
using Infragistics.Controls.Charts.VisualData;
using System.Runtime.CompilerServices;

namespace Infragistics.Controls.Charts
{
    public partial class XamDataLegend : Control, INotifyPropertyChanged, IDataLegend
    {
        /// <summary>
        /// Gets or sets the font family of the units text for the Summary row in the data legend.
        /// </summary>
        public FontFamily SummaryUnitsTextFontFamily
        {
            get { return (FontFamily)GetValue(SummaryUnitsTextFontFamilyProperty); }
            set { SetValue(SummaryUnitsTextFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font size of the units text for the Summary row in the data legend.
        /// </summary>
        public double SummaryUnitsTextFontSize
        {
            get { return (double)GetValue(SummaryUnitsTextFontSizeProperty); }
            set { SetValue(SummaryUnitsTextFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font stretch of the units text for the Summary row in the data legend.
        /// </summary>
        public FontStretch SummaryUnitsTextFontStretch
        {
            get { return (FontStretch)GetValue(SummaryUnitsTextFontStretchProperty); }
            set { SetValue(SummaryUnitsTextFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font style of the units text for the Summary row in the data legend.
        /// </summary>
        public FontStyle SummaryUnitsTextFontStyle
        {
            get { return (FontStyle)GetValue(SummaryUnitsTextFontStyleProperty); }
            set { SetValue(SummaryUnitsTextFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight of the units text for the Summary row in the data legend.
        /// </summary>
        public FontWeight SummaryUnitsTextFontWeight
        {
            get { return (FontWeight)GetValue(SummaryUnitsTextFontWeightProperty); }
            set { SetValue(SummaryUnitsTextFontWeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin of the display badges which illustrate the marker on the series.
        /// </summary>
        [WidgetPropertyToFlatten("BadgeMargin", null)]
        [JSSuppressWidgetMember]
        public Thickness BadgeMargin
        {
            get { return (Thickness)GetValue(BadgeMarginProperty); }
            set { SetValue(BadgeMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the badge shape displayed for each of the legend items.
        /// </summary>
        [WidgetDefaultString("automatic")]
        public LegendItemBadgeShape BadgeShape
        {
            get { return (LegendItemBadgeShape)GetValue(BadgeShapeProperty); }
            set { SetValue(BadgeShapeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the target x position.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double TargetCursorPositionX
        {
            get { return (double)GetValue(TargetCursorPositionXProperty); }
            set { SetValue(TargetCursorPositionXProperty, value); }
        }

        /// <summary>
        /// Gets or sets the target y position.
        /// </summary>
        [WidgetDefaultNumber(double.NaN)]
        public double TargetCursorPositionY
        {
            get { return (double)GetValue(TargetCursorPositionYProperty); }
            set { SetValue(TargetCursorPositionYProperty, value); }
        }

        /// <summary>
        /// Gets or sets the target of the data legend.
        /// </summary>
        internal IDataLegendTarget ActualTarget
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the object used as the target of the data legend.
        /// </summary>
        [SuppressWidgetMember]
        [JsonAPITreatAsRef()]
        public object Target
        {
            get { return (object)GetValue(TargetProperty); }
            set { SetValue(TargetProperty, value); }
        }

        /// <summary>
        /// Gets or sets the unit of units display.
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendUnitsMode UnitsDisplayMode
        {
            get { return (DataLegendUnitsMode)GetValue(UnitsDisplayModeProperty); }
            set { SetValue(UnitsDisplayModeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the text displayed for the Units column.
        /// </summary>
        public string UnitsText
        {
            get { return (string)GetValue(UnitsTextProperty); }
            set { SetValue(UnitsTextProperty, value); }
        }

        /// <summary>
        /// Gets or sets the color of the units text in each column.
        /// </summary>
        public Brush UnitsTextColor
        {
            get { return (Brush)GetValue(UnitsTextColorProperty); }
            set { SetValue(UnitsTextColorProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin of the units text in the each column.
        /// </summary>
        [WidgetPropertyToFlatten("UnitsTextMargin", null)]
        [JSSuppressWidgetMember]
        public Thickness UnitsTextMargin
        {
            get { return (Thickness)GetValue(UnitsTextMarginProperty); }
            set { SetValue(UnitsTextMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font family of the units text in each column.
        /// </summary>
        public FontFamily UnitsTextFontFamily
        {
            get { return (FontFamily)GetValue(UnitsTextFontFamilyProperty); }
            set { SetValue(UnitsTextFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font size of the units text in each column.
        /// </summary>
        public double UnitsTextFontSize
        {
            get { return (double)GetValue(UnitsTextFontSizeProperty); }
            set { SetValue(UnitsTextFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font font stretch of the units text in each column.
        /// </summary>
        public FontStretch UnitsTextFontStretch
        {
            get { return (FontStretch)GetValue(UnitsTextFontStretchProperty); }
            set { SetValue(UnitsTextFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font font style of the units text in each column.
        /// </summary>
        public FontStyle UnitsTextFontStyle
        {
            get { return (FontStyle)GetValue(UnitsTextFontStyleProperty); }
            set { SetValue(UnitsTextFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight of the units text in each column.
        /// </summary>
        public FontWeight UnitsTextFontWeight
        {
            get { return (FontWeight)GetValue(UnitsTextFontWeightProperty); }
            set { SetValue(UnitsTextFontWeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin of title text shown in each row.
        /// </summary>
        [WidgetPropertyToFlatten("TitleTextMargin", null)]
        [JSSuppressWidgetMember]
        public Thickness TitleTextMargin
        {
            get { return (Thickness)GetValue(TitleTextMarginProperty); }
            set { SetValue(TitleTextMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the color of row series titles.
        /// </summary>
        public Brush TitleTextColor
        {
            get { return (Brush)GetValue(TitleTextColorProperty); }
            set { SetValue(TitleTextColorProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font font family used for the row series titles.
        /// </summary>
        public FontFamily TitleTextFontFamily
        {
            get { return (FontFamily)GetValue(TitleTextFontFamilyProperty); }
            set { SetValue(TitleTextFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font size used for the row series titles.
        /// </summary>
        public double TitleTextFontSize
        {
            get { return (double)GetValue(TitleTextFontSizeProperty); }
            set { SetValue(TitleTextFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font font strength used for the row series titles.
        /// </summary>
        public FontStretch TitleTextFontStretch
        {
            get { return (FontStretch)GetValue(TitleTextFontStretchProperty); }
            set { SetValue(TitleTextFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font font stretch used for the row series titles.
        /// </summary>
        public FontStyle TitleTextFontStyle
        {
            get { return (FontStyle)GetValue(TitleTextFontStyleProperty); }
            set { SetValue(TitleTextFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight used for the row series titles.
        /// </summary>
        public FontWeight TitleTextFontWeight
        {
            get { return (FontWeight)GetValue(TitleTextFontWeightProperty); }
            set { SetValue(TitleTextFontWeightProperty, value); }
        }

        /// <summary>
        /// Gets or sets the unit of the label display that display in all the rows .
        /// </summary>
        [WidgetDefaultString("auto")]
        public DataLegendLabelMode LabelDisplayMode
        {
            get { return (DataLegendLabelMode)GetValue(LabelDisplayModeProperty); }
            set { SetValue(LabelDisplayModeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the color of the labels in each column of the data legend.
        /// </summary>
        public Brush LabelTextColor
        {
            get { return (Brush)GetValue(LabelTextColorProperty); }
            set { SetValue(LabelTextColorProperty, value); }
        }

        /// <summary>
        /// Gets or sets the margin of the labels in the each column.
        /// </summary>
        [WidgetPropertyToFlatten("LabelTextMargin", null)]
        [JSSuppressWidgetMember]
        public Thickness LabelTextMargin
        {
            get { return (Thickness)GetValue(LabelTextMarginProperty); }
            set { SetValue(LabelTextMarginProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font family of the labels  in each column of the data legend.
        /// </summary>
        public FontFamily LabelTextFontFamily
        {
            get { return (FontFamily)GetValue(LabelTextFontFamilyProperty); }
            set { SetValue(LabelTextFontFamilyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font size of the labels  in each column of the data legend.
        /// </summary>
        public double LabelTextFontSize
        {
            get { return (double)GetValue(LabelTextFontSizeProperty); }
            set { SetValue(LabelTextFontSizeProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font strength of the labels  in each column of the data legend.
        /// </summary>
        public FontStretch LabelTextFontStretch
        {
            get { return (FontStretch)GetValue(LabelTextFontStretchProperty); }
            set { SetValue(LabelTextFontStretchProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font style of the labels  in each column of the data legend.
        /// </summary>
        public FontStyle LabelTextFontStyle
        {
            get { return (FontStyle)GetValue(LabelTextFontStyleProperty); }
            set { SetValue(LabelTextFontStyleProperty, value); }
        }

        /// <summary>
        /// Gets or sets the font weight of the labels  in each column of the data legend.
        /// </summary>
        public FontWeight LabelTextFontWeight
        {
            get { return (FontWeight)GetValue(LabelTextFontWeightProperty); }
            set { SetValue(LabelTextFontWeightProperty, value); }
        }

        /// <summary>
        /// Exports the visual data that describes how this DataLegend was layed out displaying data.
        /// </summary>
        /// <returns>
        /// An XML string that can be parsed and used to display what the chart's data is.
        /// </returns>
        [DontObfuscate]
        public string ExportSerializedVisualData()
        {
            return this.ExportVisualData().Serialize();
        }

        // Helpers for union
        internal double BoundsMinTop(double val, Rect rect)
        {
            // Only the last assignment has an effect, so the result is the smaller of rect.Top and
            // val. The left and right comparisons before it are overwritten.
            double temp = Math.Max(rect.Left, val);
            temp = Math.Max(rect.Right, val);
            temp = Math.Max(rect.Right, val);
            temp = Math.Min(rect.Top, val);
            return temp;
        }

        internal double BoundsMinLeft(double val, Rect rect)
        {
            double temp = Math.Min(rect.Left, val);
            return temp;
        }

        // Used for visual data output
        internal Rect Union(Rect i_rect1, Rect i_rect2)
        {
            // An empty or unplottable rectangle counts as absent, so the other rectangle is
            // returned unchanged. This lets an empty seed value be unioned with real bounds. If
            // both are absent, the first check returns i_rect2, which is itself empty or
            // unplottable.
            bool isEmpty1 = i_rect1.IsEmpty || !i_rect1.IsPlottable();
            bool isEmpty2 = i_rect2.IsEmpty || !i_rect2.IsPlottable();

            if (isEmpty1)
            {
                return i_rect2;
            }
            if (isEmpty2)
            {
                return i_rect1;
            }
            if (isEmpty2 && isEmpty1)
            {
                return Rect.Empty;
            }
            // The result is the smallest box that covers both rectangles. For example, (0,0,10,10)
            // and (5,5,10,10) give left 0, top 0, right 15 and bottom 15, which is (0,0,15,15).
            double top = Math.Min(i_rect1.Top, i_rect2.Top);
            double left = Math.Min(i_rect1.Left, i_rect2.Left);
            double right = Math.Max(i_rect1.Right, i_rect2.Right);
            double bottom = Math.Max(i_rect1.Bottom, i_rect2.Bottom);
            return new Rect(left, top, right - left, bottom - top);
        }

        [TSSuppressWidgetMember]
        [SwiftSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        [DartSuppressWidgetMember]
        [DontObfuscate]
        public Infragistics.Controls.Charts.VisualData.DataLegendVisualData ExportVisualData()
        {
            // Begin creating and filling data to xmlize about the legend
            DataLegendVisualData outData = new DataLegendVisualData();
            // Width and height are taken from the laid-out content before the view check, so a
            // legend without a view still exports its size with no rows.
            outData.Width = this._content.Width;
            outData.Height = this._content.Height;

            if (this.View == null)
            {
                return outData;
            }

            // These cursors walk the view's text block lists in step with the plottable cells.
            // Each starts at -1 and is advanced before use, so the first match reads index 0. A
            // cell with non-plottable bounds does not advance its cursor, which keeps block N
            // paired with the Nth plottable cell of that kind.
            int actualTextTitle = -1;
            int actualTextLabel = -1;
            int actualTextValue = -1;
            int actualTextUnits = -1;
            var titleTextBlocks = this.View.TitleTextBlocksList;
            var labelTextBlocks = this.View.LabelTextBlocksList;
            var textBlocks = this.View.ValueTextBlocksList;
            var unitsTextBlocks = this.View.UnitsTextBlocksList;


            // The export relies on the view having at least one title block per content row. With
            // fewer, the text blocks would be paired with the wrong rows, so the export stops here
            // and returns only the size and no viewport.
            if (titleTextBlocks.Count < this._content.Rows.Count)
            {
                return outData;
            }

            // An empty viewport is exported as a null viewport, not a zero rectangle. A non-empty
            // one is made relative to the origin, so only its width and height are kept. For
            // example, a viewport at (20, 30) of size 200x100 exports as (0, 0, 200, 100).
            Rect viewport = this.Viewport;
            if (viewport.IsEmpty)
            {
                outData.Viewport = null;
            }
            else
            {
                outData.Viewport = new RectData(0, 0, viewport.Width, viewport.Height);
            }

            // A row is emitted for every content row, including hidden ones, so exported row
            // positions match content row positions. Hidden rows carry only their series index and
            // margins, with no columns, badge or row bounds.
            for (int aci = 0; aci < this._content.Rows.Count; aci++)
            {
                DataLegendRowInfo dli = this._content.Rows[aci];
                DataLegendVisualDataRow rowData = new DataLegendVisualDataRow();
                rowData.SeriesIndex = dli.SeriesIndex;
                rowData.RowMarginTop = dli.RowMargin.Top;
                rowData.RowMarginBottom = dli.RowMargin.Bottom;
                rowData.RowMarginRight = dli.RowMargin.Right;
                rowData.RowMarginLeft = dli.RowMargin.Left;
                // Row bounds start empty and grow through Union with each emitted column and the
                // badge. If nothing plottable was emitted, the row exports an empty rectangle.
                Rect rowBounds = Rect.Empty;
                if (dli.IsRowVisible)
                {
                    
                    // The count check keeps the cursor inside the title block list. When the
                    // blocks run out, the title column is skipped and the row still exports.
                    if (dli.TitleTextBounds.IsPlottable() &&  titleTextBlocks.Count > actualTextTitle + 1)
                    {
                        actualTextTitle++;
                        TextBlock txt = titleTextBlocks[actualTextTitle];
                        FontInfo fontInfo = GetFontForText(txt, dli.TitleTextStyle);
                        Infragistics.Controls.Charts.VisualData.DataLegendVisualDataColumn column = new DataLegendVisualDataColumn();
                        column.Bounds = RectData.FromRect(dli.TitleTextBounds);
                        column.Text = txt.Text;
                        column.TextColor = Infragistics.AppearanceHelper.FromBrush(dli.TitleTextColor);
                        column.MarginTop = dli.TitleTextMargin.Top;
                        column.MarginLeft = dli.TitleTextMargin.Left;
                        column.MarginRight = dli.TitleTextMargin.Right;
                        column.MarginBottom = dli.TitleTextMargin.Bottom;
                        SetFont(column, fontInfo);

                        rowData.Columns.Add(column);
                        rowBounds = Union(rowBounds, dli.TitleTextBounds);
                    }

                    // Within each cell the label, value and units columns are emitted in that
                    // order. Consumers of the export see them in this sequence after the title
                    // column.
                    foreach (DataLegendRowCell cell in dli.Columns)
                    {
                        if (cell.LabelTextBounds.IsPlottable() && labelTextBlocks.Count > actualTextLabel + 1)
                        {
                            actualTextLabel++;
                            var labelTxt = labelTextBlocks[actualTextLabel];
                            FontInfo fontInfo = GetFontForText(labelTxt, cell.LabelTextStyle);

                            // Output label
                            Infragistics.Controls.Charts.VisualData.DataLegendVisualDataColumn column = new DataLegendVisualDataColumn();
                            column.Bounds = RectData.FromRect(cell.LabelTextBounds);
                            column.Text = labelTxt.Text;
                            column.TextColor = Infragistics.AppearanceHelper.FromBrush(cell.LabelTextColor);
                            column.MarginTop = cell.LabelTextMargin.Top;
                            column.MarginLeft = cell.LabelTextMargin.Left;
                            column.MarginRight = cell.LabelTextMargin.Right;
                            column.MarginBottom = cell.LabelTextMargin.Bottom;
                            this.SetFont(column, fontInfo);

                            rowData.Columns.Add(column);
                            rowBounds = Union(rowBounds, cell.LabelTextBounds);
                        }

                        // Value blocks are read from ValueTextBlocksList with their own cursor.
                        // This cursor advances independently of the label and units cursors.
                        if (cell.ValueTextBounds.IsPlottable() && textBlocks.Count > actualTextValue + 1)
                        {
                            actualTextValue++;
                            var valueTxt = textBlocks[actualTextValue];
                            FontInfo fontInfo = GetFontForText(valueTxt, cell.ValueTextStyle);

                            // Output value
                            Infragistics.Controls.Charts.VisualData.DataLegendVisualDataColumn column = new DataLegendVisualDataColumn();
                            column.Bounds = RectData.FromRect(cell.ValueTextBounds);
                            column.Text = valueTxt.Text;
                            column.TextColor = Infragistics.AppearanceHelper.FromBrush(cell.ValueTextColor);
                            column.MarginTop = cell.ValueTextMargin.Top;
                            column.MarginLeft = cell.ValueTextMargin.Left;
                            column.MarginRight = cell.ValueTextMargin.Right;
                            column.MarginBottom = cell.ValueTextMargin.Bottom;
                            this.SetFont(column, fontInfo);

                            rowData.Columns.Add(column);
                            rowBounds = Union(rowBounds, cell.ValueTextBounds);
                        }

                      
                        // The units column takes its text from the cell and not from the text
                        // block. When units are not allowed the text is exported as null, but the
                        // bounds, color, margins and font are still exported.
                        if (cell.UnitsTextBounds.IsPlottable() && unitsTextBlocks.Count > actualTextUnits + 1)
                        {
                            actualTextUnits++;
                            var unitsTxt = unitsTextBlocks[actualTextUnits];
                            FontInfo fontInfo = GetFontForText(unitsTxt, cell.UnitsTextStyle);

                            // Output units
                            Infragistics.Controls.Charts.VisualData.DataLegendVisualDataColumn column = new DataLegendVisualDataColumn();
                            column.Bounds = RectData.FromRect(cell.UnitsTextBounds);
                            // UnitsTextAllowed is set by StyleToColumn from whether the styled
                            // units text is non-empty.
                            column.Text = cell.UnitsTextAllowed ? cell.UnitsText : null;
                            column.TextColor = Infragistics.AppearanceHelper.FromBrush(cell.UnitsTextColor);
                            column.MarginTop = cell.UnitsTextMargin.Top;
                            column.MarginLeft = cell.UnitsTextMargin.Left;
                            column.MarginRight = cell.UnitsTextMargin.Right;
                            column.MarginBottom = cell.UnitsTextMargin.Bottom;
                            this.SetFont(column, fontInfo);

                            rowData.Columns.Add(column);
                            rowBounds = Union(rowBounds, cell.UnitsTextBounds);
                        }
                    }

                    // The badge bounds are unioned into the row bounds only when the badge is
                    // visible. They are not checked for plottability here; Union drops them if
                    // they are empty or unplottable.
                    if (dli.IsBadgeVisible)
                    {
                        rowBounds = Union(rowBounds, dli.BadgeBounds);
                        rowData.BadgeBounds = RectData.FromRect(dli.BadgeBounds);
                        rowData.BadgeMarginTop = dli.BadgeMargin.Top;
                        rowData.BadgeMarginBottom = dli.BadgeMargin.Bottom;
                        rowData.BadgeMarginRight = dli.BadgeMargin.Right;
                        rowData.BadgeMarginLeft = dli.BadgeMargin.Left;

                        // A series index outside the current series list, including a negative
                        // one, exports the badge shape as "None" and does not look up a series.
                        if (dli.SeriesIndex >= 0 && dli.SeriesIndex < this._currentSeries.Count)
                        {
                            IDataLegendSeries dShape = this._currentSeries[dli.SeriesIndex];
                            rowData.BadgeShape = dShape.GetDataLegendBadgeShapeAndMarker();
                        }
                        else
                        {
                            rowData.BadgeShape = "None";
                        }
                    }

                    rowData.RowBounds = RectData.FromRect(rowBounds);
                }

                outData.Rows.Add(rowData);
            }
            return outData;
        }

        private void SetFont(Infragistics.Controls.Charts.VisualData.DataLegendVisualDataColumn data, FontInfo fontInfo)
        {
            // Only font parts that are present are copied. A null or NaN size leaves the column's
            // existing font size as it was.
            if (fontInfo != null)
            {
                if ((fontInfo.FontSize != null) && (!double.IsNaN((double)fontInfo.FontSize)))
                {
                    data.FontSize = (double)fontInfo.FontSize;
                }

                if (fontInfo.FontFamily != null)
                {
                    // The family is exported by its Source name.
                    data.FontFamily = (string)fontInfo.FontFamily.Source;
                }

                if (fontInfo.FontStyle != null)
                {
                    data.FontStyle = fontInfo.FontStyle.ToString();
                }

                if (fontInfo.FontStretch != null)
                {
                    data.FontStretch = fontInfo.FontStretch.ToString();
                }

                if (fontInfo.FontWeight != null)
                {
                    data.FontWeight = ExtractFontWeight(fontInfo.FontWeight);
                }
            }
        }

        private Infragistics.FontInfo GetFontForText(TextBlock txtBlock, Infragistics.FontInfo font)
        {
            // The text block's own font is combined with the style that the legend computed for
            // the cell through FontUtil.
            return FontUtil.GetFontInfo(txtBlock, font);
        }

        /// <summary>
        /// A missing weight is exported as the name of FontWeights.Normal, not as null.
        /// </summary>
        private static string ExtractFontWeight(Nullable<FontWeight> fontWeight)
        {
            if (fontWeight != null)
            {
                return ((FontWeight)fontWeight).ToString();
            }
            return FontWeights.Normal.ToString();
        }

        /// <summary>
        /// Occurs when column data is being summarized
        /// </summary>
        public event DataLegendSummaryHandler CalculateColumnSummary;

        /// <summary>
        /// Without a handler the computed summary is returned unchanged. With one, the handler
        /// starts from the computed value and sees the column values and member path. Its summary
        /// value, units and label then replace those on the result, even when it leaves them unset.
        /// </summary>
        private DataLegendSummaryResult OnCalculateColumnSummary(DataLegendSummaryResult summary)
        {
            if (this.CalculateColumnSummary != null)
            {
                DataLegendSummaryEventArgs args = new DataLegendSummaryEventArgs(summary.ColumnValues, summary.ColumnMemberPath);
                args.SummaryValue = summary.Value;

                this.CalculateColumnSummary(this, args);

                summary.Value = args.SummaryValue;
                summary.Units = args.SummaryUnits;
                summary.Label = args.SummaryLabel;
            }

            return summary;
        }

        /// <summary>
        /// Automatic is treated the same as Total. None and any unlisted value both produce the
        /// empty calculation, so the method never returns null.
        /// </summary>
        private IDataLegendSummaryCalculation ResolveSummaryCalculationStrategy()
        {
            switch (this.SummaryType)
            {
                case DataLegendSummaryType.Automatic:
                case DataLegendSummaryType.Total:
                    return new DataLegendSummaryCalculationTotal();
                case DataLegendSummaryType.Average:
                    return new DataLegendSummaryCalculationAverage();
                case DataLegendSummaryType.Minimum:
                    return new DataLegendSummaryCalculationMin();
                case DataLegendSummaryType.Maximum:
                    return new DataLegendSummaryCalculationMax();
                case DataLegendSummaryType.None:
                    return new DataLegendSummaryCalculationEmpty();
                default:
                    return new DataLegendSummaryCalculationEmpty();
            }
        }

        /// <summary>
        /// Fires when the header row is being styled
        /// </summary>
        public event DataLegendStyleRowHandler StyleHeaderRow;

        /// <summary>
        /// Fires when series rows are being styled
        /// </summary>
        public event DataLegendStyleRowHandler StyleSeriesRow;

        /// <summary>
        /// Fires when summary row is being styled
        /// </summary>
        public event DataLegendStyleRowHandler StyleSummaryRow;
        
        /// <summary>
        /// Fires when series columns are being styled
        /// </summary>
        public event DataLegendStyleColumnHandler StyleSeriesColumn;

        /// <summary>
        /// Fires when summary columns are being styled
        /// </summary>
        public event DataLegendStyleColumnHandler StyleSummaryColumn;

        /// <summary>
        /// Row styling runs before column styling, so a handler can hide the row and the column
        /// events for that row are then skipped. Column styling runs even without a row handler, as
        /// long as the row is visible.
        /// </summary>
        private void StyleSummaryRowFrom(DataLegendRowInfo row)
        {
            if (this.StyleSummaryRow != null)
            {
                DataLegendStylingRowEventArgs rowStyle = StyleFrom(row);

	            this.StyleSummaryRow(this, rowStyle);

                StyleArgsToRow(row, rowStyle);
            }

            if (row.IsRowVisible && row.Columns != null && this.StyleSummaryColumn != null)
            {
                for (int i = 0; i < row.Columns.Count; i++)
                {
                    DataLegendStylingColumnEventArgs columnStyle = StyleFromColumn(row.Columns[i]);
                    // The series index and title come from the row, and the column index is the
                    // cell's position in the row.
                    columnStyle.SeriesIndex = row.SeriesIndex;
                    columnStyle.SeriesTitle = row.SeriesTitle;
                    columnStyle.ColumnIndex = i;

                    this.StyleSummaryColumn(this, columnStyle);

                    StyleToColumn(row.Columns[i], columnStyle);
                }
            }
        }

        private void StyleSeriesRowFrom(DataLegendRowInfo row)
        {
            if (this.StyleSeriesRow != null)
            {
                DataLegendStylingRowEventArgs rowStyle = StyleFrom(row);

                this.StyleSeriesRow(this, rowStyle);

                StyleArgsToRow(row, rowStyle);
            }

            if (row.IsRowVisible && row.Columns != null && this.StyleSeriesColumn != null)
            {
                for (int i = 0; i < row.Columns.Count; i++)
                {
                    DataLegendStylingColumnEventArgs columnStyle = StyleFromColumn(row.Columns[i]);
                    columnStyle.SeriesIndex = row.SeriesIndex;
                    columnStyle.SeriesTitle = row.SeriesTitle;
                    columnStyle.ColumnIndex = i;

                    this.StyleSeriesColumn(this, columnStyle);

                    StyleToColumn(row.Columns[i], columnStyle);
                }
            }
        }

        /// <summary>
        /// Header rows raise only the row event. No column event is fired for them.
        /// </summary>
        private void StyleHeaderRowFrom(DataLegendRowInfo row)
        {
            if (this.StyleHeaderRow != null)
            {
                DataLegendStylingRowEventArgs rowStyle = StyleFrom(row);
                
                this.StyleHeaderRow(this, rowStyle);
                
                StyleArgsToRow(row, rowStyle);
            }
        }

        /// <summary>
        /// The row handler receives a copy of the row's styleable fields. Only the fields written
        /// back in StyleArgsToRow take effect. Changes a handler makes to SeriesIndex or
        /// SeriesTitle are not written back.
        /// </summary>
        private DataLegendStylingRowEventArgs StyleFrom(DataLegendRowInfo row)
        {
            return new DataLegendStylingRowEventArgs()
            {
                TitleText = row.TitleText,
                TitleTextColor = row.TitleTextColor,
                BadgeShape = row.BadgeShape,
                IsBadgeVisible = row.IsBadgeVisible,
                IsRowVisible = row.IsRowVisible,
                SeriesIndex = row.SeriesIndex,
                SeriesTitle = row.SeriesTitle
            };
        }

        /// <summary>
        /// Every writable field is copied back as is, so a handler that sets a field to null clears
        /// it on the row.
        /// </summary>
        private void StyleArgsToRow(DataLegendRowInfo row, DataLegendStylingRowEventArgs rowStyle)
        {
            row.TitleText = rowStyle.TitleText;
            row.TitleTextColor = rowStyle.TitleTextColor;
            row.BadgeShape = rowStyle.BadgeShape;
            row.IsBadgeVisible = rowStyle.IsBadgeVisible;
            row.IsRowVisible = rowStyle.IsRowVisible;
        }

        /// <summary>
        /// The original value, member path, member label and abbreviation are only given to the
        /// handler for reading. StyleToColumn writes back only the texts and colors.
        /// </summary>
        private DataLegendStylingColumnEventArgs StyleFromColumn(DataLegendRowCell column)
        {
            return new DataLegendStylingColumnEventArgs()
            {
               LabelText = column.LabelText,
               LabelTextColor = column.LabelTextColor,
               UnitsText = column.UnitsText,
               UnitsTextColor = column.UnitsTextColor,
               ValueText = column.ValueText,
               ValueTextColor = column.ValueTextColor,
               ValueOriginal = column.ValueOriginal,
               ValueMemberPath = column.ValueMemberPath,
               ValueMemberLabel = column.ValueMemberLabel,
               ValueAbbreviation = column.ValueAbbreviation
            };
        }

        private void StyleToColumn(DataLegendRowCell column, DataLegendStylingColumnEventArgs columnStyle)
        {
            column.LabelTextColor = columnStyle.LabelTextColor;
            column.LabelText = columnStyle.LabelText;
            // Label and units visibility are derived from the styled text. A handler hides a label
            // or units entry by setting its text to null or empty, and an entry with empty text is
            // never shown.
            column.LabelTextAllowed = !String.IsNullOrEmpty(column.LabelText);

            column.UnitsText = columnStyle.UnitsText;
            column.UnitsTextColor = columnStyle.UnitsTextColor;
            column.UnitsTextAllowed = !String.IsNullOrEmpty(column.UnitsText);

            column.ValueText = columnStyle.ValueText;
            column.ValueTextColor = columnStyle.ValueTextColor;
        }

        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
    }
}
