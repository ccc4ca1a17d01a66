/*
 * Holds one entry of a row layout as a JSON-backed record: its row, the next item in its row's
 * chain, an optional parent group, two child slots, a width and a recycling id. The getters turn
 * missing parent and child ids into "" and non-positive widths into 1.0. Subclasses supply the
 * view through CreateItemView, which NewViewBlock wraps in a cached delegate.
 */
namespace Infragistics
{
    #region CPRowLayoutItemInfo
    /// <summary>
    /// Each property reads and writes a key of the backing JSON, except JustAddedItem, which lives
    /// only on the object.
    /// </summary>
    public abstract class CPRowLayoutItemInfo : ActivityTrackingBackingStore
    {
        #region Constructor

        public CPRowLayoutItemInfo(string contextId, CPJSONObject json) : base(contextId, json) { }
        #endregion
        #region Public Properties

        /// <summary>
        /// JSON key for the recycling id; CPRowLayoutInfo compares it with the group recycling id
        /// to choose the item type.
        /// </summary>
        public static string RecyclingIdentifierPropery = "ri";
        public bool JustAddedItem { get; set; }
        public string RecyclingIdentifier
        {
            get { return this.ResolveStringForKey(CPRowLayoutItemInfo.RecyclingIdentifierPropery); }
        }
        protected void UpdateRecyclingIdentifier(string value)
        {
            this.SetValueForKey(CPRowLayoutItemInfo.RecyclingIdentifierPropery, value);
        }
        public string RowIdentifier
        {
            get { return this.ResolveStringForKey("rowId"); }
            set { this.SetStringProperty("rowId", value); }
        }
        /// <summary>
        /// Null is stored and read as "", so an ungrouped item reports "" rather than null.
        /// </summary>
        public string ParentItemIdentifier
        {
            get
            {
                string ret = this.ResolveStringForKey("parentItemId");
                if (ret == null)
                    ret = "";
                return ret;
            }
            set
            {
                string temp = value;
                if (temp == null)
                    temp = "";

                this.SetStringProperty("parentItemId", temp);
            }
        }
        /// <summary>
        /// Only the first child slot is checked.
        /// </summary>
        public bool HasChildren
        {
            get { return !CPStringUtility.IsNullOrEmpty(this.Child1Identifier); }
        }
        public string Child1Identifier
        {
            get
            {
                string ret = this.ResolveStringForKey("c1");
                if (ret == null)
                    ret = "";
                return ret;
            }
            set
            {
                string temp = value;
                if (temp == null)
                    temp = "";

                this.SetStringProperty("c1", temp);
            }
        }
        public string Child2Identifier
        {
            get
            {
                string ret = this.ResolveStringForKey("c2");
                if (ret == null)
                    ret = "";
                return ret;
            }
            set
            {
                string temp = value;
                if (temp == null)
                    temp = "";

                this.SetStringProperty("c2", temp);
            }
        }
        /// <summary>
        /// A missing, zero or negative width reads as 1.0; the setter stores any value as given.
        /// </summary>
        public double WidthValue
        {
            get
            {
                double ret = this.ResolveDoubleForKey("w");
                if (ret <= 0)
                    ret = 1.0;
                return ret;
            }
            set { this.SetDoubleProperty("w", value); }
        }
        /// <summary>
        /// Holds another item's identifier or the "last" sentinel that ends the row's chain.
        /// </summary>
        public string NextItemIdentifier
        {
            get { return this.ResolveStringForKey("next"); }
            set { this.SetStringProperty("next", value); }
        }
        #endregion
        #region CreateView

        public abstract CPRowLayoutItemView CreateItemView();

        #endregion
        #region New Item View Block

        private ViewForIdBlock _newViewBlock;
        /// <summary>
        /// Built once and reused. The delegate ignores its id argument and builds a new view from
        /// CreateItemView on each call.
        /// </summary>
        public ViewForIdBlock NewViewBlock
        {
            get
            {
                if (_newViewBlock == null)
                {
                    _newViewBlock = new ViewForIdBlock(delegate(string rid)
                    {
                        return this.CreateItemView();
                    });
                }

                return _newViewBlock;
            }
        }
        #endregion
    }
    #endregion
}
