/*
 * Builds the ToolActionIconButton metadata table from the base ToolAction entries plus ten numeric
 * keys, and registers it with a description factory on a TypeDescriptionContext; the module class
 * forwards to that registration.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    public class ToolActionIconButtonDescriptionMetadata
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
            // Called first, so that a key written below with the same name as a base entry
            // replaces the base value.
            ToolActionDescriptionMetadata.FillMetadata(metadata);
            // Number:int here and Number:double below follow the int and double property types on
            // ToolActionIconButtonDescription.
            metadata["TooltipDelay"] = "Number:int";
            metadata["ActualTooltipDelay"] = "Number:int";
            metadata["ContentPaddingLeft"] = "Number:double";
            metadata["ActualContentPaddingLeft"] = "Number:double";
            metadata["ContentPaddingTop"] = "Number:double";
            metadata["ActualContentPaddingTop"] = "Number:double";
            metadata["ContentPaddingRight"] = "Number:double";
            metadata["ActualContentPaddingRight"] = "Number:double";
            metadata["ContentPaddingBottom"] = "Number:double";
            metadata["ActualContentPaddingBottom"] = "Number:double";

        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionIconButtonDescriptionMetadata.EnsureMetadata(context);

            // Register relies on EnsureMetadata having run above; without it, _metadata would
            // still be null when passed to context.Register.
            context.RegisterDescriptionConstructor("ToolActionIconButton", () => { return new ToolActionIconButtonDescription(); });
            context.Register("ToolActionIconButton", ToolActionIconButtonDescriptionMetadata._metadata);
        }
    }

    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionIconButtonDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            // The module adds nothing of its own and only forwards the context.
            ToolActionIconButtonDescriptionMetadata.Register(context);
        }
    }
}
