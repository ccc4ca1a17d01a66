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
    /// An internal class that provides the metadata for WebValuesChangeDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WebValuesChangeDescriptionMetadata
    {

        /// <summary>
        /// Built once and shared; the same instance is also the identity that HasMetadata checks.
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

            // Marked before the nested registration so that cycles stop at the check above.
            context.MarkSeen(_metadata);

			// Values holds pivot values, so their metadata must be present in the same context.
			WebPivotValueDescriptionMetadata.Register(context);        
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:ValuesChange";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			// Plain-object kind here, where the detail and event-args siblings use marshal by
			// value instead.
			metadata["__isPlainObject"] = "Boolean";
			metadata["__skipSuffix"] = "Boolean";
			// Element descriptions are WebPivotValueDescription, and each element maps to
			// PivotValue on the front end.
			metadata["Values"] = "Array:WebPivotValueDescription:PivotValue";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WebValuesChangeDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The factory key, the Type string and the Register name must all be the same string.
            context.RegisterDescriptionConstructor("WebValuesChange", () =>
            {
                return new WebValuesChangeDescription();
            });

            context.Register("WebValuesChange", _metadata);
        }
    }
}
