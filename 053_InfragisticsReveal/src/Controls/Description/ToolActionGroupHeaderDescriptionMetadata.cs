/*
 * Builds the ToolActionGroupHeader metadata table by adding the two icon color keys to the base
 * ToolAction entries, and registers it with a description factory; the module class forwards to
 * that registration.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    public class ToolActionGroupHeaderDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata = null;
        /// <summary>
        /// The first call fills the static dictionary. Later calls reuse it and only mark it seen
        /// on a context that does not yet have it.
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
            ToolActionDescriptionMetadata.FillMetadata(metadata);
            metadata["ActualBackIconColor"] = "Brush";
            metadata["BackIconColor"] = "Brush";

        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionGroupHeaderDescriptionMetadata.EnsureMetadata(context);

            // The constructor registration and the metadata registration use the same type name
            // string, which must equal the description's Type value.
            context.RegisterDescriptionConstructor("ToolActionGroupHeader", () => { return new ToolActionGroupHeaderDescription(); });
            context.Register("ToolActionGroupHeader", ToolActionGroupHeaderDescriptionMetadata._metadata);
        }
    }

    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionGroupHeaderDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            ToolActionGroupHeaderDescriptionMetadata.Register(context);
        }
    }
}
