using System.Collections.Generic;
using Infragistics.Portable;
using Infragistics.Portable.Presenters;
using Infragistics.Portable.Runtime;
using System.Runtime.Versioning;
using RuntimeServices = Infragistics.Portable.RuntimeServices;

namespace Infragistics.Win.Description
{
    /// <summary>
    /// An internal class that provides the metadata for YearToDateExpressionDescription so that it can properly be serialized and deserialized on both sides of a WCF service.
    /// </summary>
    public class YearToDateExpressionDescriptionMetadata
    {

        /// <summary>
        /// Built once and shared; it holds only keys copied from the wrapper and filter maps.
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

            // Nothing is registered after marking, so the wrapper and filter metadata reach the
            // context only if registered elsewhere.
            context.MarkSeen(_metadata);

        }


		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// This type adds no keys of its own; changing the wrapper or filter maps changes this
			// map too.
			WrapperExpressionDescriptionMetadata.FillMetadata(metadata);
		}

		/// <summary>
		/// Registers the metadata in the specified context so that YearToDateExpressionDescription can be properly serialized and deserialized on both sides of a WCF service.
		/// </summary>
		/// <param name="context">The current type description context that the metadata is being sent to.</param>
		public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);
            // The key must equal the Type string and the name passed to Register below.
            context.RegisterDescriptionConstructor("YearToDateExpression", () =>
            {
                return new YearToDateExpressionDescription();
            });

            context.Register("YearToDateExpression", _metadata);
        }
    }
}
