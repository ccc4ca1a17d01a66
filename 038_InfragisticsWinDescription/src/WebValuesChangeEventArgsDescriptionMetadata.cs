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
    /// An internal class that provides the metadata for WebValuesChangeEventArgsDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebValuesChangeEventArgsDescriptionMetadata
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

            // Marked before the nested registration; that chain also registers the pivot values.
            context.MarkSeen(_metadata);

			WebValuesChangeDetailDescriptionMetadata.Register(context);        
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:ValuesChangeEventArgs";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			metadata["__marshalByValue"] = "Boolean";
			// The exported name must match the key that the detail metadata registers under.
			metadata["Detail"] = "ExportedType:WebValuesChangeDetail";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebValuesChangeEventArgsDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

            // The key must equal the Type string and the Register name below.
            context.RegisterDescriptionConstructor("WebValuesChangeEventArgs", () =>
            {
                return new WebValuesChangeEventArgsDescription();
            });

            context.Register("WebValuesChangeEventArgs", _metadata);
        }
    }
}
