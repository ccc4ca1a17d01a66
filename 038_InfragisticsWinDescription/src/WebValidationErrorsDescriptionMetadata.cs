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
    /// An internal class that provides the metadata for WebValidationErrorsDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebValidationErrorsDescriptionMetadata
    {

        /// <summary>
        /// Created once and shared across contexts; the same instance is the identity used by the
        /// seen-check.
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

            // This type has no nested types to register after marking.
            context.MarkSeen(_metadata);

        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:ValidationErrors";
			// This and the two import keys below place the type in the grids package rather than
			// the base web-components package.
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			// The qualified name is used as given, with no suffix added.
			metadata["__skipSuffix"] = "Boolean";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebValidationErrorsDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The key must equal the Type string and the name passed to Register below.
            context.RegisterDescriptionConstructor("WebValidationErrors", () =>
            {
                return new WebValidationErrorsDescription();
            });

            context.Register("WebValidationErrors", _metadata);
        }
    }
}
