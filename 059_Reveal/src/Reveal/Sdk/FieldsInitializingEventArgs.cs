namespace Reveal.Sdk
{
    using System.Collections.Generic;
    using Reveal.Sdk.Data;
    using System;

    /// <summary>
    /// Event Args for Fields Initializing Event
    /// </summary>
    public class FieldsInitializingEventArgs : EventArgs
    {
        /// <summary>
        /// The list is kept by reference, so in-place edits touch the caller's list, and the setter
        /// can swap in a new one.
        /// </summary>
        internal FieldsInitializingEventArgs(RVDataSourceItem dataSourceItem, List<RVField> fields, bool useCustomSort)
        {
            this.DataSourceItem = dataSourceItem;
            this.Fields = fields;
            // Starts from the value the caller passes; a handler may override it.
            this.UseCustomSort = useCustomSort;
        }

        public RVDataSourceItem DataSourceItem { get; }

        /// <summary>
        /// Gets or sets the fields.
        /// </summary>
        public List<RVField> Fields { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether to Use Custom Sort.
        /// </summary>
        public bool UseCustomSort { get; set; }
    }
}
