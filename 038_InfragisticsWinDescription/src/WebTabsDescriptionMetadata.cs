/*
 * Builds the Tabs metadata dictionary once, in a static field, and hands that same instance to
 * each TypeDescriptionContext. Register first calls EnsureMetadata. It fills the dictionary on
 * first use and, for a context that does not yet report it, marks it seen and registers the
 * event-args metadata Tabs depends on. Register then adds a constructor and the dictionary under
 * "WebTabs".
 */
using System;
using System.Collections.Generic;

using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	public class WebTabsDescriptionMetadata
	{
		private static System.Collections.Generic.Dictionary<string, string> _metadata;

		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null)
			{
				_metadata = new System.Collections.Generic.Dictionary< string, string>();
				FillMetadata(_metadata);
			}

			// The dependent registration below runs only when this check is false, and it runs
			// after MarkSeen.
			if (context.HasMetadata(_metadata))
				return;

			context.MarkSeen(_metadata);

			WebTabComponentEventArgsDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:Tabs";
			metadata["__tagNameWC"] = "String:igc-tabs";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
			metadata["Alignment"] = "ExportedType:string:TabsAlignment";
			metadata["Alignment@stringUnion"] = "WebComponents;React";
			// An "@names" value is a semicolon list tied to the key before the @; Alignment gets
			// four names.
			metadata["Alignment@names"] = "Start;End;Center;Justify";
			metadata["Activation"] = "ExportedType:string:TabsActivation";
			metadata["Activation@stringUnion"] = "WebComponents;React";
			metadata["Activation@names"] = "Manual;Auto";
			metadata["ChangeRef"] = "EventRef::change";

		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);

			// EnsureMetadata must run first so that _metadata is not null when it is passed below.
			context.RegisterDescriptionConstructor("WebTabs", () => new WebTabsDescription());

			context.Register("WebTabs", _metadata);
		}
	}
}
