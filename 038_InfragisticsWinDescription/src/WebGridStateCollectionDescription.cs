namespace Infragistics.Win.Description
{
    using System;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// One child grid's state inside RowIslands. It pairs the grid id and its parent row with a
    /// nested WebGridStateInfoDescription.
    /// </summary>
    [DontHide()]
    [DontObfuscateAttribute()]
    public class WebGridStateCollectionDescription : Description
    {
        private string _id;
        /// <summary>
        /// It is typed object because row ids can be of any type. The metadata declares it as
        /// "Unknown".
        /// </summary>
        private object _parentRowID;
        private WebGridStateInfoDescription _state;

        public virtual string Type
        {
            get
            {
                return "WebGridStateCollection";
            }
        }

        public WebGridStateCollectionDescription()
        {
        }

        /// <summary>
        /// Grid's Id object.
        /// </summary>
        [ClientName("id")]
        public string Id
        {
            get { return _id; }
            set { _id = value; MarkDirty("Id"); }
        }
        /// <summary>
        /// The row whose row island Grid it is.
        /// </summary>
        [ClientName("parentRowID")]
        public object ParentRowID
        {
            get { return _parentRowID; }
            set { _parentRowID = value; MarkDirty("ParentRowID"); }
        }
        /// <summary>
        /// A WebGridStateInfo snapshot which represents the state.
        /// </summary>
        [ClientName("state")]
        public WebGridStateInfoDescription State
        {
            get { return _state; }
            set { _state = value; MarkDirty("State"); }
        }

        /// <summary>
        /// The alias "GridStateCollection" must match __qualifiedNameTS and the client name used in
        /// the RowIslands array metadata.
        /// </summary>
        [DontObfuscateAttribute()]
        private static bool __marshalByValue = true;
        [DontObfuscateAttribute()]
        private static string __marshalByValueAlias = "GridStateCollection";
    }
}
