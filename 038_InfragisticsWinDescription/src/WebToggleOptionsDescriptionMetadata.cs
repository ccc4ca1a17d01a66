/*
 * Supplies three fixed entries for the ToggleOptions description, built once into a static
 * dictionary shared by every context. Register ensures the dictionary exists, marks it seen for a
 * new context, and registers a factory and the dictionary under "WebToggleOptions".
 */
using System;
using System.Collections.Generic;
using Infragistics.Win.Description;

namespace Infragistics.Win.Description
{
	public class WebToggleOptionsDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;
        
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }

            // No dependent registrations follow MarkSeen, so this check only controls whether the
            // mark is set.
            if (context.HasMetadata(_metadata))
                return;

            context.MarkSeen(_metadata);
            
        }

		internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            
            metadata["__qualifiedNameTS"] = "String:ToggleOptions";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
        }

        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            context.RegisterDescriptionConstructor("WebToggleOptions", () => new WebToggleOptionsDescription());

            context.Register("WebToggleOptions", _metadata);
        }
    }
}
