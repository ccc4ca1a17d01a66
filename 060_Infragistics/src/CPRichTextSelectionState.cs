/*
 * Reads the formatting state of the current selection from short keys in a JSON object and exposes
 * it as typed properties. Boolean and string values come straight from ResolveBoolForKey and
 * ResolveStringForKey. Alignment, paragraph style and relative size instead map short string codes
 * to enum values and fall back to a default for any other value.
 */
using System.Windows;

namespace Infragistics
{
	#region CPRichTextSelectionState

	public class CPRichTextSelectionState : CPJSONObject
	{
		
		#region Constructor

		public CPRichTextSelectionState()
		{
		} 
		#endregion

		#region State Properties

		#region Keys

		/// <summary>
		/// Short JSON property names for each piece of selection state; every property getter below
		/// looks up its value by one of these keys.
		/// </summary>
		public static string BoldKey = "b";
		public static string ItalicKey = "i";
		public static string UnderlineKey = "u";
		public static string StrikeThroughKey = "s";
		public static string AlignKey = "a";
		public static string FontStyleKey = "fs";
		public static string RelSizeKey = "rs";
		public static string ForeColorKey = "fc";
		public static string BackColorKey = "bc";
		public static string HasUrlKey = "hu";
		public static string CanEditUrlKey = "eu";
		public static string CanUndoKey = "cu";
		public static string CanRedoKey = "cr";
		public static string ListTypeKey = "l";
		public static string CanIndentListKey = "cil";
		public static string CanUnindentListKey = "col"; 

		#endregion

		public bool CanIndentList { get { return this.ResolveBoolForKey(CanIndentListKey); } }

		public bool CanUnindentList { get { return this.ResolveBoolForKey(CanUnindentListKey); } }

		public bool CanUndo { get { return this.ResolveBoolForKey(CanUndoKey); } }

		public bool CanRedo { get { return this.ResolveBoolForKey(CanRedoKey); } }

		public bool Bold { get { return this.ResolveBoolForKey(BoldKey); } }

		public bool Italic { get { return this.ResolveBoolForKey(ItalicKey); } }

		public bool Underline { get { return this.ResolveBoolForKey(UnderlineKey); } }

		public bool StrikeThrough { get { return this.ResolveBoolForKey(StrikeThroughKey); } }

		public string ForeColorAsString { get { return this.ResolveStringForKey(ForeColorKey); } }

		public string BackColorAsString { get { return this.ResolveStringForKey(BackColorKey); } }

		/// <summary>
		/// Only "r" and "c" are mapped; every other value yields Left, so "x" reads as Left.
		/// </summary>
		public TextAlignment Alignment
		{
			get
			{
				string alignStr = this.ResolveStringForKey(AlignKey);
				if ("r" == alignStr)
					return TextAlignment.Right;
				if ("c" == alignStr)
					return TextAlignment.Center;
				return TextAlignment.Left;
			}
		}

		/// <summary>
		/// Maps "pre", "h1", "h2" and "h3" to their styles; any other value, such as "p", falls
		/// back to Paragraph.
		/// </summary>
		public ParagraphStyle FontStyle 
		{ 
			get 
			{
				string fontStyleStr = this.ResolveStringForKey(FontStyleKey);
				if ("pre" == fontStyleStr)
					return ParagraphStyle.Monospaced;
				if ("h1" == fontStyleStr)
					return ParagraphStyle.Heading1;
				if ("h2" == fontStyleStr)
					return ParagraphStyle.Heading2;
				if ("h3" == fontStyleStr)
					return ParagraphStyle.Heading3;
				return ParagraphStyle.Paragraph;
			} 
		}

		/// <summary>
		/// Only "l" and "s" change the size; any other value reads as Medium.
		/// </summary>
		public RichTextRelativeFontSize RelativeSize
		{
			get
			{
				string relSizeStr = this.ResolveStringForKey(RelSizeKey);
				if ("l" == relSizeStr)
					return RichTextRelativeFontSize.Large;
				if ("s" == relSizeStr)
					return RichTextRelativeFontSize.Small;
				return RichTextRelativeFontSize.Medium;
			}
		}

		public bool HasUrl { get { return this.ResolveBoolForKey(HasUrlKey); } }

		public bool CanEditUrl { get { return this.ResolveBoolForKey(CanEditUrlKey); } }

		/// <summary>
		/// Compares the ListTypeKey value with a RichTextEditorDocument constant; IsNumberList does
		/// the same with another constant on that key.
		/// </summary>
		public bool IsBulletList
		{
			get
			{
				return RichTextEditorDocument.TypeBulletList == this.ResolveStringForKey(ListTypeKey);
			}
		}

		public bool IsNumberList
		{
			get
			{
				return RichTextEditorDocument.TypeNumberList == this.ResolveStringForKey(ListTypeKey);
			}
		} 
		#endregion
	} 
	#endregion
}
