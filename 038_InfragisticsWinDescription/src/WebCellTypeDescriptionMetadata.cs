/*
 * Describes the grid cell type as a string table keyed by property name and registers it, with a
 * factory for WebCellTypeDescription, under "WebCellType". EnsureMetadata fills the static table
 * once. For a context that has not yet seen the table, it marks it and registers the five types
 * its ExportedType entries refer to: column, row, grid, cell identifier and validation state.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebCellTypeDescriptionMetadata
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

            // An early return skips only the five dependency registrations; Register still adds
            // the constructor and table each time it runs.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            // The mark is set before the dependent types register, so if one of them leads back to
            // this type, the HasMetadata check can end the repeated pass.
            context.MarkSeen(_metadata);
            WebColumnDescriptionMetadata.Register(context);
            WebRowTypeDescriptionMetadata.Register(context);
            WebGridBaseDirectiveDescriptionMetadata.Register(context);
            WebGridCellIdentifierDescriptionMetadata.Register(context);
            WebGridValidationStateDescriptionMetadata.Register(context);
        }
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:CellType";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["__manageCollectionInMarkup"] = "Boolean";
            metadata["Value"] = "Unknown";
            metadata["EditValue"] = "Unknown";
            metadata["Selected"] = "Boolean";
            metadata["Active"] = "Boolean";
            metadata["Editable"] = "Boolean";
            metadata["EditMode"] = "Boolean";
            // ExportedType values name other registered type keys, and each one used here is
            // registered in EnsureMetadata; for example, Column points to WebColumn, which
            // WebColumnDescriptionMetadata registers.
            metadata["Column"] = "ExportedType:WebColumn";
            metadata["Row"] = "ExportedType:WebRowType";
            metadata["Grid"] = "ExportedType:WebGridBaseDirective";
            metadata["Id"] = "ExportedType:WebGridCellIdentifier";
            metadata["CellID"] = "Unknown";
            metadata["Validation"] = "ExportedType:WebGridValidationState";
            metadata["Readonly"] = "Boolean";
            metadata["Title"] = "Unknown";
            metadata["Width"] = "String";
            metadata["VisibleColumnIndex"] = "Number:double";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebCellType", () => { return new WebCellTypeDescription(); });
            context.Register("WebCellType", _metadata);
        }
    }
}
