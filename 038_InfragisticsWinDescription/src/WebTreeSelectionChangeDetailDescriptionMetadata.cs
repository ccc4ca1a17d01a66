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
    /// An internal class that provides the metadata for WebTreeSelectionChangeDetailDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebTreeSelectionChangeDetailDescriptionMetadata
    {

        /// <summary>
        /// Shared across contexts and filled only once; it also serves as the identity that the
        /// seen-check tests.
        /// </summary>
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();

				FillMetadata(_metadata);
            }

            if (context.HasMetadata(_metadata))
            {
                return;
            }

            // Marking comes before registering the dependency, so the seen-check cuts off cycles.
            context.MarkSeen(_metadata);

			// NewSelection holds tree items, so the item metadata must be known in the same
			// context.
			WebTreeItemDescriptionMetadata.Register(context);        
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:TreeSelectionChangeDetail";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
			metadata["__marshalByValue"] = "Boolean";
			metadata["__skipSuffix"] = "Boolean";
			// Element descriptions are WebTreeItemDescription, and each element maps to TreeItem
			// on the front end.
			metadata["NewSelection"] = "Array:WebTreeItemDescription:TreeItem";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebTreeSelectionChangeDetailDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            // The factory key, the Type string and the Register name must all be the same string.
            context.RegisterDescriptionConstructor("WebTreeSelectionChangeDetail", () =>
            {
                return new WebTreeSelectionChangeDetailDescription();
            });

            context.Register("WebTreeSelectionChangeDetail", _metadata);
        }
    }
}
