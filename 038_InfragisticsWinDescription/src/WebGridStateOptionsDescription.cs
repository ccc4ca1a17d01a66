namespace Infragistics.Win.Description
{
    using System;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// Description object that picks which parts of the grid state are saved or restored. Each flag
    /// defaults to false, so nothing is included until a property is set.
    /// </summary>
    [DontHide()]
    [DontObfuscateAttribute()]
    public class WebGridStateOptionsDescription : Description
    {
        /// <summary>
        /// Each field backs one property below. Every setter calls MarkDirty with the property's
        /// own name, so a renamed property must also get a matching MarkDirty string and metadata
        /// key.
        /// </summary>
        private bool _columns;
        private bool _filtering;
        private bool _advancedFiltering;
        private bool _sorting;
        private bool _groupBy;
        private bool _paging;
        private bool _cellSelection;
        private bool _rowSelection;
        private bool _columnSelection;
        private bool _rowPinning;
        private bool _pinningConfig;
        private bool _expansion;
        private bool _rowIslands;
        private bool _moving;
        private bool _pivotConfiguration;

        /// <summary>
        /// Type name under which WebGridStateOptionsDescriptionMetadata registers the constructor
        /// for this class. The two strings must stay the same.
        /// </summary>
        public virtual string Type
        {
            get
            {
                return "WebGridStateOptions";
            }
        }

        public WebGridStateOptionsDescription()
        {
        }

        /// <summary>Whether to save/restore column state.</summary>
        [ClientName("columns")]
        public bool Columns
        {
            get { return _columns; }
            // MarkDirty runs even when the value does not change, so setting false on a fresh
            // object still marks Columns as set.
            set { _columns = value; MarkDirty("Columns"); }
        }
        /// <summary>Whether to save/restore the filtering state (filter expressions).</summary>
        [ClientName("filtering")]
        public bool Filtering
        {
            get { return _filtering; }
            set { _filtering = value; MarkDirty("Filtering"); }
        }
        /// <summary>Whether to save/restore the advanced filtering state (filter expressions).</summary>
        [ClientName("advancedFiltering")]
        public bool AdvancedFiltering
        {
            get { return _advancedFiltering; }
            set { _advancedFiltering = value; MarkDirty("AdvancedFiltering"); }
        }
        /// <summary>Whether to save/restore the sorting state (sort expressions).</summary>
        [ClientName("sorting")]
        public bool Sorting
        {
            get { return _sorting; }
            set { _sorting = value; MarkDirty("Sorting"); }
        }
        /// <summary>Whether to save/restore the grid group-by state.</summary>
        [ClientName("groupBy")]
        public bool GroupBy
        {
            get { return _groupBy; }
            set { _groupBy = value; MarkDirty("GroupBy"); }
        }
        /// <summary>Whether to save/restore the pagination state.</summary>
        [ClientName("paging")]
        public bool Paging
        {
            get { return _paging; }
            set { _paging = value; MarkDirty("Paging"); }
        }
        /// <summary>Whether to save/restore the grid cell selection state.</summary>
        [ClientName("cellSelection")]
        public bool CellSelection
        {
            get { return _cellSelection; }
            set { _cellSelection = value; MarkDirty("CellSelection"); }
        }
        /// <summary>Whether to save/restore the grid row selection state.</summary>
        [ClientName("rowSelection")]
        public bool RowSelection
        {
            get { return _rowSelection; }
            set { _rowSelection = value; MarkDirty("RowSelection"); }
        }
        /// <summary>Whether to save/restore the grid column selection state.</summary>
        [ClientName("columnSelection")]
        public bool ColumnSelection
        {
            get { return _columnSelection; }
            set { _columnSelection = value; MarkDirty("ColumnSelection"); }
        }
        /// <summary>Whether to save/restore the grid row pinning state.</summary>
        [ClientName("rowPinning")]
        public bool RowPinning
        {
            get { return _rowPinning; }
            set { _rowPinning = value; MarkDirty("RowPinning"); }
        }
        /// <summary>Whether to save/restore the grid row pinning config state.</summary>
        [ClientName("pinningConfig")]
        public bool PinningConfig
        {
            get { return _pinningConfig; }
            set { _pinningConfig = value; MarkDirty("PinningConfig"); }
        }
        /// <summary>Whether to save/restore the grid expansion state.</summary>
        [ClientName("expansion")]
        public bool Expansion
        {
            get { return _expansion; }
            set { _expansion = value; MarkDirty("Expansion"); }
        }
        /// <summary>Whether to save/restore the grid row islands state.</summary>
        [ClientName("rowIslands")]
        public bool RowIslands
        {
            get { return _rowIslands; }
            set { _rowIslands = value; MarkDirty("RowIslands"); }
        }
        /// <summary>Whether to save/restore the grid moving state.</summary>
        [ClientName("moving")]
        public bool Moving
        {
            get { return _moving; }
            // Moving is the only flag here whose matching WebGridStateInfoDescription property is
            // a bool and not an object or array.
            set { _moving = value; MarkDirty("Moving"); }
        }
        /// <summary>Whether to save/restore the pivot configuration of the Grid</summary>
        [ClientName("pivotConfiguration")]
        public bool PivotConfiguration
        {
            get { return _pivotConfiguration; }
            // PivotConfiguration is the last flag. A new flag needs a field, a property with a
            // ClientName, and a Boolean entry in the metadata dictionary.
            set { _pivotConfiguration = value; MarkDirty("PivotConfiguration"); }
        }
    }
}
