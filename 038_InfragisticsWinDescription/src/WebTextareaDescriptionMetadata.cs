/*
 * Describes the Textarea element as a string-to-string dictionary that Register hands to a
 * TypeDescriptionContext along with a factory for WebTextareaDescription, both under
 * "WebTextarea". The dictionary is built once into a static field on the first EnsureMetadata call
 * and reused for every later context. On a context's first pass, EnsureMetadata marks the
 * dictionary seen and registers the two event-args metadata classes whose types the events use.
 */
using System;
using System.Collections.Generic;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	public class WebTextareaDescriptionMetadata
	{
		private static System.Collections.Generic.Dictionary<string, string> _metadata;

		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null)
			{
				_metadata = new System.Collections.Generic.Dictionary< string, string>();
				FillMetadata(_metadata);
			}

			// When the context already reports this dictionary, the return skips MarkSeen and both
			// dependent Register calls; the unconditional registration in Register still runs.
			if (context.HasMetadata(_metadata))
				return;

			// MarkSeen comes before the dependent calls, so any re-entry during them meets the
			// check above after the mark.
			context.MarkSeen(_metadata);

			WebComponentValueChangedEventArgsDescriptionMetadata.Register(context);
			VoidEventArgsDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:Textarea";
			metadata["__tagNameWC"] = "String:igc-textarea";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents";
			// Plain properties map to a type word such as "String", "Boolean" or "Number:double";
			// the enum-like ones use an ExportedType value plus "@stringUnion" and "@names" keys.
			metadata["Autocomplete"] = "String";
			metadata["Autocapitalize"] = "ExportedType:string:TextareaAutocapitalize";
			metadata["Autocapitalize@stringUnion"] = "WebComponents;React";
			metadata["Autocapitalize@names"] = "None;Off;On;Sentences;Words;Characters";
			metadata["InputMode"] = "ExportedType:string:TextareaInputMode";
			metadata["InputMode@stringUnion"] = "WebComponents;React";
			// InputMode lists eight names, split on semicolons, from "None" to "Numeric".
			metadata["InputMode@names"] = "None;Email;Search;Tel;Text;Url;Decimal;Numeric";
			metadata["Label"] = "String";
			metadata["MaxLength"] = "Number:double";
			metadata["MinLength"] = "Number:double";
			metadata["Outlined"] = "Boolean";
			metadata["Placeholder"] = "String";
			metadata["ReadOnly"] = "Boolean";
			metadata["Resize"] = "ExportedType:string:TextareaResize";
			metadata["Resize@stringUnion"] = "WebComponents;React";
			metadata["Resize@names"] = "None;Vertical;Auto";
			metadata["Rows"] = "Number:double";
			metadata["Value"] = "String";
			metadata["Spellcheck"] = "Boolean";
			metadata["Wrap"] = "ExportedType:string:TextareaWrap";
			metadata["Wrap@stringUnion"] = "WebComponents;React";
			metadata["Wrap@names"] = "Off;Hard;Soft";
			metadata["Disabled"] = "Boolean";
			metadata["Required"] = "Boolean";
			metadata["Name"] = "String";
			metadata["Invalid"] = "Boolean";
			// The four Ref keys take "EventRef::" values naming the input, change, focus and blur
			// events.
			metadata["InputRef"] = "EventRef::input";
			metadata["ChangeRef"] = "EventRef::change";
			metadata["FocusRef"] = "EventRef::focus";
			metadata["BlurRef"] = "EventRef::blur";

		}

		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);

			context.RegisterDescriptionConstructor("WebTextarea", () => new WebTextareaDescription());

			context.Register("WebTextarea", _metadata);
		}
	}
}
