/*
 * Describes the child grid row type as a property-keyed string table and registers it, with a
 * factory for WebChildGridRowDescription, under "WebChildGridRow". The static table is filled
 * once. For each context not yet holding it, EnsureMetadata marks it and registers the row island
 * metadata that the Layout entry refers to.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebChildGridRowDescriptionMetadata
    {
        private static System.Collections.Generic.Dictionary<string, string> _metadata;
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new System.Collections.Generic.Dictionary<string, string>();
                System.Collections.Generic.Dictionary<string, string> metadata = _metadata;
                FillMetadata(metadata);
            }

            // Returning here skips only the row island registration; Register still records the
            // constructor and table each time it runs.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);
            WebRowIslandDescriptionMetadata.Register(context);
        }
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:ChildGridRow";
            metadata["__tagNameWC"] = "String:igc-child-grid-row";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["Layout"] = "ExportedType:WebRowIsland";
            metadata["Data"] = "Unknown";
            // Index is a double-typed number, matching the double Index property on the
            // description.
            metadata["Index"] = "Number:double";
            metadata["Expanded"] = "Boolean";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebChildGridRow", () => { return new WebChildGridRowDescription(); });
            context.Register("WebChildGridRow", _metadata);
        }
    }
}
