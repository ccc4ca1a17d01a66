/*
 * Builds Toast metadata once into a static dictionary, starting from the alert-like base entries
 * and then setting Toast's own names and tag. Register ensures the dictionary exists, marks it
 * seen for new contexts, and then registers a factory and the dictionary under "WebToast".
 */
using System;
using System.Collections.Generic;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	public class WebToastDescriptionMetadata
	{
		private static System.Collections.Generic.Dictionary<string, string> _metadata;

		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null)
			{
				_metadata = new System.Collections.Generic.Dictionary< string, string>();
				FillMetadata(_metadata);
			}

			if (context.HasMetadata(_metadata))
				return;

			context.MarkSeen(_metadata);
		}

		internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
		{
			// Called before the Toast lines so that any shared key ends with the Toast value,
			// since later indexer writes replace earlier ones.
			WebBaseAlertLikeDescriptionMetadata.FillMetadata(metadata);
			metadata["__qualifiedNameTS"] = "String:Toast";
			metadata["__tagNameWC"] = "String:igc-toast";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";

		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);

			context.RegisterDescriptionConstructor("WebToast", () => new WebToastDescription());

			context.Register("WebToast", _metadata);
		}
	}
}
