/*
 * Defines the Info form of the group header tool action, which adds no properties of its own
 * beyond its type name, and a metadata class that registers it. The table it builds holds only the
 * ToolActionInfo base entries, registered under "ToolActionGroupHeaderInfo" with a factory that
 * creates new instances.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionGroupHeaderInfoDescription : ToolActionInfoDescription
    {
        public ToolActionGroupHeaderInfoDescription()
        {
        }
        
        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static bool __marshalByValue = true;

        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static string __marshalByValueAlias = "ToolActionGroupHeaderInfo";

        public override string Type
        {
            get { return "ToolActionGroupHeaderInfo"; }
        }
    }

    public class ToolActionGroupHeaderInfoDescriptionMetadata
    {
        /// <summary>
        /// This is still its own static dictionary instance, even though all its contents come from
        /// the base fill; the other Info tables are built separately.
        /// </summary>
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
            // Any key added here would also need a matching property, with the same MarkDirty
            // name, on ToolActionGroupHeaderInfoDescription.
            ToolActionInfoDescriptionMetadata.FillMetadata(metadata);
        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionGroupHeaderInfoDescriptionMetadata.EnsureMetadata(context);

            context.RegisterDescriptionConstructor("ToolActionGroupHeaderInfo", () => { return new ToolActionGroupHeaderInfoDescription(); });
            context.Register("ToolActionGroupHeaderInfo", ToolActionGroupHeaderInfoDescriptionMetadata._metadata);
        }
    }
}
