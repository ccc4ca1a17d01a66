/*
 * Computes the narrowest width a rich text document can be laid out in. CalculateMinSize walks the
 * document with the base visitor, which tracks indents, lists and paragraph style. Each inline
 * styling visit sets a flag for its nested content and restores it afterwards. Each run adds the
 * width of one "W" in its current style, images add their clamped width, and rules and line breaks
 * add only the indent. The result is the largest of these values plus the indent in effect at that
 * point.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics
{
	/// <summary>
	/// A helper class for calculating the minimum width requested by a rich text document.
	/// </summary>
	public class RichTextDocumentMinSizeHelper : RichTextBuilder
	{
		/// <summary>
		/// Initializes a new <see cref="RichTextDocumentMinSizeHelper"/>
		/// </summary>
		public RichTextDocumentMinSizeHelper(string contextId)
			: base(contextId)
		{
			// Caches measured glyph widths by style key; entries persist across CalculateMinSize
			// calls on the same instance.
			_fontSizes = new CPDictionary();
		}

		public const string ContextManagerKey = "RichTextDocumentMinSizeHelper";

		public static RichTextDocumentMinSizeHelper Instance(string contextId)
		{
			object manager = CPContextManager.ResolveManager(contextId, ContextManagerKey);
			return (RichTextDocumentMinSizeHelper)manager;
		}


		/// <summary>
		/// Calculates and returns the minimum size 'box' requested by the document.
		/// </summary>
		/// <returns></returns>
		static public double CalculateMinSize(string contextId, RichTextDocument document, float paragraphFontSize, FontFamily paragraphFont, double limitWidth)
		{
			// One instance is shared per context, so each call resets the running maximum and
			// restores the previous paragraph font and size when the walk ends.
			RichTextDocumentMinSizeHelper instance = RichTextDocumentMinSizeHelper.Instance(contextId);
			FontFamily oldParagraphFont = instance.ParagraphFont;
			float oldParagraphFontSize = instance.ParagraphFontSize;
			// Without this reset, a wider earlier document would set a floor for every later
			// result.
			instance._size = 0;
			instance.ParagraphFont = paragraphFont;
			instance.ParagraphFontSize = paragraphFontSize;
			instance.LimitWidth = limitWidth;
			document.Blocks.Accept(instance);
			instance.ParagraphFont = oldParagraphFont;
			instance.ParagraphFontSize = oldParagraphFontSize;
			return instance._size;
		}

		protected void EnsureSize(double contentWidth)
		{
			// Example: a content width of 30 at a total indent of 40 yields 70. _size only ever
			// grows during a walk.
			double size = contentWidth + this.TotalIndent;
			if (size > _size) _size = size;
		}

		protected override void VisitParagraphOverride(RichTextParagraph paragraph)
		{
			paragraph.Inlines.Accept(this);
		}
		protected override void VisitHorizontalRuleOverride(RichTextHorizontalRule horizontalRule)
		{
			// A rule has no content width, but it still records its indent, so a rule at indent 40
			// forces at least 40.
			this.EnsureSize(0);
		}

		#region EnsureSize

		#region VisitInlineImage
		/// <summary>
		/// Renders a <see cref="RichTextInlineImage"/>
		/// </summary>
		/// <param name="image"></param>
		public override void VisitInlineImage(RichTextInlineImage image)
		{
			// Example: a preferred width of 500 with a limit of 300 and an indent of 40 clamps to
			// 260, which EnsureSize adds back up to 300.
			this.EnsureSize((int)GetImageWidth(image.LayoutWidth));
		}
		#endregion // VisitInlineImage

		#region VisitLineBreak

		/// <summary>
		/// Renders a <see cref="RichTextLineBreak"/>
		/// </summary>
		/// <param name="lineBreak"></param>
		public override void VisitLineBreak(RichTextLineBreak lineBreak)
		{
			this.EnsureSize(0);
		}
		#endregion // VisitLineBreak

		#endregion // EnsureSize

		#region Styling

		/// <summary>
		/// Renders a <see cref="RichTextBold"/>
		/// </summary>
		/// <param name="bold"></param>
		public override void VisitBold(RichTextBold bold)
		{
			// The previous value is restored instead of set to false, so a bold span nested inside
			// another bold span keeps the outer span bold after it exits.
			bool oldBold = _isBold;
			_isBold = true;
			base.VisitBold(bold);
			_isBold = oldBold;
		}

		/// <summary>
		/// Renders a <see cref="RichTextItalic"/>
		/// </summary>
		/// <param name="italic"></param>
		public override void VisitItalic(RichTextItalic italic)
		{
			bool oldItalic = _isItalic;
			_isItalic = true;
			base.VisitItalic(italic);
			_isItalic = oldItalic;
		}

		/// <summary>
		/// Renders a <see cref="RichTextStrikeThrough"/>
		/// </summary>
		/// <param name="strikeThrough"></param>
		public override void VisitStrikeThrough(RichTextStrikeThrough strikeThrough)
		{
			bool oldStrikeThrough = _isStrikeThrough;
			_isStrikeThrough = true;
			base.VisitStrikeThrough(strikeThrough);
			_isStrikeThrough = oldStrikeThrough;
		}

		/// <summary>
		/// Renders a <see cref="RichTextUnderline"/>
		/// </summary>
		/// <param name="underline"></param>
		public override void VisitUnderline(RichTextUnderline underline)
		{
			bool oldUnderline = _isUnderline;
			_isUnderline = true;
			base.VisitUnderline(underline);
			_isUnderline = oldUnderline;
		}

		/// <summary>
		/// Renders a <see cref="RichTextRelativeSize"/>
		/// </summary>
		/// <param name="relativeSize"></param>
		public override void VisitRelativeSize(RichTextRelativeSize relativeSize)
		{
			RichTextRelativeFontSize oldFontSize = _relativeSize;
			_relativeSize = relativeSize.RelativeSize;
			base.VisitRelativeSize(relativeSize);
			_relativeSize = oldFontSize;
		}
		#endregion // Styling

		#region Values

		private string GetFontSizeKey()
		{
			ParagraphStyle paraStyle = this.ParagraphStyle;

			// The key joins relative size, weight, font type, size and the italic, underline and
			// strike flags, so runs with identical styling share one measurement.
			string key = RichTextEditorDocument.GetRelativeSizeString(_relativeSize) + ";";

			key += GetFontWeight(paraStyle, _isBold) + ";";

			key += this.GetFontType(paraStyle) + ";";

			key += this.GetFontSize(paraStyle) + ";";

			if (_isItalic)
				key += "i;";
			if (_isUnderline)
				key += "u;";
			if (_isStrikeThrough)
				key += "s;";

			return key;
		}

		/// <summary>
		/// Measures text.
		/// </summary>
		/// <param name="text"></param>
		/// <returns></returns>
		protected double MeasureText(string text)
		{
			return this.MeasureTextHelper(
				text,
				_isBold,
				_isItalic,
				_isStrikeThrough,
				_isUnderline,
				this.ParagraphStyle);
		}


		public override void VisitRun(RichTextRun run)
		{
			string key = GetFontSizeKey();
			double w;
			if (NativeDictionaryUtility.ContainsKey(_fontSizes, key))
			{
				w = (double)_fontSizes[key];
			}
			else
			{
				// Only a single "W" is measured, never the run's own text, so the run's content
				// never changes the result, only its style.
				w = this.MeasureText("W");
				_fontSizes[key] = w;
			}
			EnsureSize(w);
		}

		#endregion // Values

		#region Data
		/// <summary>
		/// Widest indented content width found during the current walk.
		/// </summary>
		private double _size;
		private CPDictionary _fontSizes;
		
		private bool _isBold;
		private bool _isItalic;
		private bool _isStrikeThrough;
		private bool _isUnderline;
		private RichTextRelativeFontSize _relativeSize;

		#endregion // Data

	}
}
