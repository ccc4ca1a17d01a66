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
    /// An internal class that provides the metadata for WebTreeSelectionChangeDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebTreeSelectionChangeDescriptionMetadata
    {

        /// <summary>
        /// Built once per process and shared by every context; the same instance is also the key
        /// that the seen-check tests.
        /// </summary>
        private static Dictionary<string, string> _metadata;

        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
            {
                _metadata = new Dictionary<string, string>();

				FillMetadata(_metadata);
            }

            // A repeat registration with the same context returns here; this type has no
            // dependencies to register.
            if (context.HasMetadata(_metadata))
            {
                return;
            }

            context.MarkSeen(_metadata);

        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// The part after the colon is the front-end type name; the part before it names the
			// kind of the value.
			metadata["__qualifiedNameTS"] = "String:TreeSelectionChange";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebTreeSelectionChangeDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The key must equal the Type string of WebTreeSelectionChangeDescription and the name
            // passed to Register below.
            context.RegisterDescriptionConstructor("WebTreeSelectionChange", () =>
            {
                return new WebTreeSelectionChangeDescription();
            });

            context.Register("WebTreeSelectionChange", _metadata);
        }
    }
}
