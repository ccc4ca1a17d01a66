/*
 * Holds one data legend column: parallel per-series dictionaries of values, value texts, labels,
 * units, abbreviations and series info, keyed by series index, plus the ordered list of indexes
 * that belong to the column. The constructor creates every collection empty, so callers can fill
 * them without null checks.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Controls.Charts
{
    internal class DataLegendColumn
    {
        public DataLegendColumn()
        {
            SeriesIndexes = new List<int>();

            this.Values = new DataLegendIndexDictionary<double>();
            this.ValueTexts = new DataLegendIndexDictionary<string>();
            this.Units = new DataLegendIndexDictionary<string>();
            this.Labels = new DataLegendIndexDictionary<string>();
            this.Units = new DataLegendIndexDictionary<string>();
            this.Abbreviations = new DataLegendIndexDictionary<DataAbbreviation>();
            this.Series = new DataLegendIndexDictionary<DataLegendSeriesValueInfo>();

            this.HasAbbreviation = false;
        }

        internal bool               HasAbbreviation{ get; set; }
        internal int                Index { get; set; }
        internal DataLegendIndexDictionary<string>    ValueTexts {get; set;}
        internal DataLegendIndexDictionary<double>    Values {get; set;}
        internal DataLegendIndexDictionary<string>    Labels { get; set; }
        internal DataLegendIndexDictionary<string>    Units { get; set; }
        internal DataLegendIndexDictionary<DataAbbreviation>    Abbreviations { get; set; }
        internal DataLegendIndexDictionary<DataLegendSeriesValueInfo> Series { get; set; }
        /// <summary>
        /// ToArray reads each dictionary in this order with this[idx], so every index listed here
        /// needs an entry in that dictionary, or a KeyNotFoundException follows.
        /// </summary>
        internal List<int>          SeriesIndexes { get; set; }

    }
}
