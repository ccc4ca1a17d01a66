/*
 * Gathers chart types that may share one axis, admitting a new type only when every type already
 * held accepts it. Callers use TryAdd's result to know whether the type joined this group, then
 * enumerate or print the accepted types in insertion order.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Documents.Excel.Charts;

namespace Infragistics.Reveal.Documents.Excel
{
    internal class SeriesAxisGroup : IEnumerable<ChartType>
    {
        public SeriesAxisGroup()
        {
            ChartTypes = new List<ChartType>();
        }

        /// <summary>
        /// Adds the type only if CanExistOnSameAxis returns true against each held type; the first
        /// call on an empty group always succeeds. Returns false and leaves the list unchanged on
        /// the first conflict.
        /// </summary>
        public bool TryAdd(ChartType chartType)
        {
            var added = true;
            foreach ( var type in ChartTypes )
            {
                if ( !ComboChartGroupValidator.CanExistOnSameAxis( type
                    , chartType
                    , false ) )
                {
                    added = false;
                    break;
                }
            }
            if ( added )
                ChartTypes.Add( chartType );

            return added;
        }

        private List<ChartType> ChartTypes
        {
            get;
            set;
        }

        /// <summary>
        /// Lists the types in insertion order, separated by ", ", with no separator before the
        /// first; an empty group gives an empty string.
        /// </summary>
        public override string ToString()
        {
            var builder = new StringBuilder();
            for ( int i = 0; i < ChartTypes.Count; i++ )
            {
                var chartType = ChartTypes[ i ];
                if ( i > 0 )
                    builder.Append( ", " );

                builder.Append( chartType );
            }

            return builder.ToString();
        }

      #region IEnumerable<ChartType> Members

        IEnumerator<ChartType> IEnumerable<ChartType>.GetEnumerator()
        {
            return ChartTypes.GetEnumerator();
        }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return ChartTypes.GetEnumerator();
        }
      #endregion  // IEnumerable<ChartType> Members
    }
}
