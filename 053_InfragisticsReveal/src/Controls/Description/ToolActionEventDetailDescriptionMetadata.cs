/*
 * Builds the ToolActionEventDetail metadata table and registers it with a factory on a
 * TypeDescriptionContext, using the same lazy static table and seen-marking pattern as the tool
 * action metadata classes.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    public class ToolActionEventDetailDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata = null;
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }
            if (context.HasMetadata(_metadata) == false)
                context.MarkSeen(_metadata);
        }
        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
            // No base fill call comes before these keys, which fits the description deriving
            // directly from Description.
            metadata["ActionId"] = "String";
            metadata["ActionType"] = "ExportedType:string:ToolActionType";
            // Twelve semicolon-separated names are paired with the ActionType key; the ActionType
            // property itself is a plain string and does not check its value against this list.
            metadata["ActionType@names"] = "Unknown;GroupHeader;Checkbox;IconButton;Label;NumberInput;Radio;Separator;IconMenu;Button;SubPanel;CheckboxList";
            metadata["IsModified"] = "Boolean";
            metadata["BoolValue"] = "Boolean";
            metadata["NumberValue"] = "Number:double";
            metadata["DateTimeValue"] = "Date";
            metadata["UntypedValueRef"] = "(w:UntypedValue,wf:UntypedValue)DataRef";

        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionEventDetailDescriptionMetadata.EnsureMetadata(context);

            // Each factory call returns a new ToolActionEventDetailDescription.
            context.RegisterDescriptionConstructor("ToolActionEventDetail", () => { return new ToolActionEventDetailDescription(); });
            context.Register("ToolActionEventDetail", ToolActionEventDetailDescriptionMetadata._metadata);
        }
    }
}
