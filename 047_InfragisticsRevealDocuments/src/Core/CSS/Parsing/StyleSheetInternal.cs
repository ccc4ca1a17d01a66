/*
 * Holds the top-level rule list that the stylesheet parser produces before those rules are
 * converted.
 */
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Core.CSS.Parsing
{
	internal class StyleSheetInternal
	{
		public List<RuleInternal>			Rules { get; set; }
	}
}
