/*
 * Defines the Info form of the checkbox list tool action and its metadata registration. The
 * description stores a data source reference, a data member path, a selected member path and the
 * primary key field names, and each setter passes its property name to MarkDirty. The metadata
 * class builds a matching table on top of the ToolActionInfo base entries and registers it with a
 * factory under "ToolActionCheckboxListInfo".
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionCheckboxListInfoDescription : ToolActionInfoDescription
    {
        public ToolActionCheckboxListInfoDescription()
        {
        }

        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static bool __marshalByValue = true;

        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static string __marshalByValueAlias = "ToolActionCheckboxListInfo";

        public override string Type
        {
            get { return "ToolActionCheckboxListInfo"; }
        }

        /// <summary>
        /// Unlike the fields of ToolActionCheckboxListDescription, these have no explicit
        /// initializer, but as reference fields they still start null.
        /// </summary>
        private string _dataSourceRef;

        [global::System.Runtime.CompilerServices.ClientName("dataSourceRef")]
        public string DataSourceRef
        {
            get { return _dataSourceRef; }
            set
            {
                _dataSourceRef = value;
                this.MarkDirty("DataSourceRef");
            }
        }

        private string _dataMemberPath;

        [global::System.Runtime.CompilerServices.ClientName("dataMemberPath")]
        public string DataMemberPath
        {
            get { return _dataMemberPath; }
            set
            {
                _dataMemberPath = value;
                this.MarkDirty("DataMemberPath");
            }
        }

        private string _selectedMemberPath;

        [global::System.Runtime.CompilerServices.ClientName("selectedMemberPath")]
        public string SelectedMemberPath
        {
            get { return _selectedMemberPath; }
            set
            {
                _selectedMemberPath = value;
                this.MarkDirty("SelectedMemberPath");
            }
        }

        private string[] _primaryKey;

        [global::System.Runtime.CompilerServices.ClientName("primaryKey")]
        public string[] PrimaryKey
        {
            get { return _primaryKey; }
            // Stores the caller's array reference, so edits to its elements after assignment are
            // not marked dirty.
            set
            {
                _primaryKey = value;
                this.MarkDirty("PrimaryKey");
            }
        }
    }

    /// <summary>
    /// Holds its own static table for the Info type, separate from the ToolActionCheckboxList
    /// table, so a change to one does not affect the other.
    /// </summary>
    public class ToolActionCheckboxListInfoDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata = null;
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }
            if (context.HasMetadata(_metadata) == false)
                context.MarkSeen(_metadata);
        }
        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // The four keys below line up with the four properties of
            // ToolActionCheckboxListInfoDescription and with the names their setters pass to
            // MarkDirty.
            ToolActionInfoDescriptionMetadata.FillMetadata(metadata);
            metadata["DataSourceRef"] = "(w:ItemsSource,xam:ItemsSource,wf:ItemsSource)DataRef::object";
            metadata["DataMemberPath"] = "String";
            metadata["SelectedMemberPath"] = "String";
            metadata["PrimaryKey"] = "Array:string";
        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionCheckboxListInfoDescriptionMetadata.EnsureMetadata(context);

            // Must use the same name that the description's Type property returns; otherwise the
            // factory and the metadata would sit under a different key than the one the type
            // reports.
            context.RegisterDescriptionConstructor("ToolActionCheckboxListInfo", () => { return new ToolActionCheckboxListInfoDescription(); });
            context.Register("ToolActionCheckboxListInfo", ToolActionCheckboxListInfoDescriptionMetadata._metadata);
        }
    }
}
