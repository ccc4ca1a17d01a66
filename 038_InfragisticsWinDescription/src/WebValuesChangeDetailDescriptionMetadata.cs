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
    /// An internal class that provides the metadata for WebValuesChangeDetailDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebValuesChangeDetailDescriptionMetadata
    {

        /// <summary>
        /// Created once and shared across contexts; the same instance keys the seen-check.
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

            // Marked before the pivot value registration, so repeated or cyclic calls return
            // early.
            context.MarkSeen(_metadata);

			// Values holds pivot values, whose metadata must be registered in this context.
			WebPivotValueDescriptionMetadata.Register(context);        
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:ValuesChangeDetail";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			metadata["__marshalByValue"] = "Boolean";
			// The qualified name is used as given, with no suffix added.
			metadata["__skipSuffix"] = "Boolean";
			metadata["Values"] = "Array:WebPivotValueDescription:PivotValue";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebValuesChangeDetailDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            // The key must equal the Type string and the Register name below.
            context.RegisterDescriptionConstructor("WebValuesChangeDetail", () =>
            {
                return new WebValuesChangeDetailDescription();
            });

            context.Register("WebValuesChangeDetail", _metadata);
        }
    }
}
