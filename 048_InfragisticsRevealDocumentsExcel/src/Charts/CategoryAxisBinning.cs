namespace Infragistics.Reveal.Documents.Excel.Charts
{
    /// <summary>
    /// Describes category binning settings for histogram charts.
    /// </summary>
    public class CategoryAxisBinning
    {
        /// <summary>
        /// Sets a bin width. This overload and the next differ only in the type of their first
        /// argument, so a call that passes neither of them is ambiguous.
        /// </summary>
        public CategoryAxisBinning( double? binWidth = null, bool overflow = false, double? overflowThreshold = null, bool underflow = false, double? underflowThreshold = null )
            : this( binWidth, null, overflow, overflowThreshold, underflow, underflowThreshold, Infragistics.Reveal.Documents.Excel.Charts.IntervalClosedSide.Right )
        {
        }

        /// <summary>
        /// Sets a bin count instead of a width. Both public overloads use IntervalClosedSide.Right.
        /// </summary>
        public CategoryAxisBinning( int? numberOfBins = null, bool overflow = false, double? overflowThreshold = null, bool underflow = false, double? underflowThreshold = null )
            : this ( null, numberOfBins, overflow, overflowThreshold, underflow, underflowThreshold, Infragistics.Reveal.Documents.Excel.Charts.IntervalClosedSide.Right )
        {
        }   
        
        /// <summary>
        /// Leaves every setting at its type default: null thresholds, no overflow or underflow
        /// bins, and the first IntervalClosedSide value.
        /// </summary>
        internal CategoryAxisBinning()
	    {
	    }           

        /// <summary>
        /// No check is made that width and count exclude each other, or that the thresholds are
        /// ordered.
        /// </summary>
        internal CategoryAxisBinning(double? binWidth, int? numberOfBins, bool overflow, double? overflowThreshold, bool underflow, double? underflowThreshold, IntervalClosedSide intervalClosedSide)
        {
            this.BinWidth = binWidth;
            this.NumberOfBins = numberOfBins;
            this.Overflow = overflow;
            this.OverflowThreshold = overflowThreshold;
            this.Underflow = underflow;
            this.UnderflowThreshold = underflowThreshold;            
            this.IntervalClosedSide = intervalClosedSide;
        }

        /// <summary>
        /// Gets the bin width for histogram charts.
        /// </summary>
        public double?  BinWidth
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the <see cref="IntervalClosedSide"/> for histogram charts.
        /// </summary>
        internal Infragistics.Reveal.Documents.Excel.Charts.IntervalClosedSide IntervalClosedSide
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the number of bins for histogram charts.
        /// </summary>
        public int? NumberOfBins
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets a value that determines if there is an overflow bin on the histogram chart.
        /// </summary>
        public bool Overflow
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the overflow threshold for histogram charts.
        /// </summary>
        public double? OverflowThreshold
        {
            // Null when no explicit threshold is given, even if Overflow is true.
            get;
            private set;
        }

        /// <summary>
        /// Gets a value that determines if there is an underflow bin on the histogram chart.
        /// </summary>
        public bool Underflow
        {
            get;
            private set;
        }

        /// <summary>
        /// Gets the underflow threshold for histogram charts.
        /// </summary>
        public double? UnderflowThreshold
        {
            get;
            private set;
        }
    }
}
