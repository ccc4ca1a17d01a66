using System.Collections.Generic;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Media;
using System.Globalization;

namespace Infragistics
{
    /// <summary>
    /// A base visitor for walking a rich text document while tracking paragraph, list and indent state.
    /// </summary>
    public class RichTextBuilder : RichTextElementVisitor
    {
        #region Initializers

        /// <summary>
        /// Initializes a new <see cref="RichTextBuilder"/>
        /// </summary>
        public RichTextBuilder(string contextId)
        {
            // The context id is used on every theme lookup, so a builder measures against the
            // theme registered for that id.
            _contextId = contextId;
        }
		#endregion // Initializers

		#region Public
		/// <summary>
		/// Returns the ContextId value
		/// </summary>
		public string ContextId
		{
			get { return _contextId; }
		}

		/// <summary>
		/// Gets the current theme.
		/// </summary>
		public CPTheme CurrentTheme
		{
			get { return ThemeManager.Theme(_contextId); }
		}

		/// <summary>
		/// Gets or sets the limit width (container width)
		/// </summary>
		internal double LimitWidth
		{
			get { return _limitWidth; }
			set { _limitWidth = value; }
		}

		/// <summary>
		/// Gets or sets the paragraph font size in use.
		/// </summary>
		internal float ParagraphFontSize
		{
			get { return _paragraphFontSize; }
			set { _paragraphFontSize = value; }
		}

		/// <summary>
		/// Gets or sets the paragraph font in use.
		/// </summary>
		internal FontFamily ParagraphFont
		{
			get { return _paragraphFont; }
			set { _paragraphFont = value; }
		}

		internal static double IndentWidth
		{
			get { return NativeUIUtility.Utility().Densify(IndentWidthNoDensify); }
		}

		internal static double IndentWidthNoDensify
		{
			get { return 40.0; }
		}

		/// <summary>
		/// A block for image click.
		/// </summary>
		public ObjectBoolBlock ClickImageCallback { get; set; }

		/// <summary>
		/// A block for mention click.
		/// </summary>
		public ObjectBlock ClickMentionCallback { get; set; }

		public IntBlock InvalidateCharacterBlock { get; set; }
		#endregion // Public

        #region Private Protected

		/// <summary>
		/// Returns the paragraph style we are in.
		/// </summary>
		public ParagraphStyle ParagraphStyle
		{
			get { return _paragraphStyle; }
			protected set { _paragraphStyle = value; }
		}

		/// <summary>
		/// Returns the current indent.
		/// </summary>
		public double CurrentIndent
		{
			get {
				if (_blocks.Count > 0)
				{
					RichTextBlock lastBlock = (RichTextBlock)_blocks[_blocks.Count - 1];
					if (lastBlock.Indent > 0)
					{
						// Indent is a level count, not a width; e.g. level 2 gives 2 *
						// IndentWidth, which is 80 before densifying.
						return lastBlock.Indent * IndentWidth;
					}
				}
				return 0;
			}
		}

		public double TotalIndent
		{
			get { return _totalIndent; }
			private set { _totalIndent = value; }
		}

		/// <summary>
		/// EnterBlock and ExitBlock must run in matching pairs around a block; the indent added on
		/// entry is read back from the same last block on exit.
		/// </summary>
		private void EnterBlock(RichTextBlock block)
		{
			_blocks.Add(block);
			// Add must come first so CurrentIndent reads the indent of the block being entered
			// rather than its parent.
			TotalIndent += this.CurrentIndent;
		}

		private void ExitBlock(RichTextBlock block)
		{
			// Subtract before Remove, while the block is still last, so exactly the amount added
			// on entry is taken back.
			TotalIndent -= this.CurrentIndent;
			_blocks.Remove(block);
		}
		#endregion // Private Protected

		#region Overrides
		/// <summary>
		/// Renders a <see cref="RichTextHorizontalRule"/>
		/// </summary>
		/// <param name="horizontalRule"></param>
		public sealed override void VisitHorizontalRule(RichTextHorizontalRule horizontalRule)
		{
			this.EnterBlock(horizontalRule);
			this.VisitHorizontalRuleOverride(horizontalRule);
			this.ExitBlock(horizontalRule);
		}
		protected virtual void VisitHorizontalRuleOverride(RichTextHorizontalRule horizontalRule) { }

		/// <summary>
		/// Renders a <see cref="RichTextParagraph"/>
		/// </summary>
		public sealed override void VisitParagraph(RichTextParagraph paragraph)
		{
			this.EnterBlock(paragraph);
			// The outer style is restored after the visit so a nested paragraph does not leave its
			// style on the enclosing one.
			ParagraphStyle oldParagraphStyle = this.ParagraphStyle;
			this.ParagraphStyle = paragraph.Style;
			this.VisitParagraphOverride(paragraph);
			this.ParagraphStyle = oldParagraphStyle;
			this.ExitBlock(paragraph);
		}
		/// <summary>
		/// Renders a <see cref="RichTextParagraph"/>
		/// </summary>
		protected virtual void VisitParagraphOverride(RichTextParagraph paragraph) { }
		/// <summary>
		/// Gets the list style of the current CurrentList
		/// </summary>
		protected RichTextListStyle CurrentListStyle
		{
			get { return _listStyle; }
		}
		/// <summary>
		/// Gets the item index for the current list.
		/// </summary>
		protected int CurrentListItemIndex
		{
			get { return _listItemIndex; }
		}
		/// <summary>
		/// Gets the current list.
		/// </summary>
		protected RichTextList CurrentList
		{
			get {
				// Searches from the innermost block outward, so nested lists resolve to the
				// nearest enclosing list.
				for (int i = _blocks.Count - 1; i >= 0; i--)
				{
					object block = _blocks[i];
					if (block is RichTextList)
					{
						return (RichTextList)block;
					}
				}
				return null;
			}
		}
		protected RichTextListItem CurrentListItem
		{
			get { return _currentListItem; }
		}
		/// <summary>
		/// Only the first block of the current list item matches, which lets a derived builder
		/// place the bullet or number once per item.
		/// </summary>
		protected bool IsFirstBlockInListItem(RichTextBlock block)
		{
			return _currentListItem != null && _currentListItem.Blocks.Count > 0 && _currentListItem.Blocks[0] == block;
		}

		/// <summary>
		/// Renders a <see cref="RichTextList"/>
		/// </summary>
		public sealed override void VisitList(RichTextList list)
		{
			// List numbering and style are saved and restored so a nested list does not disturb
			// the counter of the outer list.
			int oldListItemIndex = _listItemIndex;
			_listItemIndex = list.Start;

			RichTextListStyle oldListStyle = _listStyle;
			_listStyle = list.Style;

			// Entered after the index and style are set and exited before they are restored, so
			// overrides always see the state of this list.
			this.EnterBlock(list);

			this.VisitListOverride(list);

			this.ExitBlock(list);

			_listItemIndex = oldListItemIndex;

			_listStyle = oldListStyle;

		}
		/// <summary>
		/// Renders a <see cref="RichTextList"/>
		/// </summary>
		/// <param name="list"></param>
		protected virtual void VisitListOverride(RichTextList list)
		{
			list.ListItems.Accept(this);
		}

		/// <summary>
		/// Returns the width of a list indent.
		/// </summary>
		protected double GetListIndent()
		{
			if (this.CurrentList == null)
			{
				return 0;
			}
			return IndentWidth;
		}
		/// <summary>
		/// Renders a <see cref="RichTextListItem"/>
		/// </summary>
		public sealed override void VisitListItem(RichTextListItem listItem)
		{
			RichTextListItem oldListItem = _currentListItem;
			_currentListItem = listItem;
			double indent = this.GetListIndent();
			// List items add one indent width on top of any block indent and remove it again after
			// the visit, keeping TotalIndent balanced.
			this.TotalIndent += indent;
			this.VisitListItemOverride(listItem);
			this.TotalIndent -= indent;
			// The counter moves on after each item, so the next item is numbered Start + 1, Start
			// + 2, and so on.
			_listItemIndex++;
			_currentListItem = oldListItem;
		}
		/// <summary>
		/// Renders a <see cref="RichTextListItem"/>
		/// </summary>
		/// <param name="listItem"></param>
		protected virtual void VisitListItemOverride(RichTextListItem listItem)
		{
			listItem.Blocks.Accept(this);
		}

		#endregion // Overrides

		#region Helpers
		/// <summary>
		/// Returns the native font that corresponds to the ParagraphStyle.
		/// </summary>
		protected FontFamily GetNativeFont(ParagraphStyle style)
		{
			// A paragraph font set by the host only replaces the default for plain paragraphs;
			// headings and monospaced text keep theme fonts.
			if (style == ParagraphStyle.Paragraph && _paragraphFont != null)
			{
				return _paragraphFont;
			}
			return GetDefaultNativeFont(this.ContextId, style);
		}

		protected FontFamily GetNativeItalicFont(string contextId, FontFamily font)
		{
			CPTheme theme = ThemeManager.Theme(contextId);

			if (font == theme.BoldFont)
				return theme.BoldItalicFont;
			if (font == theme.MediumFont)
				return theme.MediumItalicFont;
			if (font == theme.MonoFont)
				return theme.MonoItalicFont;
			if (font == theme.MonoBoldFont)
				return theme.MonoBoldItalicFont;
			// Any font not matched above, the regular font included, falls back to the plain
			// italic font.
			return theme.ItalicFont;
		}

		/// <summary>
		/// Returns the native font that corresponds to the ParagraphStyle.
		/// </summary>
		static internal FontFamily GetDefaultNativeFont(string contextId, ParagraphStyle style)
		{
			CPTheme theme = ThemeManager.Theme(contextId);
			switch (style)
			{
				case ParagraphStyle.Heading1:
					return theme.MediumFont;
				case ParagraphStyle.Heading2:
				case ParagraphStyle.Heading3:
					return theme.BoldFont;
				case ParagraphStyle.Monospaced:
					return theme.MonoFont;
			}
			return theme.RegularFont;
		}
		/// <summary>
		/// Returns the font type to use when measuring text.
		/// </summary>
		protected string GetFontType(ParagraphStyle style)
		{
			CPTheme theme = this.CurrentTheme;
			switch (style)
			{
				case ParagraphStyle.Heading1:
					return theme.DrawingMediumFont;
				case ParagraphStyle.Heading2:
				case ParagraphStyle.Heading3:
					return theme.DrawingBoldFont;
				case ParagraphStyle.Monospaced:
					return theme.DrawingMonoFont;
				case ParagraphStyle.Paragraph:
					// Only a host paragraph font that is one of the theme fonts maps to a drawing
					// font; any other font falls through to the regular drawing font.
					if (this._paragraphFont != null)
					{
						if (_paragraphFont == theme.BoldFont)
							return theme.DrawingBoldFont;
						if (_paragraphFont == theme.MediumFont)
							return theme.DrawingMediumFont;
						if (_paragraphFont == theme.RegularFont)
							return theme.DrawingRegularFont;
					}
					break;
			}
			return theme.DrawingRegularFont;
		}
		/// <summary>
		/// Returns the font weight for a given style.
		/// </summary>
		static internal int GetFontWeight(ParagraphStyle style, bool bold)
		{
			switch (style)
			{
				case ParagraphStyle.Heading1:
					// Headings are already heavier than body text, so bold on a heading steps one
					// weight further, e.g. Heading2 goes from 700 to 900.
					return bold ? 700 : 500;
				case ParagraphStyle.Heading2:
				case ParagraphStyle.Heading3:
					return bold ? 900 : 700;
				case ParagraphStyle.Paragraph:
				case ParagraphStyle.Monospaced:
				default:
					return bold ? 700 : 400;
			}
		}

		/// <summary>
		/// Returns the font family name for a given style.
		/// </summary>
		static internal string GetFontFamilyName(string contextId, ParagraphStyle style)
		{
			CPTheme theme = ThemeManager.Theme(contextId);
			switch (style)
			{
				case ParagraphStyle.Heading1:
					return theme.MediumFontName;
				case ParagraphStyle.Heading2:
				case ParagraphStyle.Heading3:
					return theme.BoldFontName;
				case ParagraphStyle.Monospaced:
					return theme.MonoFontName;
                case ParagraphStyle.Paragraph:
                default:
                    return theme.RegularFontName;
			}
		}
		/// <summary>
		/// Returns the font size for a given style.
		/// </summary>
		protected int GetFontSize(ParagraphStyle style)
		{
			// This tests the current paragraph style, not the style argument, so the host size
			// applies only while inside a plain paragraph.
			if (_paragraphFontSize != 0 && _paragraphStyle == ParagraphStyle.Paragraph)
			{
				// The float size is truncated to int, so 13.7 is measured as 13.
				return GetResolvedFontSize2(this.ContextId, (int)_paragraphFontSize, RichTextRelativeFontSize.Medium);
			}
			return GetResolvedFontSize(this.ContextId, style, RichTextRelativeFontSize.Medium);
		}

		/// <summary>
		/// Returns the relative font size for a given style.
		/// </summary>
		static internal int GetResolvedFontSize(string contextId, ParagraphStyle style, RichTextRelativeFontSize relativeSize)
		{
			CPTheme theme = ThemeManager.Theme(contextId);
			int fontSize;
			switch (style)
			{
				case ParagraphStyle.Heading1:
					fontSize = theme.EnsureFontSize(28);
					break;
				case ParagraphStyle.Heading2:
					fontSize = theme.EnsureFontSize(24);
					break;
				case ParagraphStyle.Heading3:
					fontSize = theme.EnsureFontSize(20);
					break;
				case ParagraphStyle.Paragraph:
				case ParagraphStyle.Monospaced:
				default:
					fontSize = theme.EnsureFontSize(14);
					break;
			}
			return GetResolvedFontSize2(contextId, fontSize, relativeSize);
		}

		/// <summary>
		/// Returns the relative font size for a given size.
		/// </summary>
		static internal int GetResolvedFontSize2(string contextId, int fontSize, RichTextRelativeFontSize relativeSize)
		{
			// The theme is resolved here but its return value is not used.
			ThemeManager.Theme(contextId);

			if (relativeSize == RichTextRelativeFontSize.Large)
				return (fontSize + NativeUIUtility.Utility().DensifyFont(4));
			if (relativeSize == RichTextRelativeFontSize.Small)
				return (fontSize - NativeUIUtility.Utility().DensifyFont(4));

			return fontSize;
		}

		/// <summary>
		/// Returns the relative font size for a given style.
		/// </summary>
		protected int GetRelativeFontSize(RichTextRelativeFontSize relativeSize)
		{
			if (_paragraphFontSize != 0 && _paragraphStyle == ParagraphStyle.Paragraph)
			{
				return GetResolvedFontSize2(this.ContextId, (int)_paragraphFontSize, relativeSize);
			}
			return GetResolvedFontSize(this.ContextId, _paragraphStyle, relativeSize);
		}

		protected double GetImageWidth(double preferredWidth)
		{
			double width = preferredWidth;
			// Images are only shrunk when a limit is set and they would overflow the width left
			// after indents.
			if (this.LimitWidth > 0 && preferredWidth > this.LimitWidth - this.TotalIndent)
			{
				width = this.LimitWidth - this.TotalIndent;
				// The shrunk width is kept at or above IndentWidthNoDensify (40) unless the image
				// itself is narrower; e.g. limit 100 with indent 80 gives 40 for a 300-wide image,
				// or 30 for a 30-wide one.
				if (width < IndentWidthNoDensify)
				{
					if (preferredWidth < IndentWidthNoDensify) width = preferredWidth;
					else width = IndentWidthNoDensify;
				}
			}
			return width;
		}

		private TextDecorationCollection UnderlineStrikeThrough
		{
			get
			{
				// Built once and frozen, which makes it read-only and shareable across
				// measurements.
				if (_underlineStrikeThrough == null)
				{
					_underlineStrikeThrough = new TextDecorationCollection();
					_underlineStrikeThrough.Add(TextDecorations.Underline);
					_underlineStrikeThrough.Add(TextDecorations.Strikethrough);
					_underlineStrikeThrough.Freeze();
				}
				return _underlineStrikeThrough;
			}
		}

		/// <summary>
		/// Measures text.
		/// </summary>
		/// <param name="text"></param>
		/// <returns></returns>
		protected double MeasureTextHelper(
			string text,
			bool isBold,
			bool isItalic,
			bool isStrikeThrough,
			bool isUnderline,
			ParagraphStyle paraStyle)
		{
			int fontWeight = GetFontWeight(paraStyle, isBold);
			int fontSize = GetFontSize(paraStyle);
			FontFamily fontFamily = GetNativeFont(paraStyle);
			FontWeight nativeFontWeight = FontWeight.FromOpenTypeWeight(fontWeight);

			FontStyle nativeFontStyle = isItalic ? FontStyles.Italic : FontStyles.Normal;
			TextDecorationCollection td;
			if (isStrikeThrough && isUnderline)
			{
				td = this.UnderlineStrikeThrough;
			}
			else if (isStrikeThrough)
			{
				td = TextDecorations.Strikethrough;
			}
			else if (isUnderline)
			{
				td = TextDecorations.Underline;
			}
			else
			{
				td = null;
			}
			// The brush only satisfies the constructor; color does not affect the measured width.
			FormattedText ft = new FormattedText(
				text,
				CultureInfo.CurrentCulture,
				FlowDirection.LeftToRight,
				new Typeface(fontFamily, nativeFontStyle, nativeFontWeight, FontStretches.Normal),
				fontSize,
				Brushes.Black);
			ft.SetTextDecorations(td);
			ft.Trimming = TextTrimming.None;
			double width = ft.Width;
			return width;
		}


		#endregion // Helpers

		#region Data
		private CPList _blocks = new CPList();
		private string _contextId;
		private TextDecorationCollection _underlineStrikeThrough;
		private double _limitWidth;
		private float _paragraphFontSize;
		private FontFamily _paragraphFont;
		private ParagraphStyle _paragraphStyle;
		private double _totalIndent;
		private int _listItemIndex;
		private RichTextListStyle _listStyle;
		private RichTextListItem _currentListItem;
        #endregion // Data
    }
}
