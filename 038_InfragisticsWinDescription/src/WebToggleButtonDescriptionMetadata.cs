/*
 * Builds ToggleButton metadata once into a static dictionary and shares that instance with every
 * context. Register calls EnsureMetadata, which fills the dictionary on first use and marks it
 * seen for a context that lacks it. Register then adds a factory and the dictionary under
 * "WebToggleButton".
 */
using System;
using System.Collections.Generic;
using Infragistics.Win.Description;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    public class WebToggleButtonDescriptionMetadata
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
                return;

            context.MarkSeen(_metadata);
            
        }

		internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            
            metadata["__qualifiedNameTS"] = "String:ToggleButton";
            metadata["__tagNameWC"] = "String:igc-toggle-button";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
            // These three keys match the names the description's setters pass to MarkDirty, and
            // their types match the property types there.
            metadata["Value"] = "String";
            metadata["Selected"] = "Boolean";
            metadata["Disabled"] = "Boolean";
        }

        public static void Register(TypeDescriptionContext context)
        {
            // Must run before the Register call below, or _metadata would still be null on the
            // first call.
            EnsureMetadata(context);

            context.RegisterDescriptionConstructor("WebToggleButton", () => new WebToggleButtonDescription());

            context.Register("WebToggleButton", _metadata);
        }
    }
}
