/*
 * Supplies the checkbox base type's string table and registers it, with a factory for
 * WebCheckboxBaseDescription, under "WebCheckboxBase". The table is built once into a static
 * dictionary. For each context, the first pass marks it and registers the two event argument types
 * its events use. FillMetadata is also called by WebCheckboxDescriptionMetadata, which starts from
 * these entries.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebCheckboxBaseDescriptionMetadata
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

            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);
            WebComponentBoolValueChangedEventArgsDescriptionMetadata.Register(context);
            VoidEventArgsDescriptionMetadata.Register(context);
        }
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:CheckboxBase";
            metadata["__tagNameWC"] = "String:igc-checkbox-base";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
            metadata["Value"] = "String";
            metadata["Checked"] = "Boolean";
            // LabelPosition is typed as a named string type, and the two keys after it add
            // suffixed entries on the same property, each holding a semicolon-separated list; for
            // example, "Before;After" gives two names.
            metadata["LabelPosition"] = "ExportedType:string:CheckboxBaseLabelPosition";
            metadata["LabelPosition@stringUnion"] = "WebComponents;React";
            metadata["LabelPosition@names"] = "Before;After";
            metadata["Disabled"] = "Boolean";
            metadata["Required"] = "Boolean";
            metadata["Name"] = "String";
            metadata["Invalid"] = "Boolean";
            // Event properties map to "EventRef::" followed by the event name, matching the
            // changeRef, focusRef and blurRef properties on the description.
            metadata["ChangeRef"] = "EventRef::change";
            metadata["FocusRef"] = "EventRef::focus";
            metadata["BlurRef"] = "EventRef::blur";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebCheckboxBase", () => { return new WebCheckboxBaseDescription(); });
            context.Register("WebCheckboxBase", _metadata);
        }
    }
}
