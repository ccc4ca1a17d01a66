/*
 * Builds metadata for the cancelable toggle-view event arguments once into a static dictionary and
 * shares it across contexts. On a context's first pass, EnsureMetadata marks the dictionary seen
 * and registers the detail type's metadata. Register then adds a factory and the dictionary under
 * "WebToggleViewCancelableEventArgs", the string the description's Type property returns.
 */
using System;
using System.Collections.Generic;
using Infragistics.Win.Description;

namespace Infragistics.Win.Description
{
	public class WebToggleViewCancelableEventArgsDescriptionMetadata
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
            
            // The detail metadata is registered here because the Detail entry below names that
            // type.
            WebToggleViewCancelableEventArgsDetailDescriptionMetadata.Register(context);
        }

		internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            
            metadata["__qualifiedNameTS"] = "String:ToggleViewCancelableEventArgs";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // The entry sits beside the static __marshalByValue field that the description class
            // declares with the value true.
            metadata["__marshalByValue"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            // The value names WebToggleViewCancelableEventArgsDetail, the same string the detail
            // description's Type returns.
            metadata["Detail"] = "ExportedType:WebToggleViewCancelableEventArgsDetail";
        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            context.RegisterDescriptionConstructor("WebToggleViewCancelableEventArgs", () => new WebToggleViewCancelableEventArgsDescription());

            context.Register("WebToggleViewCancelableEventArgs", _metadata);
        }
    }
}
