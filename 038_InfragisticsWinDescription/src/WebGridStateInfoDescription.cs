namespace Infragistics.Win.Description
{
    using System;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// Snapshot of a grid's saved state. Each property corresponds to a flag in
    /// WebGridStateOptionsDescription, with an extra Id. Unset properties stay null, or false for
    /// Moving.
    /// </summary>
    [DontHide()]
    [DontObfuscateAttribute()]
    public class WebGridStateInfoDescription : Description
    {
        private WebColumnStateDescription[] _columns;
        private WebFilteringExpressionsTreeDescription _filtering;
        private WebFilteringExpressionsTreeDescription _advancedFiltering;
        private WebPagingStateDescription _paging;
        private bool _moving;
        private WebSortingExpressionDescription[] _sorting;
        private WebGroupingStateDescription _groupBy;
        private WebGridSelectionRangeDescription[] _cellSelection;
        /// <summary>
        /// RowSelection, RowPinning and Expansion hold row ids of any type, so they are untyped
        /// object arrays. Their metadata is "Array:object".
        /// </summary>
        private object[] _rowSelection;
        private string[] _columnSelection;
        private object[] _rowPinning;
        private WebPinningConfigDescription _pinningConfig;
        private object[] _expansion;
        /// <summary>
        /// Nested state for child grids. Each entry can itself contain a full
        /// WebGridStateInfoDescription, so the structure can be recursive.
        /// </summary>
        private WebGridStateCollectionDescription[] _rowIslands;
        private string _id;
        private WebPivotConfigurationDescription _pivotConfiguration;

        public virtual string Type
        {
            get
            {
                return "WebGridStateInfo";
            }
        }

        public WebGridStateInfoDescription()
        {
        }

        /// <summary>
        /// An array of column states holding their state.
        /// </summary>
        [ClientName("columns")]
        public WebColumnStateDescription[] Columns
        {
            get { return _columns; }
            // The array is stored by reference. Changing its elements later does not call
            // MarkDirty.
            set { _columns = value; MarkDirty("Columns"); }
        }
        /// <summary>
        /// An ExpressionsTree object holding the state of the filtering.
        /// </summary>
        [ClientName("filtering")]
        public WebFilteringExpressionsTreeDescription Filtering
        {
            get { return _filtering; }
            // Filtering and AdvancedFiltering share the WebFilteringExpressionsTree type but are
            // separate properties with separate dirty names.
            set { _filtering = value; MarkDirty("Filtering"); }
        }
        /// <summary>
        /// An ExpressionsTree object holding the state of the advanced filtering.
        /// </summary>
        [ClientName("advancedFiltering")]
        public WebFilteringExpressionsTreeDescription AdvancedFiltering
        {
            get { return _advancedFiltering; }
            set { _advancedFiltering = value; MarkDirty("AdvancedFiltering"); }
        }
        /// <summary>
        /// An object with info about the page state.
        /// </summary>
        [ClientName("paging")]
        public WebPagingStateDescription Paging
        {
            get { return _paging; }
            set { _paging = value; MarkDirty("Paging"); }
        }
        /// <summary>
        /// Whether moving columns is enabled.
        /// </summary>
        [ClientName("moving")]
        public bool Moving
        {
            get { return _moving; }
            set { _moving = value; MarkDirty("Moving"); }
        }
        /// <summary>
        /// An array of sort expressions.
        /// </summary>
        [ClientName("sorting")]
        public WebSortingExpressionDescription[] Sorting
        {
            get { return _sorting; }
            set { _sorting = value; MarkDirty("Sorting"); }
        }
        /// <summary>
        /// Helper object holding the grouping state of the component.
        /// </summary>
        [ClientName("groupBy")]
        public WebGroupingStateDescription GroupBy
        {
            get { return _groupBy; }
            set { _groupBy = value; MarkDirty("GroupBy"); }
        }
        /// <summary>
        /// An array of cell selection ranges.
        /// </summary>
        [ClientName("cellSelection")]
        public WebGridSelectionRangeDescription[] CellSelection
        {
            get { return _cellSelection; }
            set { _cellSelection = value; MarkDirty("CellSelection"); }
        }
        /// <summary>
        /// Row Ids of the currently selected rows. May include Ids of rows which don't exist in the Grid for the moment.
        /// </summary>
        [ClientName("rowSelection")]
        public object[] RowSelection
        {
            get { return _rowSelection; }
            set { _rowSelection = value; MarkDirty("RowSelection"); }
        }
        /// <summary>
        /// Fields of the currently selected columns.
        /// </summary>
        [ClientName("columnSelection")]
        public string[] ColumnSelection
        {
            get { return _columnSelection; }
            set { _columnSelection = value; MarkDirty("ColumnSelection"); }
        }
        /// <summary>
        /// Row Ids of currently pinned rows.
        /// </summary>
        [ClientName("rowPinning")]
        public object[] RowPinning
        {
            get { return _rowPinning; }
            set { _rowPinning = value; MarkDirty("RowPinning"); }
        }
        /// <summary>
        /// A WebPinningConfig object holding the pinning configuration state.
        /// </summary>
        [ClientName("pinningConfig")]
        public WebPinningConfigDescription PinningConfig
        {
            get { return _pinningConfig; }
            set { _pinningConfig = value; MarkDirty("PinningConfig"); }
        }
        /// <summary>
        /// Row Ids of the currently expanded rows.
        /// </summary>
        [ClientName("expansion")]
        public object[] Expansion
        {
            get { return _expansion; }
            set { _expansion = value; MarkDirty("Expansion"); }
        }
        /// <summary>
        /// It'll have a collection of state objects for every Grid in the hierarchy.
        /// </summary>
        [ClientName("rowIslands")]
        public WebGridStateCollectionDescription[] RowIslands
        {
            get { return _rowIslands; }
            set { _rowIslands = value; MarkDirty("RowIslands"); }
        }
        /// <summary>
        /// The id of the GridComponent which the state corresponds to.
        /// </summary>
        [ClientName("id")]
        public string Id
        {
            get { return _id; }
            // Id names the grid this state belongs to. A WebGridStateCollection entry carries its
            // own Id for each child grid.
            set { _id = value; MarkDirty("Id"); }
        }
        /// <summary>
        /// A WebPivotConfiguration object holding the state of the pivot configuration.
        /// </summary>
        [ClientName("pivotConfiguration")]
        public WebPivotConfigurationDescription PivotConfiguration
        {
            get { return _pivotConfiguration; }
            set { _pivotConfiguration = value; MarkDirty("PivotConfiguration"); }
        }

        /// <summary>
        /// The alias "GridStateInfo" must equal the __qualifiedNameTS value in
        /// WebGridStateInfoDescriptionMetadata.
        /// </summary>
        [DontObfuscateAttribute()]
        private static bool __marshalByValue = true;
        [DontObfuscateAttribute()]
        private static string __marshalByValueAlias = "GridStateInfo";
    }
}
