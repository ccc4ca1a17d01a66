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
    /// An internal class that provides the metadata for WebValidatorHandlerDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebValidatorHandlerDescriptionMetadata
    {

        /// <summary>
        /// Built once per process and shared; it is also the identity the context uses to detect
        /// repeats.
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

            // This type has no dependencies to register after marking.
            context.MarkSeen(_metadata);

        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:ValidatorHandler";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			// Unlike the validation errors map, this one imports from the base web-components
			// package.
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebValidatorHandlerDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The key must equal the Type string and the Register name below.
            context.RegisterDescriptionConstructor("WebValidatorHandler", () =>
            {
                return new WebValidatorHandlerDescription();
            });

            context.Register("WebValidatorHandler", _metadata);
        }
    }
}
