/*
 * Describes formatting applied to a text range: an offset, a length and a list of format strings,
 * kept through the backing store's key accessors so an instance can come from JSON or be built
 * directly, or be created from a comma-separated format string.
 */
using System;

namespace Infragistics
{
	public class CPRichTextFormattingBlock : BackingStoreObjectBase
	{
		CPList _formats;

		public CPRichTextFormattingBlock () : base()
		{

		}

		public CPRichTextFormattingBlock (CPJSONObject json)
			: base (json)
		{

		}

		public int Offset {
			get {
				return this.ResolveIntegerForKey ("o");
			}
			set {
				this.SetValueForKey ("o", value);
			}
		}

		public int Length {
			get {
				return this.ResolveIntegerForKey ("l");
			}
			set {
				this.SetValueForKey ("l", value);
			}
		}

		/// <summary>
		/// Exclusive end of the range, e.g. Offset 4 and Length 3 give 7.
		/// </summary>
		public int End {
			get {
				return Offset + Length;
			}
		}

		public CPList Formats {
			get {
				if (_formats == null) {
					_formats = this.ResolveListForKey ("f");
				}
				return _formats;
			}
			set {
				_formats = value;
				this.SetValueForKey ("f", _formats);
			}
		}

		public bool IsEqualTo (CPRichTextFormattingBlock other)
		{
			return Offset == other.Offset && Length == other.Length && ArrayUtility.CompareListOfStrings (Formats, other.Formats);
		}

		public static CPRichTextFormattingBlock Create (int offset, int length, string formats)
		{
			CPRichTextFormattingBlock result = new CPRichTextFormattingBlock ();
			result.Offset = offset;
			result.Length = length;
			// Splits the comma-separated formats, so "b,i" yields a two-entry list of "b" and "i".
			string [] components = NativeStringUtility.Split (formats, ",");
			CPList componentsList = new CPList ();
			for (int i = 0; i < components.Length; i++) {
				componentsList.Add (components [i]);
			}
			result.Formats = componentsList;
			return result;
		}
	}
}
