/*
 * Builds a string table describing the cell template context type and hands it, with a factory for
 * WebCellTemplateContextDescription, to a TypeDescriptionContext. Register drives the flow.
 * EnsureMetadata fills the shared static dictionary on first use. Then, unless the context already
 * reports that dictionary, it marks it and registers the WebCellType metadata that the Cell entry
 * points to. Register then adds the constructor and the table under the key
 * "WebCellTemplateContext".
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebCellTemplateContextDescriptionMetadata
    {
        /// <summary>
        /// Created on the first EnsureMetadata call and never replaced, so every context is handed
        /// this same dictionary instance.
        /// </summary>
        private static System.Collections.Generic.Dictionary<string, string> _metadata;
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new System.Collections.Generic.Dictionary<string, string>();
                System.Collections.Generic.Dictionary<string, string> metadata = _metadata;
                FillMetadata(metadata);
            }

            // Returning early skips only the dependency registration; Register below still adds
            // the constructor and table on every call.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);
            WebCellTypeDescriptionMetadata.Register(context);
        }
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:CellTemplateContext";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["Implicit"] = "Unknown";
            metadata["AdditionalTemplateContext"] = "Unknown";
            metadata["Cell"] = "ExportedType:WebCellType";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebCellTemplateContext", () => { return new WebCellTemplateContextDescription(); });
            context.Register("WebCellTemplateContext", _metadata);
        }
    }
}
