/*
 * Builds the metadata table for the ToolActionButton description and registers it on a
 * TypeDescriptionContext, together with a factory that creates ToolActionButtonDescription
 * instances; the module class forwards to that registration.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    public class ToolActionButtonDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata = null;
        /// <summary>
        /// Builds the shared static table on the first call, while the field is still null, and
        /// later calls reuse it. It then marks the table seen on the given context only when that
        /// context does not already report it, so repeated calls for one context do not mark it
        /// twice.
        /// </summary>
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
            // The base ToolAction entries go in first, so any key written below replaces a base
            // entry with the same name.
            ToolActionDescriptionMetadata.FillMetadata(metadata);
            metadata["DisplayType"] = "ExportedType:string:ToolActionButtonDisplayType";
            metadata["DisplayType@names"] = "Raised;Flat;Outlined";
            metadata["CornerRadius"] = "Number:double";

        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionButtonDescriptionMetadata.EnsureMetadata(context);

            context.RegisterDescriptionConstructor("ToolActionButton", () => { return new ToolActionButtonDescription(); });
            context.Register("ToolActionButton", ToolActionButtonDescriptionMetadata._metadata);
        }
    }

    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionButtonDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            ToolActionButtonDescriptionMetadata.Register(context);
        }
    }
}
