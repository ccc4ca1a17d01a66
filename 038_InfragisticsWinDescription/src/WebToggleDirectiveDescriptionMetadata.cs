/*
 * Builds ToggleDirective metadata once into a static dictionary shared by every context. On a
 * context's first pass, EnsureMetadata marks it seen and registers the two event-args metadata
 * classes named by the events. Register then adds a factory and the dictionary under
 * "WebToggleDirective", which is the string the description's Type returns.
 */
using System;
using System.Collections.Generic;
using Infragistics.Win.Description;

namespace Infragistics.Win.Description
{
	public class WebToggleDirectiveDescriptionMetadata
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
            
            // These run only when HasMetadata was false, after MarkSeen, so they run at most once
            // per context if the context keeps the mark.
            WebToggleViewEventArgsDescriptionMetadata.Register(context);
            WebToggleViewCancelableEventArgsDescriptionMetadata.Register(context);
        }

		internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            
            metadata["__qualifiedNameTS"] = "String:ToggleDirective";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            metadata["__skipSuffix"] = "Boolean";
            metadata["Id"] = "String";
            // Each of the five event entries is "EventRef::" followed by the event name and then
            // ":customEvent"; the keys match the MarkDirty names in the description.
            metadata["OpenedRef"] = "EventRef::opened:customEvent";
            metadata["OpeningRef"] = "EventRef::opening:customEvent";
            metadata["ClosedRef"] = "EventRef::closed:customEvent";
            metadata["ClosingRef"] = "EventRef::closing:customEvent";
            metadata["AppendedRef"] = "EventRef::appended:customEvent";
        }

        /// <summary>
        /// Register itself has no seen check, so calling it twice repeats both context calls.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            context.RegisterDescriptionConstructor("WebToggleDirective", () => new WebToggleDirectiveDescription());

            context.Register("WebToggleDirective", _metadata);
        }
    }
}
