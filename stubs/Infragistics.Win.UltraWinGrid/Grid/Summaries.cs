// Stands in for the summaries of Infragistics.Win.UltraWinGrid (SummarySettings, SummaryValue and their collections): sums, counts, averages, minimums and maximums computed over the rows.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace Infragistics.Win.UltraWinGrid
{
    public class SummarySettingsCollection : KeyedCollectionBase<SummarySettings>
    {
        private readonly UltraGridBand band;
        internal SummarySettingsCollection(UltraGridBand band) { this.band = band; }
        internal override string KeyOf(SummarySettings item) { return item.Key; }

        public SummarySettings Add(SummaryType summaryType, UltraGridColumn sourceColumn) { return Add(null, summaryType, sourceColumn); }
        public SummarySettings Add(string key, SummaryType summaryType, UltraGridColumn sourceColumn) { return Add(key, summaryType, sourceColumn, SummaryPosition.UseSummaryPositionColumn); }
        public SummarySettings Add(SummaryType summaryType, UltraGridColumn sourceColumn, SummaryPosition position) { return Add(null, summaryType, sourceColumn, position); }
        public SummarySettings Add(string key, SummaryType summaryType, UltraGridColumn sourceColumn, SummaryPosition position)
        {
            var s = new SummarySettings(key, summaryType, null, sourceColumn?.Key, -1, true, band.Key, 0, position, null, -1, false);
            Insert(s);
            band.Grid?.RefreshSummaries();
            return s;
        }
        public void AddRange(SummarySettings[] summaries) { foreach (var s in summaries) Insert(s); }
        public void Remove(SummarySettings summary) { List.Remove(summary); band.Grid?.RefreshSummaries(); }
        public void Remove(string key) { var s = Find(key); if (s != null) Remove(s); }
        public void Clear() { List.Clear(); band.Grid?.RefreshSummaries(); }
        internal void Insert(SummarySettings s) { s.Band = band; List.Add(s); }
    }

    public class SummarySettings
    {
        private string displayFormat;

        public SummarySettings() { Appearance = new Appearance(); }
        public SummarySettings(string key, SummaryType summaryType, object customSummaryCalculator, string sourceColumnKey, int sourceColumnIndex, bool sourceColumnIsInBand,
            string bandKey, int bandIndex, SummaryPosition summaryPosition, string summaryPositionColumnKey, int summaryPositionColumnIndex, bool summaryPositionColumnIsInBand) : this()
        {
            Key = string.IsNullOrEmpty(key) ? null : key;
            SummaryType = summaryType;
            SourceColumnKey = sourceColumnKey;
            SummaryPosition = summaryPosition;
            PositionColumnKey = summaryPositionColumnKey;
        }

        internal UltraGridBand Band { get; set; }
        internal string SourceColumnKey { get; set; }
        internal string PositionColumnKey { get; set; }

        public string Key { get; set; }
        public SummaryType SummaryType { get; set; }
        public UltraGridColumn SourceColumn
        {
            get { return SourceColumnKey == null ? null : Band?.Columns.Find(SourceColumnKey); }
            set { SourceColumnKey = value?.Key; }
        }
        public UltraGridColumn SummaryPositionColumn
        {
            get { return PositionColumnKey == null ? null : Band?.Columns.Find(PositionColumnKey); }
            set { PositionColumnKey = value?.Key; }
        }
        public SummaryPosition SummaryPosition { get; set; }
        /// <summary>A composite format with {0} for the value; by default "Sum = {0}" with the column's format.</summary>
        public string DisplayFormat { get { return displayFormat; } set { displayFormat = value; Band?.Grid?.RefreshSummaries(); } }
        public Appearance Appearance { get; set; }
        public SummaryDisplayAreas SummaryDisplayArea { get; set; } = SummaryDisplayAreas.Default;
        public bool ShowCalculatingText { get; set; }
        public string ToolTipText { get; set; }
        public bool Hidden { get; set; }
        public int Lines { get; set; } = 1;
        public object Tag { get; set; }

        /// <summary>The summary over the given rows' values of the source column.</summary>
        internal object Compute(IEnumerable<UltraGridRow> rows)
        {
            var col = SourceColumn;
            var values = col == null ? new List<object>() : rows.Select(r => r.GetValue(col)).Where(v => v != null && !(v is DBNull)).ToList();
            switch (SummaryType)
            {
                case SummaryType.Count: return values.Count;
                case SummaryType.Sum: return values.Count == 0 ? 0m : values.Sum(v => ToDecimal(v));
                case SummaryType.Average: return values.Count == 0 ? (object)DBNull.Value : values.Average(v => ToDecimal(v));
                case SummaryType.Minimum: return values.Count == 0 ? (object)DBNull.Value : values.OrderBy(v => v, Comparer).First();
                case SummaryType.Maximum: return values.Count == 0 ? (object)DBNull.Value : values.OrderBy(v => v, Comparer).Last();
            }
            return DBNull.Value;
        }

        private static decimal ToDecimal(object v)
        {
            try { return Convert.ToDecimal(v, CultureInfo.CurrentCulture); }
            catch (FormatException) { return 0m; }
            catch (InvalidCastException) { return 0m; }
        }

        private static readonly IComparer<object> Comparer = Comparer<object>.Create((a, b) => a is IComparable ca && a.GetType() == b.GetType() ? ca.CompareTo(b) : OperatorCondition.Compare(a, b, StringComparison.CurrentCulture));

        /// <summary>The text shown for a value.</summary>
        internal string Format(object value)
        {
            if (!string.IsNullOrEmpty(displayFormat))
            {
                try { return string.Format(CultureInfo.CurrentCulture, displayFormat, value); }
                catch (FormatException) { return displayFormat; }
            }
            string name = SummaryType == SummaryType.Average ? "Avg" : SummaryType == SummaryType.Minimum ? "Min" : SummaryType == SummaryType.Maximum ? "Max" : SummaryType.ToString();
            string text = value is IFormattable f && !string.IsNullOrEmpty(SourceColumn?.Format) && SummaryType != SummaryType.Count ? f.ToString(SourceColumn.Format, CultureInfo.CurrentCulture)
                : value is decimal d ? d.ToString("#,##0.00", CultureInfo.CurrentCulture) : Convert.ToString(value, CultureInfo.CurrentCulture);
            return name + " = " + text;
        }
    }

    public class SummaryValue
    {
        internal SummaryValue(SummarySettings settings, object value) { SummarySettings = settings; Value = value; }
        public SummarySettings SummarySettings { get; }
        public object Value { get; internal set; }
        public string SummaryText { get { return SummarySettings.Format(Value); } }
        public string Key { get { return SummarySettings.Key; } }
        public Appearance Appearance { get { return SummarySettings.Appearance; } }
        public object Tag { get; set; }
    }

    public class SummaryValuesCollection : IEnumerable<SummaryValue>
    {
        private readonly List<SummaryValue> list = new List<SummaryValue>();
        internal SummaryValuesCollection(IEnumerable<SummarySettings> settings, IList<UltraGridRow> rows)
        {
            foreach (var s in settings) list.Add(new SummaryValue(s, s.Compute(rows)));
        }
        public int Count { get { return list.Count; } }
        public SummaryValue this[int index] { get { return list[index]; } }
        public SummaryValue this[string key] { get { return list.First(v => string.Equals(v.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public SummaryValue this[SummarySettings settings] { get { return list.First(v => v.SummarySettings == settings); } }
        public IEnumerator<SummaryValue> GetEnumerator() { return list.GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return list.GetEnumerator(); }
    }
}
