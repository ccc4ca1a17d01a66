using System;

using Infragistics.Portable.Runtime;
using Infragistics.Portable.Runtime.Lang;
using Infragistics.Portable.Runtime.Utility;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// Checkbox description. It adds only Indeterminate; all other properties come from
    /// WebCheckboxBaseDescription.
    /// </summary>
    [DontHide]
    [DontObfuscate]
    public class WebCheckboxDescription : WebCheckboxBaseDescription
    {
        /// <summary>
        /// Indicates that the checked state is unknown
        /// </summary>
        private bool _indeterminate = default(bool);
        /// <summary>
        /// Gets the component type that this description is meant to create.
        /// </summary>
        /// <value>&quot;WebCheckbox&quot;</value>
        public override string Type
        {
            // Overrides the base value "WebCheckboxBase", so instances are matched to the
            // WebCheckbox metadata.
            get { return "WebCheckbox"; }
        }
        public WebCheckboxDescription()
        { }
        /// <summary>
        /// Indicates that the checked state is unknown
        /// </summary>
        [ClientName("indeterminate")]
        public bool Indeterminate
        {
            get
            {
                return this._indeterminate;
            }
            set
            {
                // Indeterminate is stored independently of Checked; the two are not kept in sync
                // here.
                this._indeterminate = value;
                this.MarkDirty("Indeterminate");
            }
        }
    }
}
