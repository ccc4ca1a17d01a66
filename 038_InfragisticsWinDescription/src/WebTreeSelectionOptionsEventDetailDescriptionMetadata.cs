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
    /// An internal class that provides the metadata for WebTreeSelectionOptionsEventDetailDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebTreeSelectionOptionsEventDetailDescriptionMetadata
    {

        /// <summary>
        /// Built once and shared; the same instance is also what the seen-check tests.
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

            // The tree item metadata is registered after marking, so the NewSelection elements can
            // be created and serialized.
            context.MarkSeen(_metadata);
            WebTreeItemDescriptionMetadata.Register(context);

        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:TreeSelectionOptionsEventDetail";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
			metadata["__marshalByValue"] = "Boolean";
			// The value is a colon-separated list naming the kind and the element and collection
			// type names, unlike the array form used by the sibling detail type.
			metadata["NewSelection"] = "Collection:WebTreeItem:WebTreeItemCollection:WebTreeItem";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebTreeSelectionOptionsEventDetailDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The key must equal the Type string and the Register name below.
            context.RegisterDescriptionConstructor("WebTreeSelectionOptionsEventDetail", () =>
            {
                return new WebTreeSelectionOptionsEventDetailDescription();
            });

            context.Register("WebTreeSelectionOptionsEventDetail", _metadata);
        }
    }
}
