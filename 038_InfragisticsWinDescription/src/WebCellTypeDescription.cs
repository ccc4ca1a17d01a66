using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// Property bag for a single grid cell. Every setter records its property name through
    /// MarkDirty, so only properties that were actually assigned count as changed.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebCellTypeDescription : Description
    {
        /// <summary>
        ///    The value of the cell
        /// 
        /// Default value is null
        /// </summary>
        private object _value = default(object);
        /// <summary>
        ///    The edited value of the cell when the cell is in edit mode
        /// 
        /// Default value is null
        /// </summary>
        private object _editValue = default(object);
        /// <summary>
        ///    The selected state of the cell
        /// 
        /// Default value is false
        /// </summary>
        private bool _selected = default(bool);
        /// <summary>
        ///    The active state of the cell
        /// 
        /// Default value is false
        /// </summary>
        private bool _active = default(bool);
        /// <summary>
        ///    The editable state of the cell
        /// 
        /// Default value is false
        /// </summary>
        private bool _editable = default(bool);
        /// <summary>
        ///    The state of the cell. If the cell is currently in edit mode this value is true; otherwise, it is false
        /// 
        /// Default value is false
        /// </summary>
        private bool _editMode = default(bool);
        /// <summary>
        ///    Gets the cell's column
        /// </summary>
        private WebColumnDescription _column = default(WebColumnDescription);
        /// <summary>
        ///    Gets the cell's row
        /// </summary>
        private WebRowTypeDescription _row = default(WebRowTypeDescription);
        /// <summary>
        /// Unlike the fields above, this field and the next four carry no summary. Their meaning is
        /// given only by the client names on their properties.
        /// </summary>
        private WebGridBaseDirectiveDescription _grid = default(WebGridBaseDirectiveDescription);
        private WebGridCellIdentifierDescription _id = default(WebGridCellIdentifierDescription);
        private object _cellID = default(object);
        private WebGridValidationStateDescription _validation = default(WebGridValidationStateDescription);
        private bool _readonly = default(bool);
        /// <summary>
        ///    The cell's title
        /// 
        /// Default value is null
        /// </summary>
        private object _title = default(object);
        /// <summary>
        ///    The width of the cell
        /// </summary>
        private string _width = default(string);
        /// <summary>
        ///    The visible column index of the cell
        /// </summary>
        private double _visibleColumnIndex = default(double);
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebCellType&quot;</value>
        public virtual string Type
        {
            // This string must equal the key used in WebCellTypeDescriptionMetadata.Register;
            // designers match descriptions to metadata by this name.
            get { return "WebCellType"; }
        }
        public WebCellTypeDescription()
        { }
        /// <summary>
        ///    The value of the cell
        /// 
        /// Default value is null
        /// </summary>
        [ClientName("value")]
        public object Value
        {
            get
            {
                return this._value;
            }
            set
            {
                // The field is stored before MarkDirty runs, so anything reacting to the dirty
                // mark sees the new value. Assigning the same value still marks the property
                // dirty.
                this._value = value;
                // The name passed to MarkDirty must match the metadata key "Value", not the client
                // name "value".
                this.MarkDirty("Value");
            }
        }
        /// <summary>
        ///    The edited value of the cell when the cell is in edit mode
        /// 
        /// Default value is null
        /// </summary>
        [ClientName("editValue")]
        public object EditValue
        {
            get
            {
                return this._editValue;
            }
            set
            {
                this._editValue = value;
                this.MarkDirty("EditValue");
            }
        }
        /// <summary>
        ///    The selected state of the cell
        /// 
        /// Default value is false
        /// </summary>
        [ClientName("selected")]
        public bool Selected
        {
            get
            {
                return this._selected;
            }
            set
            {
                this._selected = value;
                this.MarkDirty("Selected");
            }
        }
        /// <summary>
        ///    The active state of the cell
        /// 
        /// Default value is false
        /// </summary>
        [ClientName("active")]
        public bool Active
        {
            get
            {
                return this._active;
            }
            set
            {
                this._active = value;
                this.MarkDirty("Active");
            }
        }
        /// <summary>
        ///    The editable state of the cell
        /// 
        /// Default value is false
        /// </summary>
        [ClientName("editable")]
        public bool Editable
        {
            get
            {
                return this._editable;
            }
            set
            {
                this._editable = value;
                this.MarkDirty("Editable");
            }
        }
        /// <summary>
        ///    The state of the cell. If the cell is currently in edit mode this value is true; otherwise, it is false
        /// 
        /// Default value is false
        /// </summary>
        [ClientName("editMode")]
        public bool EditMode
        {
            get
            {
                return this._editMode;
            }
            set
            {
                this._editMode = value;
                this.MarkDirty("EditMode");
            }
        }
        /// <summary>
        ///    Gets the cell's column
        /// </summary>
        [ClientName("column")]
        public WebColumnDescription Column
        {
            get
            {
                return this._column;
            }
            set
            {
                // Only the reference is stored; the column description is not copied.
                this._column = value;
                this.MarkDirty("Column");
            }
        }
        /// <summary>
        ///    Gets the cell's row
        /// </summary>
        [ClientName("row")]
        public WebRowTypeDescription Row
        {
            get
            {
                return this._row;
            }
            set
            {
                this._row = value;
                this.MarkDirty("Row");
            }
        }
        /// <summary>
        /// Grid, Id and Validation hold descriptions of types that WebCellTypeDescriptionMetadata
        /// registers before this type, so their metadata is available when a cell is serialized.
        /// </summary>
        [ClientName("grid")]
        public WebGridBaseDirectiveDescription Grid
        {
            get
            {
                return this._grid;
            }
            set
            {
                this._grid = value;
                this.MarkDirty("Grid");
            }
        }
        [ClientName("id")]
        public WebGridCellIdentifierDescription Id
        {
            get
            {
                return this._id;
            }
            set
            {
                this._id = value;
                this.MarkDirty("Id");
            }
        }
        /// <summary>
        /// CellID is typed object and registered as "Unknown", so no type conversion is described
        /// for it.
        /// </summary>
        [ClientName("cellID")]
        public object CellID
        {
            get
            {
                return this._cellID;
            }
            set
            {
                this._cellID = value;
                this.MarkDirty("CellID");
            }
        }
        [ClientName("validation")]
        public WebGridValidationStateDescription Validation
        {
            get
            {
                return this._validation;
            }
            set
            {
                this._validation = value;
                this.MarkDirty("Validation");
            }
        }
        /// <summary>
        /// The client name "readonly" is lowercase, unlike the PascalCase property name used as the
        /// dirty key.
        /// </summary>
        [ClientName("readonly")]
        public bool Readonly
        {
            get
            {
                return this._readonly;
            }
            set
            {
                this._readonly = value;
                this.MarkDirty("Readonly");
            }
        }
        /// <summary>
        ///    The cell's title
        /// 
        /// Default value is null
        /// </summary>
        [ClientName("title")]
        public object Title
        {
            get
            {
                return this._title;
            }
            set
            {
                this._title = value;
                this.MarkDirty("Title");
            }
        }
        /// <summary>
        ///    The width of the cell
        /// </summary>
        [ClientName("width")]
        public string Width
        {
            get
            {
                return this._width;
            }
            set
            {
                // Width is kept as a string, so it is passed on as given and unit suffixes are not
                // parsed here.
                this._width = value;
                this.MarkDirty("Width");
            }
        }
        /// <summary>
        ///    The visible column index of the cell
        /// </summary>
        [ClientName("visibleColumnIndex")]
        public double VisibleColumnIndex
        {
            get
            {
                return this._visibleColumnIndex;
            }
            // A double is used to match the "Number:double" metadata tag, even though the value is
            // an index.
            set
            {
                // No range check is made here; negative or fractional values are stored as given.
                this._visibleColumnIndex = value;
                this.MarkDirty("VisibleColumnIndex");
            }
        }
        /// <summary>
        /// Determines how components will be serialized to markup.
        /// </summary>
        [DontObfuscate]
        private static bool __marshalByValue = true;
        /// <summary>
        /// Gets the type of TypeScript file that this metadata should be rendered into.  This allows for global or partial descriptions.
        /// </summary>
        [DontObfuscate]
        private static string __marshalByValueAlias = "CellType";
    }
}
