/*
 * Defines the Info form of the icon button tool action, with a tooltip delay and a flag for
 * opening its menu at start, plus the metadata class that registers it. Each setter stores the
 * value and passes its name to MarkDirty. The metadata class builds a table from the
 * ToolActionInfo base entries plus those two keys, and registers it with a factory under
 * "ToolActionIconButtonInfo".
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionIconButtonInfoDescription : ToolActionInfoDescription
    {
        public ToolActionIconButtonInfoDescription()
        {
        }

        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static bool __marshalByValue = true;

        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static string __marshalByValueAlias = "ToolActionIconButtonInfo";

        public override string Type
        {
            get { return "ToolActionIconButtonInfo"; }
        }

        /// <summary>
        /// This is separate from TooltipDelay on ToolActionIconButtonDescription; the two types
        /// hold their own values.
        /// </summary>
        private int _tooltipDelay = 0;

        [global::System.Runtime.CompilerServices.ClientName("tooltipDelay")]
        public int TooltipDelay
        {
            get { return _tooltipDelay; }
            set
            {
                _tooltipDelay = value;
                this.MarkDirty("TooltipDelay");
            }
        }

        /// <summary>
        /// Starts false, and any assignment, including false again, is marked dirty.
        /// </summary>
        private bool _isMenuOpenOnStart = false;

        [global::System.Runtime.CompilerServices.ClientName("isMenuOpenOnStart")]
        public bool IsMenuOpenOnStart
        {
            get { return _isMenuOpenOnStart; }
            set
            {
                _isMenuOpenOnStart = value;
                this.MarkDirty("IsMenuOpenOnStart");
            }
        }
    }

    public class ToolActionIconButtonInfoDescriptionMetadata
    {
        /// <summary>
        /// Built on the first EnsureMetadata call and reused afterwards for every context.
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
            ToolActionInfoDescriptionMetadata.FillMetadata(metadata);
            metadata["TooltipDelay"] = "Number:int";
            metadata["IsMenuOpenOnStart"] = "Boolean";
        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionIconButtonInfoDescriptionMetadata.EnsureMetadata(context);

            // Each factory call returns a new ToolActionIconButtonInfoDescription, and this name
            // must match its Type property.
            context.RegisterDescriptionConstructor("ToolActionIconButtonInfo", () => { return new ToolActionIconButtonInfoDescription(); });
            context.Register("ToolActionIconButtonInfo", ToolActionIconButtonInfoDescriptionMetadata._metadata);
        }
    }
}
