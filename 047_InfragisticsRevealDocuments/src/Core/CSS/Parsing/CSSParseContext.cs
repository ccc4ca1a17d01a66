/*
 * Carries the state shared while turning parsed values into CSS rules: the base URI for urls, the
 * outer parse context, the full stylesheet text, and the current owning rule and stylesheet.
 */
using Infragistics.Reveal.Documents.Core.CSS.Rules;
using System;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal class CSSParseContext
	{
		public CSSParseContext( ParseContext parseContext, string styleSheetContent, Uri baseUri )
		{
			this.BaseUri = baseUri;
			this.ParseContext = parseContext;
			this.StyleSheetContent = styleSheetContent;
		}

		public Uri									BaseUri				{ get; private set; }
		public ParseContext							ParseContext		{ get; private set; }
		public GroupingRule							OwningRule			{ get; set; }
		public CSSStyleSheet						OwningStyleSheet	{ get; set; }
		public string								StyleSheetContent	{ get; private set; }
	}
}
