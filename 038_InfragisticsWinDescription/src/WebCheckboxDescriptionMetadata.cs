/*
 * Describes the checkbox type by extending the base checkbox table and registers it, with a
 * factory for WebCheckboxDescription, under "WebCheckbox". Unlike the base, EnsureMetadata
 * registers no dependent types; WebCheckboxDescriptionModule registers the base module first.
 */
using System;
using System.Collections.Generic;
namespace Infragistics.Win.Description
{
    public class WebCheckboxDescriptionMetadata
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
            // Base entries are copied in first so the assignments below overwrite the shared keys;
            // for example, __qualifiedNameTS ends as "String:Checkbox", not "String:CheckboxBase",
            // while ChangeRef and the other base properties stay.
            Infragistics.Win.Description.WebCheckboxBaseDescriptionMetadata.FillMetadata(metadata);
            metadata["__qualifiedNameTS"] = "String:Checkbox";
            metadata["__tagNameWC"] = "String:igc-checkbox";
            metadata["__skipModuleRegisterWebComponents"] = "Boolean";
            metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
            // Indeterminate is the only property key this table adds to the base set.
            metadata["Indeterminate"] = "Boolean";
        }
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            context.RegisterDescriptionConstructor("WebCheckbox", () => { return new WebCheckboxDescription(); });
            context.Register("WebCheckbox", _metadata);
        }
    }
}
