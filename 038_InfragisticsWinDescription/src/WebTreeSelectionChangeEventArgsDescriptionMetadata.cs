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
    /// An internal class that provides the metadata for WebTreeSelectionChangeEventArgsDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebTreeSelectionChangeEventArgsDescriptionMetadata
    {

        /// <summary>
        /// Created once and shared across contexts; the same instance is what HasMetadata checks.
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

            // Marked as seen before the nested registration, so cycles stop at the check above.
            context.MarkSeen(_metadata);

			// The detail registration in turn registers the tree item, so the whole chain reaches
			// this context through one call.
			WebTreeSelectionChangeDetailDescriptionMetadata.Register(context);        
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:TreeSelectionChangeEventArgs";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
			metadata["__marshalByValue"] = "Boolean";
			// The exported name must match the key that the detail metadata registers under.
			metadata["Detail"] = "ExportedType:WebTreeSelectionChangeDetail";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebTreeSelectionChangeEventArgsDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            // The factory key must equal the Type string and the name passed to Register below.
            context.RegisterDescriptionConstructor("WebTreeSelectionChangeEventArgs", () =>
            {
                return new WebTreeSelectionChangeEventArgsDescription();
            });

            context.Register("WebTreeSelectionChangeEventArgs", _metadata);
        }
    }
}
