/*
 * Builds the ToolActionCheckboxList metadata table from the base ToolAction entries plus the
 * list's own keys, and registers it with a description factory on a TypeDescriptionContext; the
 * module class is the entry point that forwards to that registration.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    public class ToolActionCheckboxListDescriptionMetadata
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
            ToolActionDescriptionMetadata.FillMetadata(metadata);
            // These descriptor strings are stored as written, and this class does not interpret
            // them.
            metadata["DataSourceRef"] = "(w:ItemsSource,xam:ItemsSource,wf:ItemsSource)DataRef::object";
            metadata["SelectedMemberPath"] = "String";
            metadata["DataMemberPath"] = "String";
            metadata["PrimaryKey"] = "Array:string";
            // SelectedKeys is described as a collection, although the property itself is a plain
            // array of LayoutPrimaryKeyValueDescription.
            metadata["SelectedKeys"] = "Collection:LayoutPrimaryKeyValue:LayoutSelectedKeysCollection:LayoutPrimaryKeyValue";

        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionCheckboxListDescriptionMetadata.EnsureMetadata(context);

            // The constructor is registered before the metadata, the same order each metadata
            // class in these files uses.
            context.RegisterDescriptionConstructor("ToolActionCheckboxList", () => { return new ToolActionCheckboxListDescription(); });
            context.Register("ToolActionCheckboxList", ToolActionCheckboxListDescriptionMetadata._metadata);
        }
    }

    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionCheckboxListDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            ToolActionCheckboxListDescriptionMetadata.Register(context);
        }
    }
}
