using System.Linq;

    namespace Infragistics
    {
        /// <summary>
        /// A tracking entity used to assist with 'reflowing' sparse over laid events through a document.
        /// </summary>
        public class CPTextTrackingRange
        {
            /// <summary>
            /// The meta-data object as given at construction.
            /// </summary>
            private CPJSONObject _json;
            #region Constructors

            /// <summary>
            /// Initializes a new instance of a CPRichDocumentRangeTracker with the specifed meta-data object - from serialization.
            /// </summary>
            /// <param name="json">The meta-data object. Associated with this range.</param>
            public CPTextTrackingRange(CPJSONObject json)
            {
                // The instance keeps the given object reference.
                _json = json;
            }

            /// <summary>
            /// Initializes a new instance of a RangeTracking tied to the specifed ranges.
            /// </summary>
            /// <param name="range">The CPRange object designating the document range to track.</param>
            /// <param name="style">The CPRichTextStylingBlock object with the document ranged styling - will be used to identify the entity when rendering.</param>
            /// <param name="metaData">The meta-data object. Associated with this range.</param>
            public CPTextTrackingRange(CPRange range, CPRichTextStylingBlock style, CPJSONObject metaData)
            {

            }
            #endregion
        }
    }
