/*
 * Holds three registrations: the ToolActionCheckbox metadata table with its constructor, a module
 * entry point that forwards to it, and a ToolActionCheckboxInfo description with its own table and
 * constructor. Each metadata class keeps one static dictionary and builds it lazily from a base
 * fill method plus its own keys. It marks that dictionary seen on the context, then registers both
 * a factory lambda and the dictionary under the type name. Register must run EnsureMetadata first,
 * because the static field is null until then.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    public class ToolActionCheckboxDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata = null;
        /// <summary>
        /// The static table is built on the first call, while the field is null, and the same
        /// dictionary instance is then shared with every context it is registered on.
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
            // These keys mirror the property names that the description's setters pass to
            // MarkDirty.
            metadata["IsChecked"] = "Boolean";
            metadata["UncheckedBackgroundColor"] = "Brush";
            metadata["ActualUncheckedBackgroundColor"] = "Brush";
            metadata["CheckedBackgroundColor"] = "Brush";
            metadata["ActualCheckedBackgroundColor"] = "Brush";
            metadata["UncheckedBorderColor"] = "Brush";
            metadata["ActualUncheckedBorderColor"] = "Brush";
            metadata["CheckedBorderColor"] = "Brush";
            metadata["ActualCheckedBorderColor"] = "Brush";

        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            EnsureMetadata(context);

            // Each call of the factory returns a new ToolActionCheckboxDescription.
            context.RegisterDescriptionConstructor("ToolActionCheckbox", () => { return new ToolActionCheckboxDescription(); });
            context.Register("ToolActionCheckbox", _metadata);
        }
    }

    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionCheckboxDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            ToolActionCheckboxDescriptionMetadata.Register(context);
        }
    }

    
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionCheckboxInfoDescription : ToolActionInfoDescription
    {
        public ToolActionCheckboxInfoDescription()
        {
        }

        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static bool __marshalByValue = true;

        [global::System.Runtime.CompilerServices.DontObfuscate]
        private static string __marshalByValueAlias = "ToolActionCheckboxInfo";

        public override string Type
        {
            get { return "ToolActionCheckboxInfo"; }
        }

        private bool _isChecked;

        /// <summary>
        /// IsChecked is the only property the Info type adds on top of ToolActionInfoDescription,
        /// and its setter follows the same store-then-MarkDirty pattern.
        /// </summary>
        [global::System.Runtime.CompilerServices.ClientName("isChecked")]
        public bool IsChecked
        {
            get { return _isChecked; }
            set
            {
                _isChecked = value;
                this.MarkDirty("IsChecked");
            }
        }
    }

    public class ToolActionCheckboxInfoDescriptionMetadata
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
            // Starts from the ToolActionInfo base entries, not the ToolAction entries that the
            // non-Info table above uses.
            ToolActionInfoDescriptionMetadata.FillMetadata(metadata);
            metadata["IsChecked"] = "Boolean";
        }
        public static void Register(TypeDescriptionContext context)
        {
            // register all metadata with the context
            ToolActionCheckboxInfoDescriptionMetadata.EnsureMetadata(context);

            // This name, the Type property and the dictionary registration below all use
            // "ToolActionCheckboxInfo"; changing one without the others separates the factory from
            // its metadata.
            context.RegisterDescriptionConstructor("ToolActionCheckboxInfo", () => { return new ToolActionCheckboxInfoDescription(); });
            context.Register("ToolActionCheckboxInfo", ToolActionCheckboxInfoDescriptionMetadata._metadata);
        }
    }
}
