/*
 * Supplies three fixed entries for the ThemeController description and registers them, with a
 * factory, under "WebThemeController". The dictionary is built once in a static field on first use
 * and shared by every context.
 */
using System;
using System.Collections.Generic;

using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	public class WebThemeControllerDescriptionMetadata
	{
		private static System.Collections.Generic.Dictionary<string, string> _metadata;

		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null)
			{
				_metadata = new System.Collections.Generic.Dictionary< string, string>();
				FillMetadata(_metadata);
			}

			// Nothing follows MarkSeen here, so this check only decides whether MarkSeen is called
			// for the context.
			if (context.HasMetadata(_metadata))
				return;

			context.MarkSeen(_metadata);
		}

		internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:ThemeController";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";

		}

		/// <summary>
		/// Register runs its two context calls every time, whatever the seen check returned.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);

			context.RegisterDescriptionConstructor("WebThemeController", () => new WebThemeControllerDescription());

			context.Register("WebThemeController", _metadata);
		}
	}
}
