using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// Grid clipboard settings. The metadata marks them as a plain object rather than an element,
    /// so they have no tag name.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebClipboardOptionsDescription : Description
    {
        /// <summary>
        ///    Determines whether clipboard functionality is enabled.
        /// 
        /// Default value is false
        /// </summary>
        private bool _enabled = default(bool);
        /// <summary>
        ///    Determines whether clipboard functionality copies the header of the column when copying multiple cells.
        /// </summary>
        private bool _copyHeaders = default(bool);
        /// <summary>
        ///    Determines whether clipboard functionality copies the formatted values of the cell when copying multiple cells.
        /// 
        /// Default value is false
        /// </summary>
        private bool _copyFormatters = default(bool);
        /// <summary>
        ///    Determines the separation between copied cell values.
        /// </summary>
        private string _separator = default(string);
        /// <summary>
        ///    Determines whether clipboard functionality is enabled.
        /// 
        /// Default value is false
        /// </summary>
        [ClientName("enabled")]
        public bool Enabled
        {
            get
            {
                return this._enabled;
            }
            set
            {
                // Enabled defaults to false, so copying stays off until it is set.
                this._enabled = value;
                this.MarkDirty("Enabled");
            }
        }
        /// <summary>
        ///    Determines whether clipboard functionality copies the header of the column when copying multiple cells.
        /// </summary>
        [ClientName("copyHeaders")]
        public bool CopyHeaders
        {
            get
            {
                return this._copyHeaders;
            }
            set
            {
                this._copyHeaders = value;
                this.MarkDirty("CopyHeaders");
            }
        }
        /// <summary>
        ///    Determines whether clipboard functionality copies the formatted values of the cell when copying multiple cells.
        /// 
        /// Default value is false
        /// </summary>
        [ClientName("copyFormatters")]
        public bool CopyFormatters
        {
            get
            {
                return this._copyFormatters;
            }
            set
            {
                this._copyFormatters = value;
                this.MarkDirty("CopyFormatters");
            }
        }
        /// <summary>
        ///    Determines the separation between copied cell values.
        /// </summary>
        [ClientName("separator")]
        public string Separator
        {
            get
            {
                return this._separator;
            }
            set
            {
                // A null separator is stored as is; no default separator is supplied here.
                this._separator = value;
                this.MarkDirty("Separator");
            }
        }
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebClipboardOptions&quot;</value>
        public virtual string Type
        {
            get { return "WebClipboardOptions"; }
        }
        public WebClipboardOptionsDescription()
        { }
    }
}
