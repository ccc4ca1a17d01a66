using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// Chip description. RemoveRef and SelectRef hold references to handlers for the remove and
    /// select events.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebChipDescription : Description
    {
        /// <summary>
        /// Indicates whether the component is disabled
        /// </summary>
        private bool _disabled = default(bool);
        /// <summary>
        /// Indicates whether the component is removable
        /// </summary>
        private bool _removable = default(bool);
        /// <summary>
        /// Indicates whether the component is selectable
        /// </summary>
        private bool _selectable = default(bool);
        /// <summary>
        /// Indicates whether the component is selected
        /// </summary>
        private bool _selected = default(bool);
        /// <summary>
        /// The variant of the component
        /// </summary>
        private string _variant = default(string);
        /// <summary>
        /// The size of the component
        /// </summary>
        private string _size = default(string);
        /// <summary>
        /// These fields back RemoveRef and SelectRef; their dirty keys use the property names.
        /// </summary>
        private string _remove = default(string);
        private string _select = default(string);
        /// <summary>
        /// Indicates whether the component is disabled
        /// </summary>
        [ClientName("disabled")]
        public bool Disabled
        {
            get
            {
                return this._disabled;
            }
            set
            {
                this._disabled = value;
                this.MarkDirty("Disabled");
            }
        }
        /// <summary>
        /// Indicates whether the component is removable
        /// </summary>
        [ClientName("removable")]
        public bool Removable
        {
            get
            {
                return this._removable;
            }
            set
            {
                this._removable = value;
                this.MarkDirty("Removable");
            }
        }
        /// <summary>
        /// Indicates whether the component is selectable
        /// </summary>
        [ClientName("selectable")]
        public bool Selectable
        {
            get
            {
                return this._selectable;
            }
            set
            {
                // Selectable and Selected are stored independently; nothing here stops Selected
                // being true while Selectable is false.
                this._selectable = value;
                this.MarkDirty("Selectable");
            }
        }
        /// <summary>
        /// Indicates whether the component is selected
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
        /// The variant of the component
        /// </summary>
        [ClientName("variant")]
        public string Variant
        {
            get
            {
                return this._variant;
            }
            set
            {
                // Variant is a free string here, while the metadata lists Primary, Info, Success,
                // Warning and Danger as its names.
                this._variant = value;
                this.MarkDirty("Variant");
            }
        }
        /// <summary>
        /// The size of the component
        /// </summary>
        [ClientName("size")]
        public string Size
        {
            get
            {
                return this._size;
            }
            set
            {
                // The metadata maps Size to the shared type SizableComponentSize, with the names
                // Large, Small and Medium.
                this._size = value;
                this.MarkDirty("Size");
            }
        }
        /// <summary>
        /// NativeProperty marks this as an event hook; metadata links it to the client event
        /// "remove".
        /// </summary>
        [NativeProperty]
        [ClientName("removeRef")]
        public string RemoveRef
        {
            get
            {
                return this._remove;
            }
            set
            {
                this._remove = value;
                this.MarkDirty("RemoveRef");
            }
        }
        [NativeProperty]
        [ClientName("selectRef")]
        public string SelectRef
        {
            get
            {
                return this._select;
            }
            set
            {
                this._select = value;
                this.MarkDirty("SelectRef");
            }
        }
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebChip&quot;</value>
        public virtual string Type
        {
            get { return "WebChip"; }
        }
        public WebChipDescription()
        { }
    }
}
