using System;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Documents.Core.Html;

namespace Infragistics.Reveal.Documents.Core.CSS.Selectors
{
    /// <summary>
    /// Matches when the nearest lang attribute, or else the document default, equals the language
    /// name or begins with the name followed by a dash.
    /// </summary>
    internal sealed class LangPseudoClassSelector : PseudoClassSelector
    {
        public LangPseudoClassSelector(string langName)
        {
            this.LangName = langName;
        }

        public override void Accept(SelectorVisitor visitor)
        {
            visitor.VisitLangPseudoClassSelector(this);
        }

        public override bool DoesApplyTo(SelectorQueryInfo info)
        {
            if (info.PseudoElementType != null)
                return false;

            // First, search all ancestor elements of the given element for the language attribute.

            for (var element = info.Element; element != null; element = element.ParentNode)
            {
                // Only element nodes are checked for lang, which skips the document node at the
                // top of the chain.
                if (element.NodeType == HtmlNodeType.Element)
                {
                    string lang = element.GetAttributeValue(LangPseudoClassSelector.FunctionNameLower, null);
                    // The nearest lang attribute decides the result, even when it does not match,
                    // so an outer lang is never consulted.
                    if (lang != null)
                        return this.DoesLangMatch(lang);
                }
            }

            // If the element doesn't have an ancestor language attribute, then use the document language attribute.

            string defaultLang = info.Element.OwnerDocument.DefaultLang;
            // When neither the element chain nor the document supplies a language, nothing
            // matches.
            return defaultLang != null && this.DoesLangMatch(defaultLang);
        }

        private bool DoesLangMatch(string lang)
        {
            // The matched LANG string is either an exact match to the expected LANG string or it's a sublang of
            // the expected LANG string. A sublang is a subsystem. For example, given the expected LANG string
            // "en", both "en" and "en-us" are matched (but not "fra").

            return string.Equals(lang, this.LangName, StringUtilities.StringComparisonInvariantCultureIgnoreCase)
                || lang.StartsWith(this.LangName + "-", StringUtilities.StringComparisonInvariantCultureIgnoreCase);
        }

        public override bool IsEquivalentTo(Selector other)
        {
            LangPseudoClassSelector otherLang = other as LangPseudoClassSelector;
            return otherLang != null
                && string.Equals(this.LangName, otherLang.LangName, StringUtilities.StringComparisonInvariantCultureIgnoreCase);
        }

        public string LangName { get; private set; }

        public const string FunctionNameLower = "lang";
    }
}
