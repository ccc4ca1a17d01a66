using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// Describes a row that hosts child grids. Layout refers to a row island, and registering this
    /// type registers that row island as well.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebChildGridRowDescription : Description
    {
        /// <summary>
        /// Layout for the child grids.
        /// </summary>
        private WebRowIslandDescription _layout = default(WebRowIslandDescription);
        /// <summary>
        /// Data for the child grids.
        /// </summary>
        private object _data = default(object);
        /// <summary>
        ///    The row index within the grid as if all rows are flattened.
        /// </summary>
        private double _index = default(double);
        /// <summary>
        ///    Determines whether the row is expanded.
        /// 
        /// Default value is false
        /// </summary>
        private bool _expanded = default(bool);
        /// <summary>
        /// Layout for the child grids.
        /// </summary>
        [ClientName("layout")]
        public WebRowIslandDescription Layout
        {
            get
            {
                return this._layout;
            }
            // Setters store the value, then mark the property dirty by its PascalCase name.
            set
            {
                this._layout = value;
                this.MarkDirty("Layout");
            }
        }
        /// <summary>
        /// Data for the child grids.
        /// </summary>
        [ClientName("data")]
        public object Data
        {
            get
            {
                return this._data;
            }
            set
            {
                this._data = value;
                this.MarkDirty("Data");
            }
        }
        /// <summary>
        ///    The row index within the grid as if all rows are flattened.
        /// </summary>
        [ClientName("index")]
        public double Index
        {
            get
            {
                return this._index;
            }
            set
            {
                // Index is stored as given. It counts rows in the flattened grid, so it does not
                // restart within a child grid.
                this._index = value;
                this.MarkDirty("Index");
            }
        }
        /// <summary>
        ///    Determines whether the row is expanded.
        /// 
        /// Default value is false
        /// </summary>
        [ClientName("expanded")]
        public bool Expanded
        {
            get
            {
                return this._expanded;
            }
            set
            {
                this._expanded = value;
                this.MarkDirty("Expanded");
            }
        }
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebChildGridRow&quot;</value>
        public virtual string Type
        {
            // Must equal the key "WebChildGridRow" used in the metadata registration.
            get { return "WebChildGridRow"; }
        }
        public WebChildGridRowDescription()
        { }
    }
}
