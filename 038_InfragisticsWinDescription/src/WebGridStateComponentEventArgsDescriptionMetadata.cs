/*
 * Registers GridStateComponentEventArgs metadata under "WebGridStateComponentEventArgs" along with
 * a factory for its description class. As in the other metadata classes, the static table is
 * filled once and shared. EnsureMetadata marks the table seen in the context before it registers
 * WebGridStateDescription, which is the type of Detail.
 */
namespace Infragistics.Win.Description
{
    using System;
    using System.Collections.Generic;

    public class WebGridStateComponentEventArgsDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }
            // Once the context reports this table, a second Register call skips the dependency
            // registration but still repeats the constructor and metadata registrations inside
            // Register.
            if (context.HasMetadata(_metadata)) return;
            context.MarkSeen(_metadata);
            //Dependency registrations
            WebGridStateDescriptionMetadata.Register(context);
        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:GridStateComponentEventArgs";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // This table has no __isPlainObject or __skipSuffix flag, unlike the state info
            // tables.
            metadata["__marshalByValue"] = "Boolean";
            metadata["Detail"] = "ExportedType:WebGridState";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebGridStateComponentEventArgs", () => new WebGridStateComponentEventArgsDescription());
            context.Register("WebGridStateComponentEventArgs", _metadata);
        }

    }
}
