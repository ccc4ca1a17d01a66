/*
 * Describes a layer by a string identifier and two orderings, one for rendering (z-index) and one
 * for measuring. Each ordering is an ElementOrderInfo that exposes Key, Before and After as an
 * ISupportPositioning. ElementLayerManager passes the z-index ordering of every layer to
 * PositionSorter to decide the z-order.
 */
using System;
using System.Collections.Generic;
using Infragistics.Portable;


namespace Infragistics.Controls.Primitives
{
    internal class ElementLayerInfo
    {
        #region Member Variables

        private readonly string _identifier;
        private ElementOrderInfo _zIndexOrdering;
        private ElementOrderInfo _measureOrdering;
        /// <summary>
        /// ElementLayerManager's layer dictionary uses this comparer, so identifiers that differ
        /// only in case, such as "Grid" and "grid", name the same layer.
        /// </summary>
        internal static readonly IEqualityComparer<string> IdComparer = StringComparer.InvariantCultureIgnoreCase;

        #endregion //Member Variables

        #region Constructor

        /// <summary>
        /// The measure ordering gets null for both Before and After.
        /// </summary>
        public ElementLayerInfo(string identifier, IEnumerable<string> renderBelow, IEnumerable<string> renderAbove) :
            this(identifier, renderBelow, renderAbove,
            null, null)
        { }

        internal ElementLayerInfo(string identifier, IEnumerable<string> renderBelow, IEnumerable<string> renderAbove,
            IEnumerable<string> measureBefore, IEnumerable<string> measureAfter)
        {
            // Only the identifier is validated. Any of the four lists may be null.
            CoreUtilities.ValidateNotNull(identifier, "identifier");

            _identifier = identifier;
            // The arguments are swapped here: renderAbove becomes Before and renderBelow becomes
            // After of the z-index ordering. The measure lists map straight across, measureBefore
            // to Before and measureAfter to After.
            _zIndexOrdering = new ElementOrderInfo(this, renderAbove, renderBelow);
            _measureOrdering = new ElementOrderInfo(this, measureBefore, measureAfter);
        }

        #endregion //Constructor

        #region Public Properties

        public string Identifier
        {
            get { return _identifier; }
        }

        #endregion

        #region Internal Properties

        internal ElementOrderInfo MeasureOrderPositioning
        {
            get { return _measureOrdering; }
        }

        internal ElementOrderInfo ZIndexPositioning
        {
            get { return _zIndexOrdering; }
        }

        #endregion

        #region ZLayerPositioning

        // This class is used by the PositionSorter to construct a render order and a measure order
        internal class ElementOrderInfo : ISupportPositioning
        {
            #region Data Members

            /// <summary>
            /// Back-reference whose identifier supplies Key, so both orderings of one layer report
            /// the same key.
            /// </summary>
            public readonly ElementLayerInfo Layer;
            /// <summary>
            /// Stores the caller's sequence as given, with no copy and no null check.
            /// </summary>
            private IEnumerable<string> _before;
            private IEnumerable<string> _after;

            #endregion //Data Members

            #region Constructor

            internal ElementOrderInfo(ElementLayerInfo layer, IEnumerable<string> before, IEnumerable<string> after)
            {
                this.Layer = layer;
                _before = before;
                _after = after;
            }

            #endregion //Constructor

            #region Properties

            public IEnumerable<string> After
            {
                get { return _after; }
            }

            public IEnumerable<string> Before
            {
                get { return _before; }
            }

            public string Key
            {
                get { return Layer._identifier; }
            }

            #endregion //Properties
        }

        #endregion //ZLayerPositioning
    }
}
