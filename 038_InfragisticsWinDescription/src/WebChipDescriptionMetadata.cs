/*
 * Describes the chip type and registers its table, with a factory for WebChipDescription, under
 * "WebChip". The table is built once into a static dictionary. For a context not yet holding it,
 * EnsureMetadata marks it and registers the boolean value-changed event argument type.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebChipDescriptionMetadata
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
        }
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:Chip";
            metadata["__tagNameWC"] = "String:igc-chip";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
            metadata["Disabled"] = "Boolean";
            metadata["Removable"] = "Boolean";
            metadata["Selectable"] = "Boolean";
            metadata["Selected"] = "Boolean";
            // Variant carries both a string-union entry and a names list of five
            // semicolon-separated values, from Primary to Danger.
            metadata["Variant"] = "ExportedType:string:ChipVariant";
            metadata["Variant@stringUnion"] = "WebComponents;React";
            metadata["Variant@names"] = "Primary;Info;Success;Warning;Danger";
            // Size points to a shared named string type and adds only a names list of three
            // entries, with no string-union entry.
            metadata["Size"] = "ExportedType:string:SizableComponentSize";
            metadata["Size@names"] = "Large;Small;Medium";
            // RemoveRef and SelectRef map to the remove and select events, matching the removeRef
            // and selectRef properties on the description.
            metadata["RemoveRef"] = "EventRef::remove";
            metadata["SelectRef"] = "EventRef::select";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebChip", () => { return new WebChipDescription(); });
            context.Register("WebChip", _metadata);
        }
    }
}
