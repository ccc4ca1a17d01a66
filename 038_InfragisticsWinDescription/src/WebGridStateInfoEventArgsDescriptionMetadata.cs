/*
 * Registers GridStateInfoEventArgs metadata, whose only property Detail holds a WebGridStateInfo,
 * under "WebGridStateInfoEventArgs" with a factory for its description class. The shared static
 * table is built once. EnsureMetadata marks it seen in the context and then registers
 * WebGridStateInfo, which brings in its whole set of dependent types, so one Register call here
 * also covers the nested state types.
 */
namespace Infragistics.Win.Description
{
    using System;
    using System.Collections.Generic;

    public class WebGridStateInfoEventArgsDescriptionMetadata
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
            //Dependency registrations
            WebGridStateInfoDescriptionMetadata.Register(context);
        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:GridStateInfoEventArgs";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // Like the other event args table, this one sets __marshalByValue but has no
            // __isPlainObject or __skipSuffix flag.
            metadata["__marshalByValue"] = "Boolean";
            metadata["Detail"] = "ExportedType:WebGridStateInfo";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebGridStateInfoEventArgs", () => new WebGridStateInfoEventArgsDescription());
            context.Register("WebGridStateInfoEventArgs", _metadata);
        }

    }
}
