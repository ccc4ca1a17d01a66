/*
 * Builds the data legend's header row and its per-series value rows, and works out the text,
 * colors, margins and number or date formats those rows show. AddHeaderContent takes its header
 * from HeaderText, or from the axis labels the series report at the cursor position. When nothing
 * resolves, it keeps the last non-null header, and it formats DateTime labels through
 * ResolveHeaderFormat. AddSeriesContent turns one entry of _currentSeriesDetails into a row. Each
 * cell's value text and abbreviation come from _currentColumns at the same series index, so both
 * collections must be filled and index-aligned first. Every row gets validated margins and styling
 * and is added to the content only if it is still visible afterwards.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.ComponentModel;
using System.Collections.Generic;
using Infragistics.Shared;
using System.Runtime.CompilerServices;
using System.Windows.Automation.Peers;
using Infragistics.Controls;


namespace Infragistics.Controls.Charts
{
    /// <summary>
    /// Represents a legend that displays the data values of chart series.
    /// </summary>
    public partial class XamDataLegend : Control, INotifyPropertyChanged, IDataLegend
    {
        #region Properties

        /// <summary>
        /// Gathers column columnIndex from each current series, skipping series with too few
        /// columns and NaN values; a negative index gives an empty list, e.g. values 5, NaN and a
        /// one-column series at index 1 yield just [5].
        /// </summary>
        private List<double> GetSeriesValuesAtColumn(int columnIndex) {
            List<double> out1 = new List<double>();
            if(columnIndex < 0) {
                return out1;
            }
            for(int i = 0; i < _currentSeriesDetails.Count; i++) {
                DataLegendSeriesContext series = _currentSeriesDetails[i];
                if(series.InternalSeriesDetails.Count > columnIndex) {
                    double d = series.InternalSeriesDetails[columnIndex].Value;
                    if(!Double.IsNaN(d)) {
                        out1.Add(d);
                    }
                }
            }
            return out1;
        }

        private void ApplyRowHighlight(DataLegendRowInfo row) {
        }

        /// <summary>
        /// Precedence is the explicit column color, then the conditional color only while
        /// ValueTextUseSeriesColors is on, then the default; with columnColor null and the flag
        /// off, defaultColor wins even if conditionalColor is set.
        /// </summary>
        private Brush ResolveColor(Brush columnColor, Brush defaultColor, Brush conditionalColor) {
            if(columnColor != null) {
                return columnColor;
            }
            if(this.ValueTextUseSeriesColors && conditionalColor != null) {
                return conditionalColor;
            }
            return defaultColor;
        }

        /// <summary>
        /// Null and empty custom strings both fall back, so ResolveString("", null) returns null.
        /// </summary>
        private string ResolveString(string customString, string defaultString) {
            if(!string.IsNullOrEmpty(customString)) {
                return customString;
            }
            return defaultString;
        }

        internal BindingFormatter ValueCustomFormatter { get; set; }
        /// <summary>
        /// Created lazily and reused; its FormatString and FormatSpecifiers are reassigned on every
        /// call, so nothing from a previous value carries over.
        /// </summary>
        internal BindingFormatter ValueDefaultFormatter { get; set; }
        private string ResolveValueFormat(DataAbbreviation abbreviation, DataLegendSeriesValueInfo info) {
            double value = abbreviation.Number;
            // A null info, or an abbreviated Number that is NaN or infinite, yields
            // ValueTextWhenMissingData instead of formatted text.
            if(info == null || Double.IsNaN(value) || Double.IsInfinity(value)) {
                return this.ValueTextWhenMissingData;
            }
            string formatted;
            
            // The abbreviated Number is formatted only when the series allows abbreviation;
            // otherwise OriginalNumber is used.
            double unformatted = info.FormatAllowAbbreviation
                ? abbreviation.Number
                : abbreviation.OriginalNumber;

            // A custom formatter skips all grouping, fraction, currency, prefix and suffix
            // handling below.
            if(this.ValueCustomFormatter != null) {
                formatted = this.ValueCustomFormatter.Format(unformatted);
            }
            else {
                DataLegendValueMode mode = this.ValueFormatMode;
                // Default is treated as Abbreviate; below, only Currency changes the output
                // further.
                if(mode == DataLegendValueMode.Default) { mode = DataLegendValueMode.Abbreviate; }

                NumberFormatSpecifier valueNumberFormatSpecifier = new NumberFormatSpecifier();
                valueNumberFormatSpecifier.UseGrouping = this.ValueFormatUseGrouping;
                valueNumberFormatSpecifier.Locale = ResolveString(this.ValueFormatCulture, null); // use ambient locale by default
                if(info.FormatAllowAbbreviation) {
                    // use dynamic suggestions in first to decide on number of digits to show as indicated by the user
                    valueNumberFormatSpecifier.MinimumFractionDigits = abbreviation.PrecisionMin;
                    valueNumberFormatSpecifier.MaximumFractionDigits = abbreviation.PrecisionMax;
                    // The series minimum wins only when non-negative and above the abbreviation's
                    // PrecisionMin, else a non-negative legend-wide minimum applies, else
                    // PrecisionMin stays; e.g. PrecisionMin 1 with series 3 gives 3, series 0 with
                    // legend 2 gives 2, series 0 with legend -1 gives 1.
                    if(info.FormatMinFractions >= 0 && info.FormatMinFractions > abbreviation.PrecisionMin) { valueNumberFormatSpecifier.MinimumFractionDigits = info.FormatMinFractions; }
                    else if(this.ValueFormatMinFractions >= 0) { valueNumberFormatSpecifier.MinimumFractionDigits = this.ValueFormatMinFractions; }
                    // Same precedence as the minimum, applied to the maximum against PrecisionMax.
                    if(info.FormatMaxFractions >= 0 && info.FormatMaxFractions > abbreviation.PrecisionMax) { valueNumberFormatSpecifier.MaximumFractionDigits = info.FormatMaxFractions; }
                    else if(this.ValueFormatMaxFractions >= 0) { valueNumberFormatSpecifier.MaximumFractionDigits = this.ValueFormatMaxFractions; }
                }
                else {
                    // apply non-abbreviated min/max values as suggested by the number itself and by the series info
                    valueNumberFormatSpecifier.MinimumFractionDigits = info.FormatMinFractions;
                    valueNumberFormatSpecifier.MaximumFractionDigits = info.FormatMaxFractions;
                }
                // Keeps the maximum at least the minimum, e.g. min 3 and max 1 become min 3 and
                // max 3.
                if(valueNumberFormatSpecifier.MinimumFractionDigits > valueNumberFormatSpecifier.MaximumFractionDigits) {
                    valueNumberFormatSpecifier.MaximumFractionDigits = valueNumberFormatSpecifier.MinimumFractionDigits;
                }
                // Currency style needs both the Currency mode and the series' FormatAllowCurrency.
                if(mode == DataLegendValueMode.Currency && info.FormatAllowCurrency) { valueNumberFormatSpecifier.Style = "currency"; }
                if(ValueDefaultFormatter == null) {
                    ValueDefaultFormatter = new BindingFormatter();
                }
                ValueDefaultFormatter.FormatString = "{0}";
                ValueDefaultFormatter.FormatSpecifiers = new object[] { valueNumberFormatSpecifier };
                formatted = ValueDefaultFormatter.Format(unformatted);
                // The prefix follows the sign of the unformatted value; zero gets no prefix but
                // does get ValuePositiveSuffix below, so 0 becomes "0" plus that suffix.
                if(unformatted > 0) { formatted = info.ValuePositivePrefix + formatted; }
                else if(unformatted < 0) { formatted = info.ValueNegativePrefix + formatted; }

                if(unformatted >= 0) { formatted += info.ValuePositiveSuffix; }
                else { formatted += info.ValueNegativeSuffix; }
            }

            return formatted;
        }

        /// <summary>
        /// Adds the row for the series at seriesIndex, or nothing when ValueRowVisible is false;
        /// each column c in _currentColumns must hold Abbreviations and ValueTexts entries at
        /// seriesIndex.
        /// </summary>
        private void AddSeriesContent(DataLegendContent content, IDataLegendSeries series, int seriesIndex) {
            if (!this.ValueRowVisible)
            {
                return;
            }

            DataLegendSeriesContext context = this._currentSeriesDetails[seriesIndex];
            string title = this.ResolveTitleText(series);


            var row = new DataLegendRowInfo(this.View, false, false, seriesIndex);
            row.SeriesValues = context.GetSeriesValues();
            row.SeriesTitle = title;
            row.TitleText = title;
            // Legend-wide colors and styles replace the row's own values only when set.
            row.TitleTextColor = this.TitleTextColor ?? row.TitleTextColor;
            row.TitleTextStyle = this.TitleTextStyle ?? row.TitleTextStyle;

            // add cells to it...
            for(int c = 0; c < context.InternalSeriesDetails.Count; c++) {
                DataLegendSeriesValueInfo sv = context.InternalSeriesDetails[c];
                // Value text and abbreviation are precomputed per column, so the columns must be
                // built before rows are added.
                var ab = this._currentColumns[c].Abbreviations[seriesIndex];
                string valueText = this._currentColumns[c].ValueTexts[seriesIndex];

                DataLegendRowCell cell;
                cell = new DataLegendRowCell(this.View, false, false, seriesIndex);

                // Index is the cell's position in the row, which ResolveUnit and ResolveLabel use
                // to pick that column's unit and label.
                cell.Index = row.Columns.Count;

                cell.ValueTextStyle = this.ValueTextStyle ?? cell.ValueTextStyle;
                cell.ValueText = valueText;
                // The series-color hint is passed as the conditional color, so it applies only
                // when no ValueTextColor is set and ValueTextUseSeriesColors is on.
                cell.ValueTextColor = this.ResolveColor(this.ValueTextColor, cell.ValueTextColor, sv.FormatWithSeriesColor);
                cell.ValueMemberPath = sv.MemberPath;
                cell.ValueMemberLabel = sv.MemberLabel;
                cell.ValueOriginal = sv.Value;
                cell.ValueAbbreviation = ab.Mode;

                cell.UnitsText = this.ResolveUnit(cell.Index, sv.MemberUnit, ab.Symbol, sv.FormatAllowAbbreviation);
                // Units and labels are shown only when their resolved text is non-empty.
                cell.UnitsTextAllowed = !string.IsNullOrEmpty(cell.UnitsText);
                cell.UnitsTextColor = this.UnitsTextColor ?? cell.UnitsTextColor;
                cell.UnitsTextStyle = this.UnitsTextStyle ?? cell.UnitsTextStyle;
                cell.LabelText = this.ResolveLabel(cell.Index, sv.MemberSymbol, sv.AllowLabels);
                cell.LabelTextAllowed = !string.IsNullOrEmpty(cell.LabelText);
                cell.LabelTextColor = this.LabelTextColor ?? cell.LabelTextColor;
                cell.LabelTextStyle = this.LabelTextStyle ?? cell.LabelTextStyle;
                row.Columns.Add(cell);
            }

            row.BadgeShape = this.ResolveSeriesLegendBadgeShape(series);

            // Highlighting, margins and styling run before the visibility checks below, which read
            // the row only after these steps.
            this.ApplyRowHighlight(row);
            this.PopulateRowMargins(row);
            this.StyleSeriesRowFrom(row);

            if (row.IsRowVisible)
            {
                if(row.IsBadgeVisible)
                {
                    // Pushes the resolved shape back onto the series so the series' own badge
                    // matches the legend before its template and context are read.
                    this.SyncLegendBadgeShape(series, row.BadgeShape);
               
                    DataTemplate badge = this.ResolveSeriesLegendBadge(series);
                    object badgeContext = this.ResolveSeriesLegendBadgeContext(series);

                    row.BadgeTemplate = badge;
                    row.BadgeContext = badgeContext;
                }
                // Only visible rows reach the content; hidden ones are dropped.
                content.AddRow(row);
            }
        }
      
        private object ResolveSeriesLegendBadgeContext(IDataLegendSeries series) {
            return series.GetDataLegendBadgeContext();
        }

        /// <summary>
        /// A legend-wide BadgeShape overrides the series shape unless it is Undefined.
        /// </summary>
        private LegendItemBadgeShape ResolveSeriesLegendBadgeShape(IDataLegendSeries series) {
            if(this.BadgeShape != LegendItemBadgeShape.Undefined) {
                return this.BadgeShape;
            }
            return series.LegendItemBadgeShape;
        }

        private void SyncLegendBadgeShape([SwiftMutableParameter]IDataLegendSeries series, LegendItemBadgeShape badgeShape)
        {
            if(badgeShape == LegendItemBadgeShape.Undefined)
            {
                return;
            }
            // Assigns only when the shape differs, so repeated rows leave an already matching
            // series untouched.
            if(series.LegendItemBadgeShape != badgeShape) {
                series.LegendItemBadgeShape = badgeShape;
            }
        }

        private bool HasCursorPosition()
        {
            // A cursor position counts as present only when both coordinates are non-NaN.
            return !(double.IsNaN(this.ActualCursorPositionX) || double.IsNaN(this.ActualCursorPositionY));
        }

        private DataTemplate ResolveSeriesLegendBadge(IDataLegendSeries series) {
            return series.GetDataLegendBadge();
        }

        private string ResolveTitleText(IDataLegendSeries series) {
            return series.GetDataLegendSeriesTitle();
        }

        private void AddHeaderContent(DataLegendContent content, List<IDataLegendSeries> targetSeries) {
            if(!this.HeaderRowVisible) {
                return;
            }

            string header = this.ResolveHeaderText(targetSeries);
            // A null header keeps the previously shown one, while any non-null result, even an
            // empty one, replaces it; with no cursor every axis label is null, so the last header
            // stays on screen.
            if(header == null) { header = this._headerPreviousText; }
            else { this._headerPreviousText = header; }
            // An empty header, such as a cursor over a point with no label, adds no row and also
            // clears the remembered header.
            if(string.IsNullOrEmpty(header)) {
                return;
            }

            // build a row...
            var row = new DataLegendRowInfo(this.View, false, true, -1);
            row.TitleText = header;
            row.TitleTextColor = this.HeaderTextColor ?? row.TitleTextColor;
            row.TitleTextStyle = this.HeaderTextStyle ?? row.TitleTextStyle;

            // style...
            this.ApplyRowHighlight(row);

            // populate row margins
            this.PopulateRowMargins(row);

            this.StyleHeaderRowFrom(row);

            if(row.IsRowVisible) {
                content.AddRow(row);
            }
        }

        private Thickness Validate(Thickness margin)
        {
            // Negative sides become 0 and the rest are kept, e.g. left -2, top 4, right 5, bottom
            // -1 becomes 0, 4, 5, 0.
            Thickness m = new Thickness(0d); 
            if (margin.Top >= 0)
                m.Top = margin.Top;
            if (margin.Bottom >= 0)
                m.Bottom = margin.Bottom;
            if (margin.Left >= 0)
                m.Left = margin.Left;
            if (margin.Right >= 0)
                m.Right = margin.Right;
            return m;
        }

        /// <summary>
        /// Row margins depend on the row kind, while every cell shares the legend-wide value, units
        /// and label margins.
        /// </summary>
        private void PopulateRowMargins(DataLegendRowInfo row) {
            if(row.IsSeriesRow) {
                row.TitleTextMargin = Validate(this.TitleTextMargin);
                row.RowMargin = Validate(this.ValueRowMargin);
            }
            else if(row.IsHeaderRow) {
                row.TitleTextMargin = Validate(this.HeaderTextMargin);
                row.RowMargin = Validate(this.HeaderRowMargin);
            }
            else {
                row.TitleTextMargin = Validate(this.SummaryTitleTextMargin);
                row.RowMargin = Validate(this.SummaryRowMargin);
            }
            foreach(var cell in row.Columns) {
                cell.ValueTextMargin = Validate(this.ValueTextMargin);
                cell.UnitsTextMargin = Validate(this.UnitsTextMargin);
                cell.LabelTextMargin = Validate(this.LabelTextMargin);
            }
            if(row.IsSeriesRow) {
                row.BadgeMargin = Validate(this.BadgeMargin);
                // Series rows always get a fixed 20 by 15 badge size.
                row.BadgeSize = new Size(20, 15);
            }
        }

        private string ResolveHeaderText(List<IDataLegendSeries> allSeries) {
            // A non-null HeaderText wins outright, even when empty.
            if(this.HeaderText != null) {
                return this.HeaderText;
            }
            bool shouldUse = true;
            string result = null;
            // Null labels are skipped; the first non-null label is kept, and the loop stops at the
            // first label that differs from it.
            for(int i = 0; i < allSeries.Count; i++) {
                IDataLegendSeries target = allSeries[i];
                string value = this.ResolveAxisLabel(target);
                if(value != null) {
                    if(result == null) {
                        result = value;
                    } else if(!result.Equals(value)) {
                        shouldUse = false;
                        break;
                    }
                }
            }
            // A conflict still returns the first label unless that label is empty; e.g. "Jan" then
            // "Feb" gives "Jan", but "" then "Feb" gives null.
            if(shouldUse || !string.IsNullOrEmpty(result)) {
                return result;
            }
            return null;
        }

        private string ResolveAxisLabel(IDataLegendSeries series) {
            if (this.HasCursorPosition())
            {
                // Without a cursor this returns null; with one, DateTime labels go through
                // ResolveHeaderFormat, null labels become "" and other objects use ToString.
                object label = series.GetDataLegendAxisLabelFromCursorPosition(ActualCursorPositionX, ActualCursorPositionY);
                if (label is DateTime)
                {
                    DateTime dt = (DateTime)label;
                    label = ResolveHeaderFormat(dt);
                }
                return label != null ? label.ToString() : "";
            }
            return null;
        }

        internal BindingFormatter HeaderCustomFormatter { get; set; }
        internal BindingFormatter HeaderDefaultFormatter { get; set; }
        private string ResolveHeaderFormat(DateTime dateTime) {
            if(HeaderCustomFormatter != null)
            {
                // A custom formatter replaces all date and time style handling.
                return HeaderCustomFormatter.Format(dateTime);
            }
            DateTimeFormatSpecifier p = new DateTimeFormatSpecifier();
            // These starting styles remain only for a mode none of the checks below matches.
            p.DateStyle = "short";
            p.TimeStyle = "full";
            DataLegendHeaderDateMode mode1 = this.HeaderFormatDate;
            // Default is treated as Short, and None sets a null date style.
            if(mode1 == DataLegendHeaderDateMode.Default) {
                mode1 = DataLegendHeaderDateMode.Short;
            }
            if(mode1 == DataLegendHeaderDateMode.Medium) {
                p.DateStyle = "medium";
            }
            if(mode1 == DataLegendHeaderDateMode.Short) {
                p.DateStyle = "short";
            }
            if(mode1 == DataLegendHeaderDateMode.Full) {
                p.DateStyle = "full";
            }
            if(mode1 == DataLegendHeaderDateMode.Long) {
                p.DateStyle = "long";
            }
            if(mode1 == DataLegendHeaderDateMode.None) {
                p.DateStyle = null;
            }
            DataLegendHeaderTimeMode mode2 = this.HeaderFormatTime;
            // Time styles follow the same rules as date styles, with Default treated as Short.
            if(mode2 == DataLegendHeaderTimeMode.Default) {
                mode2 = DataLegendHeaderTimeMode.Short;
            }
            if(mode2 == DataLegendHeaderTimeMode.Medium) {
                p.TimeStyle = "medium";
            }
            if(mode2 == DataLegendHeaderTimeMode.Short) {
                p.TimeStyle = "short";
            }
            if(mode2 == DataLegendHeaderTimeMode.Full) {
                p.TimeStyle = "full";
            }
            if(mode2 == DataLegendHeaderTimeMode.Long) {
                p.TimeStyle = "long";
            }
            if(mode2 == DataLegendHeaderTimeMode.None) {
                p.TimeStyle = null;
            }
            // Unlike value formatting, which passes a null locale, an empty HeaderFormatCulture
            // falls back to "en-US".
            p.Locale = ResolveString(HeaderFormatCulture, "en-US");
            if(HeaderDefaultFormatter == null) {
                HeaderDefaultFormatter = new BindingFormatter();
            }
            HeaderDefaultFormatter.FormatString = "{0}";
            HeaderDefaultFormatter.FormatSpecifiers = new object[] { p };
            var result = HeaderDefaultFormatter.Format(dateTime);
            return result;
        }

        private void ClearContent() {
        }
        #endregion // Properties
    }
}
