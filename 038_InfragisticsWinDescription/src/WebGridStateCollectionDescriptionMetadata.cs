/*
 * Registers WebGridStateCollection, one child-grid entry of RowIslands, under that name with a
 * factory for WebGridStateCollectionDescription. EnsureMetadata fills the shared static table
 * once, marks it seen in the context and then registers WebGridStateInfo. WebGridStateInfo
 * registers this type again, which closes a loop between the two.
 */
namespace Infragistics.Win.Description
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// Registers the metadata for WebGridStateCollection, whose State property holds a
    /// WebGridStateInfo snapshot.
    /// </summary>
    public class WebGridStateCollectionDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }
            // This check ends the cycle between WebGridStateInfo and WebGridStateCollection, which
            // register each other.
            if (context.HasMetadata(_metadata)) return;
            // The marking happens before the dependency call. When WebGridStateInfo calls back
            // into this class, HasMetadata finds this table already marked and returns before
            // WebGridStateInfo is registered from here a second time.
            context.MarkSeen(_metadata);
            //Dependency registrations
            WebGridStateInfoDescriptionMetadata.Register(context);
        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:GridStateCollection";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__isPlainObject"] = "Boolean";
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["Id"] = "String";
            metadata["ParentRowID"] = "Unknown";
            // ExportedType gives the registered type name, which is the value returned by
            // WebGridStateInfoDescription.Type, not the C# class name.
            metadata["State"] = "ExportedType:WebGridStateInfo";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebGridStateCollection", () => new WebGridStateCollectionDescription());
            context.Register("WebGridStateCollection", _metadata);
        }

    }
}
