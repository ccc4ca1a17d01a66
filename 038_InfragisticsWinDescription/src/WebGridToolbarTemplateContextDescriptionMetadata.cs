/*
 * Builds and registers the metadata for the grid toolbar template context. The dictionary is
 * filled once per process. On the first visit to a context, the metadata for the
 * WebGridBaseDirective type that the "Implicit" entry refers to is registered as well. Register
 * then adds a factory for WebGridToolbarTemplateContextDescription and the dictionary under
 * "WebGridToolbarTemplateContext".
 */
using Infragistics.Shared;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebGridToolbarTemplateContextDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);

            // This registers the type named by the "Implicit" entry below, so the referenced
            // directive is described in the same context.
            WebGridBaseDirectiveDescriptionMetadata.Register(context);


        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {

            // WebGridToolbarTemplateContextMetadata
            metadata["__qualifiedNameTS"] = "String:GridToolbarTemplateContext";

            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // The by-value flag is set in metadata, even though this class declares no description
            // fields of its own.
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            // The only property entry. "Implicit" is typed as an exported WebGridBaseDirective.
            metadata["Implicit"] = "ExportedType:WebGridBaseDirective";
        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The factory creates a WebGridToolbarTemplateContextDescription, a type this metadata
            // class does not define.
            context.RegisterDescriptionConstructor("WebGridToolbarTemplateContext", () => { return new WebGridToolbarTemplateContextDescription(); });
            context.Register("WebGridToolbarTemplateContext", _metadata);

        }

    }
}
