/*
 * Registers metadata for GridStateOptions under "WebGridStateOptions" with a factory for
 * WebGridStateOptionsDescription. GridStateOptions is a set of boolean switches that choose which
 * parts of the grid state are saved and restored. The static table is filled once and shared by
 * every context. EnsureMetadata marks it seen but registers no dependencies, since every property
 * is a boolean.
 */
namespace Infragistics.Win.Description
{
    using System;
    using System.Collections.Generic;

    public class WebGridStateOptionsDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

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
            metadata["__qualifiedNameTS"] = "String:GridStateOptions";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // There is no __marshalByValue entry here, which fits WebGridStateOptionsDescription
            // declaring no such static field, unlike the state classes.
            metadata["__isPlainObject"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            // Each of the 15 option keys matches a WebGridStateInfo property of the same name, but
            // here every value is Boolean.
            metadata["Columns"] = "Boolean";
            metadata["Filtering"] = "Boolean";
            metadata["AdvancedFiltering"] = "Boolean";
            metadata["Sorting"] = "Boolean";
            metadata["GroupBy"] = "Boolean";
            metadata["Paging"] = "Boolean";
            metadata["CellSelection"] = "Boolean";
            metadata["RowSelection"] = "Boolean";
            metadata["ColumnSelection"] = "Boolean";
            metadata["RowPinning"] = "Boolean";
            metadata["PinningConfig"] = "Boolean";
            metadata["Expansion"] = "Boolean";
            metadata["RowIslands"] = "Boolean";
            metadata["Moving"] = "Boolean";
            metadata["PivotConfiguration"] = "Boolean";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebGridStateOptions", () => new WebGridStateOptionsDescription());
            context.Register("WebGridStateOptions", _metadata);
        }

    }
}
