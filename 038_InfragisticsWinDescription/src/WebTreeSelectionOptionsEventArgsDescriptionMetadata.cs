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
    /// An internal class that provides the metadata for WebTreeSelectionOptionsEventArgsDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebTreeSelectionOptionsEventArgsDescriptionMetadata
    {

        /// <summary>
        /// Built once and shared by every context; the same instance also keys the seen-check.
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

            // Marking comes before the nested registration so that a cycle back here returns
            // early.
            context.MarkSeen(_metadata);

			// Detail refers to WebTreeSelectionOptionsEventDetail, whose metadata must be present
			// in the same context.
			WebTreeSelectionOptionsEventDetailDescriptionMetadata.Register(context);        
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:TreeSelectionOptionsEventArgs";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
			// Unlike the other event-args maps, this one has no "__marshalByValue" entry, which
			// matches the class.
			metadata["Detail"] = "ExportedType:WebTreeSelectionOptionsEventDetail";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebTreeSelectionOptionsEventArgsDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            // The key must equal the Type string and the Register name below.
            context.RegisterDescriptionConstructor("WebTreeSelectionOptionsEventArgs", () =>
            {
                return new WebTreeSelectionOptionsEventArgsDescription();
            });

            context.Register("WebTreeSelectionOptionsEventArgs", _metadata);
        }
    }
}
