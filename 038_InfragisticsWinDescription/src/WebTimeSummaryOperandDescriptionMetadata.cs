/*
 * Builds TimeSummaryOperand metadata by layering its own entries over those of the summary operand
 * base. It keeps the result in a static dictionary filled once and shared across contexts.
 * Register ensures the dictionary exists, marks it seen for a new context, and registers a factory
 * and the dictionary under "WebTimeSummaryOperand".
 */
using System;
using System.Collections.Generic;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	public class WebTimeSummaryOperandDescriptionMetadata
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
			// The base entries are written first so that later lines overwrite any key the base
			// also sets.
			WebSummaryOperandDescriptionMetadata.FillMetadata(metadata);
			metadata["__qualifiedNameTS"] = "String:TimeSummaryOperand";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			metadata["__skipSuffix"] = "Boolean";

		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);

			context.RegisterDescriptionConstructor("WebTimeSummaryOperand", () => new WebTimeSummaryOperandDescription());

			context.Register("WebTimeSummaryOperand", _metadata);
		}
	}
}
