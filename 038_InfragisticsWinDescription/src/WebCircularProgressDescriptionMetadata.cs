/*
 * Describes the circular progress type by extending the progress base table and registers it, with
 * a factory for WebCircularProgressDescription, under "WebCircularProgress". EnsureMetadata
 * registers no other types; WebCircularProgressDescriptionModule brings in the progress base
 * module before this registration.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebCircularProgressDescriptionMetadata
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
            // Base entries go in first so the four type-level keys below replace the base values;
            // the property entries come from the base table unchanged, as this type adds none of
            // its own.
            WebProgressBaseDescriptionMetadata.FillMetadata(metadata);
            metadata["__qualifiedNameTS"] = "String:CircularProgress";
            metadata["__tagNameWC"] = "String:igc-circular-progress";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebCircularProgress", () => { return new WebCircularProgressDescription(); });
            context.Register("WebCircularProgress", _metadata);
        }
    }
}
