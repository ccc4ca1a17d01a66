using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// Shared base for checkbox-like components. Event hooks are kept as string references and
    /// marked as native properties.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebCheckboxBaseDescription : Description
    {
        /// <summary>
        /// The value to store if checked
        /// </summary>
        private string _value = default(string);
        /// <summary>
        /// Indicates whether the component is in checked state
        /// </summary>
        private bool _checked = default(bool);
        /// <summary>
        /// Specifies if the label should be positioned before or after the checkbox
        /// </summary>
        private string _labelPosition = default(string);
        /// <summary>
        /// Whether the checkbox is disabled
        /// </summary>
        private bool _disabled = default(bool);
        /// <summary>
        /// Whether the checkbox is required
        /// </summary>
        private bool _required = default(bool);
        /// <summary>
        /// The component name
        /// </summary>
        private string _name = default(string);
        /// <summary>
        /// Whether the checkbox is marked as invalid
        /// </summary>
        private bool _invalid = default(bool);
        /// <summary>
        /// The field names drop the "Ref" suffix, but the properties and dirty keys keep it, as in
        /// "ChangeRef".
        /// </summary>
        private string _change = default(string);
        private string _focus = default(string);
        private string _blur = default(string);
        /// <summary>
        /// The value to store if checked
        /// 
        /// </summary>
        [ClientName("value")]
        public string Value
        {
            get
            {
                return this._value;
            }
            set
            {
                this._value = value;
                this.MarkDirty("Value");
            }
        }
        /// <summary>
        /// Indicates whether the component is in checked state
        /// </summary>
        [ClientName("checked")]
        public bool Checked
        {
            get
            {
                return this._checked;
            }
            set
            {
                this._checked = value;
                this.MarkDirty("Checked");
            }
        }
        /// <summary>
        /// Specifies if the label should be positioned before or after the checkbox
        /// </summary>
        [ClientName("labelPosition")]
        public string LabelPosition
        {
            // LabelPosition is a plain string, but the metadata limits it to the names "Before"
            // and "After".
            get
            {
                return this._labelPosition;
            }
            set
            {
                this._labelPosition = value;
                this.MarkDirty("LabelPosition");
            }
        }
        /// <summary>
        /// Whether the checkbox is disabled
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
        /// Whether the checkbox is required
        /// </summary>
        [ClientName("required")]
        public bool Required
        {
            get
            {
                return this._required;
            }
            set
            {
                this._required = value;
                this.MarkDirty("Required");
            }
        }
        /// <summary>
        /// The component name
        /// </summary>
        [ClientName("name")]
        public string Name
        {
            get
            {
                return this._name;
            }
            set
            {
                this._name = value;
                this.MarkDirty("Name");
            }
        }
        /// <summary>
        /// Whether the checkbox is marked as invalid
        /// </summary>
        [ClientName("invalid")]
        public bool Invalid
        {
            get
            {
                return this._invalid;
            }
            set
            {
                this._invalid = value;
                this.MarkDirty("Invalid");
            }
        }
        /// <summary>
        /// The string names a handler for the client "change" event and is not itself the handler.
        /// The metadata tag "EventRef::change" links the two.
        /// </summary>
        [NativeProperty]
        [ClientName("changeRef")]
        public string ChangeRef
        {
            get
            {
                return this._change;
            }
            set
            {
                this._change = value;
                // The dirty key is "ChangeRef", the property name, and not the field name _change.
                this.MarkDirty("ChangeRef");
            }
        }
        [NativeProperty]
        [ClientName("focusRef")]
        public string FocusRef
        {
            get
            {
                return this._focus;
            }
            set
            {
                this._focus = value;
                this.MarkDirty("FocusRef");
            }
        }
        [NativeProperty]
        [ClientName("blurRef")]
        public string BlurRef
        {
            get
            {
                return this._blur;
            }
            set
            {
                this._blur = value;
                this.MarkDirty("BlurRef");
            }
        }
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebCheckboxBase&quot;</value>
        public virtual string Type
        {
            // Virtual so derived descriptions such as WebCheckboxDescription can report their own
            // type name.
            get { return "WebCheckboxBase"; }
        }
        public WebCheckboxBaseDescription()
        { }
    }
}
