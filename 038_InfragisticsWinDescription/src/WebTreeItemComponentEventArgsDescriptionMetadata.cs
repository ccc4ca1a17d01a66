using System;
using System.Collections.Generic;
using Infragistics.Portable;
using Infragistics.Portable.Presenters;
using Infragistics.Portable.Runtime;
using System.Runtime.Versioning;
using RuntimeServices = Infragistics.Portable.RuntimeServices;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// An internal class that provides the metadata for WebTreeItemComponentEventArgsDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebTreeItemComponentEventArgsDescriptionMetadata
    {

        /// <summary>
        /// Built once per process on first use and then shared by every context this class
        /// registers with.
        /// </summary>
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();

				// The map is filled before the seen-check below, so the same instance is both the
				// registration payload and the identity the context uses to detect repeats.
				FillMetadata(_metadata);
            }

            // A context that has already seen this map returns here, which stops registration from
            // recursing without end when types refer to each other.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            // Marked as seen before the dependency is registered, so a cycle back to this type
            // stops at the check above.
            context.MarkSeen(_metadata);

			// Detail refers to WebTreeItem, so its metadata must be known to the same context.
			WebTreeItemDescriptionMetadata.Register(context);        
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// The text before the first colon names the kind of the value, and the text after it
			// is the value, here the front-end type name.
			metadata["__qualifiedNameTS"] = "String:TreeItemComponentEventArgs";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
			metadata["__marshalByValue"] = "Boolean";
			// The name after the colon must match the type name that the tree item metadata
			// registers under.
			metadata["Detail"] = "ExportedType:WebTreeItem";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebTreeItemComponentEventArgsDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            // The key must match the Type string of the description and the name passed to
            // Register below, or instances cannot be rebuilt.
            context.RegisterDescriptionConstructor("WebTreeItemComponentEventArgs", () =>
            {
                return new WebTreeItemComponentEventArgsDescription();
            });

            context.Register("WebTreeItemComponentEventArgs", _metadata);
        }
    }
}
