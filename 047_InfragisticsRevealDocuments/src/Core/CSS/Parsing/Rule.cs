/*
 * Holds the rules gathered by the stylesheet parser before they are interpreted: a prelude of
 * component values plus an optional block. ToCSSRule turns each one into a Rule. For at-rules it
 * parses the prelude into an at-rule, then parses the brace block for media, font-face and page
 * rules. For qualified rules it parses the prelude as a selector group and the block as
 * declarations. Returning null drops the rule from the result.
 */
using Infragistics.Reveal.Documents.Core.CSS.Rules;
using Infragistics.Reveal.Documents.Core.CSS.Selectors;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal abstract class RuleInternal
	{
		private readonly List<ComponentValue>	_prelude;

		public abstract Rule ToCSSRule(CSSParseContext context);

		public RuleInternal()
		{
			_prelude = new List< ComponentValue >();
		}

		public SimpleBlock Block
		{
			get;
			set;
		}

		public void AddPreludeValue( ComponentValue value )
		{
			_prelude.Add( value );
		}

		protected Rule ConvertPreludeToCSSAtRule( CSSParseContext context )
		{
			CSSComponentValueParser parser = new CSSComponentValueParser(context, _prelude, context.StyleSheetContent);
			return parser.ParseAtRulePrelude(context);
		}

		protected Selector ConvertPreludeToCSSSelector(CSSParseContext context, string originalText)
		{
			CSSComponentValueParser parser = new CSSComponentValueParser(context, _prelude, originalText);
			return parser.ParseSelectorsGroup();
		}
	}

	internal class AtRuleInternal : RuleInternal
	{
		public override Rule ToCSSRule( CSSParseContext context )
		{
			Rule prelude = this.ConvertPreludeToCSSAtRule(context);

			MediaRule media = prelude as MediaRule;
			if (media != null)
			{
				if (this.Block == null || this.Block.Type != SimpleBlockType.Brace)
				{
					return null;
				}

				// Nested rules get a fresh context that keeps the same stylesheet but names the
				// media rule as owner. The block's values are fed back through the stylesheet
				// parser by a tokenizer that walks them.
				CSSParseContext subContext = new CSSParseContext(context.ParseContext, context.StyleSheetContent, context.BaseUri);
				subContext.OwningStyleSheet = context.OwningStyleSheet;
				subContext.OwningRule = media;
				if (!StyleSheetParser.ParseCSSRules(media.Rules, subContext, new ComponentValueTokenizer(this.Block.Values)))
				{
					return null;
				}
				return media;
			}

			FontFaceRule fontFace = prelude as FontFaceRule;
			if (fontFace != null)
			{
				if (this.Block == null || this.Block.Type != SimpleBlockType.Brace)
				{
					return null;
				}

				// A font-face block holds plain declarations, which are written straight into the
				// rule's style.
				this.Block.ToCSSStyleDeclarationBlock(context, fontFace.Style, context.StyleSheetContent);
				return fontFace;
			}

			PageRule page = prelude as PageRule;
			if (page != null)
			{
				if (this.Block == null || this.Block.Type != SimpleBlockType.Brace)
				{
					return null;
				}

				CSSComponentValueParser parser = new CSSComponentValueParser(context, this.Block.Values, context.StyleSheetContent);
				if (!parser.ParsePageRuleList(page))
				{
					return null;
				}
				return page;
			}

			if (this.Block != null)
			{
				// consuming a block - we do not support anything yet, so we return null
				return null;
			}

			// An at-rule without a block, such as one ending in a semicolon, keeps whatever the
			// prelude parse returned, which may be null.
			return prelude;
		}
	}

	internal class QualifiedRuleInternal : RuleInternal
	{
		public override Rule ToCSSRule( CSSParseContext context )
		{
			if ( this.Block == null )
			{
				// consuming a token - we do not support anything yet, so we return null
				return null;
			}

			// The prelude must parse to a selector; otherwise the rule is dropped before any
			// declarations are read.
			Selector selector = this.ConvertPreludeToCSSSelector(context, context.StyleSheetContent);
			if (selector == null)
			{
				return null;
			}

			var rule = new StyleRule( selector );
			this.Block.ToCSSStyleDeclarationBlock(context, rule.Style, context.StyleSheetContent);
			return rule;
		}
	}
}
