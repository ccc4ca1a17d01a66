/*
 * Describes the grid clipboard options type and registers it, with a factory for
 * WebClipboardOptionsDescription, under "WebClipboardOptions". The static table is filled once.
 * For each new context, EnsureMetadata only marks it, because its four properties are booleans or
 * a string with no dependent types.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebClipboardOptionsDescriptionMetadata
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

            // If the context already holds this table, the mark is skipped, yet Register still
            // adds the constructor and table again.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);
        }
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:ClipboardOptions";
            metadata["__packageNameWC"] = "String:grids";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // This table flags __isPlainObject where the cell type's table flags __marshalByValue;
            // both share the grids package and import keys.
            metadata["__isPlainObject"] = "Boolean";
            metadata["__skipSuffix"] = "Boolean";
            metadata["Enabled"] = "Boolean";
            metadata["CopyHeaders"] = "Boolean";
            metadata["CopyFormatters"] = "Boolean";
            metadata["Separator"] = "String";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebClipboardOptions", () => { return new WebClipboardOptionsDescription(); });
            context.Register("WebClipboardOptions", _metadata);
        }
    }
}
