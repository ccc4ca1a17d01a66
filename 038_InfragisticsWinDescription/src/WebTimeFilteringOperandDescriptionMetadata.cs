/*
 * Builds TimeFilteringOperand metadata by first copying the base date-time operand entries and
 * then adding its own. The result is kept in a static dictionary built once and shared by every
 * context. Register ensures it exists, marks it seen for a new context, and adds a factory and the
 * dictionary under "WebTimeFilteringOperand".
 */
using System;
using System.Collections.Generic;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	public class WebTimeFilteringOperandDescriptionMetadata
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
			// The base fill must come first: each key written after it replaces any value the base
			// wrote for the same key, because the indexer overwrites.
			WebBaseDateTimeFilteringOperandDescriptionMetadata.FillMetadata(metadata);
			metadata["__qualifiedNameTS"] = "String:TimeFilteringOperand";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			metadata["__skipSuffix"] = "Boolean";

		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);

			context.RegisterDescriptionConstructor("WebTimeFilteringOperand", () => new WebTimeFilteringOperandDescription());

			context.Register("WebTimeFilteringOperand", _metadata);
		}
	}
}
