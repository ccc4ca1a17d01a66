/*
 * Builds a table describing the WebColumnState properties and registers it with a
 * TypeDescriptionContext under "WebColumnState", along with a factory that creates
 * WebColumnStateDescription. The table is a static dictionary filled on first use and shared by
 * every context. Register makes sure the table exists and is marked seen in the given context,
 * then registers the constructor and the table. It registers no other type, because every value is
 * a string, a boolean or Unknown.
 */
namespace Infragistics.Win.Description
{
    using System;
    using System.Collections.Generic;

    public class WebColumnStateDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

        /// <summary>
        /// Fills the shared table only on first use. If the context already reports this
        /// dictionary, the method returns early; otherwise it marks the dictionary. Register
        /// performs its two registrations either way.
        /// </summary>
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }
            if (context.HasMetadata(_metadata)) return;
            context.MarkSeen(_metadata);
        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // Keys that start with two underscores describe the type as a whole. The remaining 22
            // keys match the properties of WebColumnStateDescription by their C# names, and each
            // value names that property's kind.
            metadata["__qualifiedNameTS"] = "String:ColumnState";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__isPlainObject"] = "Boolean";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["__isTSPlainInterface"] = "Boolean";
            metadata["Pinned"] = "Boolean";
            metadata["Sortable"] = "Boolean";
            metadata["Filterable"] = "Boolean";
            metadata["Editable"] = "Boolean";
            metadata["SortingIgnoreCase"] = "Boolean";
            metadata["FilteringIgnoreCase"] = "Boolean";
            metadata["HeaderClasses"] = "String";
            metadata["HeaderGroupClasses"] = "String";
            metadata["MaxWidth"] = "String";
            metadata["Groupable"] = "Boolean";
            metadata["Movable"] = "Boolean";
            metadata["Hidden"] = "Boolean";
            // DataType is a plain string on the description class but is exported as
            // GridColumnDataType. The two @ keys add a semicolon-separated list of platforms and a
            // list of nine member names.
            metadata["DataType"] = "ExportedType:string:GridColumnDataType";
            metadata["DataType@stringUnion"] = "WebComponents;React";
            metadata["DataType@names"] = "String;Number;Boolean;Date;DateTime;Time;Currency;Percent;Image";
            metadata["HasSummary"] = "Boolean";
            metadata["Field"] = "String";
            metadata["Width"] = "Unknown";
            metadata["Header"] = "String";
            metadata["Resizable"] = "Boolean";
            metadata["Searchable"] = "Boolean";
            metadata["ColumnGroup"] = "Boolean";
            metadata["Parent"] = "Unknown";
            metadata["DisableHiding"] = "Boolean";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebColumnState", () => new WebColumnStateDescription());
            context.Register("WebColumnState", _metadata);
        }

    }
}
