namespace Infragistics.Win.Description
{
    using System;
    using Infragistics.Portable.Runtime;

    /// <summary>
    /// The saved state of a single column, exchanged by value as ColumnState. Bool properties
    /// default to false and string or object ones default to null.
    /// </summary>
    [DontHide()]
    [DontObfuscateAttribute()]
    public class WebColumnStateDescription : Description
    {
        private bool _pinned;
        private bool _sortable;
        private bool _filterable;
        private bool _editable;
        private bool _sortingIgnoreCase;
        private bool _filteringIgnoreCase;
        /// <summary>
        /// HeaderClasses and HeaderGroupClasses are single strings, so any list of several classes
        /// has to be carried inside one string.
        /// </summary>
        private string _headerClasses;
        private string _headerGroupClasses;
        /// <summary>
        /// MaxWidth is a string, while Width is an object, so the two widths do not share a type.
        /// </summary>
        private string _maxWidth;
        private bool _groupable;
        private bool _movable;
        private bool _hidden;
        /// <summary>
        /// DataType is a string, but the metadata restricts it to the named GridColumnDataType
        /// values.
        /// </summary>
        private string _dataType;
        private bool _hasSummary;
        private string _field;
        /// <summary>
        /// Width is typed object, declared "Unknown" in the metadata, so both numbers and strings
        /// pass through unchanged.
        /// </summary>
        private object _width;
        private string _header;
        private bool _resizable;
        private bool _searchable;
        private bool _columnGroup;
        /// <summary>
        /// It is an untyped reference to the parent column. It is declared "Unknown", so no nested
        /// metadata is registered for it.
        /// </summary>
        private object _parent;
        private bool _disableHiding;

        /// <summary>
        /// The string must stay equal to the key used in
        /// WebColumnStateDescriptionMetadata.Register.
        /// </summary>
        public virtual string Type
        {
            get
            {
                return "WebColumnState";
            }
        }

        public WebColumnStateDescription()
        {
        }

        /// <summary>
        /// Whether the column is pinned.
        /// </summary>
        [ClientName("pinned")]
        public bool Pinned
        {
            get { return _pinned; }
            set { _pinned = value; MarkDirty("Pinned"); }
        }
        /// <summary>
        /// Whether the column is sortable.
        /// </summary>
        [ClientName("sortable")]
        public bool Sortable
        {
            get { return _sortable; }
            set { _sortable = value; MarkDirty("Sortable"); }
        }
        /// <summary>
        /// Whether the column is filterable.
        /// </summary>
        [ClientName("filterable")]
        public bool Filterable
        {
            get { return _filterable; }
            set { _filterable = value; MarkDirty("Filterable"); }
        }
        /// <summary>
        /// Whether the column is editable.
        /// </summary>
        [ClientName("editable")]
        public bool Editable
        {
            get { return _editable; }
            set { _editable = value; MarkDirty("Editable"); }
        }
        /// <summary>
        /// Whether to ignore case when sorting column data.
        /// </summary>
        [ClientName("sortingIgnoreCase")]
        public bool SortingIgnoreCase
        {
            get { return _sortingIgnoreCase; }
            set { _sortingIgnoreCase = value; MarkDirty("SortingIgnoreCase"); }
        }
        /// <summary>
        /// Whether to ignore case when filtering column data.
        /// </summary>
        [ClientName("filteringIgnoreCase")]
        public bool FilteringIgnoreCase
        {
            get { return _filteringIgnoreCase; }
            set { _filteringIgnoreCase = value; MarkDirty("FilteringIgnoreCase"); }
        }
        /// <summary>
        /// Classes to be applied to column headers
        /// </summary>
        [ClientName("headerClasses")]
        public string HeaderClasses
        {
            get { return _headerClasses; }
            set { _headerClasses = value; MarkDirty("HeaderClasses"); }
        }
        /// <summary>
        /// Classes to be applied to grouped column headers
        /// </summary>
        [ClientName("headerGroupClasses")]
        public string HeaderGroupClasses
        {
            get { return _headerGroupClasses; }
            set { _headerGroupClasses = value; MarkDirty("HeaderGroupClasses"); }
        }
        /// <summary>
        /// Max width for the column
        /// </summary>
        [ClientName("maxWidth")]
        public string MaxWidth
        {
            get { return _maxWidth; }
            set { _maxWidth = value; MarkDirty("MaxWidth"); }
        }
        /// <summary>
        /// Whether the column is groupable.
        /// </summary>
        [ClientName("groupable")]
        public bool Groupable
        {
            get { return _groupable; }
            set { _groupable = value; MarkDirty("Groupable"); }
        }
        /// <summary>
        /// Whether the column is movable.
        /// </summary>
        [ClientName("movable")]
        public bool Movable
        {
            get { return _movable; }
            set { _movable = value; MarkDirty("Movable"); }
        }
        /// <summary>
        /// Whether the column is hidden.
        /// </summary>
        [ClientName("hidden")]
        public bool Hidden
        {
            get { return _hidden; }
            set { _hidden = value; MarkDirty("Hidden"); }
        }
        /// <summary>
        /// The column's data type
        /// </summary>
        [ClientName("dataType")]
        public string DataType
        {
            get { return _dataType; }
            // Values are not checked here. A string outside the GridColumnDataType names is stored
            // as it is.
            set { _dataType = value; MarkDirty("DataType"); }
        }
        /// <summary>
        /// Whether the column contains a summary.
        /// </summary>
        [ClientName("hasSummary")]
        public bool HasSummary
        {
            get { return _hasSummary; }
            set { _hasSummary = value; MarkDirty("HasSummary"); }
        }
        /// <summary>
        /// The corresponding field value for the column.
        /// </summary>
        [ClientName("field")]
        public string Field
        {
            get { return _field; }
            set { _field = value; MarkDirty("Field"); }
        }
        /// <summary>
        /// The width of the column.
        /// </summary>
        [ClientName("width")]
        public object Width
        {
            get { return _width; }
            // The value is stored by reference as given, for example a number such as 120 or a
            // string.
            set { _width = value; MarkDirty("Width"); }
        }
        /// <summary>
        /// The header text of the column.
        /// </summary>
        [ClientName("header")]
        public string Header
        {
            get { return _header; }
            set { _header = value; MarkDirty("Header"); }
        }
        /// <summary>
        /// Whether the column is resizable.
        /// </summary>
        [ClientName("resizable")]
        public bool Resizable
        {
            get { return _resizable; }
            set { _resizable = value; MarkDirty("Resizable"); }
        }
        /// <summary>
        /// Whether the column is searchable.
        /// </summary>
        [ClientName("searchable")]
        public bool Searchable
        {
            get { return _searchable; }
            set { _searchable = value; MarkDirty("Searchable"); }
        }
        /// <summary>
        /// Whether the column is a column group.
        /// </summary>
        [ClientName("columnGroup")]
        public bool ColumnGroup
        {
            get { return _columnGroup; }
            set { _columnGroup = value; MarkDirty("ColumnGroup"); }
        }
        /// <summary>
        /// Returns the column parent object if present
        /// </summary>
        [ClientName("parent")]
        public object Parent
        {
            get { return _parent; }
            set { _parent = value; MarkDirty("Parent"); }
        }
        /// <summary>
        /// If true - the column is disabled from hiding.
        /// </summary>
        [ClientName("disableHiding")]
        public bool DisableHiding
        {
            get { return _disableHiding; }
            set { _disableHiding = value; MarkDirty("DisableHiding"); }
        }

        /// <summary>
        /// The alias "ColumnState" must match __qualifiedNameTS and the third part of the Columns
        /// array entry in WebGridStateInfo's metadata.
        /// </summary>
        [DontObfuscateAttribute()]
        private static bool __marshalByValue = true;
        [DontObfuscateAttribute()]
        private static string __marshalByValueAlias = "ColumnState";
    }
}
