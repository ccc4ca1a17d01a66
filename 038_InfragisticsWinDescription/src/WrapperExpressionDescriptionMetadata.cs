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
    /// An internal class that provides the metadata for WrapperExpressionDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class WrapperExpressionDescriptionMetadata
    {

        /// <summary>
        /// Built once and shared; it holds both the inherited filter keys and this type's own keys.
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

            context.MarkSeen(_metadata);

			// Base filter metadata must also be known to the same context, since this map extends
			// it.
			FilterExpressionDescriptionMetadata.Register(context); 
        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// Base keys are added first, so any key written below replaces the inherited value.
			FilterExpressionDescriptionMetadata.FillMetadata(metadata);

			// InnerExpression takes any filter expression through the interface, while Expression
			// below is tied to the concrete type.
			metadata["InnerExpression"] = "ExportedType:IFilterExpression";
			metadata["Expression"] = "ExportedType:FilterExpression";
			metadata["PropertyName"] = "String";
		}

		/// <summary>
		/// Registers the metadata in the specified context so that WrapperExpressionDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            // No factory is registered here, because the abstract class cannot be constructed.
            EnsureMetadata(context);
            
            context.Register("WrapperExpression", _metadata);
        }
    }
}
