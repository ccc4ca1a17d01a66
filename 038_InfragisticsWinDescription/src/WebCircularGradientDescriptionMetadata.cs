/*
 * Describes the circular gradient color band type and registers it, with a factory for
 * WebCircularGradientDescription, under "WebCircularGradient". The static table is built on first
 * use. For each new context, EnsureMetadata only marks it, since none of its entries refers to
 * another exported type.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebCircularGradientDescriptionMetadata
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
        }
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["__qualifiedNameTS"] = "String:CircularGradient";
            metadata["__tagNameWC"] = "String:igc-circular-gradient";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
            // Offset is typed as a string, not a number, matching the string Offset property on
            // the description.
            metadata["Offset"] = "String";
            metadata["Color"] = "String";
            // Opacity is a double-typed number.
            metadata["Opacity"] = "Number:double";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebCircularGradient", () => { return new WebCircularGradientDescription(); });
            context.Register("WebCircularGradient", _metadata);
        }
    }
}
