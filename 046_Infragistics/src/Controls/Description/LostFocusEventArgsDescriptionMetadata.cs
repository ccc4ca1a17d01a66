namespace Infragistics.Controls.Description
{
    using System.Collections.Generic;

    /// <summary>
    /// Creates description metadata for serialization and code generation for LostFocusEventArgs.
    /// </summary>
    public class LostFocusEventArgsDescriptionMetadata
    {
        private static Dictionary<string, string> _metadata;

        /// <summary>
        /// The shared dictionary is built once per process, then each context records it as seen
        /// only if it has not already done so, so repeated registration does not mark twice.
        /// </summary>
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            // The null check is not synchronized, so concurrent first calls may each build a
            // dictionary.
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();
                FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);
        }

        internal static void FillMetadata(Dictionary<string, string> metadata)
        {
        }

        /// <summary>
        /// Registers the metadata for LostFocusEventArgs with the current runtime for serialization and code creation.
        /// </summary>
        /// <param name="context">The current TypeDescriptionContext for type registration.</param>
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
                        // The constructor is registered before the metadata, under the same type
                        // name.
                        context.RegisterDescriptionConstructor("LostFocusEventArgs", () => new LostFocusEventArgsDescription());
            context.Register("LostFocusEventArgs", _metadata);
        }
    }
}
