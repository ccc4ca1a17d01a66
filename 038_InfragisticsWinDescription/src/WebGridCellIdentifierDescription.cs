/*
 * Describes the address of one grid cell by row ID, column ID and row index, and registers its
 * metadata and a factory with a TypeDescriptionContext. The metadata class fills its dictionary
 * once per process. It has no dependent types, so on the first visit to a context EnsureMetadata
 * only marks the dictionary as seen. Register always adds the factory and the metadata under
 * "WebGridCellIdentifier".
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.METrailReporting;





namespace Infragistics.Win.Description
{
    using Infragistics.Portable.Runtime;

    [DontHide]
    [DontObfuscate]
    public class WebGridCellIdentifierDescription : Description
    {
        public virtual string Type
        {
            get
            {
                return "WebGridCellIdentifier";
            }
        }

        /// <summary>
        /// The row is identified by a string, while the column is identified by an int. The
        /// metadata reflects this as "String" and "Number:int".
        /// </summary>
        private string _rowID;
        [ClientName("rowID")]
        public string RowID
        {
            get
            {
                return this._rowID;
            }
            set
            {
                this._rowID = value;
                this.MarkDirty("RowID");
            }
        }

        private int _columnID;
        [ClientName("columnID")]
        public int ColumnID
        {
            get
            {
                return this._columnID;
            }
            set
            {
                this._columnID = value;
                this.MarkDirty("ColumnID");
            }
        }

        private int _rowIndex;
        /// <summary>
        /// An int like ColumnID, so the default for a new description is 0 rather than null.
        /// </summary>
        [ClientName("rowIndex")]
        public int RowIndex
        {
            get
            {
                return this._rowIndex;
            }
            set
            {
                this._rowIndex = value;
                this.MarkDirty("RowIndex");
            }
        }


        /// <summary>
        /// The alias equals "__qualifiedNameTS" without its "String:" prefix. The metadata also
        /// carries a matching "__marshalByValue" key.
        /// </summary>
        [DontObfuscate]
        private static bool __marshalByValue = true;

        [DontObfuscate]
        private static string __marshalByValueAlias = "GridCellIdentifier";

    }

    public class WebGridCellIdentifierDescriptionMetadata
    {

        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;
            }

            // Nothing is registered after the mark, because this type refers to no other
            // description types.
            context.MarkSeen(_metadata);


        }

        /// <summary>
        /// Unlike the grid event types, this metadata omits the web component package and import
        /// keys. Only the qualified name, the by-value flag and the three properties are set.
        /// </summary>
        internal static void FillMetadata(Dictionary<string, string> metadata)
        {




            metadata["__qualifiedNameTS"] = "String:GridCellIdentifier";
            metadata["__marshalByValue"] = "Boolean";
            metadata["RowID"] = "String";
            metadata["ColumnID"] = "Number:int";
            metadata["RowIndex"] = "Number:int";


        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The factory returns a description whose ColumnID and RowIndex start at 0 and whose
            // RowID starts as null.
            context.RegisterDescriptionConstructor("WebGridCellIdentifier", () => { return new WebGridCellIdentifierDescription(); });
            context.Register("WebGridCellIdentifier", _metadata);

        }
    }
}
